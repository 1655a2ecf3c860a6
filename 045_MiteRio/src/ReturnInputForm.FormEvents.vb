' Runs the lifecycle and input events of a form that searches records into ResultSpread and edits
' them through editor controls laid over its cells. The constructor prepares spread styles,
' permissions and g_clsUri, and Load then restores saved column widths and window placement, reads
' permission levels and picks a start mode from the launch parameters. Cell entry, cell exit,
' sorting and scrolling keep one floating editor in step with m_curRow and m_curCol. Closing saves
' the layout back to the same INI keys that Load reads, then brings the calling window, whose
' handle Load stored, to the front.
Option Explicit On


Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields

Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001



    ''' <summary>
    ''' When True, FormClosing writes every ResultSpread column width to the "spdWidth" INI key.
    ''' Load reads that key back the next time the form opens.
    ''' </summary>
    Private m_saveSpdWidth As Boolean = True

    ''' <summary>
    ''' Window handle of the calling screen, parsed from the second launch parameter in Load. A
    ''' value of 0 means no caller; any other value makes FormClosing bring that window to the
    ''' front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    Private m_sBgKickErrMsg As String = ""


    ''' <summary>
    ''' Raises AfterBgwKousin with this form as the argument. A VB event can only be raised inside
    ''' its declaring class, so outside code has to call this method to fire it.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    ''' <summary>
    ''' The named styles must be created before SetSpdInfo runs. If either call returns nonzero,
    ''' Exit Sub still passes through Finally, which shows the sErr text the call filled in and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim sErr As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            SetNrmCtlProperty()

            If SpdMakeNamedStyle(sErr) <> 0 Then
                Exit Sub
            End If
            If SetSpdInfo(sErr) <> 0 Then
                Exit Sub
            End If

            ' Permission flags are taken with the argument -1 instead of a level read from the
            ' database.
            With m_Kengen
                .Use = FK01.FK01_Kengen_CanUse(-1)
                .Excute = FK01.FK01_Kengen_CanExecute(-1)
            End With

            ' txtDenNo_Validating uses this object to look up the number the user types.
            g_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with this
            ' class name and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            ' Finally runs after an Exit Sub or a caught exception alike, so any non-empty sErr is
            ' reported here and the dialog result becomes Abort.
            If sErr <> "" Then
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each step returns 0 on success, and any other value leaves through Exit Sub with bOk still
    ''' False. Finally then switches to InitErr mode. The first call is treated as failed only when
    ''' it returns a negative value.
    ''' </summary>
    Private Sub FRM_D13_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim nRet As Integer
        Dim sErr As String = ""
        Dim sVal As String = ""
        Dim bOk As Boolean = False

        Try
            nRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, sErr)
            If nRet < 0 Then
                Exit Sub
            End If

            nRet = SetShortcutsAll(sErr)
            If nRet <> 0 Then
                Exit Sub
            End If

            'スプレッドの列幅
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", sVal)
            Dim sWidth() As String
            ' The saved value is a comma-separated list in column order. For example, "120,80,,x,"
            ' sets column 0 to 120 and column 1 to 80, and leaves columns 2 and 3 and any column
            ' past the list at their current widths. The trailing comma written by FormClosing
            ' yields an empty last item, which IsNumeric rejects.
            If nRet = 0 Then
                sWidth = sVal.Split(","c)
                For i As Integer = 0 To ResultSpread.ActiveSheet.ColumnCount - 1
                    If i <= sWidth.Count - 1 AndAlso IsNumeric(sWidth(i)) Then
                        ResultSpread.ActiveSheet.Columns(i).Width = CInt(sWidth(i))
                    End If
                Next
            End If

            ' The list is filtered to DENKU_CD '810'. A return of 15 is replaced by a fixed
            ' system-error message about missing master data, and any other nonzero code keeps the
            ' message the callee wrote into sErr.
            nRet = FK07.FK07_SetDenkuLst("8", m_DenkuUriHen, Nothing, sErr, 1, "C06.DENKU_CD = '810'", False)
            If nRet <> 0 Then
                If nRet = 15 Then
                    sErr = "システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）"
                End If
                Exit Sub
            End If

            ' The two spread initializations and DispSetting_By_DenpyoKinou run in this order, and
            ' each one stops Load on a nonzero return.
            nRet = SpdInitialize(sErr)
            If nRet <> 0 Then
                Exit Sub
            End If
            nRet = SpdInitialize2(sErr)
            If nRet <> 0 Then
                Exit Sub
            End If

            nRet = DispSetting_By_DenpyoKinou(sErr)
            If nRet <> 0 Then
                Exit Sub
            End If

            ' Settings are reset and read before the font size is applied, so the size comes from
            ' the freshly read values.
            MDL_Main.g_Settei.Initialize()
            ReadUnyo_Settei()
            ChangeFromSettei_FontSize(MDL_Main.g_Settei.FromFontSize)

            '画面の位置とサイズ
            nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", sVal)
            ' FormClosing saves WindowState as its enum number. A value of 2 maximizes the form,
            ' and 1 leaves the designer position untouched, so a form closed while minimized does
            ' not reopen minimized. Any other number restores left, top, width and height, each
            ' skipped on its own if it is missing or not numeric. When the key is missing or not
            ' numeric, the form is centered.
            If nRet = 0 AndAlso IsNumeric(sVal) Then
                Select Case CInt(sVal)
                    Case 1
                    Case 2
                        WindowState = FormWindowState.Maximized
                    Case Else
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Left = CInt(sVal)
                        End If
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Top = CInt(sVal)
                        End If
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Width = CInt(sVal)
                        End If
                        nRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Height = CInt(sVal)
                        End If
                End Select
            Else
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center)
            End If

            '権限
            nRet = FK01.FK01_GetKengen(C_URIDSP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriDsp, sErr)
            ' Both permission levels are needed before a start mode is chosen. m_nKyokaKbn_UriDsp
            ' later decides what the txtDenNo lookup dialog allows.
            If nRet <> 0 Then
                Exit Sub
            End If
            nRet = FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, sErr)
            If nRet <> 0 Then
                Exit Sub
            End If

            ' Launch parameters are read by position: index 1 is the caller handle, index 2 must
            ' equal the fixed mode text, index 3 is a number and index 4 is an optional number.
            ' For example, {p0, "1234", text, "56"} stores handle 1234 and calls
            ' SubModeQuickEdit_2(56, 0). The else branch still takes the handle when at least two
            ' parameters exist and index 1 is numeric.
            If FK01.gstrAddParam.Length >= 4 AndAlso IsNumeric(FK01.gstrAddParam(1)) _
                AndAlso FK01.gstrAddParam(2) = "即時修正" AndAlso IsNumeric(FK01.gstrAddParam(3)) Then
                m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                Dim nParam As Integer = 0
                If FK01.gstrAddParam.Length >= 5 AndAlso IsNumeric(FK01.gstrAddParam(4)) Then
                    nParam = CInt(FK01.gstrAddParam(4))
                End If
                SubModeQuickEdit_2(CInt(FK01.gstrAddParam(3)), nParam)
            Else
                If UBound(FK01.gstrAddParam) >= 1 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then
                    m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                End If
                nRet = SubModeJokenInp(sErr)
                If nRet <> 0 Then
                    Exit Sub
                End If
            End If

            ' Reached only when every earlier step passed or the quick-edit call returned without
            ' throwing.
            bOk = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If Not bOk Then
                SubChangeMode(MyMode.InitErr)
            End If
            If sErr <> "" Then
                ' The form is shown before the message box so that a message raised during Load
                ' appears over a visible window.
                MyBase.Show()
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' While the form is disabled, the wait cursor and progress animation show that work is in
    ''' progress. Enabling the form again removes both.
    ''' </summary>
    Private Sub FRM_D13_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
    ''' <summary>
    ''' Alt+A, Alt+C and F1 act only when the matching button is enabled. Focus moves to the button
    ''' before the action runs, so Leave handlers of the control being left, such as
    ''' pnlDenpyo_Spd_Leave, run first, just as they would on a mouse click.
    ''' </summary>
    Private Sub FRM_D13_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-----------------------------------------------------------
        '機能：
        '引数：
        '   sender：イベントの発生元
        '   e:イベントデータを格納しているオブジェクト
        '戻値：なし
        '-----------------------------------------------------------

        Select Case e.KeyCode

            Case Keys.A
                If e.Alt And btnAllHenkyak.Enabled Then
                    e.Handled = True : btnAllHenkyak.Focus() : SetKonHenk_AllRow()
                End If


            Case Keys.C
                If e.Alt And btnAllClear.Enabled Then
                    e.Handled = True : btnAllClear.Focus() : ClearKonHenk_AllRow()
                End If


            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True : btnSearch.Focus()
                    SubModeResult()
                End If

            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' In Result2 mode with F5 enabled, the user must confirm discarding the input. Answering No
    ''' cancels the close and skips all the saving below. Any exception raised while saving is
    ''' caught and ignored, so the close still goes ahead.
    ''' </summary>
    Private Sub FRM_D13_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '       Cancel :   True:基本の動作がキャンセルされる False:キャンセルされず続行

        Select Case m_Mode
            Case MyMode.Result2
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, _
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ''　OK
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        Try
            FK01.FK01_WriteOpeLog("終了", "")
            FK03Uri.EndSansyo()

            '画面の位置とサイズ
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            'スプレッドの列幅
            If m_saveSpdWidth Then
                Dim sWidth As String = ""
                For i As Integer = 0 To ResultSpread.ActiveSheet.ColumnCount - 1
                    sWidth = sWidth & CStr(ResultSpread.ActiveSheet.Columns(i).Width) & ","
                Next
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", sWidth)
            End If

            ' Hands the foreground back to the screen that launched this one, using the handle
            ' stored in Load.
            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' A disabled checkbox takes the shared locked color, and an enabled one goes back to
    ''' Transparent.
    ''' </summary>
    Private Sub NrmCheckBox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHenkZanOnly.EnabledChanged
        Dim chk As CheckBox = DirectCast(sender, CheckBox)

        If chk.Enabled Then
            chk.BackColor = Color.Transparent
        Else
            chk.BackColor = CtlDef.lockedBackColor
        End If
        chk = Nothing
    End Sub
    ''' <summary>
    ''' Cancels the unwanted drop-down and instead sends a synthetic F4 key to txtDenNo_KeyDown,
    ''' which opens the lookup dialog when the field is editable.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        '[機能]ドロップダウンのプロパティにより無効にした場合や、ドロップダウンボタ
        '      ンの存在しないコンボボックスなど、本来DropDownOpenイベントを発生させない
        '　　　はずのコントロールがイベントを発生してしまった場合に処理

        e.Cancel = True
        Dim key As New KeyEventArgs(Keys.F4)
        If DirectCast(sender, Control).Name = txtDenNo.Name Then
            txtDenNo_KeyDown(sender, key)
        End If
    End Sub
    ''' <summary>
    ''' Passes -1 for the row and column because these controls are not spread cells. TypeName
    ''' matches the exact class name, and for such a date control holding a value it selects the two
    ''' characters at zero-based positions 4 and 5.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNo.GotFocus, txtHenkTanCd.GotFocus, chkHenkZanOnly.GotFocus _
        , btnSearch.GotFocus, btnAllHenkyak.GotFocus, btnAllClear.GotFocus _
        , txtMeiEndYmd_Fr.GotFocus, txtMeiEndYmd_To.GotFocus _
        , txtTokskCd.GotFocus, txtHinCd.GotFocus, txtHinBnrCd1.GotFocus, DetailSpread.GotFocus _
        , btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        '機能：共通のGotFocusイベント

        ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctl As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(ctl.Value) Then
                ctl.SelectionStart = 4
                ctl.SelectionLength = 2
            End If
            ctl = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Only an edit to the From date is acted on. The two texts are compared as strings, and when
    ''' From sorts after To, To is overwritten with From. Modified is reset so that leaving the
    ''' field later without editing changes nothing.
    ''' </summary>
    Private Sub txtMeiEndYmd_Fr_LostFocus(sender As Object, e As System.EventArgs) Handles txtMeiEndYmd_Fr.LostFocus
        If txtMeiEndYmd_Fr.Modified Then
            If txtMeiEndYmd_Fr.Value.HasValue AndAlso txtMeiEndYmd_Fr.Text > txtMeiEndYmd_To.Text Then
                txtMeiEndYmd_To.Text = txtMeiEndYmd_Fr.Text
            End If
        End If
        txtMeiEndYmd_Fr.Modified = False
    End Sub
    ''' <summary>
    ''' Space or F4 in an editable txtDenNo opens the lookup. Its permission argument requires both
    ''' CanUse and CanSyokai at the UriDsp level. On a zero return, the first selected entry fills
    ''' the field, and Modified is cleared so that Validating does not query the same number again.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        Dim lst As New List(Of FK03Uri.gtypFK03Uri)

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtDenNo.ReadOnly = False Then
                    e.Handled = True
                    Dim ret As Integer = FK03Uri.ShowSansyo(Me, lst, FK03Uri.genmFK03InitialCond_KeijoFl.Sumi_Lock, False, _
                                                   FK01.FK01_Kengen_CanUse(m_nKyokaKbn_UriDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriDsp), _
                                                   FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If ret = 0 Then
                        txtDenNo.Text = lst(0).DEN_NO
                        txtDenNo.Modified = False
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs only after a user edit. The search uses the entered text as both ends of the range and
    ''' sorts newest first by DEN_YMD then DATA_NO, so uriHdLst(0) is the newest match. A return of
    ''' 15 clears the field silently, and any other failure clears it and shows sErr.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        Dim sErr As String = ""
        Dim uriHdLst As New List(Of CLS_D11_Uri.gtypUriHd)

        If txtDenNo.Modified Then
            If txtDenNo.Text <> "" Then
                With g_clsUri.m_Joken
                    .Initialize()
                    .DenNo_Fr = txtDenNo.Text
                    .DenNo_To = txtDenNo.Text
                    .OrderBy = "D11.DEN_YMD DESC, D11.DATA_NO DESC"
                End With

                Dim retGet As Integer = g_clsUri.GetDenpyoLst(uriHdLst, sErr, True)
                If retGet = 0 Then
                    txtDenNo.Text = uriHdLst(0).DEN_NO
                Else
                    txtDenNo.Text = ""
                    If retGet <> 15 Then
                        MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                txtDenNo.Text = ""
            End If
            txtDenNo.Modified = False

        End If
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        '-----------------------------------------------------------
        '機能：検索ボタン
        '引数：
        '戻値：なし
        '-----------------------------------------------------------
        SubModeResult()
    End Sub
    ''' <summary>
    ''' Clicking the button runs the same routine as Alt+A.
    ''' </summary>
    Private Sub btnAllHenkyak_Click(sender As Object, e As System.EventArgs) Handles btnAllHenkyak.Click
        '-----------------------------------------------------------
        '機能：全行を返却ボタン
        '引数：
        '戻値：なし
        '-----------------------------------------------------------
        SetKonHenk_AllRow()
    End Sub
    Private Sub btnAllClear_Click(sender As Object, e As System.EventArgs) Handles btnAllClear.Click
        '-----------------------------------------------------------
        '機能：全行をクリアボタン
        '引数：
        '戻値：なし
        '-----------------------------------------------------------
        ClearKonHenk_AllRow()
    End Sub

