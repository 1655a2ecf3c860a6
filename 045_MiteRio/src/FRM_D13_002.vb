' Shows the return history of one sales detail line in a grid and lets the user tick rows for
' deletion; on OK the ticks are written back to the shared detail data and the returned and
' remaining quantities are recomputed. The constructor registers named cell styles and builds the
' field layout in m_SpdInfo; Load then binds a DataSet built from
' UriReturnModule.g_UriBd(m_nIdx).HenkLst to the grid, adding a parent-child relation to component
' return rows when the line is a set parent. Cell navigation goes through ShowEditor, HideEditor
' and FncItiranKeyDown, which keep m_curRow, m_curCol and m_curEditor in step with the grid's
' active cell. SubOkSyori runs ReadSpdToList and closes with DialogResult OK only when it
' succeeds; Cancel and Escape close without touching the shared data.
Option Strict Off
Option Explicit On

Public Class FRM_D13_002
	'ｽﾌﾟﾚｯﾄﾞ項目Idx列挙体
	Private Enum fldId
		''' <summary>
		''' Values are field indexes into m_SpdInfo.Fld and follow the order of the Main DataTable
		''' columns: HENK_YMD 0, HENK_SUR 1 and DelChk 2 are shown, and Count_Dsp is 3.
		''' </summary>
		HENK_YMD
		HENK_SUR
		DelChk
		Count_Dsp
		''' <summary>
		''' HENK_DATA_NO shares the value 3 with Count_Dsp, so hidden fields start right after the
		''' shown ones and Count_All becomes 4; the two loops in SetSpdInfo rely on this split.
		''' </summary>
		HENK_DATA_NO = Count_Dsp
		Count_All
	End Enum

	'◆ｽﾀｲﾙ情報
	Private Const C_GAMEN_NAME As String = "返却入力－返却履歴"
	'Check
	Private Const C_STYLENAME_CHK As String = "styChk"
	'Text
	Private Const C_STYLENAME_TEXT As String = "styText"
	Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
	Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
	'Date
	Private Const C_STYLENAME_YMD As String = "styYmd"
	'金額
	Private Const C_STYLENAME_KIN As String = "styKin"
	'数
	Private Const C_STYLENAME_INTEGER As String = "styNum"
	''' <summary>
	''' Decimal places for these styles come from FK01 display settings, applied in
	''' SpdMakeNamedStyle.
	''' </summary>
	Private Const C_STYLENAME_SUR As String = "stySur"
	Private Const C_STYLENAME_JUR As String = "styJur"
	Private Const C_STYLENAME_TANKA As String = "styTanka"


	''' <summary>
	''' Field layout shared with SpdComm2: maps each fldId to a grid column, style and edit and skip
	''' flags; filled by SetSpdInfo and read by key navigation and delete handling.
	''' </summary>
	Private m_SpdInfo As SpdComm2.gtypSpdInfo

	''' <summary>
	''' Holds the Main table and, for set parents, the Sub table and their relation; it is the
	''' grid's data source, so grid row i stands for HenkLst(i).
	''' </summary>
	Private m_ds As DataSet

	''' <summary>
	''' Grid row and column the editor logic treats as current; -1 means no cell, and ShowEditor
	''' checks for it before moving the active cell.
	''' </summary>
	Private m_curRow As Integer = -1
	Private m_curCol As Integer = -1
	''' <summary>
	''' Overlay control shown over the current cell while editing, or Nothing; its Tag carries the
	''' field index that CellUpdateFromEditor reads back.
	''' </summary>
	Private m_curEditor As System.Windows.Forms.Control = Nothing
	''' <summary>
	''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell, so spd1_Enter can tell a
	''' mouse entry from a keyboard entry.
	''' </summary>
	Private m_SpdMouseDownFlg As Boolean = False
	''' <summary>
	''' Whether the caller allows edits; it decides whether the DelChk column can be edited and
	''' whether OK can be enabled.
	''' </summary>
	Private m_bCanEdit As Boolean = False
	''' <summary>
	''' Index into UriReturnModule.g_UriBd of the detail line whose return history is shown and
	''' updated.
	''' </summary>
	Private m_nIdx As Integer
	''' <summary>
	''' True when the constructor could not set up the styles or field layout. Load then ends
	''' the dialog with Abort.
	''' </summary>
	Private m_bSetupFailed As Boolean = False

	''' <summary>コンストラクタ</summary>
	''' <remarks></remarks>
	Sub New(ByVal PI_CanEdit As Boolean, ByVal PI_Idx As Integer)

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()

		'******************************************************************************
		' フォーム変数の初期化
		'******************************************************************************
		Dim strErrMsg As String = ""

		Try
			' Both values must be set before SetSpdInfo, which reads m_bCanEdit for the check box
			' column.
			m_bCanEdit = PI_CanEdit
			m_nIdx = PI_Idx

			'*********************************
			' スプレッドスタイル（関数名付き）
			'*********************************
			If SpdMakeNamedStyle(strErrMsg) <> 0 Then
				' Exit Sub inside the Try still runs the Finally block, where the non-empty
				' message is shown and the abort flag is set.
				Exit Sub
			End If

			'*********************************
			' スプレッドの情報
			'*********************************
			SetSpdInfo(strErrMsg)

		Catch ex As Exception
			' Frame 0 of a new StackTrace is the current method, so the message names this class
			' and method; every Catch in this form builds its message the same way.
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			' Only the message string is checked here, so a failure in SetSpdInfo is caught
			' through its message even though its return code is not tested.
			If strErrMsg <> "" Then
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Me.DialogResult = System.Windows.Forms.DialogResult.Abort
				' Load reads this flag first and skips all further setup.
				m_bSetupFailed = True
			End If
		End Try

	End Sub

	''' <summary>画面ロード時</summary>
	''' <remarks></remarks>
	Private Sub FRM_D13_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'******************************************************************************
		' フォーム変数の初期化
		'******************************************************************************
		Dim strErrMsg As String = ""
		' buf receives each INI value in turn and is reused for every key below.
		Dim buf As String = ""
		Dim setFocusCtl As Control = Nothing	'初期フォーカスコントロール
		' Set only after the grid has been filled; while it is False, the Finally block disables
		' the panel and the OK button.
		Dim bInitialized As Boolean = False

		If m_bSetupFailed Then
			' The constructor already showed the message. A modal showing resets the result, so it
			' is set again here, which also closes the dialog.
			Me.DialogResult = System.Windows.Forms.DialogResult.Abort
			Exit Sub
		End If

		Try

			'*********************************
			' ショートカットキー一括登録
			'*********************************
			If SetShortcutsAll(strErrMsg) <> 0 Then
				' Exit Sub inside the Try still runs the Finally block below, so the message is
				' shown and the panel disabled on this early exit too.
				Exit Sub
			End If

			'*********************************
			' スプレッドの初期化
			'*********************************
			If SpdInitialize(strErrMsg) <> 0 Then
				Exit Sub
			End If

			'**********************
			'フォームの配置
			'**********************
			If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", buf) = 0 AndAlso IsNumeric(buf) Then
				' The saved value is the FormWindowState number written by FormClosing: Normal (0)
				' restores the saved bounds, Maximized (2) maximizes, and Minimized (1) is not
				' applied. Each bound is used only if its key can be read and is numeric.
				Select Case CInt(buf)
					Case FormWindowState.Minimized
						'処理なし
					Case FormWindowState.Maximized
						Me.WindowState = FormWindowState.Maximized
					Case Else
						If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf) = 0 Then
							If IsNumeric(buf) Then
								Me.Left = buf
							End If
						End If

						If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", buf) = 0 Then
							If IsNumeric(buf) Then
								Me.Top = buf
							End If
						End If

						If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf) = 0 Then
							If IsNumeric(buf) Then
								Me.Width = buf
							End If
						End If

						If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf) = 0 Then
							If IsNumeric(buf) Then
								Me.Height = buf
							End If
						End If
				End Select
			Else
				' Reached when the WindowState key is missing, unreadable or not numeric, for
				' example on first use; the form is then centred.
				Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center)
			End If

			'*********************************
			' スプレッドの設定
			'*********************************
			If SetSpdFromList(strErrMsg) <> 0 Then
				Exit Sub
			End If
			' The grid gets first focus only when every step above succeeded.
			setFocusCtl = spd1
			bInitialized = True

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If bInitialized = False Then
				'初期化自体に失敗している場合はすべて使用不能状態にしておく。
				With pnl1
					.Enabled = False
					.Visible = False
				End With
				btnOk.Enabled = False
			End If

			Try
				Me.Show()	'これをしないと、フォーカス変更した時にこのフォーム自体が隠れてしまう

				' Falls back to the first tab stop after pnlTitle when the grid did not get ready
				' or cannot take focus.
				If Not setFocusCtl Is Nothing AndAlso setFocusCtl.Enabled Then
					setFocusCtl.Focus()
				Else
					Me.SelectNextControl(Me.pnlTitle, True, True, True, True)	'画面上の表示順にみて、TabStop=Trueの先頭へ移動
					Me.ActiveControl.Focus()
				End If
				setFocusCtl = Nothing
			Catch ex As Exception
				'例外は無視。(Me.ShowがFormClosing処理で弾かれた場合を想定。)
			End Try

			If strErrMsg <> "" Then
				Me.Show()	'メッセージ表示の際にこのフォームが隠れているとおかしい
				MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>画面有効状態の変化時。画面遷移時にカーソル状態を変化させる。</summary>
	''' <remarks></remarks>
	Private Sub FRM_D13_002_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged

		' SubOkSyori disables the form while it works; this turns that into a wait cursor and the
		' progress animation, and undoes both when the form is enabled again.
		If Me.Enabled Then
			Me.Cursor = Cursors.Default
			Ani_ProgressRev1.EndDsp()
		Else
			Me.Cursor = Cursors.WaitCursor
			Ani_ProgressRev1.StartDsp()
		End If

	End Sub

	''' <summary>キー押下時の処理</summary>
	''' <remarks></remarks>
	Private Sub FRM_D13_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

		Select Case e.KeyCode
			' Escape closes without saving, but only while Cancel is enabled, matching what the
			' button allows.
			Case Keys.Escape
				If btnCancel.Enabled Then
					e.Handled = True
					btnCancel.Focus()
					Me.Close()
				End If
			' F5 runs the same SubOkSyori as the OK button, and only while that button is enabled.
			Case Keys.F5
				If btnOk.Enabled Then
					e.Handled = True

					'スプレッド編集途中値を先に確定してしまう。
					btnOk.Focus()

					'処理実行
					SubOkSyori()
				End If
			Case Else
				'処理なし
		End Select

	End Sub

	''' <summary>フォームが閉じられるとき</summary>
	''' <remarks></remarks>
	Private Sub FRM_D13_002_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

		' The window state and bounds are saved on every close, including Abort and Cancel, and
		' are read back by Load the next time.
		Try
			'**********************
			'フォームの配置
			'**********************
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
			Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

		Catch ex As Exception
			'例外は無視。(閉じる処理中なので。)
		End Try

	End Sub

