' Prints estimate documents from either the rows selected in the list grid or the single record in
' sokuden mode (m_sokuden), using an Excel template. SubF10Syori validates the request, then
' CheckZenkaiPritner resolves one printer per checked document. It loads detail data and, for the
' original and the copy, switches the default printer, fills the report through PrintData, and
' previews or prints it. The FAX document is instead saved to a file the user picks. The methods
' share m_dtPrintOn, m_nowDocNm, m_frmSyori and XlsxReport1, so m_nowDocNm must be set before each
' PrintData call.
Option Explicit On

Partial Public Class EstimatePrintForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"

#End Region

#Region "Form内関数"
    ''' <summary>
    ''' Error paths only set VS_ErrMsg and Exit Sub. The Finally block always restores the default
    ''' printer, closes any progress form, re-enables the form and shows VS_ErrMsg if it is not
    ''' empty.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim VS_ErrMsg As String = ""
        ' Index 0 is the original, 1 the copy (控) and 2 the FAX, matching m_chkInsatuOn and
        ' VS_DocNm. An empty name means that document is not output.
        Dim VS_PrinterNm() As String = {"", "", ""}
        Dim VS_DocNm() As String = {C_XLS_SHEET_NM_COMMON, "見積書_控", C_XLS_SHEET_NM_FAX}
        Dim VS_CellRanges() As FarPoint.Win.Spread.Model.CellRange
        Dim VS_RngIdx As Integer
        Dim VS_RowPos As Integer
        Dim VS_Idx As Integer
        Dim VS_PrtIdx As Integer
        Dim VS_Report As FRM_COM01_Preview
        Dim VS_FileNm As String
        Dim VS_DirNm As String
        Dim VS_ExtNm As String

        Try
            If m_sokuden = False Then
                'データ出力指定処理

                '指定行を確認
                VS_CellRanges = spdBody_Sheet1.GetSelections()
                ' With nothing selected the message is shown by the Finally block.
                If VS_CellRanges.Length = 0 Then
                    VS_ErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                    Exit Sub
                End If

                '出力DataTale作成
                m_dtPrintOn = m_dtDenpyo.Clone
                ' m_dtPrintOn was just cloned, so it has m_dtDenpyo's columns but no rows. Grid
                ' row numbers are used directly as m_dtDenpyo row indexes.
                For VS_RngIdx = 0 To VS_CellRanges.Length - 1
                    For VS_RowPos = 0 To VS_CellRanges(VS_RngIdx).RowCount - 1
                        ' A range with Row=3 and RowCount=2 imports rows 3 and 4. A row covered by
                        ' two ranges is imported twice.
                        VS_Idx = VS_CellRanges(VS_RngIdx).Row + VS_RowPos
                        m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(VS_Idx))
                    Next
                Next
            Else
                '即伝指定
                If _dataSet IsNot Nothing Then
                    ' In sokuden mode any earlier DataSet is disposed and replaced with an empty
                    ' one before GetData_Meisai fills it.
                    _dataSet.Dispose()
                    _dataSet = Nothing
                End If
                _dataSet = New DataSet
            End If

            'チェックがつけられているか確認
            If m_chkInsatuOn(0).Checked = False AndAlso _
               m_chkInsatuOn(1).Checked = False AndAlso _
               m_chkInsatuOn(2).Checked = False Then

                ' At least one of the three output checks must be on.
                VS_ErrMsg = "出力チェックのいずれかをONにしてください"
                Exit Sub
            End If

            'カーソルを変更
            Me.Enabled = False
            ' The form stays disabled until the Finally block re-enables it.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'Excelデザインファイルの指定
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A nonzero result from the existence check is treated as the template being
                ' missing.
                VS_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            'チェックの入っているプリンタがすべて使えるか事前チェック
            If CheckZenkaiPritner(VS_PrinterNm, VS_ErrMsg) < 0 Then
                Exit Sub
            End If

            '出力ログ
            If m_sokuden = False Then
                ' This reads row 0 and depends on the selection having imported at least one row.
                Call FK01_WriteOpeLog("発行", "1行目の見積No: " & CStr(m_dtPrintOn.Rows(0).Item("MIT_NO")).Trim & _
                                              ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)
            Else
                Call FK01_WriteOpeLog("発行", "即伝, 見積データNo: " & m_Joken.MDataNo)
            End If
            '明細データ取得
            If GetData_Meisai(_dataSet, VS_ErrMsg) < 0 Then
                Exit Sub
            End If

            '印刷処理
            For VS_PrtIdx = 0 To 1

                ' Only the original and the copy go to a printer here; index 2 (FAX) is handled
                ' after the loop.
                If VS_PrinterNm(VS_PrtIdx) <> "" Then
                    ' PrintData uses m_nowDocNm as the report sheet name, and the preview below
                    ' uses it as the document name.
                    m_nowDocNm = VS_DocNm(VS_PrtIdx)

                    'プリンターNoに印刷設定
                    Call FK01_SetDefaultPrinter(VS_PrinterNm(VS_PrtIdx))

                    '出力処理
                    If PrintData(VS_ErrMsg) < 0 Then
                        Exit Sub
                    End If

                    'プレビュー
                    VS_Report = New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, VS_PrinterNm(VS_PrtIdx), False)
                    VS_Report.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    ' chkPreview decides between a preview dialog and direct printing.
                    If chkPreview.Checked = True Then
                        VS_Report.ShowDialog(Me)
                    Else
                        VS_Report.PrintDirect()
                    End If
                    VS_Report.Dispose()
                    VS_Report = Nothing

                    '見積書（正）を発行した時、電発日付設定
                    If VS_PrtIdx = 0 Then
                        ' The issue update runs only after the original is output. If it fails,
                        ' the sub exits and the copy is not printed.
                        If Update_DENHA_FL(VS_ErrMsg) < 0 Then Exit Sub
                    End If
                End If
            Next

            'FAXチェックがついていたらFAX送信案内Excelファイルを生成
            If VS_PrinterNm(2) <> "" Then
                VS_FileNm = ""
                VS_DirNm = ""
                m_nowDocNm = VS_DocNm(2)

                '前回保存したFAX送信案内Excelファイルの保存先を取得
                Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "INI_DIR_FAX", VS_DirNm)
                ' When no folder was saved in the INI file, the user's desktop is used.
                If VS_DirNm = "" Then
                    VS_DirNm = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                End If

                ' The message is cleared after being shown so the Finally block does not show it
                ' again. An empty message just ends the sub quietly.
                If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", "FAX送信案内.xlsx", VS_DirNm, VS_FileNm, VS_ErrMsg) < 0 Then
                    If VS_ErrMsg <> "" Then
                        MessageBox.Show(VS_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        VS_ErrMsg = ""
                    End If
                    Exit Sub
                End If
                '出力処理
                If PrintData_FAX(VS_ErrMsg) < 0 Then
                    Exit Sub
                End If

                ' The document is written straight to the chosen file as Excel instead of being
                ' printed.
                VS_Report = New FRM_COM01_Preview(m_nowDocNm, VS_FileNm, VS_PrinterNm(2), True)
                VS_Report.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                VS_Report.ExcelOutDirect()
                VS_Report.Dispose()

                '次回用に前回保存したフォルダを記憶
                VS_ExtNm = ""
                ' The chosen path is split so only its directory is stored under INI_DIR_FAX for
                ' the next run.
                Call Com05_PathSeparate(VS_FileNm, VS_DirNm, VS_ExtNm)           'ファイル名=パス+拡張子
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "INI_DIR_FAX", VS_DirNm)

                '保存したFAX送信案内をExcelファイルで表示
                Diagnostics.Process.Start(VS_FileNm)
            End If

            ' The Finally block still runs on this normal exit.
            Exit Sub

            '例外エラー
        Catch ex As Exception
            ' The error text combines the exception message with the type and name of the method
            ' in frame 0.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            VS_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                        & sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine _
                        & sf.GetMethod().Name

            '開放処理
        Finally
            '印刷設定を既定に戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' This disposes a report left over when an exception occurs between its creation and
            ' its Dispose call.
            If VS_Report IsNot Nothing Then VS_Report.Dispose()

            Try
                ' PrintData leaves its progress form open when it exits early on error or cancel,
                ' so it is closed here. Any exception while closing is ignored.
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            'カーソルを変更
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ' All collected errors are shown once, after the cursor and form state are restored.
            If VS_ErrMsg <> "" Then
                MessageBox.Show(VS_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11 is overridden with no action.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' For each checked output, this reads the saved printer name from the INI file and passes it
    ''' to COM02_CheckWanPrinter. When that returns empty, defaultPrinterNm is used instead. Returns
    ''' 0 on success or -255 on error.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        Dim VS_Idx As Integer
        Dim VS_PrinterNm As String
        Dim defaultPrinterNm As String

        CheckZenkaiPritner = -255

        Try
            For VS_Idx = 0 To 2

                ' Every slot is reset, so unchecked outputs end with an empty name and are skipped
                ' by the caller.
                PO_PrinterNm(VS_Idx) = ""
                defaultPrinterNm = ""
                VS_PrinterNm = ""

                If m_chkInsatuOn(VS_Idx).Checked = True Then
                    Dim isWanPrinter As Boolean = False
                    Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(VS_Idx), VS_PrinterNm)
                    Dim VS_UsePrinterNm As String = ""
                    ' If the name read from the INI is rejected, defaultPrinterNm is used as a
                    ' fallback.
                    VS_UsePrinterNm = COM02_CheckWanPrinter(VS_PrinterNm, defaultPrinterNm, isWanPrinter)
                    If VS_UsePrinterNm = "" Then
                        'Wan未定義のとき
                        VS_UsePrinterNm = defaultPrinterNm
                        ' With no usable printer, printing stops unless preview is on. With
                        ' preview on, the slot stays empty and the caller skips that document
                        ' entirely.
                        If chkPreview.Checked = False And VS_UsePrinterNm = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK)
                            Exit Function
                        End If
                    End If
                    PO_PrinterNm(VS_Idx) = VS_UsePrinterNm
                End If
            Next

            CheckZenkaiPritner = 0
            Exit Function

            '例外エラー
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                        & sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine _
                        & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Starts the VBReport output for the m_nowDocNm sheet and calls PrintDenpyo once per record,
    ''' advancing the progress form between records. Returns 0 on success and -255 on error or
    ''' cancel. The Finally block ends the page and the report in every case.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim VS_SortedRow() As DataRow
        Dim VS_Idx As Integer

        PrintData = -255

        Try
            PO_ErrMsg = ""

            'データ出力中画面生成（ｷｬﾝｾﾙﾎﾞﾀﾝなし）
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {("データ出力中　　" & m_nowDocNm)})
            If m_sokuden = False Then
                ' The progress bar's maximum is the number of records to output.
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

                With XlsxReport1
                    .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm       'デザインを指定
                    .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, m_nowDocNm)      'レポート出力開始
                    .Report.File()

                    '出力データTable順にソート
                    If m_Joken.SortTokskCd = True Then
                        ' When SortTokskCd is set, records are grouped by TOKSK_CD ascending, then
                        ' sorted newest DEN_YMD first. For example, two records with the same date
                        ' and MDATA_NO 12 and 10 output 12 first.
                        VS_SortedRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")
                    Else
                        VS_SortedRow = m_dtPrintOn.Select("", "DEN_YMD DESC, MDATA_NO DESC ")
                    End If
                    For VS_Idx = 0 To VS_SortedRow.Length - 1
                        If PrintDenpyo(CInt(VS_SortedRow(VS_Idx).Item("MDATA_NO"))) < 0 Then
                            Exit Function
                        End If

                        '中止処理
                        If m_frmSyori IsNot Nothing Then
                            m_frmSyori.CountUp(0)
                            ' DoEvents lets the progress form repaint and register a cancel
                            ' between records.
                            Application.DoEvents()          '画面を再描画
                            If m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                ' On cancel the function returns -255 with the progress form still
                                ' open. The caller's Finally block closes it.
                                Exit Function
                            End If
                        End If
                    Next

                    .Report.End()
                End With
            Else
                ' In sokuden mode only the single record m_Joken.MDataNo is output, so the bar's
                ' maximum is 1.
                m_frmSyori.SetBarValue(1, 0, 0)

                With XlsxReport1
                    .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm       'デザインを指定
                    .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, m_nowDocNm)      'レポート出力開始
                    .Report.File()

                    If PrintDenpyo(CInt(m_Joken.MDataNo)) < 0 Then
                        Exit Function
                    End If

                    '中止処理
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()          '画面を再描画
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    End If

                    .Report.End()
                End With
            End If

            '出力中画面を閉じる
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    ' FK01_FncToTopGamen runs only in list mode, receiving the current message.
                    Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            PrintData = 0
            Exit Function

            '例外エラー
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine _
                        & sf.GetMethod().ReflectedType.ToString() & ControlChars.NewLine _
                        & sf.GetMethod().Name

            '開放処理
        Finally
            Try
                ' Each end call has its own Try, so a failure in one does not skip the other or
                ' replace the function's result.
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try
    End Function

#End Region

End Class
