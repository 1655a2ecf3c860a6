' Builds the lending inquiry spreadsheet from the form's loaded state and passes it to a preview
' form, which saves it. ExcelOut opens the template, fills the header cells from m_Joken and the
' form's controls, and copies one date column for each entry of m_kikanList. It then calls
' ExcelAddRow for each item of m_meiRent, draws the table borders, ends the report, saves through
' the preview and opens the saved file. ExcelAddRow writes to the row given by the shared counter
' m_xlsOutRowCount, which ExcelOut resets to zero and each written row advances, so rows can only
' be added between the report's start and end. Errors raised by the XlsxReport1 component go to
' its Error handler, which passes them to Com02_JudgeVBReportError.
Partial Public Class LendingInquiryForm
    Inherits FRM_COM01_001


    ''' <summary>
    ''' ExcelReportの設定を行い、Excel出力する
    ''' </summary>
    ''' <param name="PI_FilePath">エクセル保存フルパス</param>
    ''' <returns>0:成功 それ以外:失敗(その後処理を行わない) </returns>
    Private Function ExcelOut(PI_FilePath As String) As Integer


        Dim strErrMsg As String = ""
        ' Stays -255 unless every step through opening the saved file succeeds; an exception or a
        ' failing detail row both return it unchanged.
        Dim RtnCode As Integer = -255
        Dim strJoken As String = ""
        Dim strMsg As String = ""
        Dim intIdx As Integer
        Dim strJokenText As String = ""
        ' Zero-based sheet index of the last detail row written, computed after all rows are added
        ' and used as the bottom edge of every border range.
        Dim iMergeEndRow As Integer
        ' Index of the last date column; with the pasted date columns it marks the right edge of
        ' the table.
        Dim iMergeEndCol As Integer
        Dim Rep As AdvanceSoftware.VBReport.CellReport

        Try
            Rep = XlsxReport1

            '***エクセルフォーマットセット開始
            m_xlsOutRowCount = 0
            ' The row counter is reset before the template is opened so that each export starts
            ' writing at the first detail row; the template path is the configured Excel directory
            ' joined with m_ExcelTemplateNm.
            Rep.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' Every Report.Start must be matched by Report.End, which both the normal path and the
            ' Finally block call.
            Rep.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)
            Rep.Report.File()

            ' All Cell and Pos calls below write into this page until Page.End is called.
            Rep.Page.Start(C_XLS_SHEET_NM, "1")
            '自動改ページの場合、繰り返し行の設定を行う
            Rep.Page.Repeat(1)

            '会社コード
            Rep.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            '会社略名
            Rep.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            '期間
            Rep.Cell("**期間", 0, 0).Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)

            'タイトル
            If m_Joken.GroupByCustomer = 0 Then
                ' GroupByCustomer 0 groups by item, so detail rows then show the customer (see
                ' ExcelAddRow); any other value reverses this, and the column title states the
                ' order.
                strJoken = "集約：商品別"
                Rep.Cell("**得意先商品タイトル", 0, 0).Value = "商品/得意先"
            Else
                strJoken = "集約：得意先別別"
                Rep.Cell("**得意先商品タイトル", 0, 0).Value = "得意先/商品"
            End If
            ' Meisai 0 prints detail rows; 1 keeps only summary rows, because ExcelAddRow skips
            ' every row whose DATA_NO is not 0.
            If m_Joken.Meisai = 0 Then
                strJoken += ", 明細：あり"
            Else
                strJoken += ", 明細：なし"
            End If

            ' Three cases: 0 shows all, 1 shows planned lending only, and any other value shows
            ' actual lending only.
            If m_Joken.InquiryMode = 0 Then
                strJoken += ", 照会内容：全て"
            ElseIf m_Joken.InquiryMode = 1 Then
                strJoken += ", 照会内容：貸出予定のみ"
            Else
                strJoken += ", 照会内容：貸出実績のみ"
            End If

            If m_Joken.ReturnDateFlag = 0 Then
                strJoken += ", 返却予定日：考慮しない "
            Else
                strJoken += ", 返却予定日：考慮する "
            End If

            If m_Joken.SetHin = 0 Then
                strJoken += ", セット品：全て "
            Else
                strJoken += ", セット品：セット品・構成品のみ "
            End If

            If m_Joken.ReturnDateFlag = 0 Then
                strJoken += ", 返却予定日：考慮しない "
            Else
                strJoken += ", 返却予定日：考慮する "
            End If

            ' Each option adds one label after ", "; for example, grouping by item with details
            ' gives a text that starts "集約：商品別, 明細：あり".
            Rep.Cell("**選択", 0, 0).Value = strJoken

            '受注残
            If m_Joken.ShowRemaining = 0 Then
                ' A filled square marks a status that is switched on and a hollow square one that
                ' is off; each legend cell uses the colour that ExcelAddRow gives rows of that
                ' status, so the legend also serves as a colour key.
                strMsg += "□受注残" & ChrW(12288)
            Else
                strMsg += "■受注残" & ChrW(12288)
            End If
            Rep.Cell("**受注残", 0, 0).Value = strMsg
            ' Same colour as "受残" rows in ExcelAddRow.
            Rep.Cell("**受注残", 0, 0).Attr.FontColor = m_colorJyuZan

            '貸出中
            strMsg = ""
            If m_Joken.SyuKasi = 0 Then
                strMsg += "□貸出中" & ChrW(12288)
            Else
                strMsg += "■貸出中" & ChrW(12288)
            End If
            Rep.Cell("**貸出中", 0, 0).Value = strMsg
            ' Same colour as "貸中" rows.
            Rep.Cell("**貸出中", 0, 0).Attr.FontColor = m_colorKasi

            '返却済
            strMsg = ""
            If m_Joken.SyuSumi = 0 Then
                strMsg += "□返却済" & ChrW(12288)
            Else
                strMsg += "■返却済" & ChrW(12288)
            End If
            Rep.Cell("**返却済", 0, 0).Value = strMsg
            ' Same colour as "返済" rows.
            Rep.Cell("**返却済", 0, 0).Attr.FontColor = m_colorSumi

            '修理予約
            strMsg = ""
            If m_Joken.ShowRepairReserved = 0 Then
                strMsg += "□修理予約" & ChrW(12288)
            Else
                strMsg += "■修理予約" & ChrW(12288)
            End If
            Rep.Cell("**修理予約", 0, 0).Value = strMsg
            ' Same colour as "修予" rows.
            Rep.Cell("**修理予約", 0, 0).Attr.FontColor = m_colorSyuYoyaku

            '修理中
            strMsg = ""
            If m_Joken.ShowRepairing = 0 Then
                strMsg += "□修理中" & ChrW(12288)
            Else
                strMsg += "■修理中" & ChrW(12288)
            End If
            Rep.Cell("**修理中", 0, 0).Value = strMsg
            ' Same colour as "修中" rows.
            Rep.Cell("**修理中", 0, 0).Attr.FontColor = m_colorSyu

            '修理済み
            strMsg = ""
            If m_Joken.SyuSyuSumi = 0 Then
                strMsg += "□修理済" & ChrW(12288)
            Else
                strMsg += "■修理済" & ChrW(12288)
            End If
            Rep.Cell("**修理済", 0, 0).Value = strMsg
            ' Same colour as "修済" rows.
            Rep.Cell("**修理済", 0, 0).Attr.FontColor = m_colorSyuSumi

            ' strJokenText holds the condition text. A comma is added only when earlier text exists, so
            ' the first condition never starts with one.
            strMsg = ""
            '商品コード
            If m_Joken.ItemCode <> "" Then
                ' The test uses the saved condition m_Joken.ItemCode, but the printed text comes
                ' from the current text box and label; this first condition assigns the text
                ' instead of appending it.
                strJokenText = "商品：" & txtHinCd.Text & " " & lblHinRm.Text
            End If

            '商品名
            If m_Joken.HinNm_Like <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                ' Marks the name condition as a partial match by adding "含む" after the entered
                ' text.
                strJokenText += "商品名：" & txtHinmei.Text & ChrW(12288) & "含む "
            End If

            If m_Joken.ItemCategoryCode1 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                ' The category captions come from FK01.gstrHIN_BNR1 to 3, so the header follows
                ' the configured category names.
                strJokenText += FK01.gstrHIN_BNR1 & "：" & txtHinBnrCd1.Text & " " & lblHinBnrNm1.Text & " "
            End If

            If m_Joken.ItemCategoryCode2 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_BNR2 & "：" & txtHinBnrCd2.Text & " " & lblHinBnrNm2.Text & " "
            End If

            If m_Joken.ItemCategoryCode3 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_BNR3 & ("：") & txtHinBnrCd3.Text & " " & lblHinBnrNm3.Text & " "
            End If

            '商品区分1
            If m_Joken.ItemTypeCode1 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                ' The item type conditions use a half-width colon and print only the code, with no
                ' name label.
                strJokenText += FK01.gstrHIN_KBN1 & ":" & txtHinKbn1.Text & " "
            End If
            '商品区分2
            If m_Joken.ItemTypeCode2 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_KBN2 & ":" & txtHinKbn2.Text & " "
            End If
            '商品区分3
            If m_Joken.ItemTypeCode3 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_KBN3 & ":" & txtHinKbn3.Text & " "
            End If
            '商品区分4
            If m_Joken.ItemTypeCode4 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_KBN4 & ":" & txtHinKbn4.Text & " "
            End If
            '商品区分5
            If m_Joken.ItemTypeCode5 <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                strJokenText += FK01.gstrHIN_KBN5 & ":" & txtHinKbn5.Text & " "
            End If

            '得意先
            If m_Joken.TokskCd <> "" Then
                If strJokenText.Trim <> "" Then
                    strJokenText += ","
                End If
                ' The customer condition is added last, so it always follows any item conditions.
                strJokenText += "得意先：" & txtTokskCd.Text & " " & lblTokskRm.Text
            End If

            ''条件
            Rep.Cell("**条件", 0, 0).Value = "出力条件：" & ChrW(12288) & strJokenText
            ''倉庫
            If m_Joken.SoukoCd = "" Then
                ' An empty warehouse code means no warehouse filter, printed as "全て".
                Rep.Cell("**倉庫", 0, 0).Value = "倉庫：" & ChrW(12288) & "全て"
            Else
                Rep.Cell("**倉庫", 0, 0).Value = "倉庫：" & ChrW(12288) & txtSoukoCd.Text & " " & lblSoukoRm.Text
            End If

            ''***期間設定
            'フォーマットコピーする
            For intIdx = 0 To m_kikanList.Count - 1
                ' Copies the formatted template column to each position for the period; index 0
                ' pastes onto the source itself, so three entries give formatted columns at start,
                ' start+1 and start+2.
                Rep.ColumnCopy(C_DSN_KIKAN_START_COL)
                Rep.ColumnPaste(C_DSN_KIKAN_START_COL + intIdx)
            Next

            ' Fills the headings one date column at a time, with intIdx as the column offset from
            ' C_DSN_KIKAN_START_COL.
            For intIdx = 0 To m_kikanList.Count - 1

                '***期間設定

                '見出し 
                If m_kikanList(intIdx).ColSpan <> -1 Then
                    ' Entries with ColSpan -1 get no month heading. A span above 1 merges row 6
                    ' across that many columns and writes the year and month; for example, ColSpan
                    ' 3 at intIdx 0 merges the start column through start+2. A span of 1 writes
                    ' only the month.
                    If m_kikanList(intIdx).ColSpan > 1 Then
                        'セル結合
                        Rep.Pos(C_DSN_KIKAN_START_COL + intIdx, 6, C_DSN_KIKAN_START_COL + intIdx + CInt(m_kikanList(intIdx).ColSpan) - 1, 6).Attr.MergeCells = True
                        ''Excel出力時では、JIS2004第４４水準漢字で出力される為、InvariantInfoを指定
                        Rep.Cell("**期間月", intIdx, 0).Value = m_kikanList(intIdx).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        ''Excel出力時では、JIS2004第４４水準漢字で出力される為、InvariantInfoを指定
                        Rep.Cell("**期間月", intIdx, 0).Value = m_kikanList(intIdx).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                ' InvariantInfo keeps the day digits free of culture-specific formatting.
                Rep.Cell("**期間日", intIdx, 0).Value = m_kikanList(intIdx).dateYmd.ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Rep.Cell("**期間曜日", intIdx, 0).Value = m_kikanList(intIdx).DayOfWeekName

                '本日カラー 
                If Now.ToString("yyyyMMdd") = m_kikanList(intIdx).dateYmd.ToString("yyyyMMdd") Then
                    ' Compares only the yyyyMMdd text, so the time of day is ignored when marking
                    ' today's column.
                    Rep.Cell("**期間日", intIdx, 0).Attr.BackColor = Color.Orange
                    Rep.Cell("**期間曜日", intIdx, 0).Attr.BackColor = Color.Orange
                End If

                '土日色（期間）
                Select Case m_kikanList(intIdx).DayOfWeekName
                    ' Colours the weekday by the entry's day-name text: Sunday red, Saturday blue.
                    Case "日"
                        Rep.Cell("**期間曜日", intIdx, 0).Attr.FontColor = Color.Red
                    Case "土"
                        Rep.Cell("**期間曜日", intIdx, 0).Attr.FontColor = Color.Blue
                End Select

                '日付カラー(開始日)
                If m_kikanList(intIdx).DateKey = m_startYmd Then
                    ' This runs after the today highlight, so on the start date the day cell
                    ' becomes white on navy even if it is also today; the weekday cell keeps its
                    ' orange.
                    Rep.Cell("**期間日", intIdx, 0).Attr.FontColor = Color.White  '白色
                    Rep.Cell("**期間日", intIdx, 0).Attr.BackColor = Color.Navy  '紺
                End If
            Next
            ''***期間設定

            '明細
            For intIdx = 0 To m_meiRent.Count - 1
                ' Each row is added with colouring on; a negative result jumps to ExcelOut_ERR
                ' with RtnCode still -255, and the Finally block still ends the report.
                If ExcelAddRow(m_meiRent(intIdx), True) < 0 Then
                    GoTo ExcelOut_ERR
                End If
            Next

            '罫線描画
            iMergeEndRow = C_DSN_START_ROW - 1 + m_xlsOutRowCount - 1
            ' Pos takes zero-based indexes, while ExcelAddRow builds one-based addresses from
            ' C_DSN_START_ROW + iRow, which explains the -1 here; after 4 rows the end index is
            ' C_DSN_START_ROW + 2, which is one-based row C_DSN_START_ROW + 3, the fourth row. The
            ' hair lines are drawn first and the thin outline after, so the outer edges end up
            ' thin.
            iMergeEndCol = C_DSN_KIKAN_START_COL + m_kikanList.Count - 1

            '明細内の罫線
            '下
            Rep.Pos(1, C_DSN_START_ROW - 1, iMergeEndCol, iMergeEndRow).Attr.LineBottom(
                AdvanceSoftware.VBReport.BorderStyle.Hair, AdvanceSoftware.VBReport.xlColor.Black)
            ''右
            Rep.Pos(1, C_DSN_START_ROW - 1, iMergeEndCol, iMergeEndRow).Attr.LineRight(
                AdvanceSoftware.VBReport.BorderStyle.Hair, AdvanceSoftware.VBReport.xlColor.Black)
            'テーブル外枠（囲い）
            '左
            Rep.Pos(1, C_DSN_START_ROW - 1, 1, iMergeEndRow).Attr.LineLeft(
                AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            '右
            Rep.Pos(iMergeEndCol, C_DSN_START_ROW - 1, iMergeEndCol, iMergeEndRow).Attr.LineRight(
                AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
            '下端
            Rep.Pos(1, iMergeEndRow, iMergeEndCol, iMergeEndRow).Attr.LineBottom(
                AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)


            ''***エクセルフォーマットセット終了
            Rep.Page.End()
            ' Finishes the workbook in memory; the Finally block ends the page and report again
            ' inside its own Try, which swallows any error from that second call.
            Rep.Report.End()

            '前面に表示
            FK01_FncToTopGamen(Me.Handle, strErrMsg)

            '処理中のﾌｫｰﾑ閉じる
            m_frmSyori.Close()
            ' Closes the processing form held in m_frmSyori and clears the field before the
            ' preview appears.
            m_frmSyori = Nothing

            'プレビュー表示
            Dim PREVIEW As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM, PI_FilePath, "", True)
            ' The preview receives the finished document by sheet name and writes it to
            ' PI_FilePath; the path is then saved in the program's ini file under this form's name
            ' with the key XlsPath.
            PREVIEW.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            PREVIEW.ExcelOutDirect()
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", PI_FilePath)
            PREVIEW.Dispose()
            Rep = Nothing

            '同名のファイルが無いか確認
            If Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                'ファイルがあれば開く
                Call Process.Start(PI_FilePath)
            End If

            ' Reached only when every step above completed without an exception.
            RtnCode = 0

            ' Leaving the Try with GoTo still runs Finally first; strErrMsg is normally empty
            ' here, so no message is shown.
            GoTo ExcelOut_EXT
        Catch ex As Exception
            ' The message combines the exception text with the declaring type and the name of this
            ' method, taken from stack frame 0.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                ' Ends the page and report even when an exception occurred partway through, so the
                ' component is not left open; errors from these calls are ignored so they do not
                ' replace the original message.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Both labels mark the same point, so the failing-row jump and the normal exit return RtnCode the
' same way.
ExcelOut_ERR:
ExcelOut_EXT:
        Return RtnCode

    End Function

    ''' <summary>
    ''' Excelのdetailに1行追加する
    ''' </summary>
    ''' <param name="PI_Data">作成する明細列</param>
    ''' <param name="PI_setColor">色設定をするかのフラグ</param>
    ''' <returns>0:成功 それ以外:失敗</returns>
    Private Function ExcelAddRow(ByRef PI_Data As OneLine, ByVal PI_setColor As Boolean, Optional PI_showZero As Boolean = False) As Integer

        ' Zero-based offset of this row within the detail area, read from the shared counter
        ' m_xlsOutRowCount.
        Dim iRow As Integer
        Dim strErrMsg As String = ""
        ' Stays -255 unless the Try body reaches its end.
        Dim RtnCode As Integer = -255

        ' When Meisai is 1, detail rows (DATA_NO not 0) return 0 without writing anything or
        ' advancing the counter, so the summary rows are written one after another with no gaps.
        Try

            '集約時明細なしの場合は、集約行以外はスキップ
            If m_Joken.Meisai = 1 AndAlso PI_Data.DATA_NO <> 0 Then
            Else
                '***データ部設定
                iRow = m_xlsOutRowCount


                Dim Rep As AdvanceSoftware.VBReport.CellReport
                Rep = XlsxReport1


                '集約行
                If PI_Data.DATA_NO = 0 Then
                    ' A summary row (DATA_NO 0) shows its SlipNumber text left-aligned in the 状況
                    ' cell.
                    Rep.Cell("**状況", 0, iRow).Value = PI_Data.SlipNumber
                    Rep.Cell("**状況", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                    ' The sum is converted to text to give the one-based sheet row; for example,
                    ' iRow 2 builds the range "B" & (C_DSN_START_ROW + 2) & ":M" &
                    ' (C_DSN_START_ROW + 2), which covers the fixed columns.
                    Dim strRow As String = C_DSN_START_ROW + iRow
                    ' The yellow-green band appears only when detail rows are printed, so that
                    ' summary rows stand apart from them.
                    If m_Joken.Meisai = 0 Then
                        Rep.Cell("B" & strRow & ":M" & strRow).Attr.BackColor = Color.YellowGreen
                    End If
                    Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = Color.Black

                    Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontName = "ＭＳ ゴシック"
                    Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontPoint = 10

                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.Format = gstrFmtSurSyosuDisp
                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.FontName = "ＭＳ ゴシック"
                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.FontPoint = 10

                    ' A nonzero KASI_FL entry for a date column prints "■"; a zero entry leaves
                    ' the cell untouched unless PI_showZero is set, and ExcelOut passes only two
                    ' arguments, so it stays False there.
                    For intIdx As Integer = 0 To m_kikanList.Count - 1
                        If PI_Data.KASI_FL(intIdx) = 0 Then
                            If PI_showZero = True Then
                                Rep.Cell("**印", intIdx, iRow).Value = ""  'ブランク
                            End If
                        Else
                            Rep.Cell("**印", intIdx, iRow).Value = "■"
                        End If

                        ' Alignment and colours go on every date cell of a summary row, marked or
                        ' not, so the band runs across the whole period.
                        Rep.Cell("**印", intIdx, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                        If m_Joken.Meisai = 0 Then
                            Rep.Cell("**印", intIdx, iRow).Attr.BackColor = Color.YellowGreen
                        End If
                        Rep.Cell("**印", intIdx, iRow).Attr.FontColor = Color.Black

                    Next
                Else
                    ' A detail row shows its status text in 状況 and its slip number left-aligned.
                    Rep.Cell("**伝票No", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                    Rep.Cell("**状況", 0, iRow).Value = PI_Data.DATA_SYU
                    Rep.Cell("**伝票No", 0, iRow).Value = PI_Data.SlipNumber

                    ' The row shows the opposite of the grouping key: rows grouped by item show
                    ' the customer, and rows grouped by customer show the item.
                    If m_Joken.GroupByCustomer = 0 Then
                        Rep.Cell("**コード", 0, iRow).Value = PI_Data.TOKSK_CD
                        Rep.Cell("**名称１＋２", 0, iRow).Value = PI_Data.TOKSK_NM
                    Else
                        Rep.Cell("**コード", 0, iRow).Value = PI_Data.ItemCode
                        Rep.Cell("**名称１＋２", 0, iRow).Value = PI_Data.ItemName
                    End If

                    ' Dates are formatted by Com06_DayFmt, as in the header period.
                    Rep.Cell("**納品日", 0, iRow).Value = Com06_DayFmt(PI_Data.HAIT_YMD)
                    Rep.Cell("**納品日", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                    Rep.Cell("**返却予定日", 0, iRow).Value = Com06_DayFmt(PI_Data.MEI_END_YMD)
                    Rep.Cell("**返却予定日", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                    Rep.Cell("**全数返却日", 0, iRow).Value = Com06_DayFmt(PI_Data.HENK_YMD)
                    Rep.Cell("**全数返却日", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                    Rep.Cell("**倉庫略名", 0, iRow).Value = PI_Data.SOUKO_RM
                    Rep.Cell("**倉庫略名", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                    ' Quantities are written as text already formatted with gstrFmtSurSyosuDisp,
                    ' then right-aligned.
                    Rep.Cell("**貸出数", 0, iRow).Value = PI_Data.Quantity.ToString(gstrFmtSurSyosuDisp)
                    Rep.Cell("**貸出数", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    Rep.Cell("**済数", 0, iRow).Value = PI_Data.SUMI_SUR.ToString(gstrFmtSurSyosuDisp)
                    Rep.Cell("**済数", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    Rep.Cell("**残数", 0, iRow).Value = PI_Data.RemainingQuantity.ToString(gstrFmtSurSyosuDisp)
                    Rep.Cell("**残数", 0, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right

                    '----------------------------------------------------------------
                    Dim strRow As String = C_DSN_START_ROW + iRow
                    '***色設定
                    Select Case PI_Data.DATA_SYU
                        ' The font colour depends on the status text; repair statuses colour only
                        ' B to H, the others B to M, and any other status keeps the template
                        ' colour.
                        Case "受残"
                            Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = m_colorJyuZan
                        Case "予"
                            Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = m_colorYoyaku
                        Case "見"
                            Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = m_colorMitumori
                        Case "貸中"
                            Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = m_colorKasi
                        Case "返済"
                            Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontColor = m_colorSumi
                        Case "修予"
                            Rep.Cell("B" & strRow & ":H" & strRow).Attr.FontColor = m_colorSyuYoyaku
                        Case "修中"
                            Rep.Cell("B" & strRow & ":H" & strRow).Attr.FontColor = m_colorSyu
                        Case "修済"
                            Rep.Cell("B" & strRow & ":H" & strRow).Attr.FontColor = m_colorSyuSumi
                    End Select

                    ' The font is set for the whole row whatever its status.
                    Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontName = "ＭＳ ゴシック"
                    Rep.Cell("B" & strRow & ":M" & strRow).Attr.FontPoint = 10
                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.Format = gstrFmtSurSyosuDisp
                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.FontName = "ＭＳ ゴシック"
                    Rep.Cell("I10", m_kikanList.Count, 1).Attr.FontPoint = 10

                    '----------------------------------------------------------------

                    For intIdx As Integer = 0 To m_kikanList.Count - 1
                        ' Unlike summary rows, only marked date cells get alignment and colour
                        ' here.
                        If PI_Data.KASI_FL(intIdx) = 0 Then
                            If PI_showZero = True Then
                                Rep.Cell("**印", intIdx, iRow).Value = ""  'ブランク
                            End If
                        Else

                            Rep.Cell("**印", intIdx, iRow).Value = "■"
                            Rep.Cell("**印", intIdx, iRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center

                            '***色設定
                            Select Case PI_Data.DATA_SYU
                                ' Uses the same colour table as the row text, so each mark matches
                                ' its row's colour.
                                Case "受残"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorJyuZan
                                Case "予"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorYoyaku
                                Case "見"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorMitumori
                                Case "貸中"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorKasi
                                Case "返済"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorSumi
                                Case "修予"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorSyuYoyaku
                                Case "修中"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorSyu
                                Case "修済"
                                    Rep.Cell("**印", intIdx, iRow).Attr.FontColor = m_colorSyuSumi
                            End Select
                        End If

                    Next
                End If
                Rep = Nothing
                ' The counter advances only when a row is actually written, so the next call
                ' writes directly below.
                m_xlsOutRowCount += 1

            End If
            '***データ部設定

            RtnCode = 0

            ' Leaving the Try runs Finally first; no message is shown on success.
            GoTo ExcelAddData_EXT
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' A failure shows its message here, and ExcelOut then stops on the -255 result.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Both labels mark the same point; every path returns RtnCode from here.
ExcelAddData_ERR:
ExcelAddData_EXT:
        Return RtnCode


    End Function

    ''' <summary>
    ''' セルエラー発生関数
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        '******************************************************************************
        '　処理概要：エラー発生時処理　
        '　戻り値　：なし
        '******************************************************************************
        'CellReportのエラー時設定ですので、VBReport.Com02.Com02_JudgeVBReportError以外の処理をする場合にご使用ください。
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
End Class
