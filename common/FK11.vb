''' <summary>
''' 在庫: the stock of an item in a warehouse. M53_SOUKO_HIN holds per warehouse and item the
''' stock-taking base (ST_KAZN_YMD date, ST_KAZN_SUR quantity, ST_KAZN_KIN_NUKI/KOMI value) and
''' the stock limits; R31_SOUKO_HIN holds every movement (INOUT_YMD, SUR signed, ZEIOFF value,
''' the slip as DEN_BNR_CD and DATA_NO). The stock on a day is the base plus the movements after
''' the base date up to that day.
''' </summary>
Public Module FK11

    ''' <summary>倉庫別商品在庫（M53_SOUKO_HIN の1行）</summary>
    Public Structure gtypFK11ZaikoM
        Public SOUKO_CD As String
        Public HIN_CD As String
        ''' <summary>最低在庫・適正在庫・最大在庫</summary>
        Public SAITEI_ZAI As Decimal
        Public TEKISEI_ZAI As Decimal
        Public SAIDAI_ZAI As Decimal
        ''' <summary>在庫計算の基準日（yyyyMMdd、"" は基準なし）と、その日の数量・金額</summary>
        Public ST_KAZN_YMD As String
        Public ST_KAZN_SUR As Decimal
        Public ST_KAZN_KIN_NUKI As Decimal
        Public ST_KAZN_KIN_KOMI As Decimal

        Public Sub Initialize()
            SOUKO_CD = "" : HIN_CD = ""
            SAITEI_ZAI = 0D : TEKISEI_ZAI = 0D : SAIDAI_ZAI = 0D
            ST_KAZN_YMD = "" : ST_KAZN_SUR = 0D : ST_KAZN_KIN_NUKI = 0D : ST_KAZN_KIN_KOMI = 0D
        End Sub
    End Structure

    ''' <summary>受払の累計（数量と税抜金額）</summary>
    Public Structure gtypFK11RuikeiSum
        Public SUR As Decimal
        Public ZEIOFF As Decimal

        Public Sub Initialize()
            SUR = 0D
            ZEIOFF = 0D
        End Sub
    End Structure

    ''' <summary>仕入の伝票分類（受払のうち原価を持つもの）</summary>
    Private Const C_DEN_BNR_SIR As String = "1"

    ''' <summary>
    ''' Reads the stock row of item PI_HinCd in warehouse PI_SoukoCd into PO_ZaikoM and whether
    ''' the item keeps stock into PO_ZaikoYouhi. Returns 0, 15 when the item or its warehouse row
    ''' does not exist (PO_ZaikoM empty: no base, no limits), -255 on error (PO_ErrMsg).
    ''' </summary>
    Public Function Read_M53_SOUKO_HIN(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByRef PO_ZaikoM As gtypFK11ZaikoM,
                                       ByRef PO_ZaikoYouhi As FKDef.genmZaikoYouhi, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_ZaikoM.Initialize()
        PO_ZaikoYouhi = FKDef.genmZaikoYouhi.NotNeed
        Try
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT M52.ZAIKO_YOUHI, M53.SOUKO_CD, M53.SAITEI_ZAI, M53.TEKISEI_ZAI, M53.SAIDAI_ZAI," &
                                                " M53.ST_KAZN_YMD, M53.ST_KAZN_SUR, M53.ST_KAZN_KIN_NUKI, M53.ST_KAZN_KIN_KOMI" &
                                                " FROM M52_HIN AS M52 LEFT JOIN M53_SOUKO_HIN AS M53 ON" &
                                                " M53.KAISYA_CD = M52.KAISYA_CD AND M53.HIN_CD = M52.HIN_CD AND M53.SOUKO_CD = @p1" &
                                                " WHERE M52.KAISYA_CD = @p0 AND M52.HIN_CD = @p2", ds, "", gstrKaiCd, Trim(PI_SoukoCd), Trim(PI_HinCd))
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "倉庫別商品マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            PO_ZaikoYouhi = CType(If(IsDBNull(dr("ZAIKO_YOUHI")), 0, CInt(dr("ZAIKO_YOUHI"))), FKDef.genmZaikoYouhi)
            If IsDBNull(dr("SOUKO_CD")) Then Return 15
            With PO_ZaikoM
                .SOUKO_CD = Trim(PI_SoukoCd)
                .HIN_CD = Trim(PI_HinCd)
                .SAITEI_ZAI = Dec(dr("SAITEI_ZAI"))
                .TEKISEI_ZAI = Dec(dr("TEKISEI_ZAI"))
                .SAIDAI_ZAI = Dec(dr("SAIDAI_ZAI"))
                .ST_KAZN_YMD = If(IsDBNull(dr("ST_KAZN_YMD")), "", CStr(dr("ST_KAZN_YMD")).Trim)
                .ST_KAZN_SUR = Dec(dr("ST_KAZN_SUR"))
                .ST_KAZN_KIN_NUKI = Dec(dr("ST_KAZN_KIN_NUKI"))
                .ST_KAZN_KIN_KOMI = Dec(dr("ST_KAZN_KIN_KOMI"))
            End With
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK11" & vbCrLf & "Read_M53_SOUKO_HIN"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Totals the movements of item PI_HinCd in warehouse PI_SoukoCd after PI_FromYmd (the
    ''' base date, "" for all) up to PI_ToYmd inclusive into PO_Sum. With PI_Jogai the movements
    ''' of the slip being edited (class PI_DenBnr, data number PI_DataNo) are left out, since the
    ''' screen holds their new quantities; with PI_SirOnly only purchases count (for the average
    ''' cost, base value plus purchase value over base quantity plus purchase quantity).
    ''' Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function GetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_FromYmd As String, ByVal PI_ToYmd As String,
                                 ByRef PO_Sum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String, ByVal PI_DenBnr As String, ByVal PI_DataNo As Integer,
                                 ByVal PI_Jogai As Boolean, Optional ByVal PI_SirOnly As Boolean = False) As Integer
        PO_ErrMsg = ""
        PO_Sum.Initialize()
        Try
            Dim strSql As String = "SELECT ISNULL(SUM(SUR), 0) AS SUR, ISNULL(SUM(ZEIOFF), 0) AS ZEIOFF FROM R31_SOUKO_HIN" &
                                   " WHERE KAISYA_CD = @p0 AND SOUKO_CD = @p1 AND HIN_CD = @p2 AND INOUT_YMD > @p3 AND INOUT_YMD <= @p4"
            Dim lstVal As New List(Of Object) From {gstrKaiCd, Trim(PI_SoukoCd), Trim(PI_HinCd), Ymd8(PI_FromYmd), Ymd8(PI_ToYmd)}
            If PI_Jogai AndAlso PI_DataNo <> 0 Then
                strSql &= " AND NOT (DEN_BNR_CD = @p" & lstVal.Count & " AND DATA_NO = @p" & (lstVal.Count + 1) & ")"
                lstVal.Add(Trim(PI_DenBnr))
                lstVal.Add(PI_DataNo)
            End If
            If PI_SirOnly Then
                strSql &= " AND DEN_BNR_CD = @p" & lstVal.Count
                lstVal.Add(C_DEN_BNR_SIR)
            End If
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "", lstVal.ToArray())
                Case Com01Def.Com01Err.Ok
                    PO_Sum.SUR = Dec(ds.Tables(0).Rows(0)("SUR"))
                    PO_Sum.ZEIOFF = Dec(ds.Tables(0).Rows(0)("ZEIOFF"))
                Case Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "倉庫別商品累計の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK11" & vbCrLf & "GetRuikeiSum"
            Return -255
        End Try
    End Function

    Private Function Dec(ByVal PI_Val As Object) As Decimal
        If PI_Val Is Nothing OrElse IsDBNull(PI_Val) Then Return 0D
        Return CDec(PI_Val)
    End Function

    Private Function Ymd8(ByVal PI_Ymd As String) As String
        Return If(PI_Ymd, "").Trim.Replace("/", "").Replace("-", "")
    End Function

End Module
