Option Explicit On

Imports System.Text

''' <summary>
''' 伝票リレー一覧表のデータ取得: the search conditions (Joken), the lines of the base slips that they
''' select (TAISYO: FncMakeKijunDenTbl) and, for each, the lines of the other slip kinds that relay
''' from or to it (JYU, URI, HTU, SIR: GetData_Jyu/Uri/Htu/Sir). Two lines relay when they stand on
''' the same order line (JDATA_NO / JMEI_SEQ; for an order line, its own) or on the same
''' purchase-order line (HDATA_NO / HMEI_SEQ; for a purchase-order line, its own). Values go into
''' the SQL as parameters (@p0, @p1, ...).
''' </summary>
Module MDL_LU54_001

    ''' <summary>基準伝票（画面のラジオボタン）</summary>
    Public Enum TaisyoSyu As Integer
        Jyu = 0         '受注
        Uri = 1         '売上
        Htu = 2         '発注
        Sir = 3         '仕入
    End Enum

    ''' <summary>実行条件</summary>
    Public Structure Joken
        Dim Tyohyo As TaisyoSyu
        Dim DenNoFr As String           '伝票No（受注・発注は9桁右詰め）
        Dim DenNoTo As String
        Dim DenYmdFr As String          '伝票日付
        Dim DenYmdTo As String
        Dim TokskCd As String           '得意先（受注・売上）
        Dim SirskCd As String           '仕入先（発注・仕入）
        Dim HinCd As String             '商品
        Dim DenJigyouCd As String       '伝票事業所

        Public Sub Initialize()
            Tyohyo = TaisyoSyu.Jyu
            DenNoFr = "" : DenNoTo = ""
            DenYmdFr = "" : DenYmdTo = ""
            TokskCd = "" : SirskCd = "" : HinCd = ""
            '事業所
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                DenJigyouCd = gstrInpJigyou
            Else
                DenJigyouCd = ""
            End If
        End Sub
    End Structure

    ''' <summary>
    ''' The lines of one slip kind with the same columns: DATA_NO, MEI_SEQ, LINE_NO, DEN_NO, DEN_YMD,
    ''' NOUKI_YMD, TOKSIR_CD / TOKSIR_RM (customer or supplier), JIGYOU_CD, HIN_CD, HIN_NM1, SUR,
    ''' TANKA, KIN, ZAN_SUR (orders: not yet sold; purchase orders: not yet bought), and the order
    ''' and purchase-order lines that they stand on (J_NO, J_SEQ, H_NO, H_SEQ).
    ''' </summary>
    Private Function LineSql(ByVal PI_Syu As TaisyoSyu) As String
        Select Case PI_Syu
            Case TaisyoSyu.Jyu
                Return "SELECT B.JDATA_NO AS DATA_NO, B.JMEI_SEQ AS MEI_SEQ, B.LINE_NO, H.JYU_NO AS DEN_NO, H.DEN_YMD, H.HAIT_YMD AS NOUKI_YMD," &
                       " H.TOKSK_CD AS TOKSIR_CD, IsNull(TK.TOKSK_RM, '') AS TOKSIR_RM, H.JIGYOU_CD, B.HIN_CD, B.HIN_NM1, B.SUR, B.TANKA, B.KIN," &
                       " B.SUR - IsNull((SELECT SUM(U.SUR) FROM D12_URI_BD AS U WHERE U.KAISYA_CD = B.KAISYA_CD AND U.JDATA_NO = B.JDATA_NO AND U.JMEI_SEQ = B.JMEI_SEQ), 0) AS ZAN_SUR," &
                       " B.JDATA_NO AS J_NO, B.JMEI_SEQ AS J_SEQ, 0 AS H_NO, 0 AS H_SEQ" &
                       " FROM D07_JYU_BD AS B INNER JOIN D06_JYU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.JDATA_NO = B.JDATA_NO" &
                       " LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD WHERE B.KAISYA_CD = @p0"
            Case TaisyoSyu.Uri
                Return "SELECT B.DATA_NO, B.MEI_SEQ, B.LINE_NO, CAST(H.DEN_NO AS NVARCHAR(9)) AS DEN_NO, H.DEN_YMD, H.HAIT_YMD AS NOUKI_YMD," &
                       " H.TOKSK_CD AS TOKSIR_CD, IsNull(TK.TOKSK_RM, '') AS TOKSIR_RM, H.JIGYOU_CD, B.HIN_CD, B.HIN_NM1, B.SUR, B.TANKA, B.KIN, 0 AS ZAN_SUR," &
                       " B.JDATA_NO AS J_NO, B.JMEI_SEQ AS J_SEQ, 0 AS H_NO, 0 AS H_SEQ" &
                       " FROM D12_URI_BD AS B INNER JOIN D11_URI_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO" &
                       " LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD WHERE B.KAISYA_CD = @p0"
            Case TaisyoSyu.Htu
                Return "SELECT B.HDATA_NO AS DATA_NO, B.HMEI_SEQ AS MEI_SEQ, B.LINE_NO, H.HTU_NO AS DEN_NO, H.DEN_YMD, H.HAIT_YMD AS NOUKI_YMD," &
                       " H.SIRSK_CD AS TOKSIR_CD, IsNull(SK.SIRSK_RM, '') AS TOKSIR_RM, H.JIGYOU_CD, B.HIN_CD, B.HIN_NM1, B.SUR, B.TANKA, B.KIN," &
                       " B.SUR - IsNull((SELECT SUM(S.SUR) FROM D32_SIR_BD AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.HDATA_NO = B.HDATA_NO AND S.HMEI_SEQ = B.HMEI_SEQ), 0) AS ZAN_SUR," &
                       " B.JDATA_NO AS J_NO, B.JMEI_SEQ AS J_SEQ, B.HDATA_NO AS H_NO, B.HMEI_SEQ AS H_SEQ" &
                       " FROM D22_HTU_BD AS B INNER JOIN D21_HTU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.HDATA_NO = B.HDATA_NO" &
                       " LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = H.KAISYA_CD AND SK.SIRSK_CD = H.SIRSK_CD WHERE B.KAISYA_CD = @p0"
            Case Else
                Return "SELECT B.DATA_NO, B.MEI_SEQ, B.LINE_NO, CAST(H.DEN_NO AS NVARCHAR(9)) AS DEN_NO, H.DEN_YMD, H.HAIT_YMD AS NOUKI_YMD," &
                       " H.SIRSK_CD AS TOKSIR_CD, IsNull(SK.SIRSK_RM, '') AS TOKSIR_RM, H.JIGYOU_CD, B.HIN_CD, B.HIN_NM1, B.SUR, B.TANKA, B.KIN, 0 AS ZAN_SUR," &
                       " B.JDATA_NO AS J_NO, B.JMEI_SEQ AS J_SEQ, B.HDATA_NO AS H_NO, B.HMEI_SEQ AS H_SEQ" &
                       " FROM D32_SIR_BD AS B INNER JOIN D31_SIR_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO" &
                       " LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = H.KAISYA_CD AND SK.SIRSK_CD = H.SIRSK_CD WHERE B.KAISYA_CD = @p0"
        End Select
    End Function

    ''' <summary>The conditions of m_Joken on the base lines K, their values added to PO_Values (after @p0).</summary>
    Private Function JokenSql(ByVal PO_Values As List(Of Object)) As String
        Dim sb As New StringBuilder
        Dim add As Action(Of String, Object) = Sub(PI_Sql As String, PI_Value As Object)
                                                   PO_Values.Add(PI_Value)
                                                   sb.Append(" AND " & PI_Sql.Replace("@p", "@p" & (PO_Values.Count - 1)))
                                               End Sub
        With m_Joken
            Dim byNumber As Boolean = (.Tyohyo = TaisyoSyu.Uri Or .Tyohyo = TaisyoSyu.Sir)
            If .DenNoFr.Trim <> "" Then add(If(byNumber, "CAST(K.DEN_NO AS INT) >= @p", "K.DEN_NO >= @p"), If(byNumber, CObj(CInt(.DenNoFr)), .DenNoFr))
            If .DenNoTo.Trim <> "" Then add(If(byNumber, "CAST(K.DEN_NO AS INT) <= @p", "K.DEN_NO <= @p"), If(byNumber, CObj(CInt(.DenNoTo)), .DenNoTo))
            If .DenYmdFr.Trim <> "" Then add("K.DEN_YMD >= @p", .DenYmdFr.Replace("/", ""))
            If .DenYmdTo.Trim <> "" Then add("K.DEN_YMD <= @p", .DenYmdTo.Replace("/", ""))
            If .TokskCd.Trim <> "" And (.Tyohyo = TaisyoSyu.Jyu Or .Tyohyo = TaisyoSyu.Uri) Then add("K.TOKSIR_CD = @p", .TokskCd.Trim)
            If .SirskCd.Trim <> "" And (.Tyohyo = TaisyoSyu.Htu Or .Tyohyo = TaisyoSyu.Sir) Then add("K.TOKSIR_CD = @p", .SirskCd.Trim)
            If .HinCd.Trim <> "" Then add("K.HIN_CD = @p", .HinCd.Trim)
            If .DenJigyouCd <> "" Then add("K.JIGYOU_CD = @p", .DenJigyouCd)
        End With
        Return sb.ToString
    End Function

    ''' <summary>TAISYO: the lines of the base slips that the conditions select, by slip and line.</summary>
    Public Function FncMakeKijunDenTbl(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim values As New List(Of Object) From {FK01.gstrKaiCd}
        Dim sql As String = "SELECT K.* FROM (" & LineSql(m_Joken.Tyohyo) & ") AS K WHERE 1 = 1" & JokenSql(values) &
                            " ORDER BY K.DEN_NO, K.LINE_NO"
        Return Fill(sql, values, PO_ds, "TAISYO", PO_ErrMsg)
    End Function

    ''' <summary>JYU: the order lines that relay with the base lines (伝票分類 4).</summary>
    Public Function GetData_Jyu(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Return GetRelay(TaisyoSyu.Jyu, "4", "JYU", PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>URI: the sales lines that relay with the base lines (伝票分類 5).</summary>
    Public Function GetData_Uri(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Return GetRelay(TaisyoSyu.Uri, "5", "URI", PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>HTU: the purchase-order lines that relay with the base lines (伝票分類 0).</summary>
    Public Function GetData_Htu(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Return GetRelay(TaisyoSyu.Htu, "0", "HTU", PO_ds, PO_ErrMsg)
    End Function

    ''' <summary>SIR: the purchase lines that relay with the base lines (伝票分類 1).</summary>
    Public Function GetData_Sir(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Return GetRelay(TaisyoSyu.Sir, "1", "SIR", PO_ds, PO_ErrMsg)
    End Function

    Private Function GetRelay(ByVal PI_Syu As TaisyoSyu, ByVal PI_DenBnrCd As String, ByVal PI_Table As String, ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim values As New List(Of Object) From {FK01.gstrKaiCd}
        Dim sql As String =
            "SELECT K.DATA_NO AS Kijun_DATA_NO, K.DEN_NO AS Kijun_DEN_NO, K.MEI_SEQ AS Kijun_MEI_SEQ, K.LINE_NO AS Kijun_LINE_NO, '" & PI_DenBnrCd & "' AS DEN_BNR_CD," &
            " R.DATA_NO AS Relay_DATA_NO, R.DEN_NO AS Relay_DEN_NO, R.LINE_NO AS Relay_LINE_NO, R.DEN_YMD AS Relay_DEN_YMD, R.TOKSIR_RM AS Relay_TOKSIR_RM," &
            " R.HIN_NM1 AS Relay_HIN_NM1, R.TANKA AS Relay_TANKA, R.KIN AS Relay_KIN, R.SUR AS Relay_SUR" &
            " FROM (" & LineSql(m_Joken.Tyohyo) & ") AS K" &
            " INNER JOIN (" & LineSql(PI_Syu) & ") AS R ON (K.J_NO <> 0 AND R.J_NO = K.J_NO AND R.J_SEQ = K.J_SEQ) OR (K.H_NO <> 0 AND R.H_NO = K.H_NO AND R.H_SEQ = K.H_SEQ)" &
            " WHERE 1 = 1" & JokenSql(values) &
            " ORDER BY K.DATA_NO, K.LINE_NO, R.DEN_YMD, R.DATA_NO, R.LINE_NO"
        Return Fill(sql, values, PO_ds, PI_Table, PO_ErrMsg)
    End Function

    ''' <summary>Reads PI_Sql into table PI_Table of PO_ds (an empty table when nothing is found); 0, or -255 with PO_ErrMsg.</summary>
    Private Function Fill(ByVal PI_Sql As String, ByVal PI_Values As List(Of Object), ByVal PO_ds As DataSet, ByVal PI_Table As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim r As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(PI_Sql, PO_ds, PI_Table, PI_Values.ToArray())
        If r < 0 Then
            PO_ErrMsg = "伝票データの読み込みに失敗しました" & vbCrLf & FK01.gcnnMain.ErrorMessage
            Return -255
        End If
        If Not PO_ds.Tables.Contains(PI_Table) Then PO_ds.Tables.Add(PI_Table)
        Return 0
    End Function

End Module
