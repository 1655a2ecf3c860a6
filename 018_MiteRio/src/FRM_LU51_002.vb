' Shows a modal dialog for editing the print conditions held in the shared m_Joken and for
' choosing a printer. The constructor copies m_Joken into the controls through InitControl, fills
' the printer combo and preselects the printer saved in the INI file. OK (or F5) runs SetJoken to
' copy the controls back into m_Joken, requires a printer, saves that printer to the INI file and
' closes with DialogResult.OK. Cancel (or Escape) closes without touching m_Joken. Each step
' catches its own exception and shows it in a message box; a failed constructor also sets
' DialogResult.Abort.
Imports GrapeCity.Win.Editors

Public Class FRM_LU51_002

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        ' Receives the printer name read from the INI file, which Com05_IniGet fills by reference.
        Dim PI_ProductName As String = ""

        Try
            ''ショートカット設定
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The five TokskKbn captions come from globals, so they are set before InitControl
            ' fills the matching text boxes.
            Me.lblTokskKbnNm1.Text = gstrTOKSK_KBN1
            Me.lblTokskKbnNm2.Text = gstrTOKSK_KBN2
            Me.lblTokskKbnNm3.Text = gstrTOKSK_KBN3
            Me.lblTokskKbnNm4.Text = gstrTOKSK_KBN4
            Me.lblTokskKbnNm5.Text = gstrTOKSK_KBN5
            ''画面クリア 
            If InitControl(strMsg) < 0 Then Exit Sub

            ''印刷設定
            Dim sPrinterName As String = "" '選択中のプリンタ名取得用
            ' Stays empty unless a saved printer was read, and Com02_CheckWanPrinter's result then
            ' decides which printer is preselected.
            Dim wWanPrinterName As String = ""
            Dim wPrinterName As String

            ''前回起動プリンタ
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", PI_ProductName) = 0 And PI_ProductName <> "" Then
                wWanPrinterName = Trim(PI_ProductName)
            End If

            wPrinterName = Com02.Com02_CheckWanPrinter(wWanPrinterName, "", False)

            Dim vRet As Object
            Dim aryList As String()
            Dim intNoneBlank As Integer

            ''プリンター名取得
            aryList = FK04_GetPrinter(sPrinterName)

            ''Combo設定
            For intNoneBlank = 0 To aryList.Length - 1
                ' Each printer name from FK04_GetPrinter becomes one combo item, so an empty array
                ' leaves the combo empty.
                Me.cboPrinter.AddList(aryList(intNoneBlank), aryList(intNoneBlank))
            Next

            ''Combo設定
            If wPrinterName <> "" Then
                ''Combo設定
                vRet = Me.cboPrinter
                FK04_GetComboSelectIndex(vRet, wPrinterName, True, 0, 1)
            Else
                ''コンボにデフォルト印刷を設定
                vRet = Me.cboPrinter
                ' With no saved printer, the name that FK04_GetPrinter returned through
                ' sPrinterName is selected instead.
                FK04_GetComboSelectIndex(vRet, sPrinterName, True, 0, 1)

                ' If that name is not in the list, the first printer is selected; an empty combo
                ' keeps index -1.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = pnlData

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' A new StackTrace's frame 0 is the current method, so the message ends with this
            ' class and method name.
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Records Abort as the form's result when setup failed, after the message is
                ' shown.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    Private Sub FRM_LU51_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' While the active control's dropdown is open or the form is disabled, F5 and Escape are
        ' left alone.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True OrElse Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                ' The handlers ignore sender and e, so passing Nothing gives the same result as
                ' clicking.
                btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' OKボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""

        Try
            ' m_Joken is updated before the printer check, so the conditions are stored even when
            ' the check below stops the OK.
            If SetJoken(strMsg) < 0 Then Exit Sub

            If Trim(Me.cboPrinter.Text) = "" Then
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ''印刷設定更新
            Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SetJoken, so m_Joken keeps its previous values.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on any exception and 0 only after every step has run; the constructor stops
        ' on a negative result.
        InitControl = -255

        Try
            With m_Joken
                If .UriTiahi = True Then
                    Me.radTaihiUri.Checked = True
                Else
                    Me.radTaihiJyu.Checked = True
                End If
                If .NouhinStatus = NohinStatus.Zan Then
                    Me.radNouhinZan.Checked = True
                ElseIf .NouhinStatus = NohinStatus.Sumi Then
                    Me.radNouhinSumi.Checked = True
                Else
                    Me.radNouhinAll.Checked = True
                End If

                ' Because Or evaluates all three tests, the checkbox is cleared and locked for
                ' either JyuLineNo report, or whenever the status is not Sumi. The Sumi dates are
                ' assigned further down, so if unchecking here clears them through
                ' chkKanno_CheckedChanged, the saved values are still restored.
                If .Tyohyo = TyohyoSyu.JyuLineNoGokei Or .Tyohyo = TyohyoSyu.JyuLineNoMeisai Or .NouhinStatus <> NohinStatus.Sumi Then
                    Me.chkKanno.Checked = False
                    Me.chkKanno.Enabled = False
                    Me.chkKanno.BackColor = lockedBackColor
                Else
                    Me.chkKanno.Enabled = True
                    Me.chkKanno.BackColor = System.Drawing.Color.Transparent
                    If .NouhinKanno = True Then
                        Me.chkKanno.Checked = True
                    Else
                        Me.chkKanno.Checked = False
                    End If
                End If
                Me.txtTanCd.Text = .TokTanCd
                Me.txtTanCd.CdCheck()
                Me.txtTokBnr.Text = .TokBnrCd
                Me.txtTokBnr.CdCheck()
                Me.txtSumiYmdFr.Text = .SumiYmdFr
                Me.txtSumiYmdTo.Text = .SumiYmdTo
                Me.txtStartYmdFr.Text = .StartYmdFr
                Me.txtStartYmdTo.Text = .StartYmdTo
                Me.txtTokskKbn1.Text = .TokskKbn1
                Me.txtTokskKbn2.Text = .TokskKbn2
                Me.txtTokskKbn3.Text = .TokskKbn3
                Me.txtTokskKbn4.Text = .TokskKbn4
                Me.txtTokskKbn5.Text = .TokskKbn5

                ' The three HinBnr codes are editable only for the JyuLineNo reports. Otherwise
                ' they and their name labels are blanked, so a later SetJoken stores empty codes.
                If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then

                    Me.txtHinBnrCd1.ReadOnly = False
                    Me.txtHinBnrCd1.TabStop = True
                    Me.txtHinBnrCd2.ReadOnly = False
                    Me.txtHinBnrCd2.TabStop = True
                    Me.txtHinBnrCd3.ReadOnly = False
                    Me.txtHinBnrCd3.TabStop = True

                    Me.txtHinBnrCd1.Text = .HinBnrCd1
                    Me.txtHinBnrCd1.CdCheck()
                    Me.txtHinBnrCd2.Text = .HinBnrCd2
                    Me.txtHinBnrCd2.CdCheck()
                    Me.txtHinBnrCd3.Text = .HinBnrCd3
                    Me.txtHinBnrCd3.CdCheck()
                Else
                    Me.txtHinBnrCd1.ReadOnly = True
                    Me.txtHinBnrCd1.TabStop = False
                    Me.txtHinBnrCd1.Text = ""
                    Me.txtHinBnrCd2.ReadOnly = True
                    Me.txtHinBnrCd2.TabStop = False
                    Me.txtHinBnrCd2.Text = ""
                    Me.txtHinBnrCd3.ReadOnly = True
                    Me.txtHinBnrCd3.TabStop = False
                    Me.txtHinBnrCd3.Text = ""

                    Me.lblHinBnrNm1.Text = ""
                    Me.lblHinBnrNm2.Text = ""
                    Me.lblHinBnrNm3.Text = ""
                End If

            End With

            ' Enables drop on the dropdowns of pnlTudo's text boxes, including those nested in
            ' panels or group boxes.
            InitChildCtrlAllowDrop(Me.pnlTudo)

            InitControl = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 画面の入力条件設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try

            ''画面の入力条件を、module変数に設定する
            With m_Joken

                .UriTiahi = Me.radTaihiUri.Checked
                ' Reset first so NouhinKanno is true only when Sumi is chosen and the checkbox is
                ' checked.
                .NouhinKanno = False
                ' The first checked radio wins; if neither Zan nor Sumi is checked, the status
                ' falls back to All.
                Select Case True
                    Case Me.radNouhinZan.Checked
                        .NouhinStatus = NohinStatus.Zan
                    Case Me.radNouhinSumi.Checked
                        .NouhinStatus = NohinStatus.Sumi
                        .NouhinKanno = Me.chkKanno.Checked
                    Case Else
                        .NouhinStatus = NohinStatus.All
                End Select

                .TokTanCd = Me.txtTanCd.Text
                .TokBnrCd = Me.txtTokBnr.Text
                ' Only the dates are trimmed; the codes are stored exactly as typed.
                .SumiYmdFr = Me.txtSumiYmdFr.Text.Trim
                .SumiYmdTo = Me.txtSumiYmdTo.Text.Trim
                .StartYmdFr = Me.txtStartYmdFr.Text.Trim
                .StartYmdTo = Me.txtStartYmdTo.Text.Trim
                .TokskKbn1 = Me.txtTokskKbn1.Text
                .TokskKbn2 = Me.txtTokskKbn2.Text
                .TokskKbn3 = Me.txtTokskKbn3.Text
                .TokskKbn4 = Me.txtTokskKbn4.Text
                .TokskKbn5 = Me.txtTokskKbn5.Text
                .HinBnrCd1 = Me.txtHinBnrCd1.Text
                .HinBnrCd2 = Me.txtHinBnrCd2.Text
                .HinBnrCd3 = Me.txtHinBnrCd3.Text

            End With

            SetJoken = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    Private Sub radNouhinSumi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radNouhinAll.CheckedChanged, radNouhinSumi.CheckedChanged, radNouhinSumi.CheckedChanged

        ' The Kanno checkbox is enabled only for the JyuNo reports with Sumi selected. Disabling
        ' it leaves Checked as it is, but SetJoken reads it only under Sumi.
        If (m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai) And Me.radNouhinSumi.Checked = True Then
            Me.chkKanno.Enabled = True
            Me.chkKanno.BackColor = System.Drawing.Color.Transparent
        Else
            Me.chkKanno.Enabled = False
            Me.chkKanno.BackColor = lockedBackColor
        End If
    End Sub

    Private Sub txtYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartYmdFr.Validated, txtSumiYmdFr.Validated
        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate

        ' One handler serves both From boxes; the sender picks the matching To box.
        If Object.ReferenceEquals(sender, Me.txtSumiYmdFr) = True Then
            txtFr = Me.txtSumiYmdFr
            txtTo = Me.txtSumiYmdTo
        Else
            txtFr = Me.txtStartYmdFr
            txtTo = Me.txtStartYmdTo
        End If

        ' Uses a plain string comparison, so an empty To is less than any non-empty From and gets
        ' From's text. With From "0510" and To "0501", To becomes "0510".
        If Trim(txtTo.Text) < Trim(txtFr.Text) Then
            txtTo.Text = txtFr.Text
        End If
    End Sub

    Private Sub chkKanno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKanno.CheckedChanged

        ' Sumi dates can be edited only while the checkbox is checked; unchecking blanks and locks
        ' them, so SetJoken stores empty Sumi dates.
        If Me.chkKanno.Checked = True Then
            Me.txtSumiYmdFr.ReadOnly = False
            Me.txtSumiYmdTo.ReadOnly = False
        Else
            Me.txtSumiYmdFr.Text = ""
            Me.txtSumiYmdFr.ReadOnly = True
            Me.txtSumiYmdTo.Text = ""
            Me.txtSumiYmdTo.ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' ParamArray lets one call pass several containers; each container's direct children are
    ''' scanned.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctlBuf As Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf ctlBuf Is Ctl_GcColorText
                        If CType(ctlBuf, Ctl_GcColorText).SideButtons.Count > 0 Then
                            ' Only text boxes with at least one side button, whose first button is
                            ' shown, get drop enabled on their dropdown.
                            If CType(ctlBuf, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                CType(ctlBuf, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    ' Recurses only into Panel and GroupBox; children of other container types are
                    ' not visited.
                    Case TypeOf ctlBuf Is Panel, TypeOf ctlBuf Is GroupBox
                        If ctlBuf.HasChildren Then
                            InitChildCtrlAllowDrop(ctlBuf)
                        End If
                    Case Else '処理なし
                End Select
            Next
        Next
    End Sub

End Class