#Region "エディタ"
    ''' <summary>
    ''' An editor over the spread describes the cell it covers, using m_curRow and m_curCol instead
    ''' of a control name. Date editors get the same selection of positions 4 and 5 as in
    ''' NrmCtl_GotFocus.
    ''' </summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus
        '機能：スプレッド上のエディタのGotFocusイベント


        ShowSetumei("", m_curRow, m_curCol)

        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctl As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(ctl.Value) Then
                ctl.SelectionStart = 4
                ctl.SelectionLength = 2
            End If
            ctl = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Keys are not passed to FncItiranKeyDown while the control's drop-down is open, or when an
    ''' earlier handler has already marked them handled.
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorYmd.KeyDown, txtEditorStr_Nm.KeyDown
        '機能：スプレッド上のエディタのKeyDownイベント

        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles both KeyDown and KeyDownArrow. For column type 9, read from Tag, pressing Delete or
    ''' Back with the whole text selected, or pressing a plus key, resets ValueSign to NoControl.
    ''' Afterwards the key goes to FncItiranKeyDown unless already handled, and any exception is
    ''' shown in Finally.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        '機能：スプレッド上のエディタがCtl_GcColorNumの場合のKeydownイベント

        Dim sErr As String = ""
        Try

            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    Dim ctl As Ctl_GcColorNum = txtEditorNum
                    If ctl.SelectedText = ctl.Text Then
                        Dim nColType As Integer = txtEditorNum.Tag
                        If nColType = 9 Then
                            If ctl.ValueSign <> ValueSignControl.NoControl Then
                                ctl.ValueSign = ValueSignControl.NoControl
                            End If
                        End If
                    End If
                    ctl = Nothing

                Case Keys.Oemplus, Keys.Add

                    Dim ctl As Ctl_GcColorNum = txtEditorNum
                    Dim nColType As Integer = txtEditorNum.Tag
                    If nColType = 9 Then
                        If ctl.ValueSign <> ValueSignControl.NoControl Then
                            ctl.ValueSign = ValueSignControl.NoControl
                        End If
                    End If
                    ctl = Nothing
            End Select

            '一覧×時のスルー
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


#Region "スプレッド"
    ''' <summary>
    ''' Row and column that the editor currently covers, or -1 for none. ShowEditor, ResizeEditor
    ''' and txtEditor_GotFocus all depend on these values.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell, so spd1_Enter can tell
    ''' whether focus arrived by a mouse click.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Sorting can move the active cell, so the position is read again after the sort. The editor
    ''' is then shown there and the details are refreshed for the active row.
    ''' </summary>
    Private Sub spd1_AutoSortedColumn(sender As Object, e As AutoSortedColumnEventArgs) Handles ResultSpread.AutoSortedColumn
        '機能：ソート後

        m_curRow = spd1_Main.ActiveRowIndex
        m_curCol = spd1_Main.ActiveColumnIndex
        'セル選択
        ShowEditor(m_curRow, m_curCol, True)

        RefreshSyousai(spd1_Main.ActiveRowIndex)
    End Sub
    ''' <summary>
    ''' The editor is hidden with False before the sort so that it does not stay over a cell whose
    ''' row is about to move.
    ''' </summary>
    Private Sub spd1_AutoSortingColumn(sender As Object, e As AutoSortingColumnEventArgs) Handles ResultSpread.AutoSortingColumn
        '機能：ソート前
        HideEditor(False)
        'エディタをクリアしてから、ソート実行
    End Sub
    ''' <summary>
    ''' Double-clicking a header only sorts. A double-click on a data cell calls KickUriInp.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles ResultSpread.CellDoubleClick
        If Not e.ColumnHeader Then
            KickUriInp()
        End If
    End Sub
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles ResultSpread.EnabledChanged
        '未使用にした
    End Sub
    ''' <summary>
    ''' When focus arrives without a preceding mouse down, it is forwarded to the visible, enabled
    ''' editor. After a click the spread keeps focus so the click reaches the cell that was clicked.
    ''' Either way the flag is cleared.
    ''' </summary>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles ResultSpread.Enter
        '機能：スプレッドフォーカス時

        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    m_curEditor.Focus()
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub
    ''' <summary>
    ''' Entering a cell places the editor over it, and leaving a cell hides the editor again
    ''' (spd1_LeaveCell).
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles ResultSpread.EnterCell
        '機能：スプレッドセルフォーカス取得時
        m_SpdMouseDownFlg = False

        ShowEditor(e.Row, e.Column, True)
    End Sub
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles ResultSpread.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles ResultSpread.LeaveCell
        '機能：スプレッドセルからフォーカスが外れる時
        m_SpdMouseDownFlg = False

        HideEditor(True)

    End Sub
    ''' <summary>
    ''' Frozen columns do not scroll sideways, so the editor is repositioned only when its column
    ''' lies past the frozen area.
    ''' </summary>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles ResultSpread.LeftChange
        If m_curEditor IsNot Nothing Then
            If (m_curCol >= spd1_Main.FrozenColumnCount) Then
                ResizeEditor()
            End If
        End If
    End Sub
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ResultSpread.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    ''' <summary>
    ''' Frozen rows do not scroll either, so the editor moves only when its row lies below the
    ''' frozen area.
    ''' </summary>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles ResultSpread.TopChange
        If m_curEditor IsNot Nothing Then
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaving the panel copies the value of the active editor into its cell, so that value is not
    ''' lost when focus moves elsewhere.
    ''' </summary>
    Private Sub pnlDenpyo_Spd_Leave(sender As Object, e As System.EventArgs) Handles pnlDenpyo_Spd.Leave
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub
#End Region


#Region "F5～F11処理"
    ''' <summary>
    ''' F5 updates the data, F6 returns to the initial mode and F8 shows history. F7 and F9 to F11
    ''' are overridden with empty bodies, so those keys do nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        SubDataUpdate()
    End Sub
    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()
        SubShowRireki()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub
    Protected Overrides Sub SubF10Syori()
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region


    ''' <summary>
    ''' All three date controls share the same minimum and maximum value text. After that,
    ''' InitChildCtrlAllowDrop is called with grpJoken.
    ''' </summary>
    Private Sub SetNrmCtlProperty()
        With txtMeiEndYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtMeiEndYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        InitChildCtrlAllowDrop({grpJoken})
    End Sub

End Class