#Region "Ctl_GcColorText、Ctl_GcColorNum、Ctl_MskColorDate、Ctl_GcColorCombo、Ctl_GcColorCheckBox イベント"
	''' <summary>ｺﾝﾄﾛｰﾙEnter時</summary>
	''' <remarks></remarks>
	Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.GotFocus, btnCancel.GotFocus
		'全選択
		Select Case TypeName(sender)
			' Selects the two characters from index 4 of a date editor's text, and only when a
			' value is present, so an empty editor is left as it is.
			Case "Ctl_GcColorDate"
				With CType(sender, Ctl_GcColorDate)
					If Not IsNothing(.Value) Then
						.SelectionStart = 4
						.SelectionLength = 2
					End If
				End With
			Case Else

		End Select

	End Sub
#End Region

#Region "GrapeCity.Win.Editors.GcSpreads用イベント・関数"
	''' <summary>コントロールがクリックされた時。「削除」時に必要。</summary>
	''' <remarks></remarks>
	Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked
		'削除チェック時は、行色を変え、他をロック。
		Dim iGyo As Integer
		Dim iRetu As Integer

		' GetSpdFldIdx turns the grid cell into a field index (iGyo, compared with fldId) and a
		' record row (iRetu, passed on as the row), using the layout in m_SpdInfo.
		Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, iGyo, iRetu)

		Select Case iGyo
			' Only the delete check box reacts: the row is greyed or restored, and OK becomes
			' available because a changed tick is something to save.
			Case fldId.DelChk	'削除
				Call SpdInput_On_DelChk(iRetu)
				Call ChangeOkBtnState(True)
		End Select
	End Sub

	''' <summary>スプレッドに渡したコントロールがフォーカスを得た時</summary>
	''' <remarks></remarks>
	Private Sub txtEditor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Same selection rule as NrmCtl_GotFocus, for editors placed over grid cells.
		Select Case TypeName(sender)
			Case "Ctl_GcColorDate"
				With CType(sender, Ctl_GcColorDate)
					If Not IsNothing(.Value) Then
						.SelectionStart = 4
						.SelectionLength = 2
					End If
				End With
			Case Else
				'処理なし
		End Select

	End Sub

	''' <summary>スプレッドがフォーカスを得た時（スプレッドへのコントロール再配置）</summary>
	''' <remarks></remarks>
	Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.Enter
		' On keyboard entry the overlay editor, if it is visible and enabled, takes focus so
		' typing goes to it rather than to the grid; mouse entries are left to EnterCell.
		If m_SpdMouseDownFlg = False Then
			'マウスではなく、キーで入ってきた場合
			If Not m_curEditor Is Nothing Then
				If m_curEditor.Visible Then
					If m_curEditor.Enabled Then
						m_curEditor.Focus()
					End If
				End If
			End If
		End If
		' Cleared on every entry so the next keyboard entry is not taken for a mouse one.
		m_SpdMouseDownFlg = False
	End Sub

	''' <summary>セルがクリックされた時（スプレッドへのコントロール再配置）</summary>
	''' <remarks></remarks>
	Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
		m_SpdMouseDownFlg = False
		' Every active-cell change goes through ShowEditor, which positions and shows the overlay
		' editor for the new cell.
		Call ShowEditor(e.Row, e.Column)
	End Sub

	''' <summary>スプレッドでキーが押されたとき</summary>
	''' <remarks></remarks>
	Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
		Call FncItiranKeyDown(sender, e)	'一覧用KeyDown処理呼び出し
	End Sub

	''' <summary>セルからフォーカスが外れようとしている時</summary>
	''' <remarks></remarks>
	Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
		m_SpdMouseDownFlg = False
		' The editor's value is written to the old cell and the editor hidden before the grid
		' moves on.
		Call HideEditor()
	End Sub

	''' <summary>列の表示位置が変わった時</summary>
	''' <remarks></remarks>
	Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
		If Not m_curEditor Is Nothing Then
			' Frozen columns do not scroll, so the editor needs moving only when the current
			' column lies past them; TopChange does the same for rows.
			If m_curCol >= spd1_Main.FrozenColumnCount Then
				Call ResizeEditor()
			End If
		End If
	End Sub

	''' <summary>マウスボタンが押された時（スプレッドへのコントロール再配置）</summary>
	''' <remarks></remarks>
	Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
		m_SpdMouseDownFlg = True

	End Sub

	''' <summary>行の表示位置が変わった時</summary>
	''' <remarks></remarks>
	Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
		If Not m_curEditor Is Nothing Then
			If m_curRow >= spd1_Main.FrozenRowCount Then
				Call ResizeEditor()
			End If
		End If
	End Sub
