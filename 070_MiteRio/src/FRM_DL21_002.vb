' Dialog for editing the detailed conditions and print options of the order-sheet program. The
' constructor copies the shared m_Joken settings into the controls and fills both printer lists;
' OK copies the controls back into m_Joken. Range fields are normalised by their Validated
' handlers, which OK also calls directly before checking and saving. Printer choices are written
' to the program's ini file, and WriteUnyo_Kyoyu is called to store the shared settings. Condition
' group 1 starts collapsed and is toggled by btnKyouyu, which shifts the groups below it and
' resizes the form.
Option Strict On
Option Explicit On

Imports MiteRio.CtlDef
Imports MiteRio.FK01
Imports MiteRio.FK02
Imports MiteRio.FK04

Public Class FRM_DL21_002

	'**---------------------------------------------------------------------------------------
	'**　処理概要：表示時処理
	'**---------------------------------------------------------------------------------------
	Private m_Height_Joken1 As Integer
	''' <summary>
	''' Whether condition group 1 is expanded; DispJoken1 is the only code that changes it.
	''' m_Height_Joken1 holds the group's designer height, captured before the first collapse.
	''' </summary>
	Private m_IsDispJoken1 As Boolean = False
	''' <summary>
	''' The two printer combos; the same index selects the ini key in m_iniKeyPrinterNm, so both
	''' arrays must stay in the same order.
	''' </summary>
	Private m_cboPrinter(1) As Ctl_GcColorCombo

	Public Sub New()
		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		' InitializeComponent() 呼び出しの後で初期化を追加します。
		Dim strErrMsg As String = ""
		' Setup stops at the first routine that returns a negative code; its message is then shown
		' in Finally and the dialog is marked Abort.
		Try
			'ショートカットキー設定：フォーム
            SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' The array must be filled before InitPrinter, which reaches the combos only through
            ' it.
            m_cboPrinter(0) = cboPrinter_Irai         '依頼書
            m_cboPrinter(1) = cboPrinter_Chumon       '注文書
            '初期設定
            If InitControl(strErrMsg) < 0 Then
				Exit Try
			End If
			If InitPrinter(strErrMsg) < 0 Then
				Exit Try
			End If
			' The height must be read here, while group 1 still has its designer height, because
			' DispJoken1(False) then collapses it to 20 and uses this value to know how far to
			' shift the controls below.
			m_Height_Joken1 = grpJoken1.Height
			DispJoken1(m_IsDispJoken1)

			Me.ActiveControl = txtDenYmdFr

		Catch ex As Exception
			' A new StackTrace's frame 0 is the method running this Catch, so the message ends
			' with this form's type and the method name.
			Dim s As New System.Diagnostics.StackTrace
			Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
			strErrMsg = ex.Message & vbNewLine & vbNewLine _
						& objError.GetMethod.ReflectedType.ToString & vbNewLine _
						& objError.GetMethod.Name
            Exit Try
        Finally
			If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
		End Try
	End Sub

	Private Sub FRM_DL21_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		' Escape and F5 act only when no custom drop-down is open, so an open list keeps these
		' keys, and only while the form is enabled.
		If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
			If Me.Enabled = True Then
				Select Case e.KeyCode
					Case Keys.Escape
						e.Handled = True
						' Escape closes without saving; F5 runs the same path as the OK button.
						btnCancel_Click(Nothing, Nothing)
					Case Keys.F5
						e.Handled = True
						btnOk_Click(Nothing, Nothing)
				End Select
			End If
		End If
	End Sub

	'=========================================================================================
	' 　処理概要: OK処理（クリック処理）
	'=========================================================================================
	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		Dim strErrMsg As String = ""
		Try
			'Fromに移動している場合ToにFromを設定する
			Call txtJyuNoFr_Validated(Nothing, Nothing)
			Call txtJyuNoTo_Validated(Nothing, Nothing)
			' The date handler picks its From/To pair from sender, so the control must be passed;
			' with Nothing the cast yields Nothing and the start-date pair would be used.
			Call txtDenYmdFr_Validated(txtDenYmdFr, Nothing)
			Call txtDenYmdFr_Validated(txtStartYmdFr, Nothing)

            'エラーチェック
            If ErrCheck(strErrMsg) < 0 Then
                Exit Try
            End If

            '設定
            If SetJoken(strErrMsg) < 0 Then
                Exit Try
            End If

            '操作ログを出力
            FK01_WriteOpeLog("設定", "詳細設定の保存")

			'プリンタを出力
			Dim i As Integer
			' Only combos with a selection are written. For a form named FRM_DL21_002 the ini
			' section becomes FRM_DL21_001.
			For i = 0 To 1
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(i), m_cboPrinter(i).SelectedItem.Text)
                End If
			Next i
            '共有設定を保存
            WriteUnyo_Kyoyu()
			' Reached only after the checks and all saves succeed; an exception in the log or ini
			' writes leaves the dialog open with its message shown.
			DialogResult = Windows.Forms.DialogResult.OK
			Close()

		Catch ex As Exception
			Dim s As New System.Diagnostics.StackTrace
			Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
			strErrMsg = ex.Message & vbNewLine & vbNewLine _
						& objError.GetMethod.ReflectedType.ToString & vbNewLine _
						& objError.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	'=========================================================================================
	' 　処理概要: キャンセル処理（クリック処理）
	'=========================================================================================
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub


	'**-----------------------------------------------------------------------------
	' 処理概要 : 入力エラーチェック処理
	'**-----------------------------------------------------------------------------
	Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
		' -255 stays the result unless both range checks pass; callers only test for a negative
		' value.
		ErrCheck = -255
		Try
			' エラーメッセージ初期化
			PO_ErrMsg = ""

			'全ての前後のスペースを除く
			txtChokusoNm.Text = Trim(txtChokusoNm.Text)         '直送先名		
			txtTekiyo.Text = Trim(txtTekiyo.Text)               '摘要文		
			txtHinNm.Text = Trim(txtHinNm.Text)                 '商品名			
			txtKenmei.Text = Trim(txtKenmei.Text)               '件名			
			txtBikou.Text = Trim(txtBikou.Text)                 '備考			

			'***********
			'ToがFromより前に来ていないかのチェック
			'***********
			'受注No
			If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
				' Order numbers are compared as strings, which works because the Validated
				' handlers right-align them to 9 characters: 5 becomes eight spaces then 5, 12
				' becomes seven spaces then 12, and a space sorts before a digit. A box holding
				' only padding counts as blank after Trim, so the check is skipped.
				If txtJyuNoFr.Text > txtJyuNoTo.Text Then
					Me.ActiveControl = txtJyuNoTo
					MessageBox.Show("受注Noの範囲指定が不正です", "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Try
				End If
			End If

			'発注日
			If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
				' Dates are compared as text, so this checks date order only while both controls
				' show the same fixed-width, year-first format.
				If txtDenYmdFr.Text > txtDenYmdTo.Text Then
					Me.ActiveControl = txtDenYmdTo
					MessageBox.Show("発注日の範囲指定が不正です", "注文書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Try
				End If
			End If

			ErrCheck = 0
		Catch ex As Exception
			Dim s As New System.Diagnostics.StackTrace
			Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
			PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
							  & objError.GetMethod.ReflectedType.ToString & vbNewLine _
							  & objError.GetMethod.Name
		End Try
	End Function

    ''' <summary>
    ''' For each combo, reads the saved printer name from the ini, fills the combo with the names
    ''' from FK04_GetPrinter, then selects the saved name or, when there is none, selects by strOS.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
		InitPrinter = -255
		Dim strValue As String = ""
		Try
			Dim i As Integer
			For i = 0 To 1
				Dim ctl As Ctl_GcColorCombo = m_cboPrinter(i)
				Dim strOS As String = ""
				Dim strPrinterName As String = ""
				' A failed read (non-zero return) or an empty value leaves strPrinterName empty
				' before Com02_CheckWanPrinter; whatever that call returns decides the branch
				' below.
				If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm(i), strValue) = 0 _
					And strValue <> "" Then
					strPrinterName = Trim(strValue)
				End If
				strPrinterName = Com02_CheckWanPrinter(strPrinterName, "", False)
                Dim listSt() As String = FK04_GetPrinter(strOS)
                Dim pCnt As Integer
                For pCnt = 0 To listSt.Length - 1
                    ' Each printer name is added as both display text and value.
                    ctl.AddList(listSt(pCnt), listSt(pCnt))
                Next
                If strPrinterName <> "" Then
					FK04_GetComboSelectIndex(CObj(ctl), strPrinterName, True, 0, 1)
				Else
					FK04_GetComboSelectIndex(CObj(ctl), strOS, True, 0, 1)
					' If the fallback name is not in the list, the first printer is chosen so OK
					' has something to save; the saved-name branch has no such fallback.
					If ctl.SelectedIndex = -1 And ctl.Items.Count > 0 Then
						ctl.SelectedIndex = 0
					End If
				End If
			Next

			InitPrinter = 0
		Catch ex As Exception
			Dim s As New System.Diagnostics.StackTrace
			Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
			PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
					& objError.GetMethod.ReflectedType.ToString & vbNewLine _
					& objError.GetMethod.Name
		End Try
	End Function


	''' <summary>
	''' Copies m_Joken into the controls. Any enum value outside the listed cases selects the third
	''' radio of its group, so an unexpected stored value still leaves one option checked.
	''' </summary>
	Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

		InitControl = -255
		Try
			With m_Joken

				'コメント
				txtComment.Text = .Comment1

                '注文書 単価、金額
                chkTyumonInji.Checked = .Chumon_NotPrint_TnkKin

                '見積依頼書 値引
                chkEstNebiki.Checked = .Irai_NotPrint_Nebiki

                Select Case .SurInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                Select Case .TankaInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                chkInjiHinCd.Checked = .InjiHinCd
                chkInjiHinNm2.Checked = .InjiHinNm2
                ' The check box caption comes from gstrKIKAKU_TITLE, not from the designer.
                chkInjiHinNm2.Text = gstrKIKAKU_TITLE

                'テキストボックスに設定
				txtJyuNoFr.Text = .JyuNoFr
				txtJyuNoTo.Text = .JyuNoTo
				txtDenYmdFr.Text = .HtuYmdFr
				txtDenYmdTo.Text = .HtuYmdTo
				txtStartYmdFr.Text = .StartYmdFr
				txtStartYmdTo.Text = .StartYmdTo
				txtChokusoNm.Text = .ChokusoNm_Like
				txtBukaCd.Text = .BukaCd
				txtBukaCd.CdCheck()
				txtTantoCd.Text = .TanCd
				txtTantoCd.CdCheck()
				txtTekiyo.Text = .Tekiyou_Like
				txtHinCd.Text = .HinCd
				txtHinCd.CdCheck()
				txtHinNm.Text = .HinNm_Like

				'入荷区分
				Select Case .NyuukaFl
					Case enmNyuukaKbn.Yet
						radNyukaYet.Checked = True
					Case enmNyuukaKbn.Already
						radNyukaAlready.Checked = True
					Case Else
						radNyukaAll.Checked = True
				End Select
				'--------
				txtKenmei.Text = .Kenmei_Like
				txtBikou.Text = .Bikou_Like

				Select Case .Mark
					Case enmMark.MarkOn
						radMarkOn.Checked = True
					Case enmMark.MarkOff
						radoMarkOff.Checked = True
					Case Else
						radMarkAll.Checked = True
				End Select

				txtInpman.Text = .Inpman
				txtInpman.CdCheck()
				chkSortSirskCd.Checked = .SortSirskCd
                '即伝プレビュー有無
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn
            End With

			InitControl = 0

		Catch ex As Exception
			Dim s As New System.Diagnostics.StackTrace
			Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
			PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
						& objError.GetMethod.ReflectedType.ToString & vbNewLine _
						& objError.GetMethod.Name
		End Try

	End Function

    ''' <summary>
    ''' Writes every control back into m_Joken. Each radio group is read with Select Case True, so
    ''' the first checked button in the listed order wins, and no checked button gives Nasi, All or
    ''' All.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255

        Try
            With m_Joken
                'コメント
                .Comment1 = txtComment.Text.Trim
                .Chumon_NotPrint_TnkKin = chkTyumonInji.Checked
                .Irai_NotPrint_Nebiki = chkEstNebiki.Checked

                Select Case True
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = enmInjiDecimalZero.Nasi
                End Select

                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = enmInjiDecimalZero.Nasi
                End Select

                .InjiHinCd = chkInjiHinCd.Checked
                .InjiHinNm2 = chkInjiHinNm2.Checked

                ' The order numbers are saved untrimmed, keeping the right-aligned padding so the
                ' stored From/To still compare correctly as strings; every other text is trimmed.
                .JyuNoFr = txtJyuNoFr.Text
                .JyuNoTo = txtJyuNoTo.Text
                .HtuYmdFr = txtDenYmdFr.Text.Trim
                .HtuYmdTo = txtDenYmdTo.Text.Trim

                .StartYmdFr = txtStartYmdFr.Text.Trim
                .StartYmdTo = txtStartYmdTo.Text.Trim

                .ChokusoNm_Like = txtChokusoNm.Text.Trim
                .BukaCd = txtBukaCd.Text.Trim
                .TanCd = txtTantoCd.Text.Trim

                .Tekiyou_Like = txtTekiyo.Text.Trim
                .HinCd = txtHinCd.Text.Trim

                .HinNm_Like = txtHinNm.Text.Trim

                Select Case True
                    Case radNyukaYet.Checked
                        .NyuukaFl = enmNyuukaKbn.Yet
                    Case radNyukaAlready.Checked
                        .NyuukaFl = enmNyuukaKbn.Already
                    Case Else
                        .NyuukaFl = enmNyuukaKbn.All
                End Select

                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim

                Select Case True
                    Case radMarkOn.Checked
                        .Mark = enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = enmMark.MarkOff        'OFF
                    Case Else
                        .Mark = enmMark.All            '全て
                End Select

                .Inpman = txtInpman.Text.Trim
                .SortSirskCd = chkSortSirskCd.Checked
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked
            End With
            SetJoken = 0
        Catch ex As Exception
            Dim s As New System.Diagnostics.StackTrace
            Dim objError As System.Diagnostics.StackFrame = s.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & objError.GetMethod.ReflectedType.ToString & vbNewLine _
                        & objError.GetMethod.Name
        End Try

    End Function

	'=========================================================================================
	' 　処理概要: データ範囲の妥当性チェック
	'=========================================================================================

	'*** 受注No
	Private Sub txtJyuNoFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJyuNoFr.Validated
		' Right-aligns to width 9 with leading spaces, so 123 becomes six spaces then 123 and a
		' blank box becomes nine spaces. If To then sorts before From, including an empty To, it
		' is set to From.
		txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
		txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)
		If txtJyuNoTo.Text < txtJyuNoFr.Text Then
			txtJyuNoTo.Text = txtJyuNoFr.Text
		End If
	End Sub

	Private Sub txtJyuNoTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtJyuNoTo.Validated
		txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
		' To is padded the same way so ErrCheck compares strings of equal width; only the From
		' handler raises To.
		txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)
	End Sub

	'*** 発注日・開始日
	Private Sub txtDenYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated, txtStartYmdFr.Validated
		Dim ctlTo As Ctl_GcColorDate
		Dim ctlFr As Ctl_GcColorDate
		' txtDenYmdFr selects the order-date boxes; any other sender, Nothing included, selects
		' the start-date boxes.
		If CType(sender, Ctl_GcColorDate) Is txtDenYmdFr Then
			ctlFr = txtDenYmdFr
			ctlTo = txtDenYmdTo
		Else
			ctlFr = txtStartYmdFr
			ctlTo = txtStartYmdTo
		End If
		' The comparison uses trimmed text, so an empty To sorts before any From and is filled
		' with it; an empty From never changes To.
		If Trim(ctlTo.Text) < Trim(ctlFr.Text) Then
			ctlTo.Text = ctlFr.Text
		End If
	End Sub


	Private Sub btnKyouyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKyouyu.Click
		DispJoken1(Not m_IsDispJoken1)
	End Sub

	''' <summary>
	''' Expands or collapses group 1 by iDiff, the saved height minus 20. For a 200-pixel group
	''' iDiff is 180: collapsing sets the group to 20, shrinks the form by 180 and moves groups 2–4
	''' and Panel1 up by 180. The shift is relative, so calls must alternate; the constructor
	''' collapses once and btnKyouyu always passes the opposite state.
	''' </summary>
	Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        Const COM_SPACE As Integer = 20
		Dim iDiff As Integer = CInt(m_Height_Joken1 - COM_SPACE)
		If PI_IsDisp = True Then
			grpJoken1.Height = m_Height_Joken1
			btnKyouyu.Text = "非表示"
			Me.Height = Me.Height + iDiff
			grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + iDiff)
			grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + iDiff)
			grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + iDiff)
			Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + iDiff)
			m_IsDispJoken1 = True
		Else
			grpJoken1.Height = COM_SPACE
			btnKyouyu.Text = "表示"
			Me.Height = Me.Height - iDiff
			grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - iDiff)
			grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - iDiff)
			grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - iDiff)
			Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - iDiff)
			m_IsDispJoken1 = False
		End If
	End Sub

End Class
