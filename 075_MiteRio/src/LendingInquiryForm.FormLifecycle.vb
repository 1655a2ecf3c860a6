' Sets up and tears down a lending inquiry screen. The constructor restores window geometry and
' search options from a per-program INI file, loads legend colours from an operational-settings
' store under "LG03", builds the Spread grid, reads permissions for three related programs and
' seeds default search conditions. Load registers the window as the active program, logs start-up
' arguments and sets the initial mode. FormClosing writes the same INI keys and colours back in
' the encodings the constructor reads, so settings round-trip between sessions. Errors are
' gathered in strMsg and shown once in Finally.
Option Explicit On
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class LendingInquiryForm
	Inherits FRM_COM01_001

	Private m_startYmd As String = ""

#Region "機能：コンストラクタ"
	''' <summary>
	''' InitializeComponent must run before anything else here, because every later step touches
	''' designer-created controls. If any step throws, the Catch fills strMsg, and Finally shows it
	''' and sets DialogResult to Abort.
	''' </summary>
	Public Sub New()
		MyBase.New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		Dim intRet As Integer
		Dim strMsg As String = ""
		Dim strValue As String = ""

		Try
			Me.Text = lblFrmTitle.Text
			pnl1.Visible = False
			pnl1.Dock = DockStyle.Fill

			'画面の位置を復元
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue)
			' WindowState is saved as the integer value of FormWindowState, so "2" (Maximized)
			' restores a maximized window. "1" (Minimized) restores nothing, leaving the designer
			' size. Any other value, normally "0", restores the saved size and position.
			If intRet = 0 And strValue <> "" Then
				If strValue = CStr(FormWindowState.Maximized) Then
					WindowState = FormWindowState.Maximized
				ElseIf strValue <> CStr(FormWindowState.Minimized) Then
					intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue)
					If intRet = 0 And strValue <> "" Then
						' CInt throws on non-numeric text, which sends control to the outer Catch
						' and skips all remaining initialisation.
						Me.Width = CInt(strValue)
					End If
					intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue)
					If intRet = 0 And strValue <> "" Then
						Me.Height = CInt(strValue)
					End If
					intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue)
					If intRet = 0 And strValue <> "" Then
						Me.Top = CInt(strValue)
					End If
					intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue)
					If intRet = 0 And strValue <> "" Then
						Me.Left = CInt(strValue)
					End If
				End If
			End If

			'条件の復元
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Syuyaku", strValue)
			' Only "1" selects the by-customer grouping. A missing key or any other value falls
			' back to by-item, matching the "1"/"0" that FormClosing writes.
			If intRet = 0 And strValue = "1" Then
				rdoTokskBetsu.Checked = True
			Else
				rdoHinBetsu.Checked = True
			End If
			' "2" and "1" pick the two narrower inquiry kinds. Anything else, including a missing
			' key, selects all.
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Syokai", strValue)
			If intRet = 0 And strValue = "2" Then
				rdoKasiJisk.Checked = True
			ElseIf intRet = 0 And strValue = "1" Then
				rdoKasiYotei.Checked = True
			Else
				rdoKasiAll.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Meisai", strValue)
			If intRet = 0 And strValue = "1" Then
				rdoMeiNasi.Checked = True
			Else
				rdoMeiAri.Checked = True
			End If
			' Each check box is cleared only by an exact "0". A missing key or failed read leaves
			' it checked, so a first run starts with every status included.
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuMit", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuMit.Checked = False
			Else
				chkSyuMit.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuYoyaku", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuYoyaku.Checked = False
			Else
				chkSyuYoyaku.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuZan", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuZan.Checked = False
			Else
				chkSyuZan.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuKasi", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuKasi.Checked = False
			Else
				chkSyuKasi.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSumi", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuSumi.Checked = False
			Else
				chkSyuSumi.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuYoyaku", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuSyuYoyaku.Checked = False
			Else
				chkSyuSyuYoyaku.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyu", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuSyu.Checked = False
			Else
				chkSyuSyu.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuSumi", strValue)
			If intRet = 0 And strValue = "0" Then
				chkSyuSyuSumi.Checked = False
			Else
				chkSyuSyuSumi.Checked = True
			End If
			intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", strValue)
			If intRet = 0 And strValue = "0" Then
				chkHenYmd.Checked = False
			Else
				chkHenYmd.Checked = True
			End If

			' The Excel template file name embeds the current program ID, so each program ID looks
			' for its own template.
			m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_貸出照会.xlsx"

			Call m_Joken.Initialize()

			' WinForms docks controls from the back of the z-order forward. These calls leave
			' pnlTitle backmost and pnl1 frontmost, so the Fill-docked pnl1 is laid out last and
			' gets only the space the title and footer panels leave.
			pnl1.SendToBack()
			pnlFoot.SendToBack()
			pnlTitle.SendToBack()

			'Spread初期設定
			intRet = SetSpdDefine()
			' SetSpdDefine shows its own message on failure and leaves this strMsg empty. Exiting
			' here therefore shows nothing further and does not set Abort.
			If intRet <> 0 Then
				Exit Sub
			End If

			'権限取得
			intRet = FK01.FK01_GetKengen(C_JYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Jyu, strMsg)
			' Each permission lookup stores a permission level and is paired with the path of the
			' matching executable. If a lookup fails and leaves text in strMsg, Finally shows it
			' and aborts. Later lookups and all following setup are skipped either way.
			If intRet <> 0 Then
				Exit Sub
			End If
			Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, m_exePath_Jyu)

			intRet = FK01.FK01_GetKengen(C_URI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Uri, strMsg)
			If intRet <> 0 Then
				Exit Sub
			End If
			Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, m_exePath_Uri)

			intRet = FK01.FK01_GetKengen(C_SYU_PGID, FK01.gstrInpMan, m_nKyokaKbn_Syu, strMsg)
			If intRet <> 0 Then
				Exit Sub
			End If
			Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SYU_EXENAME, m_exePath_Syu)

			'品目分類・区分の名称
			lblHinBnrTitle1.Text = FK01.gstrHIN_BNR1
			lblHinBnrTitle2.Text = FK01.gstrHIN_BNR2
			lblHinBnrTitle3.Text = FK01.gstrHIN_BNR3
			lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
			lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
			lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
			lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
			lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

			'期間の初期値
			txtKikanFr.Text = Now.ToString("yyyyMMdd")
			txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
			' The one-week option is only preselected here. The From/To texts already hold the
			' one-month range.
			radKikan1Week.Checked = True

			'条件の初期化
			txtHinCd.Text = ""
			lblHinRm.Text = ""
			txtHinmei.Text = ""
			txtHinKbn1.Text = ""
			txtHinKbn2.Text = ""
			txtHinKbn3.Text = ""
			txtHinKbn4.Text = ""
			txtHinKbn5.Text = ""
			txtHinBnrCd1.Text = ""
			lblHinBnrNm1.Text = ""
			txtHinBnrCd2.Text = ""
			lblHinBnrNm2.Text = ""
			txtHinBnrCd3.Text = ""
			lblHinBnrNm3.Text = ""
			txtSoukoCd.Text = ""
			lblSoukoRm.Text = ""
			txtTokskCd.Text = ""
			lblTokskRm.Text = ""
			txtHaitYmd.Text = ""
			txtEndYmd.Text = ""
			rdoAllHin.Checked = True

			'表示色の復元
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorMitumori", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorMitumori = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorYoyaku", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorYoyaku = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorJyuZan", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorJyuZan = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorKasi", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorKasi = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorSumi", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorSumi = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorSyuYoyaku", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorSyuYoyaku = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorSyu", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorSyu = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If
			Call FK01.FK01_GetUnyoInfoOne("LG03", "", "ColorSyuSumi", strValue, strMsg, "", "", "")
			If strValue <> "" Then
				Try
					m_colorSyuSumi = Color.FromArgb(CInt(strValue))
				Catch ex As Exception
				End Try
			End If

			' The legend labels take the loaded colours, so the legend matches the values
			' FormClosing saves back.
			lblColorMitumori.BackColor = m_colorMitumori
			lblColorJyuYoyaku.BackColor = m_colorYoyaku
			lblColorJyuZan.BackColor = m_colorJyuZan
			lblColorJyuSumi.BackColor = m_colorKasi
			lblColorHenSumi.BackColor = m_colorSumi
			lblColorSyuYoyaku.BackColor = m_colorSyuYoyaku
			lblColorSyu.BackColor = m_colorSyu
			lblColorSyuSumi.BackColor = m_colorSyuSumi

			' Put the screen into its initial mode. Load calls this again after registration.
			Call SubChangeMode(MyMode.Init)

		Catch ex As Exception
			'***** エラーメッセージ用の例外処理
			Dim oStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
			Dim oFrm As System.Diagnostics.StackFrame = oStack.GetFrame(0)
			strMsg = ex.Message & vbCrLf & vbCrLf & oFrm.GetMethod.ReflectedType.ToString() & vbCrLf & oFrm.GetMethod.Name

		Finally
			' Any text in strMsg, whether from the Catch or from a callee such as the permission
			' lookup, is shown once. Abort then marks the form as failed for a caller using the
			' dialog result.
			If strMsg <> "" Then
				MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				DialogResult = DialogResult.Abort
			End If

		End Try

	End Sub

#End Region

#Region "フォームロード[LendingInquiryForm_Load]"
	''' <summary>
	''' Handle is valid by the time Load fires, so the active-program record can hold this window. A
	''' negative return exits silently unless the call filled strMsg, in which case Finally reports
	''' it.
	''' </summary>
	Private Sub LendingInquiryForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim strMsg As String = ""

		Try
			'***** 画面にActiveNoを書き込む
			If FK01.FK01_UpdateActivePG(gstrPgID, Handle, strMsg) < 0 Then
				Exit Sub
			End If

			'共通処理
			SetShortcuts(Me, GcShortcut1, Nothing, True)

			'引数チェック
			For i As Integer = 0 To gstrAddParam.Length - 1
				' Each start-up argument is logged on its own line with its index, e.g. two
				' arguments give entries for 引数0 and 引数1. An empty array logs nothing.
				Call FK01.FK01_WriteJikkoLog("引数" & i & " [" & gstrAddParam(i) & "] ")
			Next i

			Call SubChangeMode(MyMode.Init)

		Catch ex As Exception
			'***** エラーメッセージ用の例外処理
			Dim oStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
			Dim oFrm As System.Diagnostics.StackFrame = oStack.GetFrame(0)
			strMsg = ex.Message & vbCrLf & vbCrLf & oFrm.GetMethod.ReflectedType.ToString() & vbCrLf & oFrm.GetMethod.Name

		Finally
			' Unlike the constructor, a Load failure does not abort. It switches the screen to its
			' error mode instead.
			If strMsg <> "" Then
				MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
				Call SubChangeMode(MyMode.InitErr)
			End If

		End Try

	End Sub

