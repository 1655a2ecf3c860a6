' Loads purchase detail lines of one item class, with their return history, into two shared module
' lists, and later writes the user's return edits back to the database. Read_SirHenData gets its
' query from MakeSqlRead and walks the joined rows. Each change of header number or detail
' sequence becomes one gtypBd entry in g_SirBd, and AddToHdList registers that detail's header
' once in g_SirHd and hands back the index kept in HdIdx. Past returns pile up in each detail's
' HenkLst along with running totals. UpdateDbFromList runs in one transaction: it locks each
' touched header and raises its counter once, deletes, rewrites or inserts return records, then
' rebuilds each touched header's R31 history. It depends on the lists built by the last
' Read_SirHenData call, because details reach their header only through HdIdx.
Imports CASTCommon
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win


Module MDL_D33_001

    '================================================================================
    '  概要  ：仕入返却入力
    '  機能  ：
    '--------------------------------------------------------------------------------
    '  引数  ：
    '  返値  ：
    '================================================================================


    '帳票クラス
    Public g_clsSir As CLS_D31_Sir
    '検索条件(ヘッダ情報)
    Public Structure gtypHd
        ''' <summary>
        ''' Header record, one per DATA_NO in g_SirHd. Its fields are filled from D31_SIR_HD columns
        ''' plus the names looked up from M37 and M42.
        ''' </summary>
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public DEN_YMD As String
        Public START_YMD As String
        Public HAIT_YMD As String
        Public HAIT_TIME As String
        Public HAIT_KBN As String
        Public END_YMD As String
        Public HENK_TIME As String
        Public HENK_KBN As String
        Public KIKAN As String
        Public DEN_NO As Integer
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public SIME_YMD As String
        Public KEIJO_FL As FKDef.genmKeijoFl
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public MEMO As String
        Public CHECK_FL As Integer
        Public DEN_FL As Integer
        Public TENSO_FL As FKDef.genmTensoFl
        Public SIH_FL As Integer
        ''' <summary>
        ''' Counter value read with the header. UpdateDbFromList passes it to Lock_D31_SIR_HD the
        ''' first time the header is touched in a save.
        ''' </summary>
        Public CNTER As Integer
        Public HAIT_KBN_NM As String
        Public HENK_KBN_NM As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public SIRSK_RM As String
        ''' <summary>
        ''' Set True by UpdateDbFromList once this header's counter has been raised in the running
        ''' transaction. It stops the same header from being locked twice and picks which headers
        ''' get their R31 history rebuilt. SetToStructHd resets it to False on every load.
        ''' </summary>
        Public IsUpdCnter As Boolean

        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            DEN_YMD = ""
            START_YMD = ""
            HAIT_YMD = ""
            HAIT_TIME = ""
            HAIT_KBN = ""
            END_YMD = ""
            HENK_TIME = ""
            HENK_KBN = ""
            KIKAN = ""
            DEN_NO = 0
            SIHSK_CD = ""
            SIRSK_CD = ""
            CHOKUSO_CD = ""
            CHOKUSO_NM1 = ""
            CHOKUSO_NM2 = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            SIME_YMD = ""
            KEIJO_FL = FKDef.genmKeijoFl.Mi
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            MEMO = ""
            CHECK_FL = 0
            DEN_FL = 0
            TENSO_FL = FKDef.genmTensoFl.Mi
            SIH_FL = 0
            CNTER = -1
            HAIT_KBN_NM = ""
            HENK_KBN_NM = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            IsUpdCnter = False
        End Sub
    End Structure
    '一覧表示部返却情報(Hd/Bd両方)
    Public g_SirHd As New List(Of gtypHd)
    '返却情報(Bd)
    Public g_SirBd As New List(Of gtypBd)

    ''' <summary>
    ''' One stored return of a detail, holding the date and quantity from D33. When DelChk is True
    ''' the return is deleted on save; otherwise it is rewritten with its current HENK_SUR.
    ''' </summary>
    Public Structure gtypHenkyak
        Public HENK_YMD As String
        Public HENK_SUR As Decimal
        Public DelChk As Boolean
        Public Sub Initialize()
            HENK_YMD = ""
            HENK_SUR = 0
            DelChk = False
        End Sub
    End Structure
    ''' <summary>
    ''' Detail record, one per (DATA_NO, MEI_SEQ) pair, kept in g_SirBd.
    ''' </summary>
    Public Structure gtypBd
        ''' <summary>
        ''' Position in g_SirHd, not a key. It is valid only against the g_SirHd built by the same
        ''' Read_SirHenData call.
        ''' </summary>
        Public HdIdx As Integer         '親のIndex
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public KOUSEIHIN_FL As FKDef.genmKouseiHinFl
        Public SUR As Decimal
        Public TANI_NM As String
        Public MEI_START_YMD As String
        Public MEI_END_YMD As String
        Public KIKAN As String
        Public BIKOU As String
        Public CHECK_MK As Integer

        Public Zen_HENK_SUR_Total As Decimal    '前回返却時返却数量のトータル
        ''' <summary>
        ''' Equals SUR minus Zen_HENK_SUR_Total. For example, SUR 10 with stored returns of 3 and 4
        ''' gives a total of 7 and a remainder of 3.
        ''' </summary>
        Public HENK_ZAN_SUR As Decimal          '返却残数量
        Public KON_HENK_YMD As String           '今回の返却日
        ''' <summary>
        ''' A nonzero value means a new return to insert under KON_HENK_YMD. Zero means nothing new
        ''' for this detail.
        ''' </summary>
        Public KON_HENK_SUR As Decimal          '今回の返却数量

        Public HenkLst As List(Of gtypHenkyak)

        Public Sub Initialize()
            HdIdx = -1
            MEI_SEQ = 0
            LINE_NO = 0
            SOUKO_CD = ""
            HIN_CD = ""
            HIN_NM1 = ""
            KIKAKU = ""
            KOUSEIHIN_FL = FKDef.genmKouseiHinFl.Ippan
            SUR = 0
            TANI_NM = ""
            MEI_START_YMD = ""
            MEI_END_YMD = ""
            KIKAN = ""
            BIKOU = ""
            CHECK_MK = 0

            Zen_HENK_SUR_Total = 0
            HENK_ZAN_SUR = 0
            KON_HENK_YMD = ""
            KON_HENK_SUR = 0

            ' A fresh list is created rather than the old one reused. gtypBd is a value type, so
            ' the copy already stored in g_SirBd keeps its own list; sharing one list would merge
            ' the return history of consecutive details.
            HenkLst = New List(Of gtypHenkyak)
            HenkLst.Clear()

        End Sub

    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead, where an empty string or zero means no filter on that
    ''' field.
    ''' </summary>
    Public Structure gtypReadJoken
        Public MeiEndYmd_Fr As String
        Public MeiEndYmd_To As String
        Public HenkTanCd As String      '返却担当者
        Public DataNo As Integer
        ''' <summary>
        ''' Used only when DataNo is 0; a nonzero DataNo takes precedence.
        ''' </summary>
        Public DenNo As Integer
        Public HinBnrCd1 As String
        Public SirskCd As String
        Public HinCd As String
        ''' <summary>
        ''' When True, details whose stored returns add up exactly to their quantity are left out of
        ''' the result.
        ''' </summary>
        Public HenkZanOnly As Boolean
        Public Sub Initialize()
            MeiEndYmd_Fr = ""
            MeiEndYmd_To = ""
            HenkTanCd = ""
            DataNo = 0
            DenNo = 0
            HinBnrCd1 = ""
            SirskCd = ""
            HinCd = ""
            HenkZanOnly = False
        End Sub
    End Structure

    ''' <summary>
    ''' 仕入データ、仕入返却データをDBから読み込み、リストに展開します。
    ''' </summary>
    ''' <param name="PI_ReadJoken">[  IN]検索条件</param>
    ''' <param name="PO_ErrMsg">  [ OUT]エラーメッセージ</param>
    ''' <returns>0   :正常終了
    ''' 15  :該当なし
    ''' それ以外:エラー
    ''' </returns>
    Public Function Read_SirHenData(ByVal PI_ReadJoken As gtypReadJoken, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success and 15 when the query reports Inv. Any other failure returns -255
        ' with PO_ErrMsg set. Both lists are cleared first, so after a failure they may be empty
        ' or hold only part of the rows.
        Const FUN_NM As String = "15_Sir.MDL_D33_001.Read_SirHenData"
        Dim RtCd As Integer = -255  'プロシージャの戻り値

        Dim Cm01Err As Com01Def.Com01Err   '関数の戻り値Enumの受け皿
        Dim SqlStr As String = ""
        Dim Ds As DataSet = Nothing
        ' Short.MinValue means no detail has been seen yet. The first row therefore always starts
        ' a detail, and nothing is flushed before one exists.
        Dim wHdNo As Integer = Short.MinValue
        Dim wBdNo As Integer = Short.MinValue
        Dim wHd As New gtypHd()
        Dim wBd As New gtypBd()
        Dim wHenkyak As New gtypHenkyak()

        Try
            PO_ErrMsg = ""
            g_SirHd.Clear()
            g_SirBd.Clear()


            '==============================
            '   SQL文作成
            '==============================
            SqlStr = MakeSqlRead(PI_ReadJoken)

            '==============================
            '   SELECT実行
            '==============================
            Ds = New DataSet()
            Cm01Err = FK01.gcnnMain.ExecuteAdapter(SqlStr, Ds, "")

            ' Only Inv is treated as no matching data (15). Every other non-Ok result keeps -255.
            If Cm01Err <> Com01Def.Com01Err.Ok Then
                If Cm01Err = Com01Def.Com01Err.Inv Then
                    RtCd = 15
                    Exit Try
                Else
                    PO_ErrMsg = "仕入データ、仕入返却データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            '==============================
            '  Ds –> Struct -> List
            '==============================
            For wR As Integer = 0 To Ds.Tables(0).Rows.Count - 1
                ' The ORDER BY keeps all rows of one detail next to each other: one row per stored
                ' return, or a single row with empty return columns. A new detail begins when
                ' DATA_NO or MEI_SEQ differs from the previous row.
                Dim dr As DataRow = Ds.Tables(0).Rows(wR)

                'レコードが切り替わった場合
                If CInt(dr("DATA_NO")) <> wHdNo OrElse CInt(dr("MEI_SEQ")) <> wBdNo Then

                    ' Flushes the finished detail, with its accumulated returns, before wBd is
                    ' reloaded. The list stores a copy, so reloading wBd does not change the
                    ' stored entry.
                    If wBdNo <> Short.MinValue Then
                        g_SirBd.Add(wBd)
                    End If

                    ' SetToStructBd has to run before AddToHdList. Its Initialize resets HdIdx to
                    ' -1, which AddToHdList then overwrites with the header's list index.
                    wHdNo = CInt(dr("DATA_NO"))
                    wBdNo = CInt(dr("MEI_SEQ"))

                    '仕入ヘッダ
                    SetToStructHd(dr, wHd)

                    '仕入明細
                    SetToStructBd(dr, wBd)

                    'ヘッダをリストへ追加
                    If AddToHdList(wHd, wBd.HdIdx, PO_ErrMsg) <> 0 Then
                        ' A failed header registration leaves RtCd at -255, with the message set
                        ' by AddToHdList.
                        Exit Try
                    End If
                End If

                '返却日が入っていた場合
                If CStr(dr("HENK_YMD")).Trim() <> "" OrElse CDec(dr("HENK_SUR")) <> 0 Then
                    wHenkyak.Initialize()
                    wHenkyak.HENK_YMD = CStr(dr("HENK_YMD")).Trim()
                    wHenkyak.HENK_SUR = CDec(dr("HENK_SUR"))
                    wHenkyak.DelChk = False

                    wBd.HenkLst.Add(wHenkyak)

                    ' Running totals are updated per return row. For example, SUR 5 with returns
                    ' of 2 and then 1 gives totals of 2 and 3, and remainders of 3 and 2.
                    wBd.Zen_HENK_SUR_Total += wHenkyak.HENK_SUR
                    wBd.HENK_ZAN_SUR = wBd.SUR - wBd.Zen_HENK_SUR_Total

                End If

            Next wR
            ' The last detail has no following row to trigger its flush, so it is added after the
            ' loop.
            g_SirBd.Add(wBd)

            '================================
            ' 終了処理
            '================================
            RtCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stF As StackFrame = st.GetFrame(0)
            ' The message is the exception text followed by the type and name of the method in
            ' frame 0 of a new stack trace.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stF.GetMethod.ReflectedType.ToString + vbCrLf + stF.GetMethod.Name

        Finally
            Try
                ' The DataSet is disposed on every path. An error while disposing is swallowed so
                ' it cannot replace the real result.
                If Not (Ds Is Nothing) Then
                    Ds.Dispose()
                    Ds = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try

        End Try

        Return RtCd
    End Function

    ''' <summary>
    ''' 仕入データ、仕入返却データ読込用SQL組み立て
    ''' </summary>
    ''' <param name="PI_ReadJoken">[  IN]検索条件</param>
    ''' <returns>SQL文</returns>
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken) As String

        ' Builds one SELECT joining header D31 to detail D32 with an inner join, so headers
        ' without details never appear. D33 is left-joined, giving one output row per stored
        ' return or one row with NULLs. M37 is joined twice, M42 once, and M52 and M62 for item
        ' filters. Values are written inline as literals, with single quotes doubled.
        Const FUN_NM As String = "15_Sir.MDL_D33_001.MakeSqlRead"
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D31.KAISYA_CD, ")
        strSQL.AppendLine(" D31.DATA_NO, ")
        strSQL.AppendLine(" D31.DEN_YMD, ")
        strSQL.AppendLine(" D31.START_YMD, ")
        strSQL.AppendLine(" D31.HAIT_YMD, ")
        strSQL.AppendLine(" D31.HAIT_TIME, ")
        strSQL.AppendLine(" D31.HAIT_KBN, ")
        strSQL.AppendLine(" D31.END_YMD, ")
        strSQL.AppendLine(" D31.HENK_TIME, ")
        strSQL.AppendLine(" D31.HENK_KBN, ")
        strSQL.AppendLine(" D31.KIKAN, ")
        strSQL.AppendLine(" D31.DEN_NO, ")
        strSQL.AppendLine(" D31.SIHSK_CD, ")
        strSQL.AppendLine(" D31.SIRSK_CD, ")
        strSQL.AppendLine(" D31.CHOKUSO_CD, ")
        strSQL.AppendLine(" D31.CHOKUSO_NM1, ")
        strSQL.AppendLine(" D31.CHOKUSO_NM2, ")
        strSQL.AppendLine(" D31.POST_NO, ")
        strSQL.AppendLine(" D31.ADR1, ")
        strSQL.AppendLine(" D31.ADR2, ")
        strSQL.AppendLine(" D31.TELNO, ")
        strSQL.AppendLine(" D31.SIME_YMD, ")
        strSQL.AppendLine(" D31.KEIJO_FL, ")
        strSQL.AppendLine(" D31.TEKI_CD, ")
        strSQL.AppendLine(" D31.TEKI_NM1, ")
        strSQL.AppendLine(" D31.TEKI_NM2, ")
        strSQL.AppendLine(" D31.MEMO, ")
        strSQL.AppendLine(" D31.CHECK_FL, ")
        strSQL.AppendLine(" D31.DEN_FL, ")
        strSQL.AppendLine(" D31.TENSO_FL, ")
        strSQL.AppendLine(" D31.SIH_FL, ")
        strSQL.AppendLine(" D31.CNTER, ")
        ' The two M37 joins, told apart by HAIHEN_FL, give the names for HAIT_KBN and HENK_KBN.
        ' ISNULL turns missing names into '', so CStr in SetToStructHd does not throw.
        strSQL.AppendLine(" ISNULL(M37_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
        strSQL.AppendLine(" ISNULL(M37_2.HAIHEN_NM, '') AS HENK_KBN_NM, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_NM1, '') AS SIRSK_NM1, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_NM2, '') AS SIRSK_NM2, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")
        strSQL.AppendLine(" D32.MEI_SEQ, ")
        strSQL.AppendLine(" D32.LINE_NO, ")
        strSQL.AppendLine(" D32.SOUKO_CD, ")
        strSQL.AppendLine(" D32.HIN_CD, ")
        strSQL.AppendLine(" D32.HIN_NM1, ")
        strSQL.AppendLine(" D32.KIKAKU, ")
        strSQL.AppendLine(" D32.KOUSEIHIN_FL, ")
        strSQL.AppendLine(" D32.SUR, ")
        strSQL.AppendLine(" D32.TANI_NM, ")
        strSQL.AppendLine(" D32.MEI_START_YMD, ")
        strSQL.AppendLine(" D32.MEI_END_YMD, ")
        ' Aliased because D31 also has KIKAN; SetToStructBd reads this column as Bd_KIKAN.
        strSQL.AppendLine(" D32.KIKAN AS Bd_KIKAN, ")
        strSQL.AppendLine(" D32.BIKOU, ")
        strSQL.AppendLine(" D32.CHECK_MK, ")
        ' ISNULL turns a missing return into '' and 0, which Read_SirHenData takes as no return.
        strSQL.AppendLine(" ISNULL(D33.HENK_YMD, '') AS HENK_YMD, ")
        strSQL.AppendLine(" ISNULL(D33.HENK_SUR, 0) AS HENK_SUR ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D31_SIR_HD AS D31 ")
        strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS M37_1 ON ")
        strSQL.AppendLine("  (D31.KAISYA_CD = M37_1.KAISYA_CD AND ")
        strSQL.AppendLine("   M37_1.HAIHEN_FL = " & FKDef.genmHaihenFl.SirHaitatu & " AND ")
        strSQL.AppendLine("   D31.HAIT_KBN = M37_1.HAIHEN_CD) ")
        strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS M37_2 ON ")
        strSQL.AppendLine("  (D31.KAISYA_CD = M37_2.KAISYA_CD AND ")
        strSQL.AppendLine("   M37_2.HAIHEN_FL = " & FKDef.genmHaihenFl.SirHenkyaku & " AND ")
        strSQL.AppendLine("   D31.HENK_KBN = M37_2.HAIHEN_CD) ")
        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
        strSQL.AppendLine("  (D31.KAISYA_CD = M42.KAISYA_CD AND ")
        strSQL.AppendLine("   D31.SIRSK_CD = M42.SIRSK_CD) ")
        strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
        strSQL.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
        strSQL.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
        If PI_ReadJoken.HenkZanOnly Then
            ' D33_G is a second join to the return table, used only by the SUM in HAVING. D33
            ' still supplies one output row per return.
            strSQL.AppendLine(" LEFT JOIN D33_SIR_HENKYAK AS D33_G ON ")
            strSQL.AppendLine("  (D32.KAISYA_CD = D33_G.KAISYA_CD AND ")
            strSQL.AppendLine("   D32.DATA_NO = D33_G.DATA_NO AND ")
            strSQL.AppendLine("   D32.MEI_SEQ = D33_G.MEI_SEQ) ")
        End If
        strSQL.AppendLine(" LEFT JOIN D33_SIR_HENKYAK AS D33 ON ")
        strSQL.AppendLine("  (D32.KAISYA_CD = D33.KAISYA_CD AND ")
        strSQL.AppendLine("   D32.DATA_NO = D33.DATA_NO AND ")
        strSQL.AppendLine("   D32.MEI_SEQ = D33.MEI_SEQ) ")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  (D32.KAISYA_CD = M52.KAISYA_CD AND ")
        strSQL.AppendLine("   D32.HIN_CD = M52.HIN_CD) ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
        strSQL.AppendLine("  (D32.KAISYA_CD = M62.KAISYA_CD AND ")
        strSQL.AppendLine("   D32.HIN_SYU_CD = M62.HIN_SYU_CD) ")
        strSQL.AppendLine("WHERE ")
        ' This M62 condition sits in WHERE, so details whose item kind has no M62 row are dropped
        ' despite the LEFT JOIN. A HinBnrCd1 filter on M52 has the same effect.
        strSQL.AppendLine(" M62.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")

        ' Zero-quantity detail lines are never loaded.
        strSQL.AppendLine(" D32.SUR <> 0 AND ")

        ' Each optional condition ends in AND, and the company condition at the end closes the
        ' chain, so that condition must stay last. Dates are compared as strings, so the inputs
        ' must use the column's format.
        If PI_ReadJoken.MeiEndYmd_Fr.Trim() <> "" Then
            strSQL.AppendLine(" D32.MEI_END_YMD >= '" & PI_ReadJoken.MeiEndYmd_Fr.Replace("'", "''") & "' AND ")
        End If
        If PI_ReadJoken.MeiEndYmd_To.Trim() <> "" Then
            strSQL.AppendLine(" D32.MEI_END_YMD <= '" & PI_ReadJoken.MeiEndYmd_To.Replace("'", "''") & "' AND ")
        End If
        '--------------------------------------------------------
        If PI_ReadJoken.DataNo <> 0 Then
            strSQL.AppendLine(" D31.DATA_NO = " & PI_ReadJoken.DataNo & " AND ")
        End If
        ' DenNo is applied only when no DataNo is given.
        If PI_ReadJoken.DataNo = 0 AndAlso PI_ReadJoken.DenNo <> 0 Then
            strSQL.AppendLine(" D31.DEN_NO = " & PI_ReadJoken.DenNo & " AND ")
        End If
        If PI_ReadJoken.HinBnrCd1.Trim() <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & PI_ReadJoken.HinBnrCd1.Replace("'", "''") & "' AND ")
        End If
        If PI_ReadJoken.SirskCd.Trim() <> "" Then
            strSQL.AppendLine(" D31.SIRSK_CD = '" & PI_ReadJoken.SirskCd.Replace("'", "''") & "' AND ")
        End If
        If PI_ReadJoken.HinCd.Trim() <> "" Then
            strSQL.AppendLine(" D32.HIN_CD = '" & PI_ReadJoken.HinCd.Replace("'", "''") & "' AND ")
        End If
        ' Limits the result to the company code held in FK01.gstrKaiCd.
        strSQL.AppendLine(" D31.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

        If PI_ReadJoken.HenkZanOnly Then
            ' GROUP BY lists every selected column that is not aggregated, which HAVING needs in
            ' order to use SUM. Each group is one D33 row combined with all D33_G rows of the same
            ' detail.
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D31.KAISYA_CD, ")
            strSQL.AppendLine(" D31.DATA_NO, ")
            strSQL.AppendLine(" D31.DEN_YMD, ")
            strSQL.AppendLine(" D31.START_YMD, ")
            strSQL.AppendLine(" D31.HAIT_YMD, ")
            strSQL.AppendLine(" D31.HAIT_TIME, ")
            strSQL.AppendLine(" D31.HAIT_KBN, ")
            strSQL.AppendLine(" D31.END_YMD, ")
            strSQL.AppendLine(" D31.HENK_TIME, ")
            strSQL.AppendLine(" D31.HENK_KBN, ")
            strSQL.AppendLine(" D31.KIKAN, ")
            strSQL.AppendLine(" D31.DEN_NO, ")
            strSQL.AppendLine(" D31.SIHSK_CD, ")
            strSQL.AppendLine(" D31.SIRSK_CD, ")
            strSQL.AppendLine(" D31.CHOKUSO_CD, ")
            strSQL.AppendLine(" D31.CHOKUSO_NM1, ")
            strSQL.AppendLine(" D31.CHOKUSO_NM2, ")
            strSQL.AppendLine(" D31.POST_NO, ")
            strSQL.AppendLine(" D31.ADR1, ")
            strSQL.AppendLine(" D31.ADR2, ")
            strSQL.AppendLine(" D31.TELNO, ")
            strSQL.AppendLine(" D31.SIME_YMD, ")
            strSQL.AppendLine(" D31.KEIJO_FL, ")
            strSQL.AppendLine(" D31.TEKI_CD, ")
            strSQL.AppendLine(" D31.TEKI_NM1, ")
            strSQL.AppendLine(" D31.TEKI_NM2, ")
            strSQL.AppendLine(" D31.MEMO, ")
            strSQL.AppendLine(" D31.CHECK_FL, ")
            strSQL.AppendLine(" D31.DEN_FL, ")
            strSQL.AppendLine(" D31.TENSO_FL, ")
            strSQL.AppendLine(" D31.SIH_FL, ")
            strSQL.AppendLine(" D31.CNTER, ")
            strSQL.AppendLine(" M37_1.HAIHEN_NM, ")
            strSQL.AppendLine(" M37_2.HAIHEN_NM, ")
            strSQL.AppendLine(" M42.SIRSK_NM1, ")
            strSQL.AppendLine(" M42.SIRSK_NM2, ")
            strSQL.AppendLine(" M42.SIRSK_RM, ")
            strSQL.AppendLine(" D32.MEI_SEQ, ")
            strSQL.AppendLine(" D32.LINE_NO, ")
            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            strSQL.AppendLine(" D32.HIN_NM1, ")
            strSQL.AppendLine(" D32.KIKAKU, ")
            strSQL.AppendLine(" D32.KOUSEIHIN_FL, ")
            strSQL.AppendLine(" D32.SUR, ")
            strSQL.AppendLine(" D32.TANI_NM, ")
            strSQL.AppendLine(" D32.MEI_START_YMD, ")
            strSQL.AppendLine(" D32.MEI_END_YMD, ")
            strSQL.AppendLine(" D32.KIKAN, ")
            strSQL.AppendLine(" D32.BIKOU, ")
            strSQL.AppendLine(" D32.CHECK_MK, ")
            strSQL.AppendLine(" D33.HENK_YMD, ")
            strSQL.AppendLine(" D33.HENK_SUR ")

            strSQL.AppendLine("HAVING ")
            ' A detail is kept when it has no returns (SUM is NULL) or when its returns differ
            ' from SUR. For example, SUR 10 with returns of 4 and 6 sums to 10 and is dropped;
            ' with only the 4 it is kept.
            strSQL.AppendLine(" (SUM(D33_G.HENK_SUR) IS NULL) OR ")
            strSQL.AppendLine(" (D32.SUR <> SUM(D33_G.HENK_SUR)) ")

        End If

        ' This order groups rows by detail, which Read_SirHenData's change check relies on, and
        ' lists each detail's returns by date.
        strSQL.AppendLine("ORDER BY ")

        strSQL.AppendLine(" D32.MEI_END_YMD, D31.DEN_NO, D31.DATA_NO, ")

        strSQL.AppendLine(" D32.LINE_NO, D32.MEI_SEQ, ")
        strSQL.AppendLine(" D33.HENK_YMD ")

        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' 仕入ヘッダ部データ転送(再読込・D31・再読込)
    ''' </summary>
    ''' <param name="PI_dr">  [  IN]DB読込データ</param>
    ''' <param name="PO_Struct">[ OUT]構造体データ</param>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypHd)

        ' Copies one row's header columns into PO_Struct, trimming strings. It runs for every
        ' detail, but AddToHdList keeps only the first copy of each DATA_NO. Columns read here
        ' without ISNULL make CStr or CInt throw on NULL, and Read_SirHenData catches that and
        ' reports an error.
        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.START_YMD = CStr(PI_dr.Item("START_YMD")).Trim
        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
        PO_Struct.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim
        PO_Struct.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim
        PO_Struct.END_YMD = CStr(PI_dr.Item("END_YMD")).Trim
        PO_Struct.HENK_TIME = CStr(PI_dr.Item("HENK_TIME")).Trim
        PO_Struct.HENK_KBN = CStr(PI_dr.Item("HENK_KBN")).Trim
        PO_Struct.KIKAN = CStr(PI_dr.Item("KIKAN")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_Struct.SIHSK_CD = CStr(PI_dr.Item("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        PO_Struct.CHOKUSO_CD = CStr(PI_dr.Item("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr.Item("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr.Item("CHOKUSO_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim
        ' The integer becomes the enum by implicit conversion, as with TENSO_FL below.
        PO_Struct.KEIJO_FL = CInt(PI_dr.Item("KEIJO_FL"))
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr.Item("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr.Item("TEKI_NM2")).Trim
        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr.Item("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.TENSO_FL = CInt(PI_dr.Item("TENSO_FL"))
        PO_Struct.SIH_FL = CInt(PI_dr.Item("SIH_FL"))
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))
        PO_Struct.HAIT_KBN_NM = CStr(PI_dr.Item("HAIT_KBN_NM")).Trim
        PO_Struct.HENK_KBN_NM = CStr(PI_dr.Item("HENK_KBN_NM")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim
        PO_Struct.IsUpdCnter = False

    End Sub

    ''' <summary>
    ''' 仕入明細部データ転送(再読込・D32結合)
    ''' </summary>
    ''' <param name="PI_dr">  [  IN]DB読込データ</param>
    ''' <param name="PO_Struct">[ OUT]構造体データ</param>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypBd)

        ' Initialize sets HdIdx to -1 and gives the detail a new, empty HenkLst, so each detail
        ' owns its own list.
        PO_Struct.Initialize()

        PO_Struct.MEI_SEQ = CInt(PI_dr.Item("MEI_SEQ"))
        PO_Struct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.KOUSEIHIN_FL = CInt(PI_dr.Item("KOUSEIHIN_FL"))
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
        PO_Struct.MEI_START_YMD = CStr(PI_dr.Item("MEI_START_YMD")).Trim
        PO_Struct.MEI_END_YMD = CStr(PI_dr.Item("MEI_END_YMD")).Trim
        PO_Struct.KIKAN = CStr(PI_dr.Item("Bd_KIKAN")).Trim
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_Struct.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))

        PO_Struct.Zen_HENK_SUR_Total = 0
        ' The remainder starts at the full quantity, and Read_SirHenData lowers it for each return
        ' row.
        PO_Struct.HENK_ZAN_SUR = PO_Struct.SUR
        PO_Struct.KON_HENK_YMD = ""
        PO_Struct.KON_HENK_SUR = 0

        PO_Struct.HenkLst.Clear()

    End Sub

    ''' <summary>
    ''' 仕入ヘッダ部データをリストに追加、クラス内複製を防止します。
    ''' </summary>
    ''' <param name="PI_OneHd">[  IN]判断対象の構造体</param>
    ''' <param name="PO_Idx">  [ OUT]構造体が格納されているListのIndex</param>
    ''' <param name="PO_ErrMsg">  [ OUT]エラーメッセージ</param>
    ''' <returns>0   :正常終了
    ''' それ以外:エラー
    ''' </returns>
    Private Function AddToHdList(ByVal PI_OneHd As gtypHd, _
                                 ByRef PO_Idx As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Searches the whole list by DATA_NO, because rows are sorted by MEI_END_YMD first and a
        ' header's details can be separated by other headers' details. For example, header 5 has
        ' details ending on the 1st and 20th, and header 7 one ending on the 10th. The third
        ' detail finds header 5 at index 0 and reuses it. Returns 0, or -255 after an exception.
        Const FUN_NM As String = "15_Sir.MDL_D33_001.AddToHdList"
        Dim RtCd As Integer = -255  'プロシージャの戻り値

        Try
            PO_Idx = -1
            PO_ErrMsg = ""
            For wIdx As Integer = 0 To g_SirHd.Count - 1
                ' Only DATA_NO is compared, because the query already fixes the company.
                If g_SirHd.Item(wIdx).DATA_NO = PI_OneHd.DATA_NO Then
                    PO_Idx = wIdx
                    Exit For
                End If
            Next wIdx

            ' A header not yet listed is appended, and its new position becomes the index
            ' returned.
            If PO_Idx = -1 Then
                g_SirHd.Add(PI_OneHd)
                PO_Idx = g_SirHd.Count - 1
            End If

            '================================
            ' 終了処理
            '================================
            RtCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stF As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stF.GetMethod.ReflectedType.ToString + vbCrLf + stF.GetMethod.Name
        End Try

        Return RtCd
    End Function

    ''' <summary>
    ''' データベース更新処理
    ''' </summary>
    ''' <param name="PI_MntYmd">[  IN]磨き更新年月日</param>
    ''' <param name="PO_ErrMsg">[ OUT]エラーメッセージ</param>
    ''' <returns>0   :正常終了
    ''' 上記以外:エラー
    ''' </returns>
    Public Function UpdateDbFromList(ByVal PI_MntYmd As String, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 after commit. -150 or -100 are passed through from the header lock. Any other
        ' failure returns -255 with PO_ErrMsg set, and every early exit rolls back the whole save.
        Const FUN_NM As String = "15_Sir.MDL_D33_001.UpdateDbFromList"
        Dim RtCd As Integer = -255
        Dim RtCdCtl As Integer

        ' Stays True on any early exit, so Finally rolls back. It is cleared only after Commit.
        Dim IsTranStart As Boolean = False
        Dim wExists As Boolean
        Dim wHenkyak As New CLS_D31_Sir.gtypSirHenkyak

        Try
            PO_ErrMsg = ""

            '==================================================
            '作成したデータをデータベースへ書き込む
            '==================================================
            '================================
            ' トランザクション開始
            '================================
            If FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            IsTranStart = True


            '================================================================
            '   仕入ヘッダ更新
            '================================================================
            For wIdx As Integer = 0 To g_SirBd.Count - 1
                ' A detail needs writing when it has a new return quantity or at least one stored
                ' return marked for deletion. Otherwise it is skipped entirely.
                wExists = False

                Dim wBSir As gtypBd = g_SirBd.Item(wIdx)
                If wBSir.KON_HENK_SUR <> 0 Then
                    '今回の返却が存在する場合
                    wExists = True
                Else
                    '過去の返却を削除する場合
                    For wHenIdx As Integer = 0 To wBSir.HenkLst.Count - 1
                        If wBSir.HenkLst.Item(wHenIdx).DelChk Then
                            wExists = True
                            Exit For
                        End If
                    Next wHenIdx
                End If

                If wExists Then
                    '================================================================
                    '   仕入返却情報更新
                    '================================================================
                    'ヘッダカウンタを空更新している場合はUpdate不要
                    If g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx).IsUpdCnter = False Then
                        Dim wDSir As New gtypHd

                        'ストラクチャコピー
                        wDSir = g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx)

                        'ロックする
                        RtCdCtl = g_clsSir.Lock_D31_SIR_HD(wDSir.KAISYA_CD, wDSir.DATA_NO, PO_ErrMsg, wDSir.CNTER)

                        ' -150 and -100 become the method's return value. Any other nonzero result
                        ' exits with -255 and the lock call's message.
                        Select Case RtCdCtl
                            Case 0
                                '何もしない
                            Case -150, -100
                                RtCd = RtCdCtl
                                Exit Try
                            Case Else
                                Exit Try
                        End Select

                        'ロックOK、カウンタをカウントアップ
                        RtCdCtl = g_clsSir.Update_D31_SIR_HD_CnterOnly(wDSir.KAISYA_CD, wDSir.DATA_NO, PO_ErrMsg)

                        If RtCdCtl <> 0 Then
                            Exit Try
                        End If
                        ' gtypHd is a value type, so the flag is set on a copy. The next line
                        ' writes that copy back; without it, later details of the same header
                        ' would lock it again and its R31 history would be skipped.
                        wDSir.IsUpdCnter = True

                        g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx) = wDSir

                    End If


                    ' Every stored return of the detail is handled: one marked for deletion is
                    ' removed by key, including its date; any other is rewritten with its current
                    ' quantity, even if unchanged.
                    For wHenIdx As Integer = 0 To g_SirBd.Item(wIdx).HenkLst.Count - 1

                        If g_SirBd.Item(wIdx).HenkLst.Item(wHenIdx).DelChk Then

                            'delete
                            With g_SirBd.Item(wIdx)
                                RtCdCtl = g_clsSir.Delete_D33_SIR_HENKYAK(g_SirHd.Item(.HdIdx).KAISYA_CD, g_SirHd.Item(.HdIdx).DATA_NO, PO_ErrMsg, .MEI_SEQ, .HenkLst(wHenIdx).HENK_YMD)
                            End With
                            If RtCdCtl <> 0 Then
                                Exit Try
                            End If

                        Else

                            '--------------------------------------------
                            '   既存の返却を更新する場合
                            '--------------------------------------------
                            wHenkyak.Initialize()
                            wHenkyak.KAISYA_CD = g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx).KAISYA_CD
                            wHenkyak.DATA_NO = g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx).DATA_NO
                            wHenkyak.MEI_SEQ = g_SirBd.Item(wIdx).MEI_SEQ
                            wHenkyak.HENK_YMD = g_SirBd.Item(wIdx).HenkLst(wHenIdx).HENK_YMD
                            wHenkyak.HENK_SUR = g_SirBd.Item(wIdx).HenkLst(wHenIdx).HENK_SUR
                            With g_SirBd.Item(wIdx)

                            End With

                            RtCdCtl = g_clsSir.Update_D33_SIR_HENKYAK(wHenkyak, PI_MntYmd, PO_ErrMsg)

                            If RtCdCtl <> 0 Then
                                Exit Try
                            End If
                        End If

                    Next wHenIdx

                    'Insert
                    If g_SirBd.Item(wIdx).KON_HENK_SUR <> 0 Then
                        ' The new return is inserted after the deletes and rewrites, so returns
                        ' deleted in this save are gone before it is written.
                        wHenkyak.Initialize()
                        wHenkyak.KAISYA_CD = g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx).KAISYA_CD
                        wHenkyak.DATA_NO = g_SirHd.Item(g_SirBd.Item(wIdx).HdIdx).DATA_NO
                        wHenkyak.MEI_SEQ = g_SirBd.Item(wIdx).MEI_SEQ
                        wHenkyak.HENK_YMD = g_SirBd.Item(wIdx).KON_HENK_YMD
                        wHenkyak.HENK_SUR = g_SirBd.Item(wIdx).KON_HENK_SUR
                        With g_SirBd.Item(wIdx)

                        End With
                        RtCdCtl = g_clsSir.Insert_D33_SIR_HENKYAK(wHenkyak, PI_MntYmd, PO_ErrMsg)
                        If RtCdCtl <> 0 Then
                            Exit Try
                        End If

                    End If
                End If
            Next wIdx

            '事業所在庫履歴
            'delete
            For wIdx As Integer = 0 To g_SirHd.Count - 1
                ' Only headers whose counter was raised get their return history rebuilt.
                If g_SirHd.Item(wIdx).IsUpdCnter Then
                    With g_SirHd.Item(wIdx)
                        ' The header's R31 return history is deleted first and then re-inserted
                        ' with PI_MntYmd, so it reflects the returns just saved.
                        RtCdCtl = g_clsSir.Delete_R31_SOUKO_HIN_Henkyak(.KAISYA_CD, .DATA_NO, PO_ErrMsg)
                    End With
                    If RtCdCtl <> 0 Then
                        Exit Try
                    End If


                    'insert(返却更新日)
                    With g_SirHd.Item(wIdx)
                        RtCdCtl = g_clsSir.Insert_R31_SOUKO_HIN_Henkyak(.KAISYA_CD, .DATA_NO, PI_MntYmd, PO_ErrMsg)
                    End With
                    If RtCdCtl <> 0 Then
                        Exit Try
                    End If

                End If

            Next wIdx

            '================================
            ' コミット
            '================================
            FK01.gcnnMain.Commit()
            ' Clearing the flag stops Finally from rolling back a committed save.
            IsTranStart = False

            '================================
            ' 終了処理
            '================================
            RtCd = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stF As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stF.GetMethod.ReflectedType.ToString + vbCrLf + stF.GetMethod.Name

        Finally
            If IsTranStart Then
                ' Undoes every write in this call when it ended early or threw.
                FK01.gcnnMain.RollBack()
                IsTranStart = False
            End If

        End Try

        Return RtCd

    End Function

End Module