#End Region

#Region "その他のイベント"
	''' <summary>スプレッドのパネルからフォーカスが外れた時</summary>
	''' <remarks></remarks>
	Private Sub pnlDenpyo_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDenpyo_Spd.Leave
		'スプレッドのエディタ部分からフォーカスが外れた時（他のコントロールや他の行に行く場合は各々のイベントより先に発生）
		Call CellUpdateFromEditor(Me.ActiveControl)
	End Sub

	''' <summary>OKボタンクリック時</summary>
	''' <remarks></remarks>
	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		SubOkSyori()
	End Sub

	''' <summary>キャンセルボタンクリック時</summary>
	''' <remarks></remarks>
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		Call Me.Close()

	End Sub
#End Region

#Region "初期化関数"
	''' <summary>スプレッドスタイル生成（関数名付き）</summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "SpdMakeNamedStyle"	'my関数名
		' -255 stays as the result when any step fails or throws; only the last line of the Try
		' sets 0.
		Dim iRtn As Integer = -255	'戻り値

		Try
			PO_ErrMsg = ""

			'Check
			If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
				' Each helper fills PO_ErrMsg on failure; Exit Try leaves the remaining styles
				' unregistered and returns -255 with that message.
				Exit Try
			End If

			If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, _
										  FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
				Exit Try
			End If

			If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, _
										  FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
				Exit Try
			End If

			'Text
			If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, _
										  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
				Exit Try
			End If

			'Date
			If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
				Exit Try
			End If

			'Numeric
			If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, _
											  -99999999999.0R, 99999999999.0R, True, PO_ErrMsg, True, True, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
											  FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
				Exit Try
			End If

			If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, _
											  -999999999.0R, 999999999.0R, False, PO_ErrMsg, True, True, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
											  FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
				Exit Try
			End If

			' Decimal places for stySur, styJur and styTanka come from FK01 display settings; each
			' range pair gives the smallest and largest value the cell accepts.
			If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
											  -9999999.0R, 9999999.0R, True, PO_ErrMsg, True, True, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
											  FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
				Exit Try
			End If

			If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, _
											  -9999999.0R, 9999999.0R, True, PO_ErrMsg, True, True, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
											  FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
				Exit Try
			End If

			If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
											  -999999999.0R, 999999999.0R, True, PO_ErrMsg, True, True, True, _
											  FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, _
											  FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
				Exit Try
			End If


			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		SpdMakeNamedStyle = iRtn

	End Function

	''' <summary>
	''' スプレッドの情報（スタイルなど設定後）
	''' </summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "SetSpdInfo"	'my関数名
		Dim iRtn As Integer = -255	'戻り値

		Try
			PO_ErrMsg = ""

			'******************************************************************************
			' 表示部レイアウト
			'******************************************************************************
			With m_SpdInfo
				'行数・列数
				.DanSuu = 1
				' Column counts start at 0 and are raised to the highest column any field reaches
				' in the loops below.
				.ColCnt_Dsp = 0
				.ColCnt_All = 0
				' With the enum as defined, FldCnt_Dsp is 3 and FldCnt_All is 4, so Fld gets
				' indexes 0 to 3.
				.FldCnt_Dsp = fldId.Count_Dsp
				.FldCnt_All = fldId.Count_All

				'ｽﾌﾟﾚｯﾄﾞ項目情報
				ReDim .Fld(.FldCnt_All - 1)

				'ブランク時セルスタイル
				.BlankCellStyleNm = C_STYLENAME_TEXT
				.BlankCellValue = ""
			End With


			' Shown fields are the values below Count_Dsp, HENK_YMD to DelChk, and each one is
			' placed on its fixed column 0, 1 or 2.
			For iItem As Integer = fldId.HENK_YMD To fldId.DelChk
				With m_SpdInfo.Fld(iItem)
					.Initialize()

					'名称
					.Nm = CType(iItem, fldId).ToString

					.Dan = 0
					.IsDisp = True
					' Shown fields are marked to be skipped by navigation; only DelChk clears this
					' below, so it is the only shown field not skipped.
					.IsSkip = True

					.CanEditAsNewRow = False

					Select Case iItem
						Case fldId.HENK_YMD
							.Retu = 0
							.CellStyleNm = C_STYLENAME_TEXT_MID
							.ValueAsNewRow = ""
						Case fldId.HENK_SUR
							.Retu = 1
							.CellStyleNm = C_STYLENAME_SUR
							.ValueAsNewRow = 0
						Case fldId.DelChk
							.Retu = 2
							.CellStyleNm = C_STYLENAME_CHK
							.ValueAsNewRow = False
							'チェック系は新規行での初期値をFalseにし、編集可否は画面の編集可否に従う
							.IsSkip = False
							' The check box is editable only when the caller allowed editing; the
							' other fields keep CanEditAsNewRow False.
							.CanEditAsNewRow = m_bCanEdit

						' Reached only if a value is added to the enum in the shown range without
						' a case here; the message makes the constructor abort the dialog.
						Case Else
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
										"fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
							Exit Try
					End Select
					'スプレッドのカラム数を跳ね上げ
					If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
						m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
						m_SpdInfo.ColCnt_All = .Retu + .ColSpan
					End If
				End With
			Next

			'2.非表示の項目
			Dim iCol As Integer = m_SpdInfo.ColCnt_Dsp - 1
			For iItem As Integer = fldId.HENK_DATA_NO To fldId.Count_All - 1
				iCol += 1
				With m_SpdInfo.Fld(iItem)
					.Initialize()

					'名称
					.Nm = CType(iItem, fldId).ToString

					.Retu = iCol
					.Dan = 0
					.IsDisp = False
					.IsSkip = True
					.CanEditAsNewRow = False

					Select Case iItem
						Case fldId.HENK_DATA_NO
							.CellStyleNm = C_STYLENAME_INTEGER
							.ValueAsNewRow = 0
						Case Else
							PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
										"fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
							Exit Try
					End Select
					'スプレッドのカラム数を跳ね上げ
					If .Retu + 1 > m_SpdInfo.ColCnt_All Then
						m_SpdInfo.ColCnt_All = .Retu + 1
					End If
				End With
			Next

			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		SetSpdInfo = iRtn

	End Function


	''' <summary>ショートカットキー一括登録</summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "SetShortcutsAll"	'my関数名
		Dim iRtn As Integer = -255	'戻り値
		' No screen-specific keys are added, so the array passed to SetShortcuts below is empty.
		Dim keyDataAry As New List(Of String)

		Try
			PO_ErrMsg = ""
			keyDataAry.Clear()

			'---------------------------------------------------------------
			'複数ファンクリで共通のｼｮｰﾄｶｯﾄは登録する。
			Call CtlDef.SetShortcuts(Me, GcShortcut1, keyDataAry.ToArray, False)

			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		SetShortcutsAll = iRtn

	End Function

	''' <summary>
	''' スプレッドの初期化
	''' </summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "SpdInitialize"	'my関数名
		Dim iRtn As Integer = -255	'戻り値

		Try
			PO_ErrMsg = ""

			'------------------------------------
			'スプレッドのシートタブを非表示にする
			'------------------------------------
			spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

			'============================
			'スプレッドの初期化
			'============================
			With spd1
				.Dock = DockStyle.Fill

				'セル編集状態で入るボーダーをセルと同じ色に
				SpdComm.SetFocusIndicator(spd1)
				SpdComm.ChangeInputmap(spd1)

				' Block selection is turned off so the user moves a single active cell, which the
				' overlay editor follows.
				.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None


			End With

			With spd1_Main
				.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1	'スプレッド参照形式

				.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single	'選択範囲の変更
				.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell		'セル単位の範囲選択

				.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

				'列の幅を変更禁止
				.Columns(-1).Resizable = False

				.RowHeader.Columns(-1).Resizable = False

				'デフォルトの行の高さ
				.Rows.Default.Height = 20

				'行の高さを変更禁止
				.Rows(-1).Resizable = False

				'ヘッダーの高さを変更禁止
				.ColumnHeader.Rows(-1).Resizable = False

				'列数設定				
				.ColumnCount = m_SpdInfo.ColCnt_All

				'画面に表示しない列があればここで不可視にする。
				.Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

				'----------------------
				'ｽﾌﾟﾚｯﾄﾞ項目情報を元に初期化
				'----------------------
				For i As Integer = 0 To m_SpdInfo.FldCnt_All - 1
					' Each field's column takes a named style registered by SpdMakeNamedStyle, so
					' the constructor must have succeeded first.
					With m_SpdInfo.Fld(i)
						'★セルスタイル反映
						spd1_Main.Columns(.Retu).StyleName = .CellStyleNm

						' Only the check box column is left unlocked; every other column,
						' including the hidden HENK_DATA_NO, is locked.
						spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)

					End With
				Next

			End With

			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		SpdInitialize = iRtn

	End Function