#End Region

#Region "フォームクロース[LendingInquiryForm_FormClosing]"

	''' <summary>
	''' No Try block wraps these writes, and strMsg only collects messages from the colour writes
	''' without being displayed.
	''' </summary>
	Private Sub LendingInquiryForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim strMsg As String = ""

		FK01.FK01_WriteOpeLog("終了", "")

		'画面の位置を保存
		Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
		Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
		Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
		Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
		Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
		' The encodings mirror the constructor's reads: "1" for by-customer, and "2"/"1"/"0" for
		' the three inquiry kinds.
		If rdoTokskBetsu.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Syuyaku", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Syuyaku", "0")
		End If
		If rdoKasiJisk.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Syokai", "2")
		ElseIf rdoKasiYotei.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Syokai", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Syokai", "0")
		End If
		If rdoMeiNasi.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Meisai", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Meisai", "0")
		End If
		' The check boxes are saved as "1"/"0". The constructor treats only "0" as cleared.
		If chkSyuMit.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuMit", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuMit", "0")
		End If
		If chkSyuYoyaku.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuYoyaku", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuYoyaku", "0")
		End If
		If chkSyuZan.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuZan", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuZan", "0")
		End If
		If chkSyuKasi.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuKasi", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuKasi", "0")
		End If
		If chkSyuSumi.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSumi", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSumi", "0")
		End If
		If chkSyuSyuYoyaku.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuYoyaku", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuYoyaku", "0")
		End If
		If chkSyuSyu.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyu", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyu", "0")
		End If
		If chkSyuSyuSumi.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuSumi", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyuSyuSumi", "0")
		End If

		If chkHenYmd.Checked = True Then
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "1")
		Else
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "0")
		End If

		' Colours are written as ToArgb integer text, the form the constructor parses back with
		' CInt and Color.FromArgb.
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorMitumori", m_colorMitumori.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorYoyaku", m_colorYoyaku.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorJyuZan", m_colorJyuZan.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorKasi", m_colorKasi.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorSumi", m_colorSumi.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorSyuYoyaku", m_colorSyuYoyaku.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorSyu", m_colorSyu.ToArgb().ToString, strMsg, True, True, "", "", "", "")
		Call FK01.FK01_WriteUnyoInfo("LG03", "", "ColorSyuSumi", m_colorSyuSumi.ToArgb().ToString, strMsg, True, True, "", "", "", "")

	End Sub

