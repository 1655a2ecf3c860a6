''' <summary>
''' マスタの一覧（配列）とコンボ: slip kinds (伝区 C06_DENKU), item kinds (品種 M62_HIN_SYU),
''' tax kinds (課税区分 M01_KAZEI_HD/BD) and units (単位 M21_TANI) read into an array in the
''' order of the combo items, and the index of a code in such an array.
''' A Set* function fills the array and, when given, the combo (text shown, code as the item's
''' Tag; with PI_FirstBlank a blank item first, so item index = array index + 1). It returns 0,
''' 15 when the master has no rows, or -255 on error, both with PO_ErrMsg.
''' </summary>
Public Module FK07

#Region "構造体"
    ''' <summary>伝区（C06_DENKU の1行）</summary>
    Public Structure gtypFK07Denku
        Public DENKU_CD As String
        Public DENKU_RM As String
        ''' <summary>数量・単価・金額の符号（1, -1, 0:どちらでも）</summary>
        Public SUR_FUGO As Integer
        Public TANKA_FUGO As Integer
        Public KNG_FUGO As Integer
        ''' <summary>使える現掛区分（None はどれでも）</summary>
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        ''' <summary>単価更新フラグ</summary>
        Public TANKA_UPD_FL As FKDef.genmTankaUpdFl
    End Structure

    ''' <summary>品種（M62_HIN_SYU の1行）</summary>
    Public Structure gtypFK07Hinsyu
        Public HIN_SYU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr
    End Structure

    ''' <summary>課税区分（M01_KAZEI_HD の1行と、税率の最も古い施行日）</summary>
    Public Structure gtypFK07Kazei
        Public KAZEI As String
        Public KAZEI_RM As String
        Public ZEIBUN As FKDef.genmZeibun
        Public SIYO_KBN As FKDef.genmSiyoKbn
        ''' <summary>最も古い施行日（yyyyMMdd、税率が無いときは ""）</summary>
        Public MinSEKOU As String
    End Structure

    ''' <summary>単位（M21_TANI の1行）</summary>
    Public Structure gtypFK07Tani
        Public TANI_CD As String
        Public TANI_NM As String
    End Structure

    ''' <summary>口座（M24_KOZA の1行）</summary>
    Public Structure gtypFK07Koza
        Public KOZA_CD As String
        Public KOZA_NM As String
        Public KOZA_SYU As FKDef.genmKozaSyu
    End Structure
#End Region

#Region "伝区"
    ''' <summary>
    ''' Reads the slip kinds of slip class PI_DenBnr (C06_DENKU.DEN_BNR_CD) into
    ''' PO_Denku and the combo PI_Combo (shown: PI_DspKbn 0 code, 1 short name, 2 both), with an
    ''' extra condition PI_Where on C06_DENKU AS C06 (e.g. "C06.DENKU_CD IN ('711','712')").
    ''' </summary>
    Public Function FK07_SetDenkuLst(ByVal PI_DenBnr As String, ByRef PO_Denku() As gtypFK07Denku, ByRef PI_Combo As Ctl_GcColorCombo,
                                     ByRef PO_ErrMsg As String, Optional ByVal PI_DspKbn As Integer = 1, Optional ByVal PI_Where As String = "",
                                     Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        PO_ErrMsg = ""
        PO_Denku = New gtypFK07Denku() {}
        Try
            ClearCombo(PI_Combo, PI_FirstBlank)
            Dim strSql As String = "SELECT C06.DENKU_CD, C06.DENKU_RM, C06.SUR_FUGO, C06.TANKA_FUGO, C06.KNG_FUGO, C06.GENKAKE_FL, C06.TANKA_UPD_FL" &
                                   " FROM C06_DENKU AS C06 WHERE C06.KAISYA_CD = @p0 AND C06.DEN_BNR_CD = @p1" &
                                   If(Trim(PI_Where) <> "", " AND (" & PI_Where & ")", "") & " ORDER BY C06.DENKU_CD"
            Dim ds As New DataSet
            Dim intRtn As Integer = ReadMst(strSql, ds, "伝区マスタ", PO_ErrMsg, gstrKaiCd, Trim(PI_DenBnr))
            If intRtn <> 0 Then Return intRtn
            Dim rows As DataRowCollection = ds.Tables(0).Rows
            ReDim PO_Denku(rows.Count - 1)
            For i As Integer = 0 To rows.Count - 1
                With PO_Denku(i)
                    .DENKU_CD = ToStr(rows(i)("DENKU_CD"))
                    .DENKU_RM = ToStr(rows(i)("DENKU_RM"))
                    .SUR_FUGO = ToInt(rows(i)("SUR_FUGO"))
                    .TANKA_FUGO = ToInt(rows(i)("TANKA_FUGO"))
                    .KNG_FUGO = ToInt(rows(i)("KNG_FUGO"))
                    .GENKAKE_FL = CType(ToInt(rows(i)("GENKAKE_FL")), FKDef.genmGenKakeFl)
                    .TANKA_UPD_FL = CType(ToInt(rows(i)("TANKA_UPD_FL")), FKDef.genmTankaUpdFl)
                    Dim strText As String
                    Select Case PI_DspKbn
                        Case 0 : strText = .DENKU_CD
                        Case 2 : strText = .DENKU_CD & " " & .DENKU_RM
                        Case Else : strText = .DENKU_RM
                    End Select
                    If PI_Combo IsNot Nothing Then PI_Combo.AddList(strText, .DENKU_CD)
                End With
            Next
            SelectFirst(PI_Combo)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK07" & vbCrLf & "FK07_SetDenkuLst"
            Return -255
        End Try
    End Function

    ''' <summary>The index of slip kind PI_DenkuCd in PI_Denku, -1 when it is not there.</summary>
    Public Function FK07_GetDenkuIdx(ByRef PI_Denku() As gtypFK07Denku, ByVal PI_DenkuCd As String) As Integer
        If PI_Denku Is Nothing Then Return -1
        PI_DenkuCd = Trim(PI_DenkuCd)
        For i As Integer = 0 To PI_Denku.Length - 1
            If Trim(PI_Denku(i).DENKU_CD) = PI_DenkuCd Then Return i
        Next
        Return -1
    End Function
#End Region

#Region "品種"
    ''' <summary>Reads the company's item kinds into PO_Hinsyu and the combo PI_Combo (short names).</summary>
    Public Function FK07_SetHinsyuLst(ByRef PO_Hinsyu() As gtypFK07Hinsyu, ByRef PI_Combo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                      Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        PO_ErrMsg = ""
        PO_Hinsyu = New gtypFK07Hinsyu() {}
        Try
            ClearCombo(PI_Combo, PI_FirstBlank)
            Dim ds As New DataSet
            Dim intRtn As Integer = ReadMst("SELECT HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 ORDER BY HIN_SYU_CD",
                                            ds, "商品種別マスタ", PO_ErrMsg, gstrKaiCd)
            If intRtn <> 0 Then Return intRtn
            Dim rows As DataRowCollection = ds.Tables(0).Rows
            ReDim PO_Hinsyu(rows.Count - 1)
            For i As Integer = 0 To rows.Count - 1
                With PO_Hinsyu(i)
                    .HIN_SYU_CD = ToStr(rows(i)("HIN_SYU_CD"))
                    .HIN_SYU_RM = ToStr(rows(i)("HIN_SYU_RM"))
                    .HIN_SYU_BNR = CType(ToInt(rows(i)("HIN_SYU_BNR")), FKDef.genmHinSyuBnr)
                    If PI_Combo IsNot Nothing Then PI_Combo.AddList(.HIN_SYU_RM, .HIN_SYU_CD)
                End With
            Next
            SelectFirst(PI_Combo)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK07" & vbCrLf & "FK07_SetHinsyuLst"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The index of item kind PI_HinsyuCd in PI_Hinsyu plus PI_AddIdx (1 for a combo with a
    ''' blank first item), -1 when it is not there.
    ''' </summary>
    Public Function FK07_GetHinsyuIdx(ByRef PI_Hinsyu() As gtypFK07Hinsyu, ByVal PI_HinsyuCd As String, ByVal PI_AddIdx As Integer) As Integer
        If PI_Hinsyu Is Nothing Then Return -1
        PI_HinsyuCd = Trim(PI_HinsyuCd)
        For i As Integer = 0 To PI_Hinsyu.Length - 1
            If Trim(PI_Hinsyu(i).HIN_SYU_CD) = PI_HinsyuCd Then Return i + PI_AddIdx
        Next
        Return -1
    End Function
#End Region

#Region "課税区分"
    ''' <summary>
    ''' Reads the tax kinds of use PI_Zeibun (sales, purchase ...) with the first enforcement
    ''' date of their rates into PO_Kazei and the combo PI_Combo (short names); kinds not in use
    ''' stay in the list but cannot be chosen (hidden items).
    ''' </summary>
    Public Function FK07_SetKazeiLst(ByVal PI_Zeibun As FKDef.genmZeibun, ByRef PO_Kazei() As gtypFK07Kazei, ByRef PI_Combo As Ctl_GcColorCombo,
                                     ByRef PO_ErrMsg As String, Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        PO_ErrMsg = ""
        PO_Kazei = New gtypFK07Kazei() {}
        Try
            ClearCombo(PI_Combo, PI_FirstBlank)
            Dim ds As New DataSet
            Dim intRtn As Integer = ReadMst("SELECT H.KAZEI, H.KAZEI_RM, H.ZEIBUN, H.SIYO_KBN," &
                                            " (SELECT MIN(B.SEKOU) FROM M01_KAZEI_BD AS B WHERE B.KAZEI = H.KAZEI) AS MIN_SEKOU" &
                                            " FROM M01_KAZEI_HD AS H WHERE H.ZEIBUN = @p0 ORDER BY H.KAZEI",
                                            ds, "課税区分マスタ", PO_ErrMsg, CInt(PI_Zeibun))
            If intRtn <> 0 Then Return intRtn
            Dim rows As DataRowCollection = ds.Tables(0).Rows
            ReDim PO_Kazei(rows.Count - 1)
            For i As Integer = 0 To rows.Count - 1
                With PO_Kazei(i)
                    .KAZEI = ToStr(rows(i)("KAZEI"))
                    .KAZEI_RM = ToStr(rows(i)("KAZEI_RM"))
                    .ZEIBUN = CType(ToInt(rows(i)("ZEIBUN")), FKDef.genmZeibun)
                    .SIYO_KBN = CType(ToInt(rows(i)("SIYO_KBN")), FKDef.genmSiyoKbn)
                    .MinSEKOU = ToStr(rows(i)("MIN_SEKOU"))
                    If PI_Combo IsNot Nothing Then
                        Dim intItem As Integer = PI_Combo.AddList(.KAZEI_RM, .KAZEI)
                        PI_Combo.Items(intItem).Visible = (.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    End If
                End With
            Next
            SelectFirst(PI_Combo)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK07" & vbCrLf & "FK07_SetKazeiLst"
            Return -255
        End Try
    End Function

    ''' <summary>The index of tax kind PI_KazeiCd in PI_Kazei, -1 when it is not there.</summary>
    Public Function FK07_GetKazeiIdx(ByRef PI_Kazei() As gtypFK07Kazei, ByVal PI_KazeiCd As String) As Integer
        If PI_Kazei Is Nothing Then Return -1
        PI_KazeiCd = Trim(PI_KazeiCd)
        For i As Integer = 0 To PI_Kazei.Length - 1
            If Trim(PI_Kazei(i).KAZEI) = PI_KazeiCd Then Return i
        Next
        Return -1
    End Function
#End Region

#Region "単位・口座"
    ''' <summary>
    ''' Reads the company's units (condition PI_Where on M21_TANI AS M21) into PO_Tani and the
    ''' combo PI_Combo (unit names).
    ''' </summary>
    Public Function FK07_SetTaniLst(ByRef PO_Tani() As gtypFK07Tani, ByRef PI_Combo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_Where As String = "", Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        PO_ErrMsg = ""
        PO_Tani = New gtypFK07Tani() {}
        Try
            ClearCombo(PI_Combo, PI_FirstBlank)
            Dim ds As New DataSet
            Dim intRtn As Integer = ReadMst("SELECT M21.TANI_CD, M21.TANI_NM FROM M21_TANI AS M21 WHERE M21.KAISYA_CD = @p0" &
                                            If(Trim(PI_Where) <> "", " AND (" & PI_Where & ")", "") & " ORDER BY M21.TANI_CD",
                                            ds, "単位マスタ", PO_ErrMsg, gstrKaiCd)
            If intRtn <> 0 Then Return intRtn
            Dim rows As DataRowCollection = ds.Tables(0).Rows
            ReDim PO_Tani(rows.Count - 1)
            For i As Integer = 0 To rows.Count - 1
                PO_Tani(i).TANI_CD = ToStr(rows(i)("TANI_CD"))
                PO_Tani(i).TANI_NM = ToStr(rows(i)("TANI_NM"))
                If PI_Combo IsNot Nothing Then PI_Combo.AddList(PO_Tani(i).TANI_NM, PO_Tani(i).TANI_CD)
            Next
            SelectFirst(PI_Combo)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK07" & vbCrLf & "FK07_SetTaniLst"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The index of account PI_KozaCd in PI_Koza plus PI_AddIdx (1 for a combo with a blank
    ''' first item), -1 when it is not there.
    ''' </summary>
    Public Function FK07_GetKozaIdx(ByRef PI_Koza() As gtypFK07Koza, ByVal PI_KozaCd As String, ByVal PI_AddIdx As Integer) As Integer
        If PI_Koza Is Nothing Then Return -1
        PI_KozaCd = Trim(PI_KozaCd)
        For i As Integer = 0 To PI_Koza.Length - 1
            If Trim(PI_Koza(i).KOZA_CD) = PI_KozaCd Then Return i + PI_AddIdx
        Next
        Return -1
    End Function
#End Region

#Region "共通"
    Private Function ReadMst(ByVal PI_Sql As String, ByRef PO_Ds As DataSet, ByVal PI_MstNm As String, ByRef PO_ErrMsg As String,
                             ByVal ParamArray PI_Values() As Object) As Integer
        Select Case gcnnMain.ExecuteAdapter(PI_Sql, PO_Ds, "", PI_Values)
            Case Com01Def.Com01Err.Ok
                Return 0
            Case Com01Def.Com01Err.Inv
                PO_ErrMsg = PI_MstNm & "にデータが登録されていません。"
                Return 15
            Case Else
                PO_ErrMsg = PI_MstNm & "の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
    End Function

    Private Sub ClearCombo(ByVal PI_Combo As Ctl_GcColorCombo, ByVal PI_FirstBlank As Boolean)
        If PI_Combo Is Nothing Then Exit Sub
        PI_Combo.Items.Clear()
        If PI_FirstBlank Then PI_Combo.AddList("", "")
    End Sub

    Private Sub SelectFirst(ByVal PI_Combo As Ctl_GcColorCombo)
        If PI_Combo IsNot Nothing AndAlso PI_Combo.Items.Count > 0 Then PI_Combo.SelectedIndex = 0
    End Sub

    Private Function ToStr(ByVal PI_Val As Object) As String
        If PI_Val Is Nothing OrElse IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val).Trim
    End Function

    Private Function ToInt(ByVal PI_Val As Object) As Integer
        If PI_Val Is Nothing OrElse IsDBNull(PI_Val) Then Return 0
        Return CInt(PI_Val)
    End Function
#End Region

End Module
