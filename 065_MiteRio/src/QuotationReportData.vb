' Builds and runs the SQL that loads quotation headers and their detail lines for printing, marks
' printed quotations as issued, and loads and saves the print options. Search criteria are held in
' m_Joken, a Joken value. SubMakeJokenSql turns them into fragments that each end in AND and
' stores them in the shared m_JokenSql builder, which GetData_Denpyo fills and then appends to its
' WHERE clause. GetData_Meisai then loads the lines for the quotation numbers in m_dtPrintOn, or
' for m_Joken.MDataNo when m_sokuden is True, and the two Update functions set the issued flag
' inside a transaction. The load and update functions return 0 on success, or -255 with a message
' in PO_ErrMsg.
Imports System.Text

''' <summary>
''' Module members are shared by the whole program, so m_JokenSql and the tables stored by these
''' functions exist as one copy for every caller. A search's condition text lasts only until the
''' next SubMakeJokenSql call.
''' </summary>
Module QuotationReportData
    ''' <summary>
    ''' Holds the search filters and print options for one print run. Being a Structure, assigning
    ''' it copies every field, so changes made to a copy do not reach m_Joken. Its string fields are
    ''' Nothing until Initialize runs, and SubMakeJokenSql calls Trim on MitNoFr and MitNoTo, which
    ''' throws on Nothing, so Initialize must run before any search is built.
    ''' </summary>
    Public Structure Joken
        '発行区分
        Public HakkoKbn As IssueStatus
        '見積データNo
        Public MDataNo As String
        '編集日FROM
        Public ChgYmdFr As String
        '編集日TO
        Public ChgYmdTo As String
        'WRアップロード済み分のみ？
        Public WRRenkeiOnly As Boolean

        'ボタン保存項目

        '注意書き
        Public Annai As String
        '数量の小数点以下０（ゼロ）出力区分
        Public SurInjiDecZero As enmInjiDecimalZero
        '単価の小数点以下０（ゼロ）出力区分
        Public TankaInjiDecZero As enmInjiDecimalZero
        '品コードの印字
        Public InjiHinCd As Boolean
        '品名２の印字
        Public InjiHinNm2 As Boolean
        '記載の項目を印字
        Public injiKubunKisai As Boolean
        '適格請求書のインボイス区分の印字
        Public injiTaxInvoiceNo As Boolean
        'WR連携受付分を印字
        Public WrOn_Mitumori_Sd As Boolean

        '見積NoFR
        Public MitNoFr As String
        '見積NoTO
        Public MitNoTo As String
        '伝票YMDFr
        Public DenYmdFr As String
        '伝票YMDTo
        Public DenYmdTo As String
        '開始YMDFr
        Public StartYmdFr As String
        '開始YMDTo
        Public StartYmdTo As String
        '得意先CD
        Public TokskCd As String
        '得意先名LIKE
        Public TokskNm_Like As String
        '納入先CD
        Public NounyuCd As String
        '納入先LIKE
        Public NounyuNm_Like As String
        '事業所CD
        Public JigyouCd As String
        '部課CD
        Public BukaCd As String
        '担当者CD
        Public TanCd As String
        '摘要LIKE
        Public Tekiyou_Like As String
        '相手先見積No LIKE
        Public TokskTno_Like As String
        '品CD
        Public HinCd As String
        '品名LIKE
        Public HinNm_Like As String
        '件名LIKE
        Public Kenmei_Like As String
        '備考LIKE
        Public Bikou_Like As String
        'マーク
        Public Mark As enmMark
        '入力者
        Public Inpman As String

        '新規追加項目

        '得意先CDで並べる
        Public SortTokskCd As Boolean
        '速伝ON
        Public SokudenPreviewOn As Boolean

        ''' <summary>
        ''' Sets every filter to "no restriction" except the issue filter, which starts at unissued
        ''' quotations only, so a fresh search lists what has not been printed yet.
        ''' </summary>
        Public Sub Initialize()
            HakkoKbn = IssueStatus.Yet
            MDataNo = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            WRRenkeiOnly = False
            Annai = ""
            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            InjiHinCd = True
            InjiHinNm2 = True
            injiKubunKisai = False
            injiTaxInvoiceNo = False
            ' ReadUnyo_Kyoyu writes the stored options into m_Joken, not into this value by name,
            ' and it also sets WrOn_Mitumori_Sd, which nothing else here initialises. Each stored
            ' flag that is absent or holds anything other than "0" becomes True. A stored
            ' decimal-zero value that cannot be converted leaves that field as it was before the
            ' call.
            ReadUnyo_Kyoyu()
            MitNoFr = ""
            MitNoTo = ""
            DenYmdFr = ""
            DenYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            TokskCd = ""
            TokskNm_Like = ""
            NounyuCd = ""
            NounyuNm_Like = ""
            ' When the setting gunyKNSK_INIT_JIGYOU equals LoginJigyou, the search starts limited
            ' to the office in gstrInpJigyou. Otherwise JigyouCd stays empty, and SubMakeJokenSql
            ' then adds no office condition.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            TokskTno_Like = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            ' With All, SubMakeJokenSql adds no CHECK_MK condition, so quotations are listed
            ' whether or not their lines carry the mark.
            Mark = enmMark.All
            Inpman = ""
            SortTokskCd = False
            SokudenPreviewOn = True
        End Sub

    End Structure

    ''' <summary>
    ''' The numbers of these members are not the DENHA_FL values. Yet (1) filters DENHA_FL = '0',
    ''' Already (2) filters '1', and All (0) adds no condition. Update_DENHA_FL sets the flag to 1,
    ''' which moves a printed quotation from the Yet list to the Already list.
    ''' </summary>
    Public Enum IssueStatus
        All = 0     'すべて
        Yet         '未印字
        Already     '印字済
    End Enum

    ''' <summary>
    ''' WriteUnyo_Kyoyu saves this as its integer (Nasi 0, Zero 1, Space 2), and ReadUnyo_Kyoyu
    ''' turns it back into a member with CType. Reordering or renumbering the members would
    ''' therefore change what already-saved settings mean.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0    'なし
        Zero        '０をそのまま出力
        Space       'スペースに変更
    End Enum

    ''' <summary>
    ''' MarkOn and MarkOff become B.CHECK_MK = 1 and B.CHECK_MK = 0 on detail lines. A header is
    ''' listed when any one of its lines carries the requested mark.
    ''' </summary>
    Public Enum enmMark
        All = 0     'すべて
        MarkOn      '処理マーク有
        MarkOff     '処理マーク無
    End Enum

    ''' <summary>
    ''' Emptied at the start of SubMakeJokenSql and read by GetData_Denpyo. Every fragment ends in
    ''' "AND ", so whoever appends this text must follow it with one closing condition.
    ''' GetData_Denpyo uses the company-code test for that.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Loads one row per quotation header that matches m_Joken into the "Denpyo" table of PO_ds.
    ''' The rows carry customer, delivery, company, office and staff names for the report. A
    ''' reference to the table is kept in m_dtDenpyo.
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim lstrSql As New StringBuilder
        ' ret stays -255 on every Exit Try path and after any exception. Only a run that reaches
        ' the end of the Try sets it to 0.
        Dim ret As Integer = -255

        Try

            PO_ErrMsg = ""

            '印字対象伝票データを読込む
            lstrSql.Length = 0
            ' The DISTINCT query is wrapped as derived table A, so the ORDER BY at the end sorts
            ' the rows after duplicates have been removed.
            lstrSql.AppendLine("SELECT A.* FROM ")
            lstrSql.AppendLine("(")
            ' The join to D02 detail lines gives one row per line. Only header and master columns
            ' are selected, so DISTINCT folds them back to one row per header. For example, a
            ' header whose three lines all pass the filters yields three identical rows, which
            ' become one.
            lstrSql.AppendLine("SELECT DISTINCT ")
            lstrSql.AppendLine(" H.DEN_YMD, ")
            lstrSql.AppendLine(" H.MDATA_NO, ")
            lstrSql.AppendLine(" H.MIT_NO, ")
            lstrSql.AppendLine(" H.START_YMD, ")
            lstrSql.AppendLine(" H.KIKAN_END_YMD,") '期間終了日
            lstrSql.AppendLine(" H.END_YMD, ")
            lstrSql.AppendLine(" H.TOKSK_CD, ")
            lstrSql.AppendLine(" H.TOKSK_NM1, ")
            lstrSql.AppendLine(" H.TOKSK_NM2, ")
            lstrSql.AppendLine(" H.NOUNYU_CD, ")
            lstrSql.AppendLine(" H.NOUNYU_NM1, ")
            lstrSql.AppendLine(" H.NOUNYU_NM2, ")
            lstrSql.AppendLine(" H.POST_NO, ")
            lstrSql.AppendLine(" H.ADR1, ")
            lstrSql.AppendLine(" H.ADR2, ")
            lstrSql.AppendLine(" H.TELNO, ")
            lstrSql.AppendLine(" H.GOTANTOU, ")
            lstrSql.AppendLine(" H.KENMEI, ")

            ' IsNull turns a NULL column, or a left-joined master with no matching row, into '' so
            ' the report receives text instead of NULL.
            lstrSql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            lstrSql.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            lstrSql.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            lstrSql.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            lstrSql.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            lstrSql.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")

            lstrSql.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            lstrSql.AppendLine(" IsNull(NN.BIKOU, '') AS NOUNYU_BIKOU, ")

            lstrSql.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            lstrSql.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            lstrSql.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            lstrSql.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            lstrSql.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            lstrSql.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")

            lstrSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            lstrSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")

            lstrSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")

            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")

            ' This column is not wrapped in IsNull, so it can arrive as NULL. The WRRenkeiOnly
            ' filter tests it.
            lstrSql.AppendLine(" TK.WR_USER_NAME, ")
            lstrSql.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")

            lstrSql.AppendLine("FROM ")
            lstrSql.AppendLine(" D01_MIT_HD AS H ")
            ' Both joins are INNER. A header is dropped when none of its lines pass the line
            ' conditions, such as C91, LOSS_FL, item or mark. It is also dropped when its customer
            ' code has no M32_TOKSK row for this company.
            lstrSql.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The company master is matched on the company code alone, so the same company row is
            ' attached to every header.
            lstrSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' M29_TANTO is joined twice under two aliases. TN supplies the names for H.TAN_CD and
            ' INP supplies the name for H.INPMAN, so both can appear in one row.
            lstrSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            '条件文設定
            SubMakeJokenSql(PO_ErrMsg)
            ' m_JokenSql has just been refilled from m_Joken and holds zero or more fragments
            ' ending in AND. The company condition below closes the chain, so the WHERE clause is
            ' valid even when no filter is set.
            lstrSql.AppendLine("WHERE ")
            lstrSql.Append(m_JokenSql)
            lstrSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine(") AS A ")

            '並び順
            lstrSql.AppendLine(" ORDER BY ")
            ' The newest slip date comes first, and ties go to the higher MDATA_NO. GetData_Meisai
            ' sorts its headers the same way.
            lstrSql.AppendLine(" A.DEN_YMD DESC, A.MDATA_NO DESC ")

            Try
                ' DataTableCollection.Remove(name) throws when no table of that name exists.
                ' Ignoring that lets the first call work, and each later call starts without the
                ' previous "Denpyo" table.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            ' A negative return from ExecuteAdapter means the query failed. The function then
            ' leaves ret at -255 with a message set.
            If gcnnMain.ExecuteAdapter(lstrSql.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            ' m_dtDenpyo points to the same DataTable object as PO_ds. A later call removes that
            ' table from the DataSet, and m_dtDenpyo keeps the old one until it is reassigned
            ' here.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            ret = 0

        Catch ex As Exception
            ' The StackTrace is created here, so frame 0 is this method. The message names this
            ' module and "GetData_Denpyo", not the frame where the exception was thrown.
            Dim trace As New StackTrace

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + trace.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + trace.GetFrame(0).GetMethod().Name

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Rebuilds m_JokenSql from m_Joken. It returns 0 from both branches and never writes
    ''' PO_ErrMsg. Any exception, such as Trim on a Nothing field, propagates to the caller's Catch.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        'E　：　エラーコード　0=正常終了,-255=異常終了

        Dim dsPrmDB As New DataSet
        Dim ret As Integer = -255

        ' Clears the previous search's fragments so they do not pile up across calls.
        m_JokenSql.Length = 0

        With m_Joken

            '見積データNo
            If .MDataNo <> "" Then
                ' Single quotes are doubled, so an input of O'K becomes the literal 'O''K'.
                m_JokenSql.AppendLine(" H.MDATA_NO = '" & .MDataNo.Replace("'", "''") & "' AND ")
            End If

            ' These three exclusions apply to every search, including a single quotation number.
            ' CInt writes the enum member's number into the SQL text.
            m_JokenSql.AppendLine(" H.MIT_STATE <> " & CInt(FKDef.genmMitState.KariMitumori) & " AND ")

            m_JokenSql.AppendLine(" B.DENKU_CD <> 'C91' AND ")      '余白行印字しない
            m_JokenSql.AppendLine(" B.LOSS_FL <> " & CInt(FKDef.genmMitLossFl.Sittyu) & " AND ") '廃材をログから復活

            '見積データNo入力時は他の条件を無視して印字「月次伝票処理」から呼ばれた時
            If .MDataNo <> "" Then

                ' When a quotation number is given, only the conditions above apply. Every other
                ' filter is ignored, including the issue filter, so an already issued quotation
                ' can be printed again.
                ret = 0

            Else

                '発行区分
                Select Case .HakkoKbn
                    ' All matches neither case, so it adds no DENHA_FL condition.
                    Case IssueStatus.Yet
                        m_JokenSql.AppendLine(" H.DENHA_FL = '0' AND ")
                    Case IssueStatus.Already
                        m_JokenSql.AppendLine(" H.DENHA_FL = '1' AND ")
                End Select

                '編集日From
                If .ChgYmdFr <> "" Then
                    ' Adding 00:00:00 to the From day and 23:59:59 to the To day covers whole
                    ' days. If From and To are the same day, edits from the start to the last
                    ' second of that day are included.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
                End If

                '編集日To
                If .ChgYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
                End If

                'WR連携取込分のみ
                If .WRRenkeiOnly = True Then
                    ' Rows with '' or '9' are excluded. A NULL WR_USER_NAME is excluded too,
                    ' because NULL <> '' is not true in SQL.
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                    m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                End If

                '見積No From
                If .MitNoFr.Trim <> "" Then
                    ' The emptiness test uses Trim but the value does not. Input made only of
                    ' spaces adds no condition, while ' 12' is compared including its leading
                    ' space.
                    m_JokenSql.AppendLine(" H.MIT_NO >= '" & .MitNoFr.Replace("'", "''") & "' AND ")
                End If

                '見積No To
                If .MitNoTo.Trim <> "" Then
                    m_JokenSql.AppendLine(" H.MIT_NO <= '" & .MitNoTo.Replace("'", "''") & "' AND ")
                End If

                '伝票日 From
                If .DenYmdFr <> "" Then
                    ' The slip-date and start-date bounds are used as entered, without
                    ' Com06_DayFmt, so they must already be in the column's text form.
                    m_JokenSql.AppendLine(" H.DEN_YMD >= '" & .DenYmdFr.Replace("'", "''") & "' AND ")
                End If

                '伝票日 To
                If .DenYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD <= '" & .DenYmdTo.Replace("'", "''") & "' AND ")
                End If

                '開始日 From
                If .StartYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD >= '" & .StartYmdFr.Replace("'", "''") & "' AND ")
                End If

                '開始日 To
                If .StartYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD <= '" & .StartYmdTo.Replace("'", "''") & "' AND ")
                End If

                '得意先CD
                If .TokskCd <> "" Then
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
                End If

                '得意先名LIKE
                If .TokskNm_Like <> "" Then
                    ' LOWER on both sides makes the match ignore case, the % signs make it a
                    ' contains-match, and N marks a Unicode literal. The parentheses keep the OR
                    ' inside this filter. Without them, AND binds tighter, and a match on NM1
                    ' alone would skip every other filter.
                    m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%') OR  LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
                End If

                '納入先CD
                If .NounyuCd <> "" Then
                    m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & .NounyuCd.Replace("'", "''") & "' AND ")
                End If

                '納入先名LIKE
                If .NounyuNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%') OR  LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%')) AND ")
                End If
                '事業所CD
                If .JigyouCd <> "" Then
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' AND ")
                End If

                '部課CD
                If .BukaCd <> "" Then
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
                End If

                '担当者CD
                If .TanCd <> "" Then
                    m_JokenSql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
                End If

                '摘要LIKE
                If .Tekiyou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR  LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
                End If

                '相手先見積No
                If .TokskTno_Like <> "" Then
                    m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
                End If

                '品CD
                If .HinCd <> "" Then
                    ' This is a line-level condition, so a header passes when any one of its lines
                    ' matches. GetData_Meisai loads by quotation number without this filter, so
                    ' the header's other lines are printed as well.
                    m_JokenSql.AppendLine(" B.HIN_CD = '" & .HinCd.Replace("'", "''") & "' AND ")
                End If

                '品名LIKE
                If .HinNm_Like <> "" Then
                    ' The item-name text is matched against both HIN_NM1 and KIKAKU.
                    m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR  LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
                End If

                '件名LIKE
                If .Kenmei_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
                End If

                '備考LIKE
                If .Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
                End If

                'マーク区分
                If .Mark = enmMark.MarkOn Then
                    ' Only MarkOn and MarkOff add a condition here. All leaves the mark
                    ' unfiltered.
                    m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                ElseIf .Mark = enmMark.MarkOff Then
                    m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
                End If

                '入力者
                If .Inpman <> "" Then
                    m_JokenSql.AppendLine(" H.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
                End If

                ' Success is reported only once every filter branch has been appended.
                ret = 0

            End If

        End With

        Return ret

    End Function
#Region "明細とマスタの情報を読込む"
    ''' <summary>
    ''' Loads the detail lines of the selected quotations, with their header and master data, into
    ''' the "Meisai" table and keeps a reference in m_dtMeisai. It does not use m_JokenSql. The rows
    ''' are chosen only by quotation number plus the fixed line exclusions.
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim lstrSql As New StringBuilder
        Dim ret As Integer = -255

        Try

            PO_ErrMsg = ""

            '印字対象伝票データを読込む
            lstrSql.Length = 0

            'D01,D02から
            lstrSql.AppendLine("SELECT DISTINCT ")
            ' The header columns are repeated on every line row, so the report can group lines by
            ' MDATA_NO without a second table.
            lstrSql.AppendLine(" H.DEN_YMD, ")
            lstrSql.AppendLine(" H.MDATA_NO, ")
            lstrSql.AppendLine(" H.MIT_NO, ")
            lstrSql.AppendLine(" H.TOKSK_CD, ")
            lstrSql.AppendLine(" H.TOKSK_NM1, ")
            lstrSql.AppendLine(" H.TOKSK_NM2, ")
            lstrSql.AppendLine(" H.TOKSK_TNO, ")
            lstrSql.AppendLine(" H.NOUNYU_CD, ")
            lstrSql.AppendLine(" H.NOUNYU_NM1, ")
            lstrSql.AppendLine(" H.NOUNYU_NM2, ")
            lstrSql.AppendLine(" H.POST_NO, ")
            lstrSql.AppendLine(" H.ADR1, ")
            lstrSql.AppendLine(" H.ADR2, ")
            lstrSql.AppendLine(" H.TELNO, ")
            lstrSql.AppendLine(" H.HAIT_YMD, ")
            lstrSql.AppendLine(" H.HAIT_TIME, ")
            lstrSql.AppendLine(" H.START_YMD, ")
            lstrSql.AppendLine(" H.KIKAN_END_YMD,") '期間終了日
            lstrSql.AppendLine(" H.END_YMD, ")
            lstrSql.AppendLine(" H.HENK_TIME, ")
            lstrSql.AppendLine(" H.KIKAN, ")
            lstrSql.AppendLine(" H.SIYO_NITTEI, ")
            lstrSql.AppendLine(" H.HAIT_JOKEN, ")
            lstrSql.AppendLine(" H.HENK_JOKEN, ")
            lstrSql.AppendLine(" H.TORIHIKI_HOU, ")
            lstrSql.AppendLine(" H.YUKO_KIGEN, ")
            lstrSql.AppendLine(" H.GOTANTOU, ")
            lstrSql.AppendLine(" H.TEKI_NM1, ")
            lstrSql.AppendLine(" H.TEKI_NM2, ")
            lstrSql.AppendLine(" H.GENKAKE_FL, ")
            lstrSql.AppendLine(" H.TAX_PROC_FL, ")
            lstrSql.AppendLine(" H.KENMEI, ")
            lstrSql.AppendLine(" B.DENKU_CD, ")
            lstrSql.AppendLine(" B.LINE_NO, ")
            lstrSql.AppendLine(" B.SUR, ")
            lstrSql.AppendLine(" B.TANI_NM, ")
            lstrSql.AppendLine(" B.HIN_CD, ")
            lstrSql.AppendLine(" B.HIN_NM1, ")
            lstrSql.AppendLine(" B.KIKAKU, ")
            ' The line's KIKAN is renamed to BD_KIKAN so it does not clash with H.KIKAN in the
            ' result columns.
            lstrSql.AppendLine(" B.KIKAN AS BD_KIKAN, ")
            lstrSql.AppendLine(" B.TANKA, ")
            lstrSql.AppendLine(" B.KIN, ")
            lstrSql.AppendLine(" B.ZEIOFF, ")
            lstrSql.AppendLine(" B.IKKATUZEI, ")
            lstrSql.AppendLine(" B.GENTANKA, ")
            lstrSql.AppendLine(" B.GENKA, ")
            lstrSql.AppendLine(" B.GEN_ZEIOFF, ")
            lstrSql.AppendLine(" B.BIKOU, ")
            lstrSql.AppendLine(" B.BIKOU2, ")
            lstrSql.AppendLine(" B.ZEI, ")
            lstrSql.AppendLine(" B.KAZEI_CD, ")
            lstrSql.AppendLine(" B.ZEIRIT, ")

            lstrSql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            lstrSql.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            lstrSql.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            lstrSql.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            lstrSql.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            lstrSql.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")

            lstrSql.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            lstrSql.AppendLine(" IsNull(NN.BIKOU, '') AS NOUNYU_BIKOU, ")

            lstrSql.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            lstrSql.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            lstrSql.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            lstrSql.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            lstrSql.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            lstrSql.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")
            ' The company's TAXINVOICE_NO is loaded for every row. Whether it is printed is
            ' governed by injiTaxInvoiceNo.
            lstrSql.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")

            ' HAI and HEN read the same M37_HAIHEN table under two aliases, told apart by
            ' HAIHEN_FL in their joins below.
            lstrSql.AppendLine(" IsNull(HAI.HAIHEN_NM, '') AS HAI_NM, ")
            lstrSql.AppendLine(" IsNull(HEN.HAIHEN_NM, '') AS HEN_NM, ")
            lstrSql.AppendLine(" IsNull(SHA.SIHARAI_NM, '') AS SIHARAI_NM, ")
            lstrSql.AppendLine(" IsNull(MOK.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ")

            lstrSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            lstrSql.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")

            lstrSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")

            lstrSql.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")

            lstrSql.AppendLine(" IsNull(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")


            ' These are the customer-specific print code and names for an item. They come back as
            ' '' when the customer has no M09 row for that item.
            lstrSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            lstrSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            lstrSql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")


            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            lstrSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")

            lstrSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM ")


            lstrSql.AppendLine("FROM ")
            lstrSql.AppendLine(" D01_MIT_HD AS H ")

            lstrSql.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")


            lstrSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = B.HIN_SYU_CD AND HS.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The tax master is matched by tax code and the sales tax division only. No company
            ' code is used in this join.
            lstrSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CInt(FKDef.genmZeibun.Uri) & " ")

            lstrSql.AppendLine(" LEFT JOIN M70_SIHARAI AS SHA ON SHA.SIHARAI_CD = H.SIHARAI_CD AND SHA.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M71_MOKUTEKI AS MOK ON MOK.MOKUTEKI_CD = H.MOKUTEKI_CD AND MOK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' HAIHEN_FL is compared with the enum's number written as a quoted string.
            lstrSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HAI ON ")
            lstrSql.AppendLine("  HAI.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHaitatu) & "' AND ")
            lstrSql.AppendLine("  HAI.HAIHEN_CD = H.HAIT_KBN AND ")
            lstrSql.AppendLine("  HAI.KAISYA_CD = '" & gstrKaiCd & "' ")
            lstrSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HEN ON ")
            lstrSql.AppendLine("  HEN.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHenkyaku) & "' AND ")
            lstrSql.AppendLine("  HEN.HAIHEN_CD = H.HENK_KBN AND ")
            lstrSql.AppendLine("  HEN.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine("WHERE ")
            ' Lines are excluded as in SubMakeJokenSql. The MIT_STATE test is not repeated here,
            ' so the selection rests on the numbers chosen earlier.
            lstrSql.AppendLine(" B.DENKU_CD <> 'C91' AND ") '余白行印字しない
            lstrSql.AppendLine(" B.LOSS_FL <> " & CInt(FKDef.genmMitLossFl.Sittyu) & " AND ") '廃材をログから復活

            Dim mitno As String = ""
            ' In the normal path, the MDATA_NO values of m_dtPrintOn are joined with commas and no
            ' quotes; rows 101, 102 and 105 give "101,102,105". In the sokuden path, the list is
            ' the single quoted m_Joken.MDataNo with quotes doubled. The list must hold at least
            ' one number for IN to have a value.
            If m_sokuden = False Then
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    If i = 0 Then
                        ' The first number is taken without a comma so the list does not start
                        ' with one.
                        mitno = m_dtPrintOn.Rows(i)("MDATA_NO")
                    Else
                        mitno = mitno & "," & CStr(m_dtPrintOn.Rows(i)("MDATA_NO"))
                    End If
                Next
            Else
                mitno = "'" & m_Joken.MDataNo.Replace("'", "''") & "'"
            End If
            '見積データNo
            lstrSql.AppendLine(" (H.MDATA_NO IN (" & mitno & ")) AND  ")

            lstrSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            lstrSql.AppendLine(" ORDER BY ")
            ' Headers are sorted in the same order as GetData_Denpyo, and LINE_NO ascending keeps
            ' each quotation's lines in entry order.
            lstrSql.AppendLine(" H.DEN_YMD DESC, H.MDATA_NO DESC, B.LINE_NO ASC ")

            Try
                ' Same idiom as in GetData_Denpyo: ignore the error when no "Meisai" table exists
                ' yet, so each call starts without the old table.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            If gcnnMain.ExecuteAdapter(lstrSql.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            m_dtMeisai = PO_ds.Tables("Meisai")

            ret = 0

        Catch ex As Exception
            Dim trace As New StackTrace

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + trace.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + trace.GetFrame(0).GetMethod().Name

        End Try

        Return ret

    End Function
#End Region

    ''' <summary>
    ''' Sets DENHA_FL to 1 for the selected quotations in one transaction. Any failure rolls back
    ''' the updates made so far, so either every quotation is marked or none is. The quotations come
    ''' from m_dtPrintOn, or from m_Joken.MDataNo when m_sokuden is True.
    ''' </summary>
    Public Function Update_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        Dim str_sql As New StringBuilder
        Dim lintRows As Integer
        Dim lclsErr As Com01Def.Com01Err
        Dim ret As Integer = -255
        Dim lblnBeginTran As Boolean = False

        Try

            PO_ErrMsg = ""
            ' The check and update statements below go through the same gcnnMain object on which
            ' this transaction is begun.
            lclsErr = gcnnMain.BeginTrans

            If lclsErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' The flag records that a transaction is open, so Finally rolls back only in that
            ' case.
            lblnBeginTran = True

            If m_sokuden = False Then
                'データチェック
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    ' The number is placed into the SQL unquoted, as GetData_Meisai does for this
                    ' table, unlike the quoted sokuden branch.
                    Dim mitno As String = m_dtPrintOn.Rows(i)("MDATA_NO")
                    str_sql.Length = 0
                    str_sql.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & mitno & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                    Dim ds As New DataSet
                    ' The ExecuteAdapter return code is read as the row's state. Ok continues,
                    ' LockErr means the row is busy elsewhere, Inv means it was deleted, and any
                    ' other code is a lock failure. Each error stops the loop, and Finally undoes
                    ' earlier rows.
                    lclsErr = gcnnMain.ExecuteAdapter(str_sql.ToString, ds, "")
                    Select Case lclsErr
                        Case Com01Def.Com01Err.Ok
                            'OK
                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & mitno & "）"
                            Exit Try
                        Case Com01Def.Com01Err.Inv
                            PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & mitno & "）"
                            Exit Try
                        Case Else
                            PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & mitno & "）"
                            Exit Try
                    End Select

                    ' The selected rows themselves are not used; only the return code matters.
                    ds.Dispose()
                    ds = Nothing

                    '実行
                    str_sql.Length = 0
                    ' A value of 1 is what the IssueStatus.Already filter selects and what the Yet
                    ' filter excludes.
                    str_sql.AppendLine("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE MDATA_NO = " & mitno & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                    lclsErr = gcnnMain.RunSql(str_sql.ToString, lintRows)
                    If lclsErr <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & mitno & "）"
                        Exit Try
                    End If
                Next
            Else
                ' The sokuden branch runs the same check-then-update steps for the single
                ' quotation in m_Joken.MDataNo.
                str_sql.Length = 0
                str_sql.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = '" & m_Joken.MDataNo.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet
                lclsErr = gcnnMain.ExecuteAdapter(str_sql.ToString, ds, "")
                Select Case lclsErr
                    Case Com01Def.Com01Err.Ok
                        'OK
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & m_Joken.MDataNo & "）"
                        Exit Try
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & m_Joken.MDataNo & "）"
                        Exit Try
                    Case Else
                        PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & m_Joken.MDataNo & "）"
                        Exit Try
                End Select

                ds.Dispose()
                ds = Nothing

                '実行
                str_sql.Length = 0
                str_sql.AppendLine("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE MDATA_NO = '" & m_Joken.MDataNo.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                lclsErr = gcnnMain.RunSql(str_sql.ToString, lintRows)
                If lclsErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & m_Joken.MDataNo & "）"
                    Exit Try
                End If
            End If


            ' Committing and then clearing the flag keeps Finally from rolling back a transaction
            ' that has already been committed.
            gcnnMain.Commit()
            lblnBeginTran = False

            ret = 0

        Catch ex As Exception
            Dim trace As New StackTrace

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + trace.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + trace.GetFrame(0).GetMethod().Name
        Finally
            ' ret is still -255 on any failure after BeginTrans. And evaluates both Boolean sides,
            ' which gives the same result as AndAlso here.
            If ret <> 0 And lblnBeginTran Then
                gcnnMain.RollBack()
                lblnBeginTran = False
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Marks the single quotation in PI_drPrintOn as issued in its own transaction. When a caller
    ''' marks several rows with this function, each one is committed separately, so rows marked
    ''' before a failure stay marked.
    ''' </summary>
    Public Function Update_DENHA_FL_WRUpload(ByVal PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim str_sql As New StringBuilder
        Dim lintRows As Integer
        Dim lclsErr As Com01Def.Com01Err
        Dim ret As Integer = -255
        Dim lblnBeginTran As Boolean = False

        Try

            PO_ErrMsg = ""
            lclsErr = gcnnMain.BeginTrans

            If lclsErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            lblnBeginTran = True

            'データチェック

            Dim mitno As String = PI_drPrintOn("MDATA_NO")
            str_sql.Length = 0
            ' The number taken from the row is used unquoted, as in Update_DENHA_FL.
            str_sql.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & mitno & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            Dim ds As New DataSet
            lclsErr = gcnnMain.ExecuteAdapter(str_sql.ToString, ds, "")
            Select Case lclsErr
                Case Com01Def.Com01Err.Ok
                    'OK
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & mitno & "）"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & mitno & "）"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & mitno & "）"
                    Exit Try
            End Select

            ds.Dispose()
            ds = Nothing

            '実行
            str_sql.Length = 0
            str_sql.AppendLine("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE MDATA_NO = " & mitno & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            lclsErr = gcnnMain.RunSql(str_sql.ToString, lintRows)
            If lclsErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & mitno & "）"
                Exit Try
            End If

            ' The commit happens only after both the check and the update return Ok.
            gcnnMain.Commit()
            lblnBeginTran = False

            ret = 0

        Catch ex As Exception
            Dim trace As New StackTrace

            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + trace.GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + trace.GetFrame(0).GetMethod().Name
        Finally
            If ret <> 0 And lblnBeginTran Then
                gcnnMain.RollBack()
                lblnBeginTran = False
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Fills the print options of m_Joken from the settings stored under "DL01". strErrMsg is never
    ''' inspected. Any exception ends the reading silently, leaving the remaining options as they
    ''' were.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()

        Dim strErrMsg As String = ""
        Dim strTemp As String

        Try
            '注意書き
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "GUIDE", strTemp, strErrMsg, "", "", "")
            ' Trim removes surrounding spaces from the stored notice text before it is placed in
            ' Annai.
            m_Joken.Annai = strTemp.Trim

            '数量 小数点以下０出力区分
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "SUR_INJI_DEC_ZERO", strTemp, strErrMsg, "", "", "")
            ' CType turns a numeric string into the enum; "2" gives Space. A non-numeric string
            ' such as "" throws, and the field keeps its previous value. A number with no member,
            ' such as "7", is accepted as is, because enum conversion does not check membership.
            Try
                m_Joken.SurInjiDecZero = CType(strTemp, enmInjiDecimalZero)
            Catch ex As Exception
                'なにもしない
            End Try

            '単価　小数点以下０出力区分
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "TANKA_INJI_DEC_ZERO", strTemp, strErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CType(strTemp, enmInjiDecimalZero)
            Catch ex As Exception
                'なにもしない
            End Try

            '品CD印字
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_HIN_CD", strTemp, strErrMsg, "", "", "")
            ' Only "0" turns this option off. "1", an empty string or any other value turns it on,
            ' so an absent setting means the option is printed.
            If strTemp = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            '品名2印字
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_HIN_NM2", strTemp, strErrMsg, "", "", "")
            If strTemp = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

            '記載の項目を印字
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_KUBUN_KISAI", strTemp, strErrMsg, "", "", "")
            If strTemp = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If

            'インボイス区分印字
            strTemp = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_TAXINVOICE_NO", strTemp, strErrMsg, "", "", "")
            If strTemp = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            Else
                m_Joken.injiTaxInvoiceNo = True
            End If

            'WR連携のUPしたデータを印字する
            strTemp = ""
            ' This follows the same "0" rule as the print flags above.
            FK01_GetUnyoInfoOne("DL01", "", "WrOn_Mitumori_Sd", strTemp, strErrMsg, "", "", "")
            If strTemp = "0" Then
                m_Joken.WrOn_Mitumori_Sd = False
            Else
                m_Joken.WrOn_Mitumori_Sd = True
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves the print options of m_Joken under "DL01", in the form ReadUnyo_Kyoyu reads. Annai is
    ''' saved untrimmed and read back trimmed. Errors reported in strErrMsg are not acted on, and an
    ''' exception ends the remaining writes without a message.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try

            '注意書き
            FK01_WriteUnyoInfo("DL01", "", "GUIDE", m_Joken.Annai, strErrMsg, True, True, "", "", "", "")

            '数量小数点以下０（ゼロ）出力区分
            FK01_WriteUnyoInfo("DL01", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")

            '単価小数点以下０（ゼロ）出力区分
            FK01_WriteUnyoInfo("DL01", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")

            '品コードの印字
            If m_Joken.InjiHinCd = True Then
                ' Flags are written as "1" or "0". ReadUnyo_Kyoyu treats only "0" as off, so these
                ' round-trip unchanged.
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
            End If

            '品名２の印字
            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_NM2", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_NM2", "0", strErrMsg, True, True, "", "", "", "")
            End If

            '記載の項目を印字
            If m_Joken.injiKubunKisai = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_KUBUN_KISAI", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_KUBUN_KISAI", "0", strErrMsg, True, True, "", "", "", "")
            End If

            '適格請求書の記載を印字
            If m_Joken.injiTaxInvoiceNo = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_TAXINVOICE_NO", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_TAXINVOICE_NO", "0", strErrMsg, True, True, "", "", "", "")
            End If

            'UPしたデータを印字する
            FK01_WriteUnyoInfo("DL01", "", "WrOn_Mitumori_Sd", If(m_Joken.WrOn_Mitumori_Sd = True, "1", "0"), strErrMsg, True, True, "", "", "", "")

        Catch ex As Exception

        End Try

    End Sub

End Module