#End Region

#Region "Key Down処理[LendingInquiryForm_KeyDown]"
	''' <summary>
	''' A form-level KeyDown sees keys typed into child controls only when KeyPreview is enabled.
	''' </summary>
	Private Sub LendingInquiryForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

		' F1 runs the search only when the focused custom control has no open drop-down and the
		' form is enabled. This keeps F1 from firing while a list is open or the screen is locked.
		If GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
			Select Case e.KeyCode
				Case Keys.F1
					' Marking the key handled stops the focused control from also acting on F1.
					e.Handled = True
					Call btnSearch_Click(Nothing, Nothing)

			End Select

		End If
	End Sub

#End Region

#Region "Spreadのデフォルトセットアップ[spdMain_001]"

	'-------------------------------------------------------------------------------
	' Spreadのデフォルトセットアップ
	'
	' 引数	：
	'
	' 戻値	：-255   =エラー　0=正常
	'-------------------------------------------------------------------------------
	Private Function SetSpdDefine() As Integer

		Dim strMsg As String = ""

		' RC stays -255 unless every step reaches RC = 0. A style-helper failure jumps to FncExit
		' past that assignment. Leaving the Try through GoTo still runs Finally, so any message
		' the helper left in strMsg is shown.
		Dim RC As Integer = -255

		Try
			'Sheet取得
			m_sht = Me.spdMain.ActiveSheet

			'Spread初期設定
			Call spdMain.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Windows.Forms.Cursors.Default)
			' Sets the default row height for the sheet, so rows added later share one height.
			m_sht.Rows.Default.Height = 18                              '行高さをデフォルトで作成

			Me.spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

			' フォーカスインジケーター設定
			Call SetFocusIndicator(Me.spdMain)

			' InputMap設定
			Call ChangeInputmap(Me.spdMain)

			' R1C1 referencing makes formulas and references use numeric row and column indexes
			' instead of letter columns.
			Me.m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

			'------------------------------------
			' 選択機能
			'------------------------------------
			Dim selection = m_sht.Models.Selection
			' Only one cell can be selected at a time. Single policy and Cell unit together
			' prevent range or row selection.
			selection.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
			selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

			Me.m_sht.OperationMode = OperationMode.Normal

			' RowHeader非表示設定
			Me.m_sht.RowHeader.Visible = False

			'------------------------------------
			' ハードコートスタイル定義
			'------------------------------------
			'テキスト
			If AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then GoTo FncExit
			' Named styles are registered on the control once here, so later cell setup can refer
			' to them by name. The currency style allows -9999999 to 9999999 with decimal places
			' set by the global display digit count.
			If AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then GoTo FncExit
			If AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo FncExit

			' 先頭列非表示
			Me.m_sht.Columns.Item(0).Visible = False

			RC = 0

		Catch ex As Exception
			'***** エラーメッセージ用の例外処理
			Dim oStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
			Dim oFrm As System.Diagnostics.StackFrame = oStack.GetFrame(0)
			strMsg = ex.Message & vbCrLf & vbCrLf & oFrm.GetMethod.ReflectedType.ToString() & vbCrLf & oFrm.GetMethod.Name
		Finally
			If strMsg <> "" Then
				MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			End If
		End Try

' Both the normal path and a failed style registration reach this label. RC is 0 only on the
' normal path.
FncExit:

		Return RC

	End Function

#End Region
End Class
