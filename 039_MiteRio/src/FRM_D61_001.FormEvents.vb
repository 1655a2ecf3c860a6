' Runs the lifecycle and shared input handling of a repair-slip entry form. Load prepares
' everything in a fixed order: it registers the program, loads combo and master lists, reads
' server time, numbering and settings, restores the saved window placement, and picks a starting
' mode from permissions or caller parameters. If any step fails, the form is put in the InitErr
' mode. FormClosing saves the window placement that Load reads back and returns focus to a calling
' window. The shared control handlers send drop-down clicks and full-width spaces through each
' field's KeyDown handler, so lookups open one way whatever the trigger.
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Collections.Generic

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

#Region "<<< 定数定義 >>>"
#End Region

#Region "<<< 変数定義 >>>"


#End Region

    ''' <summary>
    ''' Each step returns 0 on success, and the first failure stops the rest. Every Exit Sub here is
    ''' inside the Try, so it still runs the Finally block. There, a bInitOK that is still False
    ''' switches the form to InitErr, and any text put in strMsg is shown.
    ''' </summary>
    Private Sub FRM_D61_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intRet As Integer
        Dim strMsg As String = ""
        Dim strIni As String = ""
        Dim bInitOK As Boolean = False

        Try
            ' Only a negative result stops loading; zero and positive results both go on.
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg)
            If intRet < 0 Then
                Exit Sub
            End If

            intRet = SetShortcutsAll(strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            intRet = SetStaticCombo(strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            ' Code 15 from either slip-category list load gets a specific missing-master-data
            ' message. Any other nonzero code keeps whatever message FK07 put in strMsg.
            intRet = FK07.FK07_SetDenkuLst("7", m_DenkuNskAll, Nothing, strMsg, 1, "", False)
            If intRet <> 0 Then
                If intRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（伝区マスタ(入出庫)のデータが不足しています。）"
                End If
                Exit Sub
            End If

            intRet = FK07.FK07_SetDenkuLst("A", m_DenkuSyuAll, Nothing, strMsg, 1, "", False)
            If intRet <> 0 Then
                If intRet = 15 Then
                    strMsg = "システムエラーです。" & vbCrLf & "（伝区マスタ(修理)のデータが不足しています。）"
                End If
                Exit Sub
            End If

            With m_KjnDate
                .Initialize()
                ' The start-up date and the default slip date both come from the server clock, not
                ' the client PC, so every client starts from the same date.
                .StartUpSysYmd = FK01.gcnnMain.GetSvrTime(True)
                .DefaultDenYmd = .StartUpSysYmd
            End With

            m_PreVal.Initialize()
            m_GamenKyoka.Initialize()

            ' m_sKnskInitJigyouCd is replaced by the login business code only under this setting.
            ' It is later passed to the customer search in txtUriDenNo_KeyDown.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            With m_Saiban
                ' Numbering information for this program is read as of the start-up date, and the
                ' results are kept in the m_Saiban fields.
                intRet = FK01.FK01_GetSaiban(False, "A", m_KjnDate.StartUpSysYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, strMsg, .MIN_NO, .MAX_NO)
            End With
            If intRet <> 0 Then
                Exit Sub
            End If

            intRet = DispSetting_By_DenpyoKinou(strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            intRet = SkipSetting_By_C11_KOUMOKU(strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            ' The settings are reset before ReadUnyo_Settei reads them, so keys that are missing
            ' keep their defaults, and only then is the font size applied.
            MDL_Main.g_Settei.Initialize()
            ReadUnyo_Settei()
            ChangeFromSettei_FontSize(MDL_Main.g_Settei.FromFontSize)

            intRet = ShrinkHeaderPanel(strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            ' Window placement is restored from the keys FormClosing writes. Each key is applied
            ' only when it can be read and is numeric.
            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIni)
            If intRet = 0 AndAlso IsNumeric(strIni) Then
                ' The stored value is the numeric FormWindowState. For example, "2" (Maximized)
                ' maximizes the form and skips the four position keys. "1" (Minimized) is ignored,
                ' so the form opens with its default placement. "0" (Normal) applies Left, Top,
                ' Width and Height one at a time.
                Select Case CInt(strIni)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIni)
                        If intRet = 0 AndAlso IsNumeric(strIni) Then
                            Me.Left = CInt(strIni)
                        End If
                        intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIni)
                        If intRet = 0 AndAlso IsNumeric(strIni) Then
                            Me.Top = CInt(strIni)
                        End If
                        intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIni)
                        If intRet = 0 AndAlso IsNumeric(strIni) Then
                            Me.Width = CInt(strIni)
                        End If
                        intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIni)
                        If intRet = 0 AndAlso IsNumeric(strIni) Then
                            Me.Height = CInt(strIni)
                        End If
                End Select
            End If

            ' Fetches this user's permission for the sales-slip display program.
            ' txtUriDenNo_KeyDown uses it to decide whether the sales lookup may be used and
            ' browsed.
            intRet = FK01.FK01_GetKengen(C_URIDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriDsp, strMsg)
            If intRet <> 0 Then
                Exit Sub
            End If

            m_Target.Initialize()
            txtDenNo.Text = ""
            txtUriDenNo.Text = ""

            ' A call from another screen for a quick edit passes four parameters: item 1 is the
            ' caller's window handle, item 2 is the literal "即時修正", and item 3 is a number. The
            ' handle is kept so FormClosing can bring the caller back to the front.
            If FK01.gstrAddParam.Length = 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) AndAlso FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) AndAlso (m_Kengen.Edit Or m_Kengen.Syokai) Then
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)))
            ElseIf m_Kengen.Add Then
                SubModeAdd_1()
            ElseIf m_Kengen.Edit Or m_Kengen.Syokai Then
                SubModeEdit_1(MyMode.Edit_1)
            ElseIf m_Kengen.Delete Then
                SubModeEdit_1(MyMode.Delete_1)
            Else
                strMsg = "この画面の操作権限がありません。"
                Exit Sub
            End If

            bInitOK = True

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message names this form class
            ' and Load.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If Not bInitOK Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strMsg <> "" Then
                ' The form is shown first so the error dialog appears over a visible window.
                MyBase.Show()
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Code that disables the form during long work gets a wait cursor and the progress animation
    ''' automatically, and re-enabling the form removes them.
    ''' </summary>
    Private Sub FRM_D61_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_D61_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' In the input modes Add_2 and Edit_2, an enabled btnF5 means there is unsaved input, so
        ' the user must confirm. Any answer but Yes cancels the close.
        Select Case m_Mode
            Case MyMode.Add_2, MyMode.Edit_2
                If btnF5.Enabled AndAlso MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                End If
        End Select

        ' Failures while logging, closing the lookup screens or writing the ini file are
        ' swallowed, so they never block the form from closing.
        Try
            FK01.FK01_WriteOpeLog("終了", "")
            FK03Syu.EndSansyo()
            FK03Uri.EndSansyo()

            ' CStr on the enum writes its numeric value, which is the form Load parses with
            ' IsNumeric and CInt. Position and size are written even when maximized, but Load
            ' ignores them in that case.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The editor's own drop-down is cancelled and an F4 key press is sent to the field's KeyDown
    ''' handler instead. The drop-down button therefore opens the same lookup dialog as F4 or Space.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening, txtUriDenNo.DropDownOpening, txtTanCd.DropDownOpening, txtTokskCd.DropDownOpening, txtNounyuCd.DropDownOpening, txtSoukoCd.DropDownOpening, txtHinCd.DropDownOpening
        e.Cancel = True

        Dim keyArgs As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, keyArgs)
            Case txtUriDenNo.Name
                txtUriDenNo_KeyDown(sender, keyArgs)
            Case txtTokskCd.Name
                txtTokskCd_KeyDown(sender, keyArgs)
            Case txtNounyuCd.Name
                txtNounyuCd_KeyDown(sender, keyArgs)
            Case txtTanCd.Name
                txtTanCd_KeyDown(sender, keyArgs)
            Case txtSoukoCd.Name
                txtSoukoCd_KeyDown(sender, keyArgs)
            Case txtHinCd.Name
                txtHinCd_KeyDown(sender, keyArgs)
        End Select
    End Sub

    ''' <summary>
    ''' Each field shows its own help text when it gets focus.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNo.GotFocus, txtUriDenNo.GotFocus, txtGotantou.GotFocus, txtFaxNo.GotFocus, txtTelNo.GotFocus, txtPostNo.GotFocus, txtAdr2.GotFocus, txtAdr1.GotFocus, txtNounyuNm2.GotFocus, txtNounyuNm1.GotFocus, txtTanCd.GotFocus, txtDenYmd.GotFocus, radRepMaint_End.GotFocus, radMaint.GotFocus, radRepair.GotFocus, radReserve.GotFocus, txtGotantou_Rep.GotFocus, txtFaxNo_Rep.GotFocus, txtTelNo_Rep.GotFocus, txtPostNo_Rep.GotFocus, txtAdr2_Rep.GotFocus, txtAdr1_Rep.GotFocus, txtRepNm2.GotFocus, txtRepNm1.GotFocus, btnSansyo.GotFocus, txtRepYmdTo.GotFocus, txtRepYmdFr.GotFocus, txtSur.GotFocus, txtRepairContent.GotFocus, txtRepairCost.GotFocus, txtRepairResult.GotFocus, txtNounyuCd.GotFocus, txtSoukoCd.GotFocus, txtHinCd.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' For a date control that holds a value, the selection is set to two characters starting
        ' at index 4, so typing replaces that part.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each custom control type has its own Modified property, so the sender is cast by type name.
    ''' Any other type stays unmodified. Only a change to modified enables the update button; a
    ''' change back does nothing.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNo.ModifiedChanged, txtUriDenNo.ModifiedChanged, txtGotantou.ModifiedChanged, txtFaxNo.ModifiedChanged, txtTelNo.ModifiedChanged, txtPostNo.ModifiedChanged, txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, txtNounyuNm2.ModifiedChanged, txtNounyuNm1.ModifiedChanged, txtTanCd.ModifiedChanged, txtDenYmd.ModifiedChanged, txtGotantou_Rep.ModifiedChanged, txtFaxNo_Rep.ModifiedChanged, txtTelNo_Rep.ModifiedChanged, txtPostNo_Rep.ModifiedChanged, txtAdr2_Rep.ModifiedChanged, txtAdr1_Rep.ModifiedChanged, txtRepNm2.ModifiedChanged, txtRepNm1.ModifiedChanged, txtRepYmdTo.ModifiedChanged, txtRepYmdFr.ModifiedChanged, txtSur.ModifiedChanged, txtRepairContent.ModifiedChanged, txtRepairCost.ModifiedChanged, txtRepairResult.ModifiedChanged, txtNounyuCd.ModifiedChanged, txtSoukoCd.ModifiedChanged, txtHinCd.ModifiedChanged
        Dim bModified As Boolean = False

        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModified = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModified = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModified = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModified = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModified = CType(sender, Ctl_GcCdBox).Modified
        End Select

        If bModified Then
            ChangeKosinBtnStateToCanUse()
        End If
    End Sub

    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGotantou.KeyDown, txtFaxNo.KeyDown, txtTelNo.KeyDown, txtPostNo.KeyDown, txtAdr2.KeyDown, txtAdr1.KeyDown, txtNounyuNm2.KeyDown, txtNounyuNm1.KeyDown, txtDenYmd.KeyDown, radRepMaint_End.KeyDown, radMaint.KeyDown, radRepair.KeyDown, radReserve.KeyDown, txtGotantou_Rep.KeyDown, txtFaxNo_Rep.KeyDown, txtTelNo_Rep.KeyDown, txtPostNo_Rep.KeyDown, txtAdr2_Rep.KeyDown, txtAdr1_Rep.KeyDown, txtRepNm2.KeyDown, txtRepNm1.KeyDown, txtRepYmdTo.KeyDown, txtRepYmdFr.KeyDown, txtRenYmdTo.KeyDown, txtRenYmdFr.KeyDown, txtSur.KeyDown, txtRepairCost.KeyDown
        ' Enter moves focus only while no drop-down is open, so Enter inside an open list still
        ' picks an item. Shift+Enter moves to the previous control.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Return
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A full-width space is turned into a Space key press for the field's KeyDown handler. It then
    ''' opens the same lookup that a half-width space does.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDenNo.KeyPress, txtUriDenNo.KeyPress, txtTanCd.KeyPress, txtTokskCd.KeyPress, txtNounyuCd.KeyPress
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True

            Dim keyArgs As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtDenNo.Name
                    txtDenNo_KeyDown(sender, keyArgs)
                Case txtUriDenNo.Name
                    txtUriDenNo_KeyDown(sender, keyArgs)
                Case txtTokskCd.Name
                    txtTokskCd_KeyDown(sender, keyArgs)
                Case txtNounyuCd.Name
                    txtNounyuCd_KeyDown(sender, keyArgs)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, keyArgs)
                Case txtSoukoCd.Name
                    txtSoukoCd_KeyDown(sender, keyArgs)
                Case txtHinCd.Name
                    txtHinCd_KeyDown(sender, keyArgs)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Leading and trailing spaces are trimmed from these free-text fields when focus leaves them.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGotantou.Validating, txtFaxNo.Validating, txtTelNo.Validating, txtPostNo.Validating, txtAdr2.Validating, txtAdr1.Validating, txtNounyuNm2.Validating, txtNounyuNm1.Validating, txtGotantou_Rep.Validating, txtFaxNo_Rep.Validating, txtTelNo_Rep.Validating, txtPostNo_Rep.Validating, txtAdr2_Rep.Validating, txtAdr1_Rep.Validating, txtRepNm2.Validating, txtRepNm1.Validating, txtRepairContent.Validating, txtRepairResult.Validating
        Dim txtBox As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        txtBox.Text = txtBox.Text.Trim()
    End Sub

    ''' <summary>
    ''' Backspace or Delete resets the combo to its first entry and marks it as edited. Nothing
    ''' happens when the combo is disabled, read-only or already on the first entry.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    e.Handled = True
                    With CType(sender, Ctl_GcColorCombo)
                        If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Space or F4 opens the repair-slip lookup, and Enter in Edit_1 or Delete_1 resolves the typed
    ''' number. Both paths fill m_Target and move the form on to stage 2 of the current mode.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown
        Dim lstSyu As New List(Of FK03Syu.gtypFK03Syu)
        Dim intRet As Integer

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If Not txtDenNo.ReadOnly Then
                    e.Handled = True

                    ' Browsing in the lookup is allowed only when the browse permission passes
                    ' both the can-use check and the can-browse check.
                    intRet = FK03Syu.ShowSansyo(Me, lstSyu, False, FK01.FK01_Kengen_CanUse(CInt(m_Kengen.Syokai)) And FK01.FK01_Kengen_CanSyokai(CInt(m_Kengen.Syokai)), FK03Syu.genmFK03SyuInitialCond_LogData.OutOfUse)
                    ' Brings this form back to the front after the lookup dialog closes.
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If intRet = 0 Then
                        txtDenNo.Text = CStr(lstSyu(0).DEN_NO)
                        txtDenNo.Modified = False

                        ' In Add_2, only the slip number is taken from the chosen row. In other
                        ' modes, the customer, delivery, address and contact fields and the target
                        ' keys are copied too, and the fax field is cleared.
                        If m_Mode <> MyMode.Add_2 Then
                            With lstSyu(0)
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                lblTokskNm.Text = .TOKSK_NM1 & .TOKSK_NM2
                                txtNounyuCd.Text = .NOUNYU_CD
                                txtNounyuCd.Modified = False
                                txtNounyuNm1.Text = .NOUNYU_NM1 & .NOUNYU_NM2
                                txtPostNo.Text = .POST_NO
                                txtAdr1.Text = .ADR1
                                txtAdr2.Text = .ADR2
                                txtTelNo.Text = .TELNO
                                txtFaxNo.Text = ""
                                txtGotantou.Text = .GOTANTOU
                            End With
                            With m_Target
                                .DATA_NO = lstSyu(0).DATA_NO
                                .URI_DATA_NO = lstSyu(0).URI_DATA_NO
                                .ZAIKO_YOUHI = lstSyu(0).HIN_ZAIKO_YOUHI
                                .SYURI_STATE = lstSyu(0).SYURI_STATE
                            End With
                        End If

                        ' Records whether the slip number came from the lookup (True) or the
                        ' lookup returned nonzero (False).
                        m_bAutoDenpyoBox = True

                        If m_Mode = MyMode.Edit_1 Then
                            SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            SubModeEdit_2(MyMode.Delete_2)
                        End If
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If

            Case Keys.Return
                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        e.Handled = True
                        ' Runs the same lookup as leaving the field, so a typed number is resolved
                        ' before the mode changes. The handler does not use its event argument, so
                        ' Nothing is passed.
                        txtDenNo_Validating(sender, Nothing)

                        ' If the number is still blank, either because nothing was typed or
                        ' because validation cleared it, the lookup opens. If the user cancels,
                        ' the field stays blank and the form stays in stage 1.
                        If Trim(txtDenNo.Text) = "" Then
                            intRet = FK03Syu.ShowSansyo(Me, lstSyu, False, FK01.FK01_Kengen_CanUse(CInt(m_Kengen.Syokai)) And FK01.FK01_Kengen_CanSyokai(CInt(m_Kengen.Syokai)), FK03Syu.genmFK03SyuInitialCond_LogData.OutOfUse)
                            FK01.FK01_FncToTopGamen(Me.Handle, "")

                            If intRet = 0 Then
                                With lstSyu(0)
                                    txtDenNo.Text = CStr(.DEN_NO)
                                    txtDenNo.Modified = False
                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    lblTokskNm.Text = .TOKSK_NM1 & .TOKSK_NM2
                                    txtNounyuCd.Text = .NOUNYU_CD
                                    txtNounyuCd.Modified = False
                                    txtNounyuNm1.Text = .NOUNYU_NM1 & .NOUNYU_NM2
                                    txtPostNo.Text = .POST_NO
                                    txtAdr1.Text = .ADR1
                                    txtAdr2.Text = .ADR2
                                    txtTelNo.Text = .TELNO
                                    txtFaxNo.Text = ""
                                    txtGotantou.Text = .GOTANTOU
                                End With
                                With m_Target
                                    .DATA_NO = lstSyu(0).DATA_NO
                                    .URI_DATA_NO = lstSyu(0).URI_DATA_NO
                                    .ZAIKO_YOUHI = lstSyu(0).HIN_ZAIKO_YOUHI
                                    .SYURI_STATE = lstSyu(0).SYURI_STATE
                                End With
                                m_bAutoDenpyoBox = True
                            Else
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' Only a resolved, non-blank number moves the form on: Edit_1 goes to
                        ' Edit_2, and Delete_1 goes to Delete_2.
                        If Trim(txtDenNo.Text) <> "" Then
                            If m_Mode = MyMode.Edit_1 Then
                                SubModeEdit_2(MyMode.Edit_2)
                            Else
                                SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If

                    Case Else
                        e.Handled = True
                        Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End Select
        End Select
    End Sub

    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        Dim strMsg As String = ""
        Dim intRet As Integer
        Dim lstSyuri As New List(Of CLS_D61_Syu.gtypSyuri)

        ' Only edited text is looked up, and Modified is cleared at the end, so leaving the field
        ' again without changes does not query the database a second time.
        If txtDenNo.Modified Then
            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtDenNo.Text <> "" Then
                        With m_clsSyu.m_Joken
                            .Initialize()
                            .DenNo_Fr = txtDenNo.Text
                            .DenNo_To = txtDenNo.Text
                            ' Rows come back newest first by slip date and then by data number.
                            ' With one match, index 0 is that row. With several rows sharing the
                            ' number, ShowSansyoForDenNo is called with the list and idx so the
                            ' user can choose.
                            .OrderBy = "SR.DEN_YMD DESC, SR.DATA_NO DESC"
                        End With

                        intRet = m_clsSyu.GetDenpyoLst(lstSyuri, strMsg, True)
                        If intRet = 0 Then
                            Dim idx As Integer = 0
                            If lstSyuri.Count > 1 Then
                                ShowSansyoForDenNo(lstSyuri, idx)
                            End If

                            ' The chosen row also fills the sales-slip number and sets m_Target,
                            ' the slip that stage 2 works on.
                            With lstSyuri(idx)
                                txtDenNo.Text = CStr(.DEN_NO)
                                txtUriDenNo.Text = CStr(.URI_DEN_NO)
                            End With
                            With m_Target
                                .DATA_NO = lstSyuri(idx).DATA_NO
                                .URI_DATA_NO = lstSyuri(idx).URI_DATA_NO
                                .ZAIKO_YOUHI = lstSyuri(idx).HIN_ZAIKO_YOUHI
                                .SYURI_STATE = lstSyuri(idx).SYURI_STATE
                            End With
                        Else
                            ' A failed search clears both numbers and the target. Code 15, the
                            ' same code Load reports as missing master data, clears them silently;
                            ' any other code shows FK's message.
                            txtDenNo.Text = ""
                            txtUriDenNo.Text = ""
                            m_Target.Initialize()
                            If intRet <> 15 Then
                                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    Else
                        txtDenNo.Text = ""
                        txtUriDenNo.Text = ""
                        m_Target.Initialize()
                    End If

                ' Outside Edit_1 and Delete_1, the typed number is only trimmed.
                Case Else
                    With txtDenNo
                        .Text = .Text.Trim()
                    End With
            End Select

            txtDenNo.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' The sales-slip lookup is available only in Add_1. The chosen slip becomes the source for the
    ''' new repair slip, and the form moves to Add_2.
    ''' </summary>
    Private Sub txtUriDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUriDenNo.KeyDown
        Dim lstUri As New List(Of FK03Uri.gtypFK03Uri)

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If Not txtUriDenNo.ReadOnly AndAlso m_Mode = MyMode.Add_1 Then
                    e.Handled = True

                    ' The lookup starts with no condition on KeijoFl. Browsing is allowed only
                    ' under the sales-display permission read in Load.
                    Dim intRet As Integer = FK03Uri.ShowSansyo(Me, lstUri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, FK01.FK01_Kengen_CanUse(m_nKyokaKbn_UriDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriDsp), FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If intRet = 0 Then
                        m_UriDen = lstUri(0)
                        With m_UriDen
                            txtUriDenNo.Text = CStr(.DEN_NO)
                            txtUriDenNo.Modified = False
                        End With

                        ' The slip's customer is searched using the business code chosen in Load.
                        ' m_Toksk is replaced only when the search returns 0; otherwise it keeps
                        ' its previous value.
                        If FK02.FK02_Search_Toksk(m_UriDen.TOKSK_CD, False, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd) = 0 Then
                            m_Toksk = FK02.gusrFK02_Toksk
                        End If

                        ' Stores the chosen sales slip's data number as the source key before
                        ' switching to Add_2.
                        m_Target.URI_DATA_NO = lstUri(0).DATA_NO
                        SubModeAdd_2()
                    End If
                End If

            Case Keys.Return
                If m_Mode = MyMode.Add_1 Then
                    ' Enter in Add_1 resolves the typed sales-slip number through the Validating
                    ' handler and then moves the form to Add_2.
                    txtUriDenNo_Validating(sender, Nothing)
                    e.Handled = True
                    SubModeAdd_2()
                    If Not e.Handled Then
                        e.Handled = True
                        Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
                End If
        End Select
    End Sub

End Class