#End Region

#Region "編集制御関数"
	''' <summary> フォームコントロールの有効性変更</summary>
	''' <param name="PI_Container">制御対象コントロール</param>
	''' <param name="PI_ChildEnabled">制御値</param>
	''' <remarks></remarks>
	Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
		' Walks the container tree: listed input and button types get the flag, Panel and GroupBox
		' are entered recursively, and anything else is left as it is.
		For Each item As Control In PI_Container.Controls
			' Types are matched by their runtime name string, so a control of a derived type with
			' another name falls through to Else.
			Select Case TypeName(item)
				Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
					item.Enabled = PI_ChildEnabled
				Case "Panel", "GroupBox"
					If item.HasChildren Then
						Call SetChildCtrlEnabled(item, PI_ChildEnabled)
					End If
				Case Else
					'処理なし
			End Select
		Next
	End Sub

	''' <summary>フォームコントロールの内容変更フラグをリセットする</summary>
	''' <param name="PI_Container">制御対象コントロール</param>
	''' <remarks></remarks>
	Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
		' Each argument is walked like SetChildCtrlEnabled, clearing Modified on the custom
		' editors so later checks see only new edits.
		For i As Integer = 0 To PI_Container.Length - 1
			For Each item As Control In PI_Container(i).Controls
				Select Case TypeName(item)
					Case "Ctl_GcColorText"
						CType(item, Ctl_GcColorText).Modified = False
					Case "Ctl_GcColorNum"
						CType(item, Ctl_GcColorNum).Modified = False
					Case "Ctl_GcColorDate"
						CType(item, Ctl_GcColorDate).Modified = False
					Case "Ctl_GcColorCombo"
						CType(item, Ctl_GcColorCombo).Modified = False
					Case "Ctl_GcCdBox"
						CType(item, Ctl_GcCdBox).Modified = False
					Case "Panel", "GroupBox"
						If item.HasChildren Then
							Call InitChildCtrlModified(item)
						End If
				End Select
			Next
		Next
	End Sub

	''' <summary>OKボタンの状態変更</summary>
	''' <param name="PI_Enabled">Trueの場合、実行可能なら有効化</param>
	''' <remarks></remarks>
	Private Sub ChangeOkBtnState(ByVal PI_Enabled As Boolean)
		If PI_Enabled Then
			' Enabling needs the grid panel enabled and edit permission; passing False disables
			' the button whatever those are.
			If pnlDenpyo_Spd.Enabled AndAlso m_bCanEdit AndAlso Not btnOk.Enabled Then
				btnOk.Enabled = True
			End If
		Else
			btnOk.Enabled = False
		End If
	End Sub
#End Region

