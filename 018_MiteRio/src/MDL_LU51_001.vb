Option Explicit On

Imports System.Text

''' <summary>
''' 受注No別原価表のデータ取得: the search conditions (Joken), the orders or order lines that they
''' select (work 1, FncMakeWkTbl_1) and, for those, the tables that the screen and the report read:
''' JYU_NO (one row per order, or per order line), JYU (order lines), URI (sales lines made from the
''' orders), SIR (purchase lines bought for them). A sales or purchase line belongs to the order line
''' that its JDATA_NO / JMEI_SEQ name. Values go into the SQL as parameters (@p0, @p1, ...).
''' </summary>
Module MDL_LU51_001

    ''' <summary>帳票種類（画面のラジオボタン）</summary>
    Public Enum TyohyoSyu As Integer
        ''' <summary>
        ''' The two line kinds (2 and 3) switch work 1 and JYU_NO from one entry per order to one
        ''' entry per order line.
        ''' </summary>
        JyuNoGokei = 0          '受注No別合計
        JyuNoMeisai = 1         '受注No別明細
        JyuLineNoGokei = 2      '受注行No別合計
        JyuLineNoMeisai = 3     '受注行No別明細
    End Enum

    ''' <summary>納品状況（詳細設定）</summary>
    Public Enum NohinStatus As Integer
        ''' <summary>
        ''' All adds no delivery condition. Zan keeps lines whose ordered quantity exceeds the
        ''' summed sold quantity, and Sumi keeps lines whose sold sum is nonzero. A line ordered 10
        ''' and sold 4 meets both.
        ''' </summary>
        All = 0                 '全て
        Zan = 1                 '受注残: 売上されていない数量が残る
        Sumi = 2                '売上済み: 売上がある（完納: 全明細が売上済み）
    End Enum

    ''' <summary>実行条件</summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu
        ''' <summary>
        ''' These are compared as text against JYU_NO padded on the left to nine characters, so the
        ''' bounds must already be right-justified to nine characters, or text order will not match
        ''' numeric order.
        ''' </summary>
        Dim JyuNoFr As String           '受注No（9桁右詰め）
        Dim JyuNoTo As String
        ''' <summary>
        ''' Every date bound goes through Ymd, which trims it and strips slashes, and is compared as
        ''' text against the stored day columns. An empty result means no bound.
        ''' </summary>
        Dim JyuYmdFr As String          '受注日
        Dim JyuYmdTo As String
        Dim TokskCd As String           '得意先
        Dim HinCd As String             '商品
        Dim DenJigyouCd As String       '伝票事業所
        Dim UriTiahi As Boolean         'True: 売上：仕入、False: 受注：仕入
        Dim NouhinStatus As NohinStatus
        ''' <summary>
        ''' This takes effect only with NouhinStatus Sumi and an order report (kind 0 or 1).
        ''' SumiYmdFr and SumiYmdTo are read only inside that branch.
        ''' </summary>
        Dim NouhinKanno As Boolean      '完納（全明細が売上済み）
        Dim SumiYmdFr As String         '完納日（最後の売上日）
        Dim SumiYmdTo As String
        Dim StartYmdFr As String        '開始日
        Dim StartYmdTo As String
        Dim TokTanCd As String          '得意先の担当者
        Dim TokBnrCd As String          '得意先分類
        Dim TokskKbn1 As String         '得意先区分１～５
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String
        ''' <summary>
        ''' These are applied only for the line reports. FncMakeWkTbl_1 skips them for order
        ''' reports.
        ''' </summary>
        Dim HinBnrCd1 As String         '商品分類１～３（受注行No別のみ）
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String

        ''' <summary>
        ''' Sets every String field to empty text rather than Nothing, the report kind to order
        ''' totals, and the delivery status to All.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.JyuNoGokei
            JyuNoFr = "" : JyuNoTo = ""
            JyuYmdFr = "" : JyuYmdTo = ""
            TokskCd = "" : HinCd = "" : DenJigyouCd = ""
            UriTiahi = False
            NouhinStatus = NohinStatus.All
            NouhinKanno = False
            SumiYmdFr = "" : SumiYmdTo = ""
            StartYmdFr = "" : StartYmdTo = ""
            TokTanCd = "" : TokBnrCd = ""
            TokskKbn1 = "" : TokskKbn2 = "" : TokskKbn3 = "" : TokskKbn4 = "" : TokskKbn5 = ""
            HinBnrCd1 = "" : HinBnrCd2 = "" : HinBnrCd3 = ""
        End Sub
    End Structure

    ''' <summary>ワーク１: the selected order lines (JDATA_NO, JMEI_SEQ) as a derived table, and its values.</summary>
    Private m_Wk1Sql As String = ""
    Private m_Wk1Values As New List(Of Object)

    ''' <summary>The sold quantity and last sales day of each order line.</summary>
    Private Const C_URI_SUM As String =
        "(SELECT UB.JDATA_NO, UB.JMEI_SEQ, SUM(UB.SUR) AS URI_SUR, MAX(UH.DEN_YMD) AS URI_YMD " &
        " FROM D12_URI_BD AS UB INNER JOIN D11_URI_HD AS UH ON UH.KAISYA_CD = UB.KAISYA_CD AND UH.DATA_NO = UB.DATA_NO " &
        " WHERE UB.KAISYA_CD = @p0 AND UB.JDATA_NO <> 0 GROUP BY UB.JDATA_NO, UB.JMEI_SEQ)"

    Private Function Param(ByVal PI_Value As Object) As String
        m_Wk1Values.Add(PI_Value)
        Return "@p" & (m_Wk1Values.Count - 1).ToString
    End Function

    ''' <summary>
    ''' Nothing becomes empty text. The text is then trimmed and its slashes removed, so a
    ''' yyyy/mm/dd entry is compared as yyyymmdd.
    ''' </summary>
    Private Function Ymd(ByVal PI_Text As String) As String
        Return Replace(Trim(If(PI_Text, "")), "/", "")
    End Function

    ''' <summary>
    ''' ワーク１作成: the order lines that the conditions select (for the order reports, every line of
    ''' an order that qualifies). 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' Clearing restarts the numbering at @p0 and drops the values left by an earlier run.
            m_Wk1Values.Clear()
            Dim sb As New StringBuilder
            ' This must agree with the same test in GetJyuNo, or the work table and the header
            ' rows would be built at different levels.
            Dim blnLine As Boolean = (m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai)
            ' This must be the first Param call, because C_URI_SUM and every Get query name the
            ' company as @p0 literally.
            Dim pKai As String = Param(gstrKaiCd)
            Dim w As New StringBuilder

            With m_Joken
                w.Append(" H.KAISYA_CD = " & pKai)
                ' Prefixing nine spaces and taking the right nine characters right-justifies the
                ' stored number. For example, 123 becomes six spaces followed by 123, which then
                ' sorts against the padded bounds as text.
                If Trim(.JyuNoFr) <> "" Then w.Append(" AND RIGHT('         ' + RTRIM(H.JYU_NO), 9) >= " & Param(.JyuNoFr))
                If Trim(.JyuNoTo) <> "" Then w.Append(" AND RIGHT('         ' + RTRIM(H.JYU_NO), 9) <= " & Param(.JyuNoTo))
                If Ymd(.JyuYmdFr) <> "" Then w.Append(" AND H.DEN_YMD >= " & Param(Ymd(.JyuYmdFr)))
                If Ymd(.JyuYmdTo) <> "" Then w.Append(" AND H.DEN_YMD <= " & Param(Ymd(.JyuYmdTo)))
                If Ymd(.StartYmdFr) <> "" Then w.Append(" AND H.START_YMD >= " & Param(Ymd(.StartYmdFr)))
                If Ymd(.StartYmdTo) <> "" Then w.Append(" AND H.START_YMD <= " & Param(Ymd(.StartYmdTo)))
                If Trim(.TokskCd) <> "" Then w.Append(" AND H.TOKSK_CD = " & Param(Trim(.TokskCd)))
                If Trim(.DenJigyouCd) <> "" Then w.Append(" AND H.JIGYOU_CD = " & Param(Trim(.DenJigyouCd)))
                ' TK comes from a LEFT JOIN. A condition on it in WHERE therefore also drops
                ' orders that have no customer master row, whenever such a condition is set.
                If Trim(.TokTanCd) <> "" Then w.Append(" AND TK.EIG_TNT_CD = " & Param(Trim(.TokTanCd)))
                If Trim(.TokBnrCd) <> "" Then w.Append(" AND TK.TOKSK_BNR_CD = " & Param(Trim(.TokBnrCd)))
                ' Index i maps to column TOKSK_KBN(i + 1), and empty entries add no condition.
                Dim kbn() As String = {.TokskKbn1, .TokskKbn2, .TokskKbn3, .TokskKbn4, .TokskKbn5}
                For i As Integer = 0 To kbn.Length - 1
                    If Trim(kbn(i)) <> "" Then w.Append(" AND TK.TOKSK_KBN" & (i + 1).ToString & " = " & Param(Trim(kbn(i))))
                Next
                ' The product is tested per line. For order reports, one matching line is enough
                ' to take the whole order.
                If Trim(.HinCd) <> "" Then w.Append(" AND B.HIN_CD = " & Param(Trim(.HinCd)))
                If blnLine Then
                    Dim bnr() As String = {.HinBnrCd1, .HinBnrCd2, .HinBnrCd3}
                    For i As Integer = 0 To bnr.Length - 1
                        If Trim(bnr(i)) <> "" Then w.Append(" AND HN.HIN_BNR_CD" & (i + 1).ToString & " = " & Param(Trim(bnr(i))))
                    Next
                End If
                ' IsNull counts unsold lines as 0. Ordered 10 and sold 0 is Zan but not Sumi,
                ' while ordered 10 and sold 10 is Sumi only.
                Select Case .NouhinStatus
                    Case NohinStatus.Zan
                        w.Append(" AND B.SUR > IsNull(US.URI_SUR, 0)")
                    Case NohinStatus.Sumi
                        w.Append(" AND IsNull(US.URI_SUR, 0) <> 0")
                End Select
            End With

            ' The lines that meet the conditions; an order report takes every line of their orders.
            sb.Append("SELECT H.JDATA_NO, B.JMEI_SEQ FROM D06_JYU_HD AS H")
            ' The inner join drops orders that have no lines.
            sb.Append(" INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO")
            sb.Append(" LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD")
            sb.Append(" LEFT JOIN M52_HIN AS HN ON HN.KAISYA_CD = B.KAISYA_CD AND HN.HIN_CD = B.HIN_CD")
            ' C_URI_SUM filters on @p0, so this relies on pKai having been numbered first.
            sb.Append(" LEFT JOIN " & C_URI_SUM & " AS US ON US.JDATA_NO = B.JDATA_NO AND US.JMEI_SEQ = B.JMEI_SEQ")
            ' w begins with a space, so this produces "WHERE H.KAISYA_CD = @p0 ...".
            sb.Append(" WHERE" & w.ToString)
            ' For order reports the line query becomes a subquery, and work 1 then lists every
            ' line of each order that has at least one qualifying line.
            If Not blnLine Then
                Dim sel As String = sb.ToString
                sb.Length = 0
                sb.Append("SELECT A.JDATA_NO, A.JMEI_SEQ FROM D07_JYU_BD AS A WHERE A.KAISYA_CD = " & pKai)
                ' The values collected for sel keep their numbers, because the text is reused
                ' unchanged inside the new query.
                sb.Append(" AND A.JDATA_NO IN (SELECT S.JDATA_NO FROM (" & sel & ") AS S)")
                ' Both operands are evaluated, which is harmless here.
                If m_Joken.NouhinStatus = NohinStatus.Sumi And m_Joken.NouhinKanno Then
                    ' 完納: no line of the order is left unsold; 完納日 is its last sales day.
                    Dim kanno As String = "(SELECT KB.JDATA_NO, MIN(CASE WHEN KB.SUR > IsNull(KU.URI_SUR, 0) THEN 0 ELSE 1 END) AS KANNO, MAX(IsNull(KU.URI_YMD, '')) AS SUMI_YMD" &
                                          " FROM D07_JYU_BD AS KB LEFT JOIN " & C_URI_SUM & " AS KU ON KU.JDATA_NO = KB.JDATA_NO AND KU.JMEI_SEQ = KB.JMEI_SEQ" &
                                          " WHERE KB.KAISYA_CD = " & pKai & " GROUP BY KB.JDATA_NO)"
                    sb.Append(" AND A.JDATA_NO IN (SELECT K.JDATA_NO FROM " & kanno & " AS K WHERE K.KANNO = 1")
                    ' These placeholders take the next numbers after the earlier conditions,
                    ' matching the order in which Param appended their values.
                    If Ymd(m_Joken.SumiYmdFr) <> "" Then sb.Append(" AND K.SUMI_YMD >= " & Param(Ymd(m_Joken.SumiYmdFr)))
                    If Ymd(m_Joken.SumiYmdTo) <> "" Then sb.Append(" AND K.SUMI_YMD <= " & Param(Ymd(m_Joken.SumiYmdTo)))
                    ' Closes the IN opened for the full-delivery test.
                    sb.Append(")")
                End If
            End If
            ' The parentheses let callers join the text as a derived table named W.
            m_Wk1Sql = "(" & sb.ToString & ")"
            Return 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' The trace is taken here, so it names this function rather than the method that
            ' threw.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

    ''' <summary>Runs PI_Sql (work 1 and its values joined) into table PI_TableNm of PO_ds. 0 / -255.</summary>
    Private Function Fill(ByVal PI_Sql As String, ByVal PO_ds As DataSet, ByVal PI_TableNm As String, ByVal PI_What As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' The whole value list is passed, because each query embeds work 1 with all its
        ' placeholders.
        If gcnnMain.ExecuteAdapter(PI_Sql, PO_ds, PI_TableNm, m_Wk1Values.ToArray()) < 0 Then
            PO_ErrMsg = PI_What & "の読み込みに失敗しました" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        ' Adds an empty table of that name if none exists after the fill, so callers can read
        ' Tables(PI_TableNm) without a check.
        If Not PO_ds.Tables.Contains(PI_TableNm) Then PO_ds.Tables.Add(PI_TableNm)
        Return 0
    End Function

    ''' <summary>JYU_NO: one row per selected order (per order line for the line reports).</summary>
    Public Function GetJyuNo(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' This must match the test in FncMakeWkTbl_1.
        Dim blnLine As Boolean = (m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai)
        Dim sb As New StringBuilder
        sb.Append("SELECT H.JDATA_NO, H.JYU_NO, H.DEN_YMD, IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, IsNull(TN.TAN_RM, '') AS TAN_RM")
        ' LINE_NO and HIN_NM1 exist only in line mode. The display code reads LINE_NO only for a
        ' line report.
        If blnLine Then sb.Append(", B.LINE_NO, B.HIN_NM1")
        sb.Append(" FROM D06_JYU_HD AS H")
        If blnLine Then
            sb.Append(" INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO")
            ' In line mode each header row is repeated once for each selected line.
            sb.Append(" INNER JOIN " & m_Wk1Sql & " AS W ON W.JDATA_NO = B.JDATA_NO AND W.JMEI_SEQ = B.JMEI_SEQ")
        End If
        sb.Append(" LEFT JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = H.KAISYA_CD AND TK.TOKSK_CD = H.TOKSK_CD")
        sb.Append(" LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = H.KAISYA_CD AND TN.TAN_CD = H.TAN_CD")
        sb.Append(" WHERE H.KAISYA_CD = @p0")
        If blnLine Then
            sb.Append(" ORDER BY H.JYU_NO, B.LINE_NO")
        Else
            ' In order mode IN is used instead of a join, so an order with several lines in work 1
            ' still yields one row.
            sb.Append(" AND H.JDATA_NO IN (SELECT W.JDATA_NO FROM " & m_Wk1Sql & " AS W) ORDER BY H.JYU_NO")
        End If
        Return Fill(sb.ToString, PO_ds, C_TABLE_JYU_NO, "受注データ", PO_ErrMsg)
    End Function

    ''' <summary>JYU: the selected order lines.</summary>
    Public Function GetData_Jyu(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' For order reports work 1 already holds every line of each qualifying order, so this
        ' returns whole orders.
        Dim sql As String =
            "SELECT B.JDATA_NO, B.LINE_NO, B.HIN_NM1, B.SUR, H.TAX_PROC_FL, B.TANKA, B.ZEIOFF, IsNull(TN.TAN_RM, '') AS TAN_RM, H.DEN_YMD" &
            " FROM D07_JYU_BD AS B" &
            " INNER JOIN " & m_Wk1Sql & " AS W ON W.JDATA_NO = B.JDATA_NO AND W.JMEI_SEQ = B.JMEI_SEQ" &
            " INNER JOIN D06_JYU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.JDATA_NO = B.JDATA_NO" &
            " LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = H.KAISYA_CD AND TN.TAN_CD = H.TAN_CD" &
            " WHERE B.KAISYA_CD = @p0 ORDER BY B.JDATA_NO, B.LINE_NO"
        Return Fill(sql, PO_ds, C_TABLE_JYU, "受注明細", PO_ErrMsg)
    End Function

    ''' <summary>URI: the sales lines made from the selected order lines (LINE_NO is the order line's).</summary>
    Public Function GetData_Uri(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' LINE_NO comes from the order line so that the display can filter sales by order line.
        ' The sales line's own number is renamed URI_LINE_NO to avoid a clash.
        Dim sql As String =
            "SELECT UB.JDATA_NO, JB.LINE_NO, UB.DATA_NO, UB.LINE_NO AS URI_LINE_NO, UB.HIN_NM1, UB.SUR, UH.TAX_PROC_FL, UB.TANKA, UB.ZEIOFF," &
            " IsNull(TN.TAN_RM, '') AS TAN_RM, UH.DEN_YMD" &
            " FROM D12_URI_BD AS UB" &
            " INNER JOIN " & m_Wk1Sql & " AS W ON W.JDATA_NO = UB.JDATA_NO AND W.JMEI_SEQ = UB.JMEI_SEQ" &
            " INNER JOIN D07_JYU_BD AS JB ON JB.KAISYA_CD = UB.KAISYA_CD AND JB.JDATA_NO = UB.JDATA_NO AND JB.JMEI_SEQ = UB.JMEI_SEQ" &
            " INNER JOIN D11_URI_HD AS UH ON UH.KAISYA_CD = UB.KAISYA_CD AND UH.DATA_NO = UB.DATA_NO" &
            " LEFT JOIN M29_TANTO AS TN ON TN.KAISYA_CD = UH.KAISYA_CD AND TN.TAN_CD = UH.TAN_CD" &
            " WHERE UB.KAISYA_CD = @p0 ORDER BY UB.JDATA_NO, UB.DATA_NO, UB.LINE_NO"
        Return Fill(sql, PO_ds, C_TABLE_URI, "売上明細", PO_ErrMsg)
    End Function

    ''' <summary>SIR: the purchase lines bought for the selected order lines (LINE_NO is the order line's).</summary>
    Public Function GetData_Sir(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' The same pattern as URI, for purchases. The join to work 1 excludes purchase lines tied
        ' to order lines that were not selected.
        Dim sql As String =
            "SELECT SB.JDATA_NO, JB.LINE_NO, SB.DATA_NO, SB.LINE_NO AS SIR_LINE_NO, SH.DEN_YMD AS SIR_YMD, IsNull(SK.SIRSK_RM, '') AS SIRSK_RM," &
            " SB.HIN_NM1, SB.SUR, SH.TAX_PROC_FL, SB.TANKA, SB.ZEIOFF" &
            " FROM D32_SIR_BD AS SB" &
            " INNER JOIN " & m_Wk1Sql & " AS W ON W.JDATA_NO = SB.JDATA_NO AND W.JMEI_SEQ = SB.JMEI_SEQ" &
            " INNER JOIN D07_JYU_BD AS JB ON JB.KAISYA_CD = SB.KAISYA_CD AND JB.JDATA_NO = SB.JDATA_NO AND JB.JMEI_SEQ = SB.JMEI_SEQ" &
            " INNER JOIN D31_SIR_HD AS SH ON SH.KAISYA_CD = SB.KAISYA_CD AND SH.DATA_NO = SB.DATA_NO" &
            " LEFT JOIN M42_SIRSK AS SK ON SK.KAISYA_CD = SH.KAISYA_CD AND SK.SIRSK_CD = SH.SIRSK_CD" &
            " WHERE SB.KAISYA_CD = @p0 ORDER BY SB.JDATA_NO, SB.DATA_NO, SB.LINE_NO"
        Return Fill(sql, PO_ds, C_TABLE_SIR, "仕入明細", PO_ErrMsg)
    End Function

End Module
