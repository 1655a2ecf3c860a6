' Loads rental sales lines that can still be returned, together with their header data, return
' history and optional tracking codes, into module-level lists, and later writes returns entered
' against those lists back to the database in one transaction. Read_UriHenData builds the query
' with MakeSqlRead and, when the handy option is on, fills tracking codes into the result table
' with Read_TuisekiCd. It then walks the ordered rows into g_UriHd, g_UriBd and g_KouseiHin
' through SetToStructHd, SetToStructBd and AddToHdList. UpdateDbFromList reads those same lists,
' so the read must come first, and g_clsUri must already be assigned.
Option Explicit On

Imports System.Text

Module UriReturnModule

    ' 内部処理の戻り値: 正常終了
    Private Const RTN_OK As Integer = 0

    ''' <summary>
    ''' Performs every database write in UpdateDbFromList: header lock, counter update, and insert
    ''' and delete of returns and tracking rows. It must be set before that method runs.
    ''' </summary>
    Public g_clsUri As CLS_D11_Uri

    ''' <summary>
    ''' Filled by Read_UriHenData with one entry per distinct DATA_NO, in first-seen order.
    ''' DetailRow.HdIdx holds a position in this list.
    ''' </summary>
    Public g_UriHd As List(Of HeaderRow) = New List(Of HeaderRow)
    ''' <summary>
    ''' Details whose SET_OYAKO_FL is not Ko, in query order. Only these are walked by
    ''' UpdateDbFromList.
    ''' </summary>
    Public g_UriBd As List(Of DetailRow) = New List(Of DetailRow)
    ''' <summary>
    ''' Details whose SET_OYAKO_FL is Ko. UpdateDbFromList never walks them on their own; they are
    ''' reached only through a parent (Oya) detail with the same DATA_NO and SET_MEI_SEQ.
    ''' </summary>
    Public g_KouseiHin As List(Of DetailRow) = New List(Of DetailRow)

    Public g_KouseiHinTmp As List(Of DetailRow) = New List(Of DetailRow)
    '------------------------------------------------------------------------------------
    Public Structure HeaderRow

        ''' <summary>
        ''' HeaderRow holds one sales header row plus the names looked up from M37 and M32. Because
        ''' it is a structure, reading it from g_UriHd yields a copy, and a change must be stored
        ''' back by index.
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
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public NOUNYU_CD As String
        Public NOUNYU_NM1 As String
        Public NOUNYU_NM2 As String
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
        Public BATCH_JYU_RELAY_FL As Integer
        Public TENSO_FL As FKDef.genmTensoFl
        Public SEIQ_FL As Integer
        ''' <summary>
        ''' Counter read with the header; UpdateDbFromList passes it to Lock_D11_URI_HD as the value
        ''' the stored header is checked against.
        ''' </summary>
        Public CNTER As Integer

        Public HAIT_KBN_NM As String
        Public HENK_KBN_NM As String

        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TOKSK_RM As String

        ''' <summary>
        ''' Set only after the header has been locked and its counter updated inside the current
        ''' UpdateDbFromList call, so each header is handled once even when several of its details
        ''' change.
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
            SEQSK_CD = ""
            TOKSK_CD = ""
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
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
            BATCH_JYU_RELAY_FL = 0
            TENSO_FL = FKDef.genmTensoFl.Mi
            SEIQ_FL = 0
            ' -1 marks a header that has not been read; SetToStructHd overwrites it with the
            ' stored counter.
            CNTER = -1

            HAIT_KBN_NM = ""
            HENK_KBN_NM = ""

            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""

            IsUpdCnter = False

        End Sub

    End Structure

    ''' <summary>
    ''' One existing return record from D13_URI_HENKYAK for a detail. A record with OYA_HENK_DATA_NO
    ''' set belongs to a child detail and points at the parent return that created it.
    ''' </summary>
    Public Structure gtypHenkyak

        Public KAISYA_CD As String
        Public HENK_DATA_NO As Integer
        Public OYA_HENK_DATA_NO As Integer
        Public HENK_YMD As String
        Public HENK_SUR As Decimal
        ''' <summary>
        ''' When True, UpdateDbFromList deletes this return; for a parent detail it also deletes
        ''' child returns whose OYA_HENK_DATA_NO equals this HENK_DATA_NO.
        ''' </summary>
        Public DelChk As Boolean

        Public Sub Initialize()
            KAISYA_CD = ""
            HENK_DATA_NO = 0
            OYA_HENK_DATA_NO = 0
            HENK_YMD = ""
            HENK_SUR = 0D
            DelChk = False
        End Sub

    End Structure

    ''' <summary>
    ''' DetailRow is one sales detail with its return history and the return being entered now (the
    ''' KON_ fields). It is a structure, so a copy stored in a list keeps the HenkLst reference it
    ''' had when added.
    ''' </summary>
    Public Structure DetailRow

        ''' <summary>
        ''' Index into g_UriHd, set from AddToHdList; -1 after Initialize until that call assigns
        ''' it.
        ''' </summary>
        Public HdIdx As Integer
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public KOUSEIHIN_FL As FKDef.genmKouseiHinFl
        Public SET_MEI_SEQ As Integer
        Public KOUSEI_SUR As Decimal
        Public SET_OYAKO_FL As FKDef.genmSetOyakoFl
        Public SUR As Decimal
        Public TANI_NM As String
        Public MEI_START_YMD As String
        Public MEI_END_YMD As String
        Public KIKAN As String
        Public BIKOU As String
        Public CHECK_MK As Integer

        Public Hin_TUISEKI_FL As FKDef.genmTuisekiFl
        Public Syukka_TUISEKI_CD As String
        Public Henk_TUISEKI_CD As String

        ''' <summary>
        ''' Sum of HENK_SUR over HenkLst, built up as return rows are read.
        ''' </summary>
        Public Zen_HENK_SUR_Total As Decimal
        ''' <summary>
        ''' Quantity still out, kept as SUR minus Zen_HENK_SUR_Total. Example: SUR 10 with returns
        ''' of 3 and 4 gives 7 returned and 3 remaining.
        ''' </summary>
        Public HENK_ZAN_SUR As Decimal
        ''' <summary>
        ''' The KON_ fields are not filled in this module. UpdateDbFromList inserts a return only
        ''' when KON_HENK_SUR is nonzero, and treats KON_TUISEKI_CD as a comma-separated list of
        ''' codes.
        ''' </summary>
        Public KON_HENK_YMD As String
        Public KON_HENK_SUR As Decimal
        Public KON_TUISEKI_CD As String

        ''' <summary>
        ''' Existing returns in HENK_DATA_NO order, as sorted by the query.
        ''' </summary>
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
            SET_MEI_SEQ = 0
            KOUSEI_SUR = 0D
            SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi
            SUR = 0D
            TANI_NM = ""
            MEI_START_YMD = ""
            MEI_END_YMD = ""
            KIKAN = ""
            BIKOU = ""
            CHECK_MK = 0
            Hin_TUISEKI_FL = FKDef.genmTuisekiFl.NotNeed
            Syukka_TUISEKI_CD = ""
            Henk_TUISEKI_CD = ""

            Zen_HENK_SUR_Total = 0D
            HENK_ZAN_SUR = 0D
            KON_HENK_YMD = ""
            KON_HENK_SUR = 0D
            KON_TUISEKI_CD = ""

            ' A new list is created each time, so a DetailRow copy already added to g_UriBd or
            ' g_KouseiHin keeps its own list when the shared working variable is reinitialised for
            ' the next detail.
            HenkLst = New List(Of gtypHenkyak)
            HenkLst.Clear()
        End Sub

    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead. An empty string or zero leaves that condition out, and
    ''' DenNo is used only when DataNo is 0.
    ''' </summary>
    Public Structure gtypReadJoken
        Public MeiEndYmd_Fr As String
        Public MeiEndYmd_To As String
        Public HenkTanCd As String
        Public DataNo As Integer
        Public DenNo As Integer
        Public HinBnrCd1 As String
        Public TokskCd As String
        Public HinCd As String

        ''' <summary>
        ''' When True, the query drops non-child details whose returns already add up to SUR; see
        ''' the HAVING clause in MakeSqlRead.
        ''' </summary>
        Public HenkZanOnly As Boolean
        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            MeiEndYmd_Fr = ""
            MeiEndYmd_To = ""
            HenkTanCd = ""
            DataNo = 0
            DenNo = 0
            HinBnrCd1 = ""
            TokskCd = ""
            HinCd = ""

            HenkZanOnly = False
        End Sub

    End Structure


    ''' <summary>
    ''' データ読み込み
    ''' </summary>
    ''' <param name="PI_ReadJoken">(INPUT) 抽出条件</param>
    ''' <param name="PO_ErrMsg">(OUTPUT) エラーメッセージ</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    Public Function Read_UriHenData(ByVal PI_ReadJoken As gtypReadJoken, _
                              ByRef PO_ErrMsg As String) As Integer

        ' Runs one query that returns one row per detail-and-return pair, then folds consecutive
        ' rows that share DATA_NO and MEI_SEQ into a single DetailRow. Returns RTN_OK, 15 when the
        ' adapter reports Inv, or -255 with PO_ErrMsg set on any other failure.
        Const THIS_PROC_TITLE As String = "Read_UriHenData"

        Dim iRtn As Integer = -255
        Dim iDbRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        ' Short.MinValue marks that no detail has been started yet, so the first row does not
        ' flush an empty detail.
        Dim dataNo_saki As Integer = Short.MinValue
        Dim MEI_SEQ_saki As Integer = Short.MinValue

        Dim hd As New HeaderRow
        Dim bd As New DetailRow
        Dim henk As New gtypHenkyak

        Try
            PO_ErrMsg = ""

            ' The lists are cleared first so a failed read leaves them empty or partly filled,
            ' never mixed with an earlier read.
            g_UriHd.Clear()
            g_UriBd.Clear()

            g_KouseiHin.Clear()

            strSQL = MakeSqlRead(PI_ReadJoken)


            ds = New DataSet

            ' The rows arrive sorted by MEI_END_YMD, DEN_NO, DATA_NO, LINE_NO, MEI_SEQ and return
            ' number. The grouping below depends on all rows of one detail being adjacent.
            iDbRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            ' Inv leaves PO_ErrMsg empty and returns 15; any other failure returns -255 with a
            ' message.
            If iDbRtn <> Com01Def.Com01Err.Ok Then
                If iDbRtn = Com01Def.Com01Err.Inv Then
                    iRtn = 15
                    Exit Try
                End If
                PO_ErrMsg = "売上データ、売上返却データの読み込みに失敗しました。"
                Exit Try
            End If

            '追跡ｵﾌﾟｼｮﾝ用
            If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
                ' Has to run before the loop because it writes the tracking codes into
                ' ds.Tables(0), and SetToStructBd copies them from there. Without the option both
                ' columns stay empty.
                If Read_TuisekiCd(ds.Tables(0), PO_ErrMsg) <> RTN_OK Then
                    Exit Try
                End If
            End If

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                Dim dr As DataRow = ds.Tables(0).Rows(i)

                ' A change in either DATA_NO or MEI_SEQ means a new detail has begun. The finished
                ' one is flushed to g_KouseiHin or g_UriBd according to its SET_OYAKO_FL.
                If CInt(dr("DATA_NO")) <> dataNo_saki OrElse CInt(dr("MEI_SEQ")) <> MEI_SEQ_saki Then
                    If MEI_SEQ_saki <> Short.MinValue Then
                        If bd.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then
                            g_KouseiHin.Add(bd)
                        Else
                            g_UriBd.Add(bd)
                        End If
                    End If

                    ' The keys are updated before the row is copied, so every later row of the
                    ' same detail only adds to its return list.
                    dataNo_saki = CInt(dr("DATA_NO"))
                    MEI_SEQ_saki = CInt(dr("MEI_SEQ"))

                    ' SetToStructBd resets HdIdx to -1, so AddToHdList must be called after it to
                    ' give the detail its header index.
                    SetToStructHd(dr, hd)
                    SetToStructBd(dr, bd)

                    ' Repeated DATA_NO values reuse the existing header entry, so all details of
                    ' one sales slip point at the same index.
                    If AddToHdList(hd, bd.HdIdx, PO_ErrMsg) <> RTN_OK Then
                        Exit Try
                    End If
                End If

                ' The LEFT JOIN with ISNULL turns "no return" into an empty HENK_YMD and a
                ' HENK_SUR of 0; only rows with a real return are added.
                If CStr(dr("HENK_YMD")).Trim() <> "" OrElse CDec(dr("HENK_SUR")) <> 0D Then

                    henk.Initialize()

                    henk.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim()
                    henk.HENK_DATA_NO = CInt(dr("D13_HENK_DATA_NO"))
                    henk.OYA_HENK_DATA_NO = CInt(dr("D13_OYA_HENK_DATA_NO"))
                    henk.HENK_YMD = CStr(dr("HENK_YMD")).Trim()
                    henk.HENK_SUR = CDec(dr("HENK_SUR"))
                    henk.DelChk = False

                    ' henk is a structure, so Add stores a copy and the same variable can be
                    ' reused for the next return.
                    bd.HenkLst.Add(henk)

                    bd.Zen_HENK_SUR_Total += henk.HENK_SUR
                    bd.HENK_ZAN_SUR = bd.SUR - bd.Zen_HENK_SUR_Total

                End If

            Next

            ' The last detail has no following key change to flush it, so it is added here after
            ' the loop.
            If bd.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then
                g_KouseiHin.Add(bd)
            Else
                g_UriBd.Add(bd)
            End If

            iRtn = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message ends with its
            ' declaring type and name. iRtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name

        Finally
            Try
                ' Disposes the DataSet whether the method ended normally, through Exit Try, or
                ' through an exception.
                If Not ds Is Nothing Then
                    'データセットの場合
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' 検索SQL生成
    ''' </summary>
    ''' <param name="PI_ReadJoken">(INPUT) 抽出条件</param>
    ''' <returns>生成されたSQL</returns>
    Private Function MakeSqlRead(ByVal PI_ReadJoken As gtypReadJoken) As String

        ' Builds a SELECT over sales header D11 and detail D12, with every existing return from
        ' D13 as its own row. Names come from the M37 and M32 lookups, and the tracking flag from
        ' M52. The tracking-code columns start empty for Read_TuisekiCd to fill.
        Dim sb As New StringBuilder()
        sb.Length = 0
        sb.AppendLine("SELECT ")
        sb.AppendLine(" D11.KAISYA_CD, ")
        sb.AppendLine(" D11.DATA_NO, ")
        sb.AppendLine(" D11.DEN_YMD, ")
        sb.AppendLine(" D11.START_YMD, ")
        sb.AppendLine(" D11.HAIT_YMD, ")
        sb.AppendLine(" D11.HAIT_TIME, ")
        sb.AppendLine(" D11.HAIT_KBN, ")
        sb.AppendLine(" D11.END_YMD, ")
        sb.AppendLine(" D11.HENK_TIME, ")
        sb.AppendLine(" D11.HENK_KBN, ")
        sb.AppendLine(" D11.KIKAN, ")
        sb.AppendLine(" D11.DEN_NO, ")
        sb.AppendLine(" D11.SEQSK_CD, ")
        sb.AppendLine(" D11.TOKSK_CD, ")
        sb.AppendLine(" D11.NOUNYU_CD, ")
        sb.AppendLine(" D11.NOUNYU_NM1, ")
        sb.AppendLine(" D11.NOUNYU_NM2, ")
        sb.AppendLine(" D11.POST_NO, ")
        sb.AppendLine(" D11.ADR1, ")
        sb.AppendLine(" D11.ADR2, ")
        sb.AppendLine(" D11.TELNO, ")
        sb.AppendLine(" D11.SIME_YMD, ")
        sb.AppendLine(" D11.KEIJO_FL, ")
        sb.AppendLine(" D11.TEKI_CD, ")
        sb.AppendLine(" D11.TEKI_NM1, ")
        sb.AppendLine(" D11.TEKI_NM2, ")
        sb.AppendLine(" D11.MEMO, ")
        sb.AppendLine(" D11.CHECK_FL, ")
        sb.AppendLine(" D11.DEN_FL, ")
        sb.AppendLine(" D11.BATCH_JYU_RELAY_FL, ")
        sb.AppendLine(" D11.TENSO_FL, ")
        sb.AppendLine(" D11.SEIQ_FL, ")
        sb.AppendLine(" D11.CNTER, ")

        ' ISNULL gives an empty name when a LEFT JOIN finds no match, so the CStr conversions in
        ' SetToStructHd never meet DBNull.
        sb.AppendLine(" ISNULL(M37_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
        sb.AppendLine(" ISNULL(M37_2.HAIHEN_NM, '') AS HENK_KBN_NM, ")

        sb.AppendLine(" ISNULL(M32.TOKSK_NM1, '') AS TOKSK_NM1, ")
        sb.AppendLine(" ISNULL(M32.TOKSK_NM2, '') AS TOKSK_NM2, ")
        sb.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
        sb.AppendLine(" D12.MEI_SEQ, ")
        sb.AppendLine(" D12.LINE_NO, ")
        sb.AppendLine(" D12.SOUKO_CD, ")
        sb.AppendLine(" D12.HIN_CD, ")
        sb.AppendLine(" D12.HIN_NM1, ")
        sb.AppendLine(" D12.KIKAKU, ")
        sb.AppendLine(" D12.KOUSEIHIN_FL, ")
        sb.AppendLine(" D12.SET_MEI_SEQ, ")
        sb.AppendLine(" D12.KOUSEI_SUR, ")
        sb.AppendLine(" D12.SET_OYAKO_FL, ")
        sb.AppendLine(" D12.SUR, ")
        sb.AppendLine(" D12.TANI_NM, ")
        sb.AppendLine(" D12.MEI_START_YMD, ")
        sb.AppendLine(" D12.MEI_END_YMD, ")
        sb.AppendLine(" D12.KIKAN AS Bd_KIKAN, ")
        sb.AppendLine(" D12.BIKOU, ")
        sb.AppendLine(" D12.CHECK_MK, ")

        ' Items missing from M52 count as NotNeed and are skipped by Read_TuisekiCd.
        sb.AppendLine(" ISNULL(M52.TUISEKI_FL, " & CInt(FKDef.genmTuisekiFl.NotNeed) & ") AS Hin_TUISEKI_FL, ")
        sb.AppendLine(" '' AS Syukka_TUISEKI_CD, ")
        sb.AppendLine(" '' AS Henk_TUISEKI_CD, ")

        ' D13 columns are NULL for a detail with no returns; these defaults become 0 or '' so
        ' Read_UriHenData can test for "no return" row by row.
        sb.AppendLine(" ISNULL(D13.HENK_DATA_NO, 0) AS D13_HENK_DATA_NO, ")
        sb.AppendLine(" ISNULL(D13.OYA_HENK_DATA_NO, 0) AS D13_OYA_HENK_DATA_NO, ")
        sb.AppendLine(" ISNULL(D13.HENK_YMD, '') AS HENK_YMD, ")
        sb.AppendLine(" ISNULL(D13.HENK_SUR, 0) AS HENK_SUR ")

        sb.AppendLine("FROM ")
        sb.AppendLine(" D11_URI_HD AS D11 ")

        sb.AppendLine(" LEFT JOIN M37_HAIHEN AS M37_1 ON ")
        sb.AppendLine("  (D11.KAISYA_CD = M37_1.KAISYA_CD AND ")
        sb.AppendLine("   M37_1.HAIHEN_FL = " & CInt(FKDef.genmHaihenFl.UriHaitatu) & " AND ")
        sb.AppendLine("   D11.HAIT_KBN = M37_1.HAIHEN_CD) ")

        sb.AppendLine(" LEFT JOIN M37_HAIHEN AS M37_2 ON ")
        sb.AppendLine("  (D11.KAISYA_CD = M37_2.KAISYA_CD AND ")
        sb.AppendLine("   M37_2.HAIHEN_FL = " & CInt(FKDef.genmHaihenFl.UriHenkyaku) & " AND ")
        sb.AppendLine("   D11.HENK_KBN = M37_2.HAIHEN_CD) ")

        sb.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        sb.AppendLine("  (D11.KAISYA_CD = M32.KAISYA_CD AND ")
        sb.AppendLine("   D11.TOKSK_CD = M32.TOKSK_CD) ")

        ' INNER JOIN keeps only headers that have at least one detail.
        sb.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
        sb.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
        sb.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")

        ' D13_G is a second join on the same return table, used only for SUM in HAVING, so the
        ' plain D13 join can still list each return.
        If PI_ReadJoken.HenkZanOnly Then
            sb.AppendLine(" LEFT JOIN D13_URI_HENKYAK AS D13_G ON ")
            sb.AppendLine("  (D12.KAISYA_CD = D13_G.KAISYA_CD AND ")
            sb.AppendLine("   D12.DATA_NO = D13_G.DATA_NO AND ")
            sb.AppendLine("   D12.MEI_SEQ = D13_G.MEI_SEQ) ")
        End If

        ' Each return of a detail produces a separate result row, repeating the header and detail
        ' columns.
        sb.AppendLine(" LEFT JOIN D13_URI_HENKYAK AS D13 ON ")
        sb.AppendLine("  (D12.KAISYA_CD = D13.KAISYA_CD AND ")
        sb.AppendLine("   D12.DATA_NO = D13.DATA_NO AND ")
        sb.AppendLine("   D12.MEI_SEQ = D13.MEI_SEQ) ")

        sb.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sb.AppendLine("  (D12.KAISYA_CD = M52.KAISYA_CD AND ")
        sb.AppendLine("   D12.HIN_CD = M52.HIN_CD) ")

        sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
        sb.AppendLine("  (D12.KAISYA_CD = M62.KAISYA_CD AND ")
        sb.AppendLine("   D12.HIN_SYU_CD = M62.HIN_SYU_CD) ")

        sb.AppendLine("WHERE ")

        ' M62 is LEFT JOINed, but comparing its NULL column here fails, so details without a
        ' matching product type are excluded along with those of another type.
        sb.AppendLine(" M62.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")

        ' Details with SUR 0 are never loaded.
        sb.AppendLine(" D12.SUR <> 0 AND ")

        ' Single quotes are doubled so the value stays within the SQL string literal. Dates
        ' compare as strings, so they must share one fixed format.
        If PI_ReadJoken.MeiEndYmd_Fr.Trim() <> "" Then
            sb.AppendLine(" D12.MEI_END_YMD >= '" & PI_ReadJoken.MeiEndYmd_Fr.Replace("'", "''") & "' AND ")
        End If
        If PI_ReadJoken.MeiEndYmd_To.Trim() <> "" Then
            sb.AppendLine(" D12.MEI_END_YMD <= '" & PI_ReadJoken.MeiEndYmd_To.Replace("'", "''") & "' AND ")
        End If

        If PI_ReadJoken.DataNo <> 0 Then
            sb.AppendLine(" D11.DATA_NO = " & PI_ReadJoken.DataNo & " AND ")
        End If

        ' DataNo takes precedence: when both are given, only the DATA_NO condition is written.
        If PI_ReadJoken.DataNo = 0 AndAlso PI_ReadJoken.DenNo <> 0 Then
            sb.AppendLine(" D11.DEN_NO = " & PI_ReadJoken.DenNo & " AND ")
        End If

        If PI_ReadJoken.HinBnrCd1.Trim() <> "" Then
            sb.AppendLine(" M52.HIN_BNR_CD1 = '" & PI_ReadJoken.HinBnrCd1.Replace("'", "''") & "' AND ")
        End If

        If PI_ReadJoken.TokskCd.Trim() <> "" Then
            sb.AppendLine(" D11.TOKSK_CD = '" & PI_ReadJoken.TokskCd.Replace("'", "''") & "' AND ")
        End If

        If PI_ReadJoken.HinCd.Trim() <> "" Then
            sb.AppendLine(" D12.HIN_CD = '" & PI_ReadJoken.HinCd.Replace("'", "''") & "' AND ")
        End If

        ' The company condition is always last and has no trailing AND, which lets every optional
        ' condition above end with "AND".
        sb.AppendLine(" D11.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")


        ' Every selected column is grouped so each D13 row stays a separate group, while
        ' SUM(D13_G.HENK_SUR) adds all returns of that detail. A detail is kept if it has no
        ' return at all, if it is not a child and its returns differ from SUR, or if it is a
        ' child. Example: SUR 5 with returns 2 and 3 sums to 5 and is dropped.
        If PI_ReadJoken.HenkZanOnly Then
            sb.AppendLine("GROUP BY ")
            sb.AppendLine(" D11.KAISYA_CD, ")
            sb.AppendLine(" D11.DATA_NO, ")
            sb.AppendLine(" D11.DEN_YMD, ")
            sb.AppendLine(" D11.START_YMD, ")
            sb.AppendLine(" D11.HAIT_YMD, ")
            sb.AppendLine(" D11.HAIT_TIME, ")
            sb.AppendLine(" D11.HAIT_KBN, ")
            sb.AppendLine(" D11.END_YMD, ")
            sb.AppendLine(" D11.HENK_TIME, ")
            sb.AppendLine(" D11.HENK_KBN, ")
            sb.AppendLine(" D11.KIKAN, ")
            sb.AppendLine(" D11.DEN_NO, ")
            sb.AppendLine(" D11.SEQSK_CD, ")
            sb.AppendLine(" D11.TOKSK_CD, ")
            sb.AppendLine(" D11.NOUNYU_CD, ")
            sb.AppendLine(" D11.NOUNYU_NM1, ")
            sb.AppendLine(" D11.NOUNYU_NM2, ")
            sb.AppendLine(" D11.POST_NO, ")
            sb.AppendLine(" D11.ADR1, ")
            sb.AppendLine(" D11.ADR2, ")
            sb.AppendLine(" D11.TELNO, ")
            sb.AppendLine(" D11.SIME_YMD, ")
            sb.AppendLine(" D11.KEIJO_FL, ")
            sb.AppendLine(" D11.TEKI_CD, ")
            sb.AppendLine(" D11.TEKI_NM1, ")
            sb.AppendLine(" D11.TEKI_NM2, ")
            sb.AppendLine(" D11.MEMO, ")
            sb.AppendLine(" D11.CHECK_FL, ")
            sb.AppendLine(" D11.DEN_FL, ")
            sb.AppendLine(" D11.BATCH_JYU_RELAY_FL, ")
            sb.AppendLine(" D11.TENSO_FL, ")
            sb.AppendLine(" D11.SEIQ_FL, ")
            sb.AppendLine(" D11.CNTER, ")

            sb.AppendLine(" M37_1.HAIHEN_NM, ")
            sb.AppendLine(" M37_2.HAIHEN_NM, ")

            sb.AppendLine(" M32.TOKSK_NM1, ")
            sb.AppendLine(" M32.TOKSK_NM2, ")
            sb.AppendLine(" M32.TOKSK_RM, ")
            sb.AppendLine(" D12.MEI_SEQ, ")
            sb.AppendLine(" D12.LINE_NO, ")
            sb.AppendLine(" D12.SOUKO_CD, ")
            sb.AppendLine(" D12.HIN_CD, ")
            sb.AppendLine(" D12.HIN_NM1, ")
            sb.AppendLine(" D12.KIKAKU, ")
            sb.AppendLine(" D12.KOUSEIHIN_FL, ")
            sb.AppendLine(" D12.SET_MEI_SEQ, ")
            sb.AppendLine(" D12.KOUSEI_SUR, ")
            sb.AppendLine(" D12.SET_OYAKO_FL, ")
            sb.AppendLine(" D12.SUR, ")
            sb.AppendLine(" D12.TANI_NM, ")
            sb.AppendLine(" D12.MEI_START_YMD, ")
            sb.AppendLine(" D12.MEI_END_YMD, ")
            sb.AppendLine(" D12.KIKAN, ")
            sb.AppendLine(" D12.BIKOU, ")
            sb.AppendLine(" D12.CHECK_MK, ")

            sb.AppendLine(" M52.TUISEKI_FL, ")

            sb.AppendLine(" D13.HENK_DATA_NO, ")
            sb.AppendLine(" D13.OYA_HENK_DATA_NO, ")
            sb.AppendLine(" D13.HENK_YMD, ")
            sb.AppendLine(" D13.HENK_SUR ")

            sb.AppendLine("HAVING ")
            sb.AppendLine(" (SUM(D13_G.HENK_SUR) IS NULL) OR ")
            sb.AppendLine(" (D12.SET_OYAKO_FL <> " & CInt(FKDef.genmSetOyakoFl.Ko) & _
                          " AND D12.SUR <> SUM(D13_G.HENK_SUR))  OR  ")
            sb.AppendLine(" (D12.SET_OYAKO_FL = " & CInt(FKDef.genmSetOyakoFl.Ko) & ") ")
        End If

        ' The order keeps each detail's rows together and its returns in HENK_DATA_NO order, which
        ' the grouping loop and HenkLst rely on.
        sb.AppendLine("ORDER BY ")
        sb.AppendLine(" D12.MEI_END_YMD, D11.DEN_NO, D11.DATA_NO, ")
        sb.AppendLine(" D12.LINE_NO, D12.MEI_SEQ, ")
        sb.AppendLine(" D13.HENK_DATA_NO, ")
        sb.AppendLine(" D13.HENK_YMD ")

        Return sb.ToString()

    End Function

    ''' <summary>
    ''' 追跡番号読込み
    ''' </summary>
    ''' <param name="PO_dt">(OUTPUT) データセット（ヘッダデータ）</param>
    ''' <returns>0=正常終了、0以外=異常終了</returns>
    Public Function Read_TuisekiCd(ByVal PO_dt As DataTable, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Collects each result row whose Hin_TUISEKI_FL is 1, reads their codes from
        ' R32_HIN_TUISEKI in one query, and writes them into that row's Syukka_TUISEKI_CD or
        ' Henk_TUISEKI_CD columns as comma-separated lists. Returns RTN_OK when there is nothing
        ' to look up or when the read reports Inv.
        Const THIS_PROC_TITLE As String = "Read_TuisekiCd"

        Dim iRtn As Integer = -255
        Dim iDbRtn As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim ds As DataSet = Nothing

        Dim URI_DATA_NO_List As New List(Of Integer)     '追跡番号が登録されている売上伝票番号
        Dim MEI_SEQ_List As New List(Of Integer)         '追跡番号が登録されている売上伝票明細SEQ
        Dim keyIdx_List As New List(Of Integer)          '追跡番号が登録されている売上データキーのインデックス

        Try
            PO_ErrMsg = ""

            '抽出データで追跡品があるか
            For i As Integer = 0 To PO_dt.Rows.Count - 1
                Dim dr As DataRow = PO_dt.Rows(i)
                ' Each result row counts on its own, so a detail with several returns puts the
                ' same DATA_NO and MEI_SEQ pair into the lists more than once, and each of those
                ' rows gets the codes.
                If CInt(dr("Hin_TUISEKI_FL")) = 1 Then
                    '追跡品
                    keyIdx_List.Add(i)
                    URI_DATA_NO_List.Add(CInt(dr("DATA_NO")))
                    MEI_SEQ_List.Add(CInt(dr("MEI_SEQ")))
                End If
            Next

            ' Without this early exit the WHERE clause would be an empty "( )".
            If keyIdx_List.Count = 0 Then
                '追跡品なし
                Return RTN_OK
            End If

            '追跡品あり
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" URI_DATA_NO, ")
            strSQL.AppendLine(" MEI_SEQ, ")
            strSQL.AppendLine(" TUISEKI_CD, ")
            strSQL.AppendLine(" TUISEKI_SYORI_FL ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" R32_HIN_TUISEKI ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("( ")
            ' Builds one OR-ed condition per collected pair; OR is left off after the last pair.
            ' Example: two pairs give "(A) OR (B)".
            For i As Integer = 0 To keyIdx_List.Count - 1
                strSQL.AppendLine(" (URI_DATA_NO = " & URI_DATA_NO_List(i) & " AND MEI_SEQ = " & MEI_SEQ_List(i) & ") ")
                If i <> URI_DATA_NO_List.Count - 1 Then
                    strSQL.AppendLine("OR ")
                End If
            Next
            strSQL.AppendLine(") AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY URI_DATA_NO, MEI_SEQ, TUISEKI_CD ")

            ds = New DataSet
            iDbRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")

            If iDbRtn <> Com01Def.Com01Err.Ok Then
                ' Inv counts as success here, leaving the tracking columns empty; other errors set
                ' PO_ErrMsg and return -255.
                If iDbRtn = Com01Def.Com01Err.Inv Then
                    iRtn = RTN_OK
                    Exit Try
                End If
                PO_ErrMsg = "追跡番号データの読み込みに失敗しました。"
                Exit Try
            End If

            '1件の売上データに複数の追跡番号があっても1レコードで来る。追跡品なのに追跡番号がないレコードが何件か来る
            For i As Integer = 0 To keyIdx_List.Count - 1

                '抽出結果をフィルタ
                Dim drArry() As DataRow = ds.Tables(0).Select("URI_DATA_NO = " & URI_DATA_NO_List(i) & "AND MEI_SEQ = " & MEI_SEQ_List(i))

                '売上データ抽出結果への創作
                Dim dr_dst As DataRow = PO_dt.Rows(keyIdx_List(i))

                '転記
                For k As Integer = 0 To drArry.Length - 1

                    ' TUISEKI_SYORI_FL 0 sends the code to the shipping list; any other value
                    ' sends it to the return list.
                    If CInt(drArry(k)("TUISEKI_SYORI_FL")) = 0 Then
                        ' The first code is stored as is; later ones are appended after a comma.
                        ' Example: codes A1 then A2 give "A1,A2".
                        If CStr(dr_dst("Syukka_TUISEKI_CD")) = "" Then
                            dr_dst("Syukka_TUISEKI_CD") = CStr(drArry(k)("TUISEKI_CD")).Trim()
                        Else
                            dr_dst("Syukka_TUISEKI_CD") = CStr(dr_dst("Syukka_TUISEKI_CD")).Trim() + "," + CStr(drArry(k)("TUISEKI_CD")).Trim()
                        End If
                    Else
                        If CStr(dr_dst("Henk_TUISEKI_CD")) = "" Then
                            dr_dst("Henk_TUISEKI_CD") = CStr(drArry(k)("TUISEKI_CD")).Trim()
                        Else
                            dr_dst("Henk_TUISEKI_CD") = CStr(dr_dst("Henk_TUISEKI_CD")).Trim() + "," + CStr(drArry(k)("TUISEKI_CD")).Trim()
                        End If
                    End If

                Next

            Next

            ' The DataRows were changed in place in the caller's table, so Read_UriHenData sees
            ' the codes without anything being returned.
            iRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name

        Finally
            Try
                If Not ds Is Nothing Then
                    'データセットの場合
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    Private Sub SetToStructHd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As HeaderRow)

        ' Copies the header and lookup-name columns of one result row into the structure, trimming
        ' strings and casting the flag columns to their enums. Initialize runs first so no value
        ' from the previous header remains.
        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim()
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim()
        PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim()
        PO_Struct.HAIT_YMD = CStr(PI_dr("HAIT_YMD")).Trim()
        PO_Struct.HAIT_TIME = CStr(PI_dr("HAIT_TIME")).Trim()
        PO_Struct.HAIT_KBN = CStr(PI_dr("HAIT_KBN")).Trim()
        PO_Struct.END_YMD = CStr(PI_dr("END_YMD")).Trim()
        PO_Struct.HENK_TIME = CStr(PI_dr("HENK_TIME")).Trim()
        PO_Struct.HENK_KBN = CStr(PI_dr("HENK_KBN")).Trim()
        PO_Struct.KIKAN = CStr(PI_dr("KIKAN")).Trim()
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim()
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim()
        PO_Struct.NOUNYU_CD = CStr(PI_dr("NOUNYU_CD")).Trim()
        PO_Struct.NOUNYU_NM1 = CStr(PI_dr("NOUNYU_NM1")).Trim()
        PO_Struct.NOUNYU_NM2 = CStr(PI_dr("NOUNYU_NM2")).Trim()
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim()
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim()
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim()
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim()
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim()
        PO_Struct.KEIJO_FL = CType(CInt(PI_dr("KEIJO_FL")), FKDef.genmKeijoFl)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim()
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim()
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim()
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim()
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DEN_FL = CInt(PI_dr("DEN_FL"))
        PO_Struct.BATCH_JYU_RELAY_FL = CInt(PI_dr("BATCH_JYU_RELAY_FL"))
        PO_Struct.TENSO_FL = CType(CInt(PI_dr("TENSO_FL")), FKDef.genmTensoFl)
        PO_Struct.SEIQ_FL = CInt(PI_dr("SEIQ_FL"))
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))

        PO_Struct.HAIT_KBN_NM = CStr(PI_dr("HAIT_KBN_NM")).Trim()
        PO_Struct.HENK_KBN_NM = CStr(PI_dr("HENK_KBN_NM")).Trim()

        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim()
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim()
        PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim()

        ' A freshly read header has not had its counter updated in this session.
        PO_Struct.IsUpdCnter = False

    End Sub

    Private Sub SetToStructBd(ByRef PI_dr As DataRow, _
                              ByRef PO_Struct As DetailRow)

        ' Initialize also replaces HenkLst with a new list, which keeps the previously flushed
        ' detail's list apart from the one filled next.
        PO_Struct.Initialize()

        PO_Struct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim()
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim()
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim()
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim()
        PO_Struct.KOUSEIHIN_FL = CType(CInt(PI_dr("KOUSEIHIN_FL")), FKDef.genmKouseiHinFl)
        PO_Struct.SET_MEI_SEQ = CInt(PI_dr("SET_MEI_SEQ"))
        PO_Struct.KOUSEI_SUR = CDec(PI_dr("KOUSEI_SUR"))
        PO_Struct.SET_OYAKO_FL = CType(CInt(PI_dr("SET_OYAKO_FL")), FKDef.genmSetOyakoFl)
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim()
        PO_Struct.MEI_START_YMD = CStr(PI_dr("MEI_START_YMD")).Trim()
        PO_Struct.MEI_END_YMD = CStr(PI_dr("MEI_END_YMD")).Trim()
        ' The query renames the detail period to Bd_KIKAN because D11.KIKAN already uses that
        ' column name.
        PO_Struct.KIKAN = CStr(PI_dr("Bd_KIKAN")).Trim()
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU")).Trim()
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))

        PO_Struct.Hin_TUISEKI_FL = CType(CInt(PI_dr("Hin_TUISEKI_FL")), FKDef.genmTuisekiFl)
        ' The tracking codes are not trimmed, because Read_TuisekiCd already trimmed each part
        ' when joining them.
        PO_Struct.Syukka_TUISEKI_CD = CStr(PI_dr("Syukka_TUISEKI_CD"))
        PO_Struct.Henk_TUISEKI_CD = CStr(PI_dr("Henk_TUISEKI_CD"))

        PO_Struct.Zen_HENK_SUR_Total = 0D
        ' With no returns yet, the remaining quantity equals SUR; Read_UriHenData lowers it as
        ' returns are added.
        PO_Struct.HENK_ZAN_SUR = PO_Struct.SUR
        PO_Struct.KON_HENK_YMD = ""
        PO_Struct.KON_HENK_SUR = 0D
        PO_Struct.KON_TUISEKI_CD = ""

        PO_Struct.HenkLst.Clear()

    End Sub

    Private Function AddToHdList(ByVal PI_OneHd As HeaderRow, _
                                 ByRef PO_Idx As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Finds the header with the same DATA_NO in g_UriHd, or appends it, and returns its
        ' position through PO_Idx. The search is linear, so the cost grows with the number of
        ' headers loaded.
        Const THIS_PROC_TITLE As String = "AddToHdList"

        Dim iRtn As Integer = -255
        Dim i As Integer

        Try
            ' -1 signals "not found" to the check after the loop.
            PO_Idx = -1
            PO_ErrMsg = ""

            '追加
            For i = 0 To g_UriHd.Count - 1
                ' Only DATA_NO is compared; the company code is fixed by the query, so it cannot
                ' tell rows apart.
                If g_UriHd(i).DATA_NO = PI_OneHd.DATA_NO Then
                    PO_Idx = i
                    Exit For
                End If
            Next

            ' A new header is appended, so its index is the last position in the list.
            If PO_Idx = -1 Then
                g_UriHd.Add(PI_OneHd)
                PO_Idx = g_UriHd.Count - 1
            End If

            iRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name

        End Try

        Return iRtn
    End Function

    Public Function UpdateDbFromList(ByVal PI_MntYmd As String, _
                               ByRef PO_ErrMsg As String) As Integer

        ' Writes pending changes for every non-child detail inside one transaction: lock and bump
        ' the header counter once per header, delete returns marked DelChk (plus child returns of
        ' a parent), then insert the new return, its tracking rows and, for a parent, the child
        ' returns. Any failure leaves the method through Exit Try, and Finally rolls back.
        Const THIS_PROC_TITLE As String = "UpdateDbFromList"

        Dim iRtn As Integer = -255
        Dim iDbRtn As Integer
        Dim blnBeginTran As Boolean = False

        Dim chkUpd As Boolean
        Dim d_uri_henkyak As New CLS_D11_Uri.gtypUriHenkyak

        Try
            PO_ErrMsg = ""

            ' blnBeginTran is set only after BeginTrans succeeds, so Finally rolls back only a
            ' transaction that was actually started.
            If FK01.gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnBeginTran = True

            ' Details with nothing to write are skipped without touching the database.
            For iBd As Integer = 0 To g_UriBd.Count - 1

                chkUpd = False

                With g_UriBd(iBd)

                    ' A detail needs writing when a new return quantity is entered or at least one
                    ' existing return is marked for deletion.
                    If .KON_HENK_SUR <> 0D Then
                        chkUpd = True
                    End If

                    If Not chkUpd Then
                        For iRt As Integer = 0 To .HenkLst.Count - 1
                            If .HenkLst(iRt).DelChk Then
                                chkUpd = True
                                Exit For
                            End If
                        Next
                    End If

                End With

                ' The header is handled on the first changed detail that refers to it; later
                ' details of the same header skip this block because IsUpdCnter is set.
                If chkUpd Then

                    '更新

                    'ヘッダカウンタチェック
                    If Not g_UriHd(g_UriBd(iBd).HdIdx).IsUpdCnter Then

                        ' hd is a copy taken from the list; it is updated and written back at the
                        ' end of this block.
                        Dim hd As HeaderRow = g_UriHd(g_UriBd(iBd).HdIdx)

                        ' The header is locked with the counter read earlier, so the stored header
                        ' is checked against the loaded value before anything is changed.
                        iDbRtn = g_clsUri.Lock_D11_URI_HD(hd.KAISYA_CD, hd.DATA_NO, PO_ErrMsg, hd.CNTER)

                        ' -150 and -100 are returned to the caller unchanged as the result code;
                        ' any other nonzero result ends with -255.
                        If iDbRtn = -150 OrElse iDbRtn = -100 Then
                            iRtn = iDbRtn
                            Exit Try
                        ElseIf iDbRtn = RTN_OK Then
                            '何もしない
                        Else
                            Exit Try
                        End If

                        ' Updates only the counter of the header, using PI_MntYmd as the
                        ' maintenance date.
                        iDbRtn = g_clsUri.Update_D11_URI_HD_CnterOnly(hd.KAISYA_CD, hd.DATA_NO, _
                                                                      PI_MntYmd, PO_ErrMsg)

                        If iDbRtn <> RTN_OK Then
                            Exit Try
                        End If

                        ' Because List(Of HeaderRow) returns a copy, the change is made on hd and
                        ' stored back by index; setting the field through g_UriHd directly would
                        ' not change the list.
                        hd.IsUpdCnter = True
                        g_UriHd(g_UriBd(iBd).HdIdx) = hd

                    End If

                    ' Deletes run before the insert below, so marked returns are gone before the
                    ' new one is added within the same transaction.
                    For iRt As Integer = 0 To g_UriBd(iBd).HenkLst.Count - 1

                        If g_UriBd(iBd).HenkLst(iRt).DelChk Then

                            '削除
                            With g_UriBd(iBd)

                                ' The company code comes from the header, and the return is
                                ' identified by HENK_DATA_NO alone.
                                iDbRtn = g_clsUri.DeleteOneHenk(g_UriHd(.HdIdx).KAISYA_CD, .HenkLst(iRt).HENK_DATA_NO, PO_ErrMsg)

                            End With

                            If iDbRtn <> RTN_OK Then
                                Exit Try
                            End If

                            ' Deleting a parent return also deletes every child return, across all
                            ' of g_KouseiHin, whose OYA_HENK_DATA_NO matches the deleted return.
                            If g_UriBd(iBd).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then

                                With g_UriBd(iBd)
                                    Dim oyaHenkDatano As Integer = .HenkLst(iRt).HENK_DATA_NO

                                    For iKo As Integer = 0 To g_KouseiHin.Count - 1
                                        For iKoRt As Integer = 0 To g_KouseiHin(iKo).HenkLst.Count - 1
                                            ' Only the in-memory OYA_HENK_DATA_NO link is used;
                                            ' DATA_NO and SET_MEI_SEQ are not checked in this
                                            ' deletion.
                                            If g_KouseiHin(iKo).HenkLst(iKoRt).OYA_HENK_DATA_NO = oyaHenkDatano Then
                                                Dim henkDataNo As Integer = g_KouseiHin(iKo).HenkLst(iKoRt).HENK_DATA_NO
                                                Dim kaiCd As String = g_UriHd(.HdIdx).KAISYA_CD
                                                iDbRtn = g_clsUri.DeleteOneHenk(kaiCd, _
                                                                                henkDataNo, _
                                                                                PO_ErrMsg)

                                                If iDbRtn <> RTN_OK Then
                                                    Exit Try
                                                End If

                                            End If
                                        Next
                                    Next

                                End With

                            End If

                        End If

                    Next

                    '返却追加
                    If g_UriBd(iBd).KON_HENK_SUR <> 0D Then

                        ' Initialize clears the record so no field from a previous detail is
                        ' carried over.
                        d_uri_henkyak.Initialize()
                        d_uri_henkyak.KAISYA_CD = g_UriHd(g_UriBd(iBd).HdIdx).KAISYA_CD
                        d_uri_henkyak.DATA_NO = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                        d_uri_henkyak.MEI_SEQ = g_UriBd(iBd).MEI_SEQ
                        d_uri_henkyak.HENK_YMD = g_UriBd(iBd).KON_HENK_YMD
                        d_uri_henkyak.HENK_SUR = g_UriBd(iBd).KON_HENK_SUR

                        '売上返却追加
                        iDbRtn = g_clsUri.InsertOneHenk(True, _
                                                        d_uri_henkyak, _
                                                        PI_MntYmd, _
                                                        PO_ErrMsg)

                        ' The tracking rows and child returns below read
                        ' d_uri_henkyak.HENK_DATA_NO, taking whatever value the structure holds
                        ' once InsertOneHenk returns.
                        If iDbRtn <> RTN_OK Then
                            Exit Try
                        End If

                        ' One R32 row is inserted per comma-separated code. Example: "A1,A2" gives
                        ' two rows with the same return number.
                        If g_UriBd(iBd).KON_TUISEKI_CD <> "" Then
                            Dim tuisekiCdX() As String = g_UriBd(iBd).KON_TUISEKI_CD.Split(","c)
                            For Each tuisekiCd As String In tuisekiCdX

                                Dim one_tuis As New CLS_D11_Uri.gtypR32HinTuiseki
                                one_tuis.Initialize()

                                one_tuis.KAISYA_CD = g_UriHd(g_UriBd(iBd).HdIdx).KAISYA_CD
                                ' TUISEKI_DATA_NO is passed as 0, and TUISEKI_SYORI_FL is Henk, so
                                ' the rows are recorded as return-side tracking.
                                one_tuis.TUISEKI_DATA_NO = 0
                                one_tuis.TUISEKI_SYORI_FL = FKDef.genmTuisekiSyoriFl.Henk
                                one_tuis.HIN_CD = g_UriBd(iBd).HIN_CD
                                one_tuis.TUISEKI_CD = tuisekiCd
                                one_tuis.INOUT_YMD = d_uri_henkyak.HENK_YMD
                                one_tuis.SOUKO_CD = g_UriBd(iBd).SOUKO_CD
                                one_tuis.DEN_BNR_CD = "8"
                                one_tuis.DENKU_CD = "810"
                                one_tuis.URI_DATA_NO = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                                one_tuis.MEI_SEQ = g_UriBd(iBd).MEI_SEQ
                                one_tuis.HENK_DATA_NO = d_uri_henkyak.HENK_DATA_NO

                                '追跡データ追加
                                iDbRtn = g_clsUri.Insert_R32_HIN_TUISEKI(one_tuis, _
                                                                         PI_MntYmd, True, PO_ErrMsg)

                                If iDbRtn <> RTN_OK Then
                                    Exit Try
                                End If
                            Next
                        End If

                        '子品
                        If g_UriBd(iBd).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then

                            ' The parent's DATA_NO, SET_MEI_SEQ and new return number are saved
                            ' first, because d_uri_henkyak is reinitialised for each child below.
                            Dim UriHdDataNo As Integer = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                            Dim SetMeiSeqNo As Integer = g_UriBd(iBd).SET_MEI_SEQ
                            Dim OyaHenkDataNo As Integer = d_uri_henkyak.HENK_DATA_NO


                            ' Children are matched by the same sales DATA_NO and by their own
                            ' SET_MEI_SEQ equal to the parent's SET_MEI_SEQ.
                            For i As Integer = 0 To g_KouseiHin.Count - 1
                                Dim iChkUriHdDataNo As Integer = g_UriHd(g_KouseiHin(i).HdIdx).DATA_NO
                                Dim iChkMeiSeqNo As Integer = g_KouseiHin(i).SET_MEI_SEQ

                                If UriHdDataNo = iChkUriHdDataNo AndAlso SetMeiSeqNo = iChkMeiSeqNo Then
                                    d_uri_henkyak.Initialize()

                                    d_uri_henkyak.KAISYA_CD = g_UriHd(g_UriBd(iBd).HdIdx).KAISYA_CD
                                    d_uri_henkyak.OYA_HENK_DATA_NO = OyaHenkDataNo
                                    d_uri_henkyak.DATA_NO = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                                    d_uri_henkyak.MEI_SEQ = g_KouseiHin(i).MEI_SEQ
                                    d_uri_henkyak.HENK_YMD = g_UriBd(iBd).KON_HENK_YMD
                                    ' The child quantity is its per-set quantity times the
                                    ' parent's returned quantity. Example: KOUSEI_SUR 2 with a
                                    ' parent return of 3 gives a child return of 6.
                                    d_uri_henkyak.HENK_SUR = g_KouseiHin(i).KOUSEI_SUR * g_UriBd(iBd).KON_HENK_SUR


                                    '売上返却追加(子品)
                                    iDbRtn = g_clsUri.InsertOneHenk(True, _
                                                                    d_uri_henkyak, _
                                                                    PI_MntYmd, _
                                                                    PO_ErrMsg)

                                    If iDbRtn <> RTN_OK Then
                                        Exit Try
                                    End If

                                    ' Tracking codes for a child come from that child's own
                                    ' KON_TUISEKI_CD, and the rows are tied to the child's MEI_SEQ
                                    ' and return number.
                                    If g_KouseiHin(i).KON_TUISEKI_CD <> "" Then
                                        Dim tuisekiCdX() As String = g_KouseiHin(i).KON_TUISEKI_CD.Split(","c)
                                        For Each tuisekiCd As String In tuisekiCdX

                                            Dim one_tuis As New CLS_D11_Uri.gtypR32HinTuiseki
                                            one_tuis.Initialize()

                                            one_tuis.KAISYA_CD = g_UriHd(g_UriBd(iBd).HdIdx).KAISYA_CD
                                            one_tuis.TUISEKI_DATA_NO = 0
                                            one_tuis.TUISEKI_SYORI_FL = FKDef.genmTuisekiSyoriFl.Henk
                                            one_tuis.HIN_CD = g_KouseiHin(i).HIN_CD
                                            one_tuis.TUISEKI_CD = tuisekiCd
                                            one_tuis.INOUT_YMD = d_uri_henkyak.HENK_YMD
                                            one_tuis.SOUKO_CD = g_KouseiHin(i).SOUKO_CD
                                            one_tuis.DEN_BNR_CD = "8"
                                            one_tuis.DENKU_CD = "810"
                                            one_tuis.URI_DATA_NO = g_UriHd(g_UriBd(iBd).HdIdx).DATA_NO
                                            one_tuis.MEI_SEQ = g_KouseiHin(i).MEI_SEQ
                                            one_tuis.HENK_DATA_NO = d_uri_henkyak.HENK_DATA_NO

                                            '追跡データ追加
                                            iDbRtn = g_clsUri.Insert_R32_HIN_TUISEKI(one_tuis, _
                                                                                     PI_MntYmd, True, PO_ErrMsg)

                                            If iDbRtn <> RTN_OK Then
                                                Exit Try
                                            End If
                                        Next
                                    End If

                                End If

                            Next

                        End If

                    End If

                End If

            Next

            ' Only a successful commit clears blnBeginTran; if the commit fails, Finally still
            ' calls RollBack.
            If FK01.gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            blnBeginTran = False

            iRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name

        Finally
            ' Reached after any Exit Try or exception while the transaction is open, so no partial
            ' set of changes is committed.
            If blnBeginTran Then
                FK01.gcnnMain.RollBack()
                blnBeginTran = False
            End If
        End Try

        ' RTN_OK on commit, -150 or -100 from the lock, otherwise -255 with the reason in
        ' PO_ErrMsg.
        Return iRtn

    End Function

End Module