#Region "編集コントロール関数"
	''' <summary>スプレッドのセルに対応する編集コントロールを作成</summary>
	''' <param name="PI_Row">対象セルの行</param>
	''' <param name="PI_Col">対象セルの列</param>
	''' <param name="PI_EditorFocus">[Option]エディタコントロールへのフォーカス有無.省略時True</param>
	''' <remarks></remarks>
	Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)

		Const C_FNC_NAME As String = "ShowEditor"	'my関数名
		Dim buf As String = ""	'処理用

		Try
			' Row and column are stored first so that SetEditor, EditorUpdateFromCell and
			' ResizeEditor all work on the new cell.
			m_curCol = PI_Col
			m_curRow = PI_Row

			'*********************
			'スプレッドのカレントセル移動を先に行う
			'*********************
			m_curEditor = Nothing
			' A negative row or column, as with an empty grid, skips moving the active cell.
			If m_curRow >= 0 AndAlso m_curCol >= 0 Then
				With spd1
					Call .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
					'画面スクロールのセットアップ
					Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
				End With
			End If

			'*********************
			'エディタが必要なカレントセルなら、編集中コントロールを変える。
			'*********************
			SetEditor()

			' Cells that need no editor end here and are left to the grid itself.
			If m_curEditor Is Nothing Then
				Exit Try
			End If

			'*********************
			'セル内容をエディタに反映
			'*********************
			EditorUpdateFromCell()

			'*********************
			'エディタのサイズをセルに合わせて移動
			'*********************
			ResizeEditor()

			'*********************
			'エディタ表示とフォーカス移動
			'*********************
			m_curEditor.Show()
			' BringToFront keeps the editor above the grid it overlays.
			m_curEditor.BringToFront()

			' SetSpdFromList passes False so the first cell is prepared during Load without
			' pulling focus.
			If PI_EditorFocus Then
				m_curEditor.Focus()
			End If

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' スプレッドのセルに対応する編集コントロールを選択
	''' </summary>
	''' <remarks></remarks>
	Private Sub SetEditor()
		Dim iGyo As Integer
		Dim iRetu As Integer
		Dim buf As String = ""	'処理用

		Try
			If m_curRow >= 0 AndAlso m_curCol >= 0 AndAlso SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) Then
				Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, iGyo, iRetu)

				m_curEditor = Nothing
			Else
				m_curEditor = Nothing
			End If

			' The Tag set here is the field index CellUpdateFromEditor reads back.
			If Not m_curEditor Is Nothing Then m_curEditor.Tag = iGyo

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' セルの内容をエディタに反映
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditorUpdateFromCell()
		Dim iGyo As Integer
		Dim iRetu As Integer
		Dim buf As String = ""	'処理用
		Dim kin As Decimal
		Dim ValueSign As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.Both	'-記号表示モード

		Try
			'エディタが使用されていない場合
			If m_curEditor Is Nothing Then
				Exit Try
			End If

			Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, iGyo, iRetu)

			' The editor is filled according to its runtime type name, and Modified is reset so
			' CellUpdateFromEditor later sees only the user's own changes.
			Select Case TypeName(m_curEditor)
				Case "Ctl_GcColorText"
					With CType(m_curEditor, Ctl_GcColorText)
						.Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
						.Modified = False
					End With

				Case "Ctl_GcColorNum"
					'マイナス記号付き
					kin = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
					' Both signs are allowed so a negative cell value is shown as it is.
					ValueSign = GrapeCity.Win.Editors.ValueSignControl.Both

					With CType(m_curEditor, Ctl_GcColorNum)
						.ValueSign = ValueSign
						.Value = kin
						.Modified = False
					End With

				Case "Ctl_GcColorDate"
					With CType(m_curEditor, Ctl_GcColorDate)
						.Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
						.Modified = False
					End With
			End Select

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' エディタのサイズ・位置をセルに合わせて手動調整。
	''' </summary>
	''' <remarks></remarks>
	Private Sub ResizeEditor()
		Dim buf As Rectangle = Nothing	'処理用

		If Not m_curEditor Is Nothing Then
			buf = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
			' Buttons cover the whole cell; other editors are inset 2 pixels on each side, leaving
			' the cell border visible. For example, a 90 x 20 cell at (10, 30) gives an 86 x 16
			' editor at (12, 32).
			If TypeOf m_curEditor Is Button Then
				With m_curEditor
					.Width = buf.Width
					.Height = buf.Height
					.Left = buf.Left
					.Top = buf.Top
				End With
			Else
				With m_curEditor
					.Width = buf.Width - 4
					.Height = buf.Height - 4
					.Left = buf.Left + 2
					.Top = buf.Top + 2
				End With
			End If
		End If

	End Sub

	''' <summary>
	''' スプレッドのセルのエディタコントロールを隠す
	''' </summary>
	''' <remarks></remarks>
	Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
		Const C_FNC_NAME As String = "HideEditor"	'my関数名
		Dim buf As String = ""	'処理用

		Try
			'エディタを使用中でない場合
			If m_curEditor Is Nothing Then
				Exit Try
			End If

			'既存エディタの内容をセルに反映
			Call CellUpdateFromEditor()

			' The value is committed before hiding, so a change typed into the editor is kept when
			' the cell is left.
			m_curEditor.Hide()

			' SubOkSyori passes False so it can set focus elsewhere afterwards.
			If PI_SpdFocus Then
				spd1.Focus()
			End If

			' Clearing the reference marks that no cell is being edited; ResizeEditor and the
			' scroll handlers then do nothing.
			m_curEditor = Nothing

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>編集中エディタの内容をセルに反映</summary>
	''' <param name="PI_NewFocusCtl">[Option]移動先のコントロール名。スプレッドにフォーカスを移せる時はnothing。省略時はNothing。</param>
	''' <remarks></remarks>
	Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
		Const C_FNC_NAME As String = "CellUpdateFromEditor"	'my関数名
		Dim buf As String = ""
		Dim target_Retu As Integer = -1	'処理用
		Dim bEditorChanged As Boolean = False
		Dim bRetuChanged As Boolean = False

		Try
			'未生成の場合
			If m_curEditor Is Nothing Then
				Exit Try
			End If

			'移動先のコントロールを先に指定しておく。
			'(許可イベントをスルーさせるため)
			Me.ActiveControl = Me.btnCancel
			If PI_NewFocusCtl Is Nothing Then
				Me.ActiveControl = m_curEditor
			Else
				Me.ActiveControl = PI_NewFocusCtl
			End If

			' SetEditor stores the field index in Tag; a non-numeric Tag leaves -1, and the method
			' ends with an error message.
			If IsNumeric(m_curEditor.Tag) Then target_Retu = m_curEditor.Tag
			If target_Retu = -1 Then
				buf = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
					  "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
				Exit Try
			End If

			'-------------------------------------------------
			'エディタの中身がスプレッドに反映されていない場合
			'-------------------------------------------------
			Select Case TypeName(m_curEditor)
				Case "Ctl_GcColorText"
					With CType(m_curEditor, Ctl_GcColorText)
						bEditorChanged = .Modified
						Trim(.Text)
					End With

				Case "Ctl_GcColorNum"
					With CType(m_curEditor, Ctl_GcColorNum)
						bEditorChanged = .Modified
						Dim kin As Decimal?
						kin = .Value
						Dim sKin As Decimal = kin
					End With

				Case "Ctl_GcColorDate"
					With CType(m_curEditor, Ctl_GcColorDate)
						bEditorChanged = .Modified
						Dim ymd As Date?
						ymd = .Value
						If Not ymd Is Nothing Then
							Trim(.Text)
						End If
					End With

				Case "Ctl_GcColorCombo"
					With CType(m_curEditor, Ctl_GcColorCombo)
						bEditorChanged = .Modified
						If .DropDownStyle = ComboBoxStyle.DropDownList Then
							'DropDownList は入力コードなので、.Text は選択された値ではない。(空の場合もある)
							Dim i As Integer = .SelectedIndex
							Dim Cd As String = .SelectedItem.Tag
							Dim NMs As String = .SelectedItem.Text
						Else
							Trim(.Text)
						End If
					End With
			End Select

			'------------------------------------------------
			'エディタに変更がない場合は終了
			'------------------------------------------------
			If Not bEditorChanged Then
				' When the editor reports no change, nothing is written and no message is shown.
				Exit Try
			End If

			buf = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
				  "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
			Exit Try

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub
#End Region

	''' <summary>
	''' フォームのキー押下時
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

		' Overlay editors are recognised by name: Mid takes six characters from position 4, so a
		' name such as "txtEditor" matches. Tab then moves to the control after spd1 instead of
		' staying in the grid.
		If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
			Select Case keyData
				Case Keys.Tab
					Me.SelectNextControl(spd1, True, True, True, True)	'画面上の表示順にみて、TabStop=Trueの先頭へ移動
					' Returning True tells WinForms the key was handled, so the default Tab
					' handling is skipped.
					Return True
				Case Else
					Return MyBase.ProcessDialogKey(keyData)
			End Select
		Else
			Return MyBase.ProcessDialogKey(keyData)
		End If

	End Function

	''' <summary>
	''' スプレッドでキーが押されたとき
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
		Dim neoRow As Integer
		Dim neoCol As Integer
		Dim buf As String = ""	'処理用

		Try
			If CtlDef.GetCustomControlIsDroppedDown(sender) Then
				Exit Try	'リストボックスが開いている場合、キーを奪わない。
			End If

			Select Case e.KeyCode
				Case Keys.Enter
					'---------------------------------------
					'[ENTER]
					'次のセルへ
					'---------------------------------------
					If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
						' Enter commits the editor first, then searches for the next editable cell
						' not marked to skip; an unchanged position is treated as having no next
						' cell.
						Call CellUpdateFromEditor()

						SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
												SpdComm2.SearchDirection.NextEditableNoSkip, neoRow, neoCol)
						If neoRow = m_curRow AndAlso neoCol = m_curCol Then
							' With no next cell, only a Button sender keeps the key; for other
							' senders the grid still receives Enter.
							If (TypeOf (sender) Is Button) Then
								e.Handled = True
							End If
							Exit Try
						End If
						e.Handled = True

						Call HideEditor()
						spd1_Main.SetActiveCell(neoRow, neoCol)
						Call ShowEditor(neoRow, neoCol, True, True)

					End If

				Case Keys.Up
					'---------------------------------------
					'カーソル上
					'---------------------------------------
					If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
						' Row 0 has nothing above it; Down likewise stops at RowCount - 1.
						If m_curRow = 0 Then Exit Try
						SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
												SpdComm2.SearchDirection.Up, neoRow, neoCol)
						If neoRow = m_curRow AndAlso neoCol = m_curCol Then Exit Try
						e.Handled = True

						Call HideEditor()
						spd1_Main.SetActiveCell(neoRow, neoCol)
						Call ShowEditor(neoRow, neoCol, True, False)

					End If

				Case Keys.Down
					'---------------------------------------
					'カーソル下
					'---------------------------------------
					If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
						If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
						SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
												SpdComm2.SearchDirection.Down, neoRow, neoCol)
						If neoRow = m_curRow AndAlso neoCol = m_curCol Then Exit Try
						e.Handled = True

						Call HideEditor()
						spd1_Main.SetActiveCell(neoRow, neoCol)
						Call ShowEditor(neoRow, neoCol, True, False)

					End If

				Case Keys.Left
					'---------------------------------------
					'カーソル左
					'---------------------------------------
					If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
						' Left leaves the cell only when the editor is read-only, or its caret is
						' at the start with nothing selected; otherwise the key moves the caret
						' inside the text.
						If m_curCol = 0 Then Exit Try

						If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
							Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
							If txt.ReadOnly OrElse (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
								'最左に居る場合は移動
							Else
								Exit Try
							End If
						ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
							Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
							If txt.ReadOnly OrElse (txt.SelectionStart = 0 And txt.SelectionLength = 0) Then
								'最左に居る場合は移動
							Else
								Exit Try
							End If
						End If

						SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
												SpdComm2.SearchDirection.Left, neoRow, neoCol)
						If neoRow = m_curRow AndAlso neoCol = m_curCol Then Exit Try
						e.Handled = True

						Call HideEditor()
						spd1_Main.SetActiveCell(neoRow, neoCol)
						Call ShowEditor(neoRow, neoCol, True, False)
					End If

				Case Keys.Right
					'---------------------------------------
					'カーソル右
					'---------------------------------------
					If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
						' The limit is the last shown column, so the hidden HENK_DATA_NO column is
						' never entered with Right.
						If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

						If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
							Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
							' Mirrors Left: the caret must sit after the last character, for
							' example position 5 in a five-character text.
							If txt.ReadOnly OrElse (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) Then
								'最右に居る場合は移動
							Else
								Exit Try
							End If
						ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
							Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
							If txt.ReadOnly OrElse (txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0) Then
								'最右に居る場合は移動
							Else
								Exit Try
							End If
						End If

						SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
												SpdComm2.SearchDirection.Right, neoRow, neoCol)
						If neoRow = m_curRow AndAlso neoCol = m_curCol Then Exit Try
						e.Handled = True

						Call HideEditor()
						spd1_Main.SetActiveCell(neoRow, neoCol)
						Call ShowEditor(neoRow, neoCol, True, False)

					End If

				Case Else
					'処理なし

			End Select

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
		' Returns whether the key was consumed, taken from e.Handled as set above.
		FncItiranKeyDown = e.Handled

	End Function

	''' <summary>スプレッドの設定</summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function SetSpdFromList(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "SetSpdFromList"	'my関数名
		Dim iRtn As Integer = -255	'戻り値

		Try
			PO_ErrMsg = ""

			'===================================
			'DataSet作成
			'===================================
			m_ds = New DataSet

			'Main
			Dim dtMain As New DataTable
			With dtMain
				.TableName = "Main"

				' Columns are added in fldId order so each field's Retu matches a bound column;
				' all of them are strings.
				.Columns.Add("HENK_YMD", Type.GetType("System.String"))
				.Columns.Add("HENK_SUR", Type.GetType("System.String"))
				.Columns.Add("DelChk", Type.GetType("System.String"))
				.Columns.Add("HENK_DATA_NO", Type.GetType("System.String"))

				' Rows follow HenkLst order, which ReadSpdToList and SpdReNumber rely on when they
				' read grid row i as list entry i.
				For i As Integer = 0 To UriReturnModule.g_UriBd(m_nIdx).HenkLst.Count - 1
					.Rows.Add( _
								Com06.Com06_DayFmt(UriReturnModule.g_UriBd(m_nIdx).HenkLst(i).HENK_YMD), _
								UriReturnModule.g_UriBd(m_nIdx).HenkLst(i).HENK_SUR, _
								UriReturnModule.g_UriBd(m_nIdx).HenkLst(i).DelChk, _
								UriReturnModule.g_UriBd(m_nIdx).HenkLst(i).HENK_DATA_NO)
				Next
			End With
			m_ds.Tables.Add(dtMain)

			' Only a set parent line gets the Sub table of component returns.
			If UriReturnModule.g_UriBd(m_nIdx).SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
				Dim dtSub As New DataTable
				With dtSub
					.TableName = "Sub"

					.Columns.Add("HENK_DATA_NO", Type.GetType("System.String"))
					.Columns.Add("OYA_HENK_DATA_NO", Type.GetType("System.String"))
					.Columns.Add("HIN_NM1", Type.GetType("System.String"))
					.Columns.Add("HENK_SUR", Type.GetType("System.String"))
					For iDtlIdx As Integer = 0 To UriReturnModule.g_KouseiHin.Count - 1
						' A component belongs to this line when its HdIdx matches and its
						' SET_MEI_SEQ equals the line's MEI_SEQ; each of its return entries
						' becomes one child row.
						If UriReturnModule.g_UriBd(m_nIdx).HdIdx = UriReturnModule.g_KouseiHin(iDtlIdx).HdIdx AndAlso _
														UriReturnModule.g_UriBd(m_nIdx).MEI_SEQ = UriReturnModule.g_KouseiHin(iDtlIdx).SET_MEI_SEQ Then

							For iHenkLst As Integer = 0 To UriReturnModule.g_KouseiHin(iDtlIdx).HenkLst.Count - 1
								.Rows.Add( _
											UriReturnModule.g_KouseiHin(iDtlIdx).HenkLst(iHenkLst).HENK_DATA_NO, _
											UriReturnModule.g_KouseiHin(iDtlIdx).HenkLst(iHenkLst).OYA_HENK_DATA_NO, _
											UriReturnModule.g_KouseiHin(iDtlIdx).HIN_NM1, _
											UriReturnModule.g_KouseiHin(iDtlIdx).HenkLst(iHenkLst).HENK_SUR)
							Next
						End If
					Next
				End With
				m_ds.Tables.Add(dtSub)

				' The relation links each Main row's HENK_DATA_NO to Sub rows with the same
				' OYA_HENK_DATA_NO; the grid shows these as child views, which
				' spd1_ChildViewCreated formats.
				Call m_ds.Relations.Add("setOyako", m_ds.Tables("Main").Columns("HENK_DATA_NO"), m_ds.Tables("Sub").Columns("OYA_HENK_DATA_NO"))
			End If

			'-----------------------------------------
			'スプレッド設定
			'-----------------------------------------
			'データセットから設定
			spd1_Main.DataSource = m_ds

			With spd1_Main
				'-----------------------------------------
				'ｽﾌﾟﾚｯﾄﾞ項目情報を元に初期化
				'-----------------------------------------
				For i As Integer = 0 To m_SpdInfo.FldCnt_All - 1
					' Styles and locks from SpdInitialize are applied again now that the bound
					' table supplies the columns.
					With m_SpdInfo.Fld(i)
						'★セルスタイル反映
						spd1_Main.Columns(.Retu).StyleName = .CellStyleNm

						spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)

					End With
				Next

				'-----------------------------------------
				'セル区分情報を元に初期化
				'-----------------------------------------
				If .RowCount > 0 Then
					' Each field's column gets one cell state over all rows, made by Or-ing an
					' edit choice taken from CanEditAsNewRow with a skip choice taken from IsSkip.
					With m_SpdInfo
						For i As Integer = 0 To .FldCnt_All - 1
							SpdComm.SetCellState(spd1_Main, 0, .Fld(i).Retu, spd1_Main.RowCount - 1, .Fld(i).Retu, _
									  If(.Fld(i).CanEditAsNewRow, SpdComm.genmCellState.Editable_Skip, SpdComm.genmCellState.UnEditable_Skip) Or _
									  If(.Fld(i).IsSkip, SpdComm.genmCellState.UnEditable_Skip, SpdComm.genmCellState.UnEditable_NoSkip))
						Next
					End With
				End If

				'列幅は.Lockedを設定した後でないと変になる。
				.Columns(0).Width = 90
				.Columns(1).Width = 110
				.Columns(2).Width = 45

				'-----------------------------------------
				'デフォルトのカレントセル移動
				'-----------------------------------------
				If .RowCount > 0 Then
					With spd1
						Dim buf_CurRow As Integer = 0
						Dim buf_CurCol As Integer = 0
						With .ActiveSheet
							' Starts just past any frozen rows and columns, or at 0,0 when there
							' are none.
							If .FrozenRowCount > 0 Then buf_CurRow = .FrozenRowCount
							If .FrozenColumnCount > 0 Then buf_CurCol = .FrozenColumnCount

							Call .SetActiveCell(buf_CurRow, buf_CurCol)
						End With
						'画面スクロールのセットアップ
						Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
					End With

					' Then moves to the first editable, non-skipped cell found from 0,0, storing
					' it in m_curRow and m_curCol.
					With spd1
						'次の編集可能セルカーソル移動
						Call SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)

						With .ActiveSheet
							Call .SetActiveCell(m_curRow, m_curCol)
						End With
						'画面スクロールのセットアップ
						Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
					End With

					Call ShowEditor(m_curRow, m_curCol, False)	'スプレッドの初期では、非編集状態にする
				End If
			End With

			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		SetSpdFromList = iRtn

	End Function

	''' <summary>
	''' スプレッドの「削除」チェック入力された時の処理
	''' </summary>
	''' <param name="PI_FirstRow">処理対象行Idx</param>
	''' <remarks></remarks>
	Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
		Const C_FNC_NAME As String = "SpdInput_On_DelChk"	'my関数名
		Dim buf As String = ""	'処理用

		Try
			Dim iDelChk As Boolean
			With m_SpdInfo
				' Dan is the field's offset within a record; with DanSuu 1 each record is one grid
				' row, so PI_FirstRow is the row itself.
				iDelChk = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
				If iDelChk Then
					' Checked: every shown cell of the record except the check box becomes
					' non-editable, and columns 0 to DelChk.Retu - 1 (here 0 and 1) get the
					' deleted-row colour.
					For y As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
						For x As Integer = 0 To .ColCnt_Dsp - 1
							If x <> .Fld(fldId.DelChk).Retu Then
								'削除チェック列以外の項目をロック
								SpdComm.SetCellState_Editable(spd1_Main, y, x, False)
							End If
						Next
					Next

					spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .Fld(fldId.DelChk).Retu - 1).BackColor = SpdComm.spdDeathRowBackColor
				Else
					' Unchecked: the same cells get the locked background colour again.
					spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .Fld(fldId.DelChk).Retu - 1).BackColor = CtlDef.lockedBackColor
				End If

				'削除してない行を再採番
				Call SpdReNumber()

			End With
		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	'***************************************************
	' スプレッドの「No」列を採番する
	'***************************************************
	Private Sub SpdReNumber()
		Const C_FNC_NAME As String = "SpdReNumber"	'my関数名
		Dim buf As String = ""	'処理用
		Dim iNo As Integer = 0

		Try
			'No列採番しなおし
			With m_SpdInfo
				' Row i is read as HenkLst(i); deleted rows get a blank header and the others are
				' numbered from 1, so ticks False, True, False give 1, blank, 2.
				For i As Integer = 0 To UriReturnModule.g_UriBd(m_nIdx).HenkLst.Count - 1
					If SpdComm.GetCellValue_Boolean(spd1_Main, i, .Fld(fldId.DelChk).Retu) Then
						spd1_Main.RowHeader.Cells(i, 0).Value = ""
					Else
						iNo = iNo + 1
						spd1_Main.RowHeader.Cells(i, 0).Value = iNo
					End If
				Next
			End With

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' OK処理
	''' </summary>
	Private Sub SubOkSyori()

		Const C_FNC_NAME As String = "SubOkSyori"	'my関数名
		Dim buf As String = ""

		'処理後のフォーカス移動先用（処理完了後に値をセットすること）
		Dim new_ActiveCtrl As System.Windows.Forms.Control = Nothing
		Dim new_EditorActiveRow As Integer = -1
		Dim new_EditorActiveCol As Integer = -1

		Dim bSuccess As Boolean = False

		Try
			'初期化
			Me.Enabled = False

			' With the form disabled, ReadSpdToList copies the grid's ticks into the shared list;
			' a non-zero result leaves its message in buf.
			If ReadSpdToList(buf) <> 0 Then
				'エラー発生 
				Exit Try
			End If

			bSuccess = True

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			' Enabled is restored on every path, whether success, error or exception, which also
			' ends the wait cursor.
			Me.Enabled = True

			'----------------------------------
			'フォーカス移動処理
			'----------------------------------
			Try
				If new_EditorActiveRow <> -1 Then
					'処理後の移動先が編集可能なスプレッドコントロールの場合

					'エディタコントロールを一旦閉じないとフォーカスが移らない。
					HideEditor(False)

					'上記により、プログラムでのスプレッドへのフォーカス設定がスルーされる可能性があるため、イベントに任せつつ呼び出し
					spd1.Focus()
					ShowEditor(new_EditorActiveRow, new_EditorActiveCol)

				Else
					If Not new_ActiveCtrl Is Nothing AndAlso new_ActiveCtrl.Enabled Then
						new_ActiveCtrl.Focus()
					End If
				End If
				new_ActiveCtrl = Nothing
			Catch ex As Exception
			End Try
			'----------------------------------

			'最後にｴﾗｰorｴﾗｰｱﾗｰﾄ出力
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

			' Only a successful read sets DialogResult OK and closes the form; after an error the
			' dialog stays open with the grid unchanged.
			If bSuccess Then
				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()
			End If

		End Try

	End Sub

	''' <summary>
	''' スプレッドのデータを取得
	''' </summary>
	''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
	''' <returns>処理結果</returns>
	''' <remarks>0:正常終了、それ以外:エラー発生</remarks>
	Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

		Const C_FNC_NAME As String = "ReadSpdToList"	'my関数名
		Dim iRtn As Integer = -255	'戻り値
		Dim bd As UriReturnModule.DetailRow = Nothing	'処理用
		Dim henk As UriReturnModule.gtypHenkyak = Nothing	'処理用

		Try
			PO_ErrMsg = ""

			' bd is taken from g_UriBd(m_nIdx) and stored back at the end, which carries the
			' changes into the array even when DetailRow is a structure.
			bd = UriReturnModule.g_UriBd(m_nIdx)

			' The total is rebuilt from zero, so pressing OK again does not add it twice.
			bd.Zen_HENK_SUR_Total = 0

			With m_SpdInfo
				For i As Integer = 0 To bd.HenkLst.Count - 1
					henk = bd.HenkLst(i)

					' Grid row i is read as HenkLst(i), relying on SetSpdFromList having added
					' rows in list order; the element is written back below after DelChk changes.
					henk.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, i, .Fld(fldId.DelChk).Retu)
					If Not henk.DelChk Then
						bd.Zen_HENK_SUR_Total += henk.HENK_SUR
					End If

					bd.HenkLst(i) = henk
				Next
			End With

			' The remaining quantity is the line quantity minus returns not ticked for deletion.
			' For example, SUR 10 with returns of 3 and 4, where the 4 is ticked, gives a total of
			' 3 and a remainder of 7.
			bd.HENK_ZAN_SUR = bd.SUR - bd.Zen_HENK_SUR_Total

			UriReturnModule.g_UriBd(m_nIdx) = bd


			iRtn = 0	'Success
			'---------------------------------------------------------------

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		End Try

		'戻り値設定
		ReadSpdToList = iRtn

	End Function

	''' <summary>
	''' Formats each child sheet shown under a Main row; its columns follow the Sub table order:
	''' HENK_DATA_NO, OYA_HENK_DATA_NO, HIN_NM1, HENK_SUR.
	''' </summary>
	Private Sub spd1_ChildViewCreated(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ChildViewCreatedEventArgs) Handles spd1.ChildViewCreated

		Const C_FNC_NAME As String = "spd1_ChildViewCreated"	'my関数名
		Dim buf As String = ""	'処理用

		Try
			buf = ""

			With e.SheetView
				.Columns(-1).Resizable = True

				.RowHeader.Columns(-1).Resizable = False


				'デフォルトの行の高さ
				.Rows.Default.Height = 20

				'行の高さを変更禁止
				.Rows(-1).Resizable = False

				'ヘッダーの高さ
				.ColumnHeader.Rows(-1).Height = 21

				.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

				'子スプレッドのスプレッドデータなし時の背景色指定
				.GrayAreaBackColor = SystemColors.AppWorkspace

				'子スプレッドの行の高さ
				.Rows.Default.Height = 18

				' The two key columns only link child rows to their parent and are hidden; the
				' name and quantity are shown read-only.
				Dim col As FarPoint.Win.Spread.Column = .Columns(0)
				col.Visible = False
				col.StyleName = C_STYLENAME_INTEGER

				col = .Columns(1)
				col.Visible = False
				col.StyleName = C_STYLENAME_INTEGER

				col = .Columns(2)
				col.StyleName = C_STYLENAME_TEXT
				col.Width = 250
				col.Label = "品名"
				col.Locked = True

				col = .Columns(3)
				col.StyleName = C_STYLENAME_SUR
				col.Width = 90
				col.Label = "返却数"
				col.Locked = True

			End With

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

	''' <summary>
	''' Gives child workbooks the same focus indicator as spd1 and adjusts their key maps for both
	''' ReadOnly and RowMode.
	''' </summary>
	Private Sub spd1_ChildWorkbookCreated(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.ChildWorkbookCreatedEventArgs) Handles spd1.ChildWorkbookCreated

		Const C_FNC_NAME As String = "spd1_ChildWorkbookCreated"	'my関数名
		Dim buf As String = ""	'処理用

		Try
			buf = ""

			'子スプレッドでもフォーカスインジケータ処理
			SpdComm.SetFocusIndicator(e.Workbook)

			'子スプレッドでもキーマップ変更
			SpdComm.ChangeInputmap_Child(e.Workbook, FarPoint.Win.Spread.OperationMode.ReadOnly)
			SpdComm.ChangeInputmap_Child(e.Workbook, FarPoint.Win.Spread.OperationMode.RowMode)

		Catch ex As Exception
			Dim objStack As New StackTrace()
			Dim objFrame As StackFrame = objStack.GetFrame(0)
			buf = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
		Finally
			If buf <> "" Then
				MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try

	End Sub

End Class
