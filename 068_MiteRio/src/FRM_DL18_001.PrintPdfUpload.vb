' Handles the function-key actions of the invoice issuing screen. F8 runs a separate executable
' and waits for it to exit. F9, F10 and F11 copy the rows selected in the spread into
' MDL_DL18_001.m_dtPrintOn and then open an FRM_FK31_001 dialog, print or preview, or write PDFs
' to a chosen folder. Print and PDF share one order of steps: validate, clone the source table,
' add a "Sumi" column, load invoice data with GetData_Seiqsyo, then run up to two passes
' (original, copy) through PrintData. Upload_WR_Denpyo renders one PDF per billing target and
' uploads each one inside its own WebReport transaction.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Data

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

#Region " プライベート定数 "

#End Region

#Region " プライベート変数 "

#End Region


	'-----------------------------------------------
	'   【内部関数】
	' 　処理説明  : F8キー押下処理　
	'-----------------------------------------------
    Protected Overrides Sub SubF8Syori()
		Try
			' The wait cursor and the disabled form stay in place until the child process exits;
			' the Finally block restores both even if Process.Start throws.
			Me.Cursor = Cursors.WaitCursor
			Enabled = False

			Dim strFilePath As String = ""
			Dim strArgument As String = ""
			Call Com05_PathBuild(gstrExeDirNm, "FkHb_DL19.exe", strFilePath)

			' Arguments are joined with single spaces, so a value that contains a space reaches
			' the child process as extra arguments. The window handle is passed as a 32-bit
			' integer.
			strArgument = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CStr(Me.Handle.ToInt32)


			' WaitForExit blocks the UI thread, so this form cannot respond until the launched
			' program closes.
			System.Diagnostics.Process.Start(strFilePath, strArgument).WaitForExit()

			Call FK01_FncToTopGamenEx(Me.Handle, "")

		Catch ex As Exception
			' A StackTrace created here has this method as frame 0, so the message names
			' SubF8Syori and its class, not the place where the exception was thrown.
			Dim strErrMsg As String = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
			MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Finally
			Me.Cursor = Cursors.Default
			Enabled = True
		End Try

	End Sub

	'-----------------------------------------------
	'   【内部関数】
	' 　処理説明  : F9キー押下処理（発行）
	'-----------------------------------------------
    Protected Overrides Sub SubF9Syori()

		Dim strErrMsg As String
		Dim strRange() As FarPoint.Win.Spread.Model.CellRange

		strErrMsg = ""

		Try

			' Each CellRange adds RowCount consecutive rows starting at Row. For example, ranges
			' (Row 2, RowCount 3) and (Row 7, RowCount 1) import rows 2, 3, 4 and 7. Spread row N
			' is read as Rows(N) of gdtFK26_Seqsk, and overlapping ranges import a row twice.
			strRange = spdBody_Sheet1.GetSelections

			If strRange.Length = 0 Then
				strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
				' Return inside Try still runs Finally, which is where the message is shown.
				Return
			End If

			' Clone copies only the schema, so m_dtPrintOn starts empty on every key press and
			' holds only the rows imported below.
			MDL_DL18_001.m_dtPrintOn = MDL_FK26_SEIQ.gdtFK26_Seqsk.Clone

			Dim i As Integer
			Dim ii As Integer
			Dim intRowIndex As Integer

			For i = 0 To strRange.Length - 1
				For ii = 0 To strRange(i).RowCount - 1
					intRowIndex = strRange(i).Row + ii
					MDL_DL18_001.m_dtPrintOn.ImportRow(MDL_FK26_SEIQ.gdtFK26_Seqsk.Rows(intRowIndex))
				Next
			Next

			With New FRM_FK31_001(FRM_FK31_001.genmFK31_target.Seiqsyo)
				.m_FK31_dt = MDL_DL18_001.m_dtPrintOn

                .m_FK31_SimeYmd = MDL_DL18_Main.m_Joken.SimeYmd

                .ShowDialog(Me)
            End With


        Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
		Finally
			' Cleanup has its own Try so that a failure while closing the progress form cannot
			' stop the re-enable or hide the error message.
			Try
				Call FK01_FncToTopGamen(Me.Handle, "")

				If m_frmSyori IsNot Nothing Then
					m_frmSyori.Close()
					m_frmSyori = Nothing
				End If
			Catch ex As Exception
			End Try
			Me.Enabled = True
			Me.Cursor = Cursors.Default

			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	'-----------------------------------------------
	'   【内部関数】
	' 　処理説明  : F10キー押下処理（プレビュー）
	'-----------------------------------------------
	Protected Overrides Sub SubF10Syori()

		Dim strErrMsg As String
		Dim strRange() As FarPoint.Win.Spread.Model.CellRange

		' Index 0 is the original ("正") and index 1 is the copy ("控"). These line up with
		' m_chkInsatuOn(i) and with the pass number i below.
		Dim strPrinterNm(1) As String
		Dim strDocNm(1) As String
		strPrinterNm(0) = ""
		strPrinterNm(1) = ""
		strDocNm(0) = C_XLS_SHEET_NM_SEI
		strDocNm(1) = "請求書 控"


		strErrMsg = ""

		Try
			strRange = spdBody_Sheet1.GetSelections

			If strRange.Length = 0 Then
				strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
				Return
			End If

			' At least one of the two output checkboxes must be on, otherwise there is nothing to
			' print.
			If m_chkInsatuOn(0).Checked = False AndAlso m_chkInsatuOn(1).Checked = False Then
				strErrMsg = "出力で「正」か「控」のどちらかをチェックONにしてください"
				Exit Sub
			End If

			Enabled = False

			Me.Cursor = Cursors.WaitCursor

			' A non-zero result means the template file was not found under gstrXlsDirNm.
			If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
				strErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
				Exit Sub
			End If

			' Fills strPrinterNm only for checked passes. An unchecked pass keeps "", and the loop
			' below skips it.
			If CheckZenkaiPritner(strPrinterNm, strErrMsg) < 0 Then
				Exit Sub
			End If

			MDL_DL18_001.m_dtPrintOn = MDL_FK26_SEIQ.gdtFK26_Seqsk.Clone

			Dim ii As Integer
			Dim i As Integer
			Dim intRowIndex As Integer

			For ii = 0 To strRange.Length - 1
				For i = 0 To strRange(ii).RowCount - 1
					intRowIndex = strRange(ii).Row + i
					MDL_DL18_001.m_dtPrintOn.ImportRow(MDL_FK26_SEIQ.gdtFK26_Seqsk.Rows(intRowIndex))
				Next
			Next


			' The column is added after the import, so every row starts with DBNull. It is set to
			' 0 at the start of each pass.
			MDL_DL18_001.m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))

			m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中")

			' Rows(0) is read for the log. The selection check above ensures at least one range
			' was selected.
			FK01_WriteOpeLog("発行", "締切日: " & txtSimeDate.Text & ", 1行目の請求先コード: " & CStr(MDL_DL18_001.m_dtPrintOn.Rows(0).Item("SEQSK_CD")).Trim & ", 指定請求先件数: " & MDL_DL18_001.m_dtPrintOn.Rows.Count)


			'請求書情報取得
			If MDL_DL18_001.GetData_Seiqsyo(strErrMsg) < 0 Then
				Exit Sub
			End If

			Try
				Call FK01_FncToTopGamen(Me.Handle, "")

				m_frmSyori.Close()
				m_frmSyori = Nothing
			Catch ex As Exception
			End Try

			' Two passes over the same rows. Sumi is reset before each pass so the copy pass
			' starts from unmarked rows, just as the original pass did.
			For i = 0 To 1
				For ii = 0 To MDL_DL18_001.m_dtPrintOn.Rows.Count - 1
					'印刷済みフラグクリア
					MDL_DL18_001.m_dtPrintOn.Rows(ii).Item("Sumi") = 0
				Next

				If strPrinterNm(i) <> "" Then

					' m_nowDocNm must be set before PrintData, because the same name is later used
					' to fetch the document from XlsxReport1 and as the preview title.
					m_nowDocNm = strDocNm(i) 'タイトルでもありプレビュータイトルでもある

					' The system default printer is switched for each pass. The Finally block puts
					' back gstrDefaultPrinterNm on every exit path, including early Exit Sub.
					Call FK01_SetDefaultPrinter(strPrinterNm(i))

					If PrintData(strErrMsg, "") < 0 Then
						Exit Sub
					End If

					'プレビュー表示・印刷
					Dim frmPriview As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm(i), False)

                    ' The preview form is disposed even if ShowDialog or PrintDirect throws.
                    Try
                        frmPriview.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                        If chkPreview.Checked = True Then
                            frmPriview.ShowDialog(Me)
                        Else
                            frmPriview.PrintDirect()
                        End If
                    Finally
                        frmPriview.Dispose()
                        frmPriview = Nothing
                    End Try


					' Only the original pass updates the printed flag in the database; the copy
					' pass writes nothing.
					If i = 0 Then
						'印刷済みフラグを更新
						If MDL_DL18_001.UpdateFl_SEIQ_FL(strErrMsg) < 0 Then
							Exit Sub
						End If
					End If

				End If
			Next

		Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally

			' Runs even after an early Exit Sub, so a failed pass never leaves the temporary
			' printer as the default.
			FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

			Try
				Call FK01_FncToTopGamen(Me.Handle, "")

				If m_frmSyori IsNot Nothing Then
					m_frmSyori.Close()
					m_frmSyori = Nothing
				End If
			Catch ex As Exception
			End Try
			Me.Enabled = True
			Me.Cursor = Cursors.Default

			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	'-----------------------------------------------
	'   【内部関数】
	' 　処理説明  : F11キー押下処理（PDF発行）
	'-----------------------------------------------
	Protected Overrides Sub SubF11Syori()

		Dim strErrMsg As String
		Dim strRange() As FarPoint.Win.Spread.Model.CellRange
		Dim strDocNm(1) As String


		strErrMsg = ""
		strDocNm(0) = C_XLS_SHEET_NM_SEI
		strDocNm(1) = "請求書 控"

		Try
			strRange = spdBody_Sheet1.GetSelections

			If strRange.Length = 0 Then
				strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
				Return
			End If

			Enabled = False

			Me.Cursor = Cursors.WaitCursor

			' Unlike F10, the template is checked before the checkbox rule, and no printer lookup
			' is done because output goes to files.
			If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
				strErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
				Exit Sub
			End If


			If m_chkInsatuOn(0).Checked = False AndAlso m_chkInsatuOn(1).Checked = False Then
				strErrMsg = "出力で「正」か「控」のどちらかをチェックONにしてください"
				Exit Sub
			End If

			fbd.Description = "保存先を指定してください。"
			fbd.RootFolder = System.Environment.SpecialFolder.Desktop

			Dim strPDFPath As String = ""

			' The last folder saved under key "PDFPath" in this form's ini section is used as the
			' starting folder. When it is missing or empty, the dialog opens with no preselected
			' path.
			If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PDFPath", strPDFPath) = 0 And strPDFPath <> "" Then
				fbd.SelectedPath = strPDFPath
			Else
				fbd.SelectedPath = ""
			End If

			fbd.ShowNewFolderButton = True

			' Cancelling returns with strErrMsg still empty, so Finally shows no message.
			If fbd.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
				Return
			End If

			' The chosen folder is saved before any data work, so it is remembered even if the
			' later steps fail.
			Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PDFPath", fbd.SelectedPath)

			MDL_DL18_001.m_dtPrintOn = MDL_FK26_SEIQ.gdtFK26_Seqsk.Clone

			Dim ii As Integer
			Dim i As Integer
			Dim intRowIndex As Integer

			For ii = 0 To strRange.Length - 1
				For i = 0 To strRange(ii).RowCount - 1
					intRowIndex = strRange(ii).Row + i
					MDL_DL18_001.m_dtPrintOn.ImportRow(MDL_FK26_SEIQ.gdtFK26_Seqsk.Rows(intRowIndex))
				Next
			Next

			MDL_DL18_001.m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))

			m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中")


			If MDL_DL18_001.GetData_Seiqsyo(strErrMsg) < 0 Then
				Exit Sub
			End If

			' Here the log is written after GetData_Seiqsyo succeeds, whereas F10 logs before
			' loading data.
			FK01_WriteOpeLog("PDF発行", "締切日: " & txtSimeDate.Text & ", 1行目の請求先コード: " & CStr(MDL_DL18_001.m_dtPrintOn.Rows(0).Item("SEQSK_CD")) & ", 指定伝票件数: " & MDL_DL18_001.m_dtPrintOn.Rows.Count)

			Try
				Call FK01_FncToTopGamen(Me.Handle, "")

				m_frmSyori.Close()
				m_frmSyori = Nothing
			Catch ex As Exception
			End Try

			For i = 0 To 1
				For ii = 0 To MDL_DL18_001.m_dtPrintOn.Rows.Count - 1
					'印刷済みフラグクリア
					MDL_DL18_001.m_dtPrintOn.Rows(ii).Item("Sumi") = 0
				Next

				' A pass is skipped when its checkbox is off.
				If (m_chkInsatuOn(0).Checked = False And i = 0) OrElse (m_chkInsatuOn(1).Checked = False And i = 1) Then
				Else
					' PrintData receives the selected folder here; F10 passes an empty string
					' instead.
					m_nowDocNm = strDocNm(i)

                    If PrintData(strErrMsg, Me.fbd.SelectedPath) < 0 Then
                        Exit Sub
                    End If


                    If i = 0 Then
						'印刷済みフラグを更新
						If MDL_DL18_001.UpdateFl_SEIQ_FL(strErrMsg) < 0 Then
							Exit Sub
						End If
					End If
				End If
			Next

		Catch ex As Exception
            strErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
			' There is no Nothing check here; if m_frmSyori was already closed, Close throws and
			' the empty Catch absorbs it.
			Try
				Call FK01_FncToTopGamen(Me.Handle, "")

				m_frmSyori.Close()
				m_frmSyori = Nothing
			Catch ex As Exception
			End Try
			Me.Enabled = True
			Me.Cursor = Cursors.Default

			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' Returns ConstFunctionNoErr on success and also when the upload is abandoned early (no
	''' connection, no contract or storage info, no eligible target), after a message box. It
	''' returns ConstFunctionError only through AfterTry. PO_UploadFl becomes 1 once any target
	''' commits, and PI_WRTempDirectory is deleted after the loop.
	''' </summary>
	Protected Function Upload_WR_Denpyo(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer

		Dim i As Integer
		Dim ii As Integer

		Dim intRtn As Integer = ConstFunctionError
		Dim strFilePath As String = ""
		Dim strErrMsg As String = ""
		Dim intRollBack As Integer = 0
		Dim strFKToksk_Seiqsk_Cd As String = ""
		Dim intCancelFlg As Integer = 0

		Try
			PO_ErrMsg = ""

			m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")

			' The progress bar range is the total row count, although rows without a WebReport
			' user are skipped and never counted.
			m_frmSyori.SetBarValue(MDL_DL18_001.m_dtPrintOn.Rows.Count, 0, 0)

			'WebReportデータベース接続
			intRtn = ConnectToWebReportDB(PO_ErrMsg)

			If intRtn <> ConstFunctionNoErr Then
				MessageBox.Show("WebReportデータベースに接続できません。" & vbNewLine & "アップロード処理を終了します。",
								C_XLS_SHEET_NM_SEI,
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				' intCancelFlg tells Finally not to end report pages, because no report was
				' started yet.
				intCancelFlg = 1
				Return ConstFunctionNoErr
			End If

			intRtn = GetWRKeiyakuInfo(PO_ErrMsg)

			If intRtn <> ConstFunctionNoErr Then
				MessageBox.Show("WebReport契約者情報を取得できません。" & vbNewLine & "アップロード処理を終了します。",
								C_XLS_SHEET_NM_SEI,
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				intCancelFlg = 1
				Return ConstFunctionNoErr
			End If

			intRtn = GetWRAzureInfo(PO_ErrMsg)

			If intRtn <> ConstFunctionNoErr Then
				MessageBox.Show("WebReportストレージ情報を取得できません。" & vbNewLine & "アップロード処理を終了します。",
								C_XLS_SHEET_NM_SEI,
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				intCancelFlg = 1
				Return ConstFunctionNoErr
			End If

			Dim uRow() As System.Data.DataRow

			' An empty filter returns every row, sorted by SEQSK_CD ascending, so targets are
			' processed in code order.
			uRow = MDL_DL18_001.m_dtPrintOn.Select("", "SEQSK_CD ASC")

			Dim blnUploadFl As Integer = 0

			' Pre-scan that stops at the first row whose WR_USER_NAME GetWRUser accepts (neither
			' Inv nor negative). If no row passes, the whole upload is abandoned.
			For i = 0 To uRow.Length - 1
				intRtn = GetWRUser(uRow(i)("WR_USER_NAME"), PO_ErrMsg)

				If intRtn = Com01Def.Com01Err.Inv OrElse intRtn < 0 Then
				Else
					blnUploadFl = 1
					Exit For
				End If
			Next

			If blnUploadFl = 0 Then
				MessageBox.Show("電子帳簿アップロードの対象となる請求先が選択されていません。" & vbNewLine & "アップロード処理を終了します。",
								C_XLS_SHEET_NM_SEI,
								MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				intCancelFlg = 1
				Return ConstFunctionNoErr
			End If

			With XlsxReport1

				.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

				Dim strTemp As String

				strTemp = Str(DateTime.Now.Ticks)

				.Pdf.EmbedFonts = {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

				.OverFit = True

				Dim blnTransFl As Boolean = False

				For ii = 0 To uRow.Length - 1

					' The current row is kept in m_drSeqsk, which the rest of the loop reads for
					' Sumi, SEQSK_CD and URI_KIN.
					m_drSeqsk = uRow(ii)

					intRtn = GetWRUser(uRow(ii)("WR_USER_NAME"), PO_ErrMsg)

					If intRtn = Com01Def.Com01Err.Inv OrElse intRtn < 0 Then
						' Rows without a valid user are skipped before any report or transaction
						' is opened, so BeforeLoopEnd has nothing to undo.
						GoTo BeforeLoopEnd
					End If

					' One report per target, named m_nowDocNm plus the code. It must be ended,
					' either by the normal path or at BeforeLoopEnd, before the next Start.
					.Report.Start(0, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
					.Report.File()

					Dim strSeqCd As String

					strSeqCd = ""

					strSeqCd = CStr(m_drSeqsk("SEQSK_CD")).Trim

					'Webレポート　トランザクション開始
					If gcnnWReport.BeginTrans() <> 0 Then
						MessageBox.Show("トランザクションの開始に失敗しました。" & "登録スキップして処理を継続します。",
										C_XLS_SHEET_NM_SEI,
										MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						intRollBack = 1
						GoTo BeforeLoopEnd
					Else
						blnTransFl = True
					End If

					' The upload name fields are cleared so that values from the previous target
					' cannot leak into this target's upload record.
					m_WRUploadTorihikiskCd = ""
					m_WRUploadTorihikiskNm1 = ""
					m_WRUploadTorihikiskNm2 = ""
					strFKToksk_Seiqsk_Cd = ""

					intRtn = GetWRNmFromFKToksk(uRow(ii)("SEQSK_CD"), strFKToksk_Seiqsk_Cd, PO_ErrMsg)

					If intRtn <> ConstFunctionNoErr Then
						If PO_ErrMsg <> "" Then
							MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI,
											MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						End If
						intRollBack = 1
						GoTo BeforeLoopEnd
					End If

					intRtn = GetWRUser(strFKToksk_Seiqsk_Cd, PO_ErrMsg)

					If intRtn <> ConstFunctionNoErr Then
						If PO_ErrMsg <> "" Then
							MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_SEI,
											MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						End If
						intRollBack = 1
						GoTo BeforeLoopEnd
					End If

					' Checks the ledger record for kind "tk", the code from GetWRNmFromFKToksk and
					' data number "S" plus SimeYmd. Any non-zero result rolls back this target.
					intRtn = ChoboRecordCheck("tk",
											  strFKToksk_Seiqsk_Cd,
											  m_PgTableInfo.PG_ID,
											  "S" & m_Joken.SimeYmd,
											  m_PgTableInfo.PG_NM,
											  gstrInpMan,
											  PO_ErrMsg,
											  0)
					If intRtn <> ConstFunctionNoErr Then
						intRollBack = 1
						GoTo BeforeLoopEnd
					End If

					' Sumi = 1 means the target was already rendered in this run, so
					' Print_OneSeqsk is not called again. After a successful render the flag is
					' set and progress advances.
					If CInt(m_drSeqsk("Sumi")) <> 1 Then
						intRtn = Print_OneSeqsk()

						If intRtn < 0 Then
							intRollBack = 1
							GoTo BeforeLoopEnd
						Else
							m_drSeqsk("Sumi") = 1
							m_frmSyori.CountUp(0)
							System.Windows.Forms.Application.DoEvents()

							' Cancel rolls back only the current target; the loop then moves on to
							' the next row.
							If m_frmSyori.CancelClicked Then
								PO_ErrMsg = "処理を中止しました。"
								intRollBack = 1
								GoTo BeforeLoopEnd
							End If
						End If
					End If

                    Dim dRow() As System.Data.DataRow
                    ' Single quotes are doubled so the code is a valid filter literal. dRow(0) is
                    ' read below, so a matching SeqInfo row must exist.
                    dRow = MDL_DL18_001.m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(m_drSeqsk("SEQSK_CD")).Replace("'", "''") & "'", "")

                    ' The report is ended before SavePdf, so the saved file holds the finished
                    ' pages for this target.
                    .Report.End()


                    strFilePath = ""
					' File name parts are joined with "__". The company name has invalid file-name
					' characters removed by splitting on them and rejoining, so "A/B" becomes
					' "AB".
					strFilePath = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" _
								  & m_PgTableInfo.PG_NM & "__" _
								  & m_Joken.SimeYmd & "__" _
								  & CStr(m_drSeqsk("URI_KIN")).Trim & "__" _
								  & String.Join("", CStr(dRow(0)("KAISYA_NM")).Trim.Split(System.IO.Path.GetInvalidFileNameChars())) _
								  & ".pdf"
                    .Report.SavePdf(strFilePath)

					Dim typWRuploadData As New gtypWRUploadData

					typWRuploadData.initialize()

					typWRuploadData.TKbn = "tk"
					typWRuploadData.DataNo = "S" & m_Joken.SimeYmd
					typWRuploadData.DenNo = ""
					typWRuploadData.DenYmd = m_Joken.SimeYmd
					typWRuploadData.TorihikiskCd = m_WRUploadTorihikiskCd.Trim
					typWRuploadData.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
					typWRuploadData.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim
					typWRuploadData.FilePath = strFilePath
					typWRuploadData.PgId = m_PgTableInfo.PG_ID
					typWRuploadData.PgNm = m_PgTableInfo.PG_NM
					typWRuploadData.GokeiKin = m_drSeqsk("URI_KIN")
					typWRuploadData.Inpman = gstrInpMan
					'WebReportアップロード
					intRtn = WRUploadProcess(typWRuploadData, 0, strFKToksk_Seiqsk_Cd, PO_ErrMsg, 0)

					' Commit happens only after WRUploadProcess succeeds. Clearing blnTransFl
					' keeps BeforeLoopEnd from rolling back a committed target.
					If intRtn <> ConstFunctionNoErr Then
						intRollBack = 1
						GoTo BeforeLoopEnd
					Else
						'WebReportコミット
						gcnnWReport.Commit()
						blnTransFl = False
						PO_UploadFl = 1

						'Webレポート用変数クリア
						m_WRUploadTorihikiskCd = ""
						m_WRUploadTorihikiskNm1 = ""
						m_WRUploadTorihikiskNm2 = ""


						' The WebReport commit is already done at this point; a failure here jumps
						' to AfterTry, so Finally runs and the function returns
						' ConstFunctionError.
						intRtn = MDL_DL18_001.UpdateFl_SEIQ_FL_WRUpload(strSeqCd, PO_ErrMsg)

						If intRtn < 0 Then
							GoTo AfterTry
						End If
					End If
' Shared exit point for every skipped or failed target. Ending the report a second time after it
' was already ended is absorbed by the empty Catch.
BeforeLoopEnd:
					If intRollBack = 1 Then
						Try
							.Report.End()
						Catch ex As Exception
						End Try
					End If
					' Rollback runs only when a transaction is open; it then resets the flags and
					' name fields for the next row.
					If blnTransFl = True And intRollBack = 1 Then
						'ロールバック
						gcnnWReport.RollBack()
						blnTransFl = False
						intRollBack = 0
						m_WRUploadTorihikiskCd = ""
						m_WRUploadTorihikiskNm1 = ""
						m_WRUploadTorihikiskNm2 = ""
					End If
				Next

				' The temporary PDF folder is deleted recursively together with every file written
				' to it.
				If System.IO.Directory.Exists(PI_WRTempDirectory) = True Then
					System.IO.Directory.Delete(PI_WRTempDirectory, True)
				End If

				Try
					Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

					m_frmSyori.Close()
					m_frmSyori = Nothing
				Catch ex As Exception
				End Try

				Return ConstFunctionNoErr

			End With

		Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
			GoTo AfterTry
		Finally

			' Ends any open page or report on exception or early exit. Errors are ignored because
			' the report may already be ended.
			If (intCancelFlg = 0) Then
				Try
					XlsxReport1.Page.End()
				Catch ex As Exception
				End Try

				Try
					XlsxReport1.Report.End()
				Catch ex As Exception
				End Try
			End If

			' The WebReport connection is closed and disposed on every exit path, including the
			' early cancel returns.
			Try
				gcnnWReport.Close()
			Catch ex As Exception
			End Try
			
			Try
				gcnnWReport.Dispose()
			Catch ex As Exception
			End Try
		End Try
' Reached only by GoTo from inside the Try or Catch, after Finally has run.
AfterTry:
		Return ConstFunctionError
	End Function

	''' <summary>
	''' For each checked pass, reads the printer name from ini key m_iniKeyPrinterNm(i) and checks
	''' it with Com02_CheckWanPrinter. An empty result falls back to the default printer that call
	''' reports. With preview on, an empty name is accepted and the caller skips that pass. With
	''' direct printing and no printer, it shows a message and returns an error with PO_ErrMsg
	''' empty, so the caller shows nothing more.
	''' </summary>
	Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer

		Dim i As Integer

		Try

			For i = 0 To 1

				PO_PrinterNm(i) = ""

				Dim strDefaultPrinter As String = ""

				Dim strMyPrinter As String = ""

				If m_chkInsatuOn(i).Checked = True Then

					'動作環境．印刷処理用．プリンタ※が存在しているかチェックする
					'　　→　無い時、ローカルデフォルトプリンタを印刷処理用．プリンタ※にセットする

					Dim isWanPrinter As Boolean = False

					Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(i), strMyPrinter)
					Dim strCheckWanPrinter As String = ""

					strCheckWanPrinter = Com02_CheckWanPrinter(strMyPrinter, strDefaultPrinter, isWanPrinter)

					If strCheckWanPrinter = "" Then strCheckWanPrinter = strDefaultPrinter
					If chkPreview.Checked = False And (strCheckWanPrinter = "") Then
						MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine &
										"プリンタを設定してください", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK)
						' Jumps past the success return. PO_ErrMsg stays empty because the message
						' box has already been shown.
						GoTo AfterTry
					End If

					PO_PrinterNm(i) = strCheckWanPrinter

				End If

			Next

			Return ConstFunctionNoErr

		Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
		End Try
AfterTry:
		Return ConstFunctionError
	End Function

End Class
