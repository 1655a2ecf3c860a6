' Drives a batch shipping screen. The user sets delivery-date, customer, office and staff filters
' plus a sales date, and F5 passes them with the result-list path to MakeJyuRelayData, which
' reports how many sales slips and, optionally, purchase slips it created. F10 then opens that
' list in Notepad. Load prepares master data, numbering checks, permissions and the saved window
' and checkbox state, then switches the screen through SubChangeMode; FormClosing writes that
' state back. During a run the form is disabled, and m_JikkouResult and m_BgKick carry the outcome
' and errors between steps. When immediate delivery-note printing is on, Sokuden_Nhn registers the
' note program and a BackgroundWorker starts it and waits for it to exit; the AfterBgwKick event
' then releases the registration if the launch failed, and SubAfterJikkouBtn re-enables the form
' and shows messages.
Imports MiteRio.PurchaseConversionModule
Imports GrapeCity.Win.Editors

Public Class FRM_F32_001
    Inherits FRM_COM01_001


#Region "定数定義"
    ''' <summary>
    ''' Title used as the caption of the message boxes on this screen.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "一括出荷処理"

    ''' <summary>
    ''' File name of the created-slip list; Load joins it to the user temp directory into
    ''' m_sResultFileFullPath, which is passed to MakeJyuRelayData and opened by F10.
    ''' </summary>
    Private Const C_RESULT_FILENAME As String = "一括出荷処理_作成リスト.txt"

    ''' <summary>
    ''' Program ID whose permission level decides whether the simultaneous purchase-slip checkbox
    ''' can be used.
    ''' </summary>
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    ''' <summary>
    ''' Program ID of the delivery-note program: its permission gates chkSokuden, and Sokuden_Nhn
    ''' checks and registers it before launching C_NHNLST_EXENAME.
    ''' </summary>
    Private Const C_NHNLST_PGID As String = "DL11"
    Private Const C_NHNLST_EXENAME As String = "FkHb_DL11.exe"

    Private Const C_SOKUDEN_DATANO_INI_SECTION As String = "IKKATU_SYUKKA_SOKUDEN_NOUHINSYO"
    Private Const C_SOKUDEN_DATANO_INI_KEY As String = "DATA_NO"

#End Region

#Region "変数定義"
    ''' <summary>
    ''' Current screen mode, set at the end of SubChangeMode even when the requested mode was not
    ''' recognised.
    ''' </summary>
    Private m_Mode As MyMode

    '呼び出し元画面のハンドル
    Private m_Yobidasimoto_Handle As Integer = 0

    ''' <summary>
    ''' Permission levels read in Load for the purchase-input and delivery-note programs;
    ''' SubChangeMode disables and unchecks the matching checkbox when FK01_Kengen_CanUse rejects
    ''' the level.
    ''' </summary>
    Private m_nKyokaKbn_SirInp As Integer
    Private m_nKyokaKbn_NhnLst As Integer

    ''' <summary>
    ''' Outcome of the latest F5 run; it is reset at the start of SubMainProc and read by
    ''' SubAfterJikkouBtn, which may run later from the background-task completion path.
    ''' </summary>
    Private m_JikkouResult As typJikkouResult

    ''' <summary>
    ''' State of the delivery-note launch, shared by Sokuden_Nhn on the UI thread, bgwKick_DoWork on
    ''' the worker thread and the AfterBgwKick handler.
    ''' </summary>
    Private m_BgKick As typBgKickInfo

    Private m_sResultFileFullPath As String = ""

    ''' <summary>
    ''' Raised after the worker completes; the form's own handler finishes the launch and restores
    ''' the screen.
    ''' </summary>
    Public Event AfterBgwKick(ByRef sender As Object)

#End Region

#Region "画面共通処理"

    ''' <summary>
    ''' Checks the user's right to run this screen, then builds the data-access objects on the
    ''' shared connection gcnnMain; on a failed check the Exit Try skips creating them, and any
    ''' error is shown with DialogResult set to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim sErrMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            SetNrmCtlProperty()

            '実行権限チェック
            If Not FK01_Kengen_CanExecute(-1) Then
                sErrMsg = "一括出荷処理の実行権限がありません。"
                Exit Try
            End If

            ' The service objects are created only after the permission check passes, and all of
            ' them share gcnnMain.
            g_clsUri = New CLS_D11_Uri(gcnnMain)
            HtuAccess = New CLS_D21_Htu(gcnnMain)
            PurchaseSlipService = New CLS_D31_Sir(gcnnMain)
            CollectionRecords = New CLS_M23_Kaisyu(gcnnMain)
            g_clsSirsk = New CLS_M42_Sirsk(gcnnMain)

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Error text is the exception message followed by the type and name of frame 0 of a
            ' new StackTrace, that is the current method; most Catch blocks in this form build it
            ' the same way.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs the setup steps in order and stops at the first failure through Exit Try. Only when
    ''' every step passes does it reach Joken mode and set IsInit; otherwise Finally switches to
    ''' InitErr mode, hiding the inputs and disabling F5 to F11, and shows any message.
    ''' </summary>
    Private Sub FRM_F32_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim RtnCode As Integer

        '****************************************
        ' 初期処理
        '****************************************
        Dim sErrMsg As String = ""
        Dim LastSizeState As String = ""

        Dim nSaibanHou As FKDef.genmSaibanHou
        Dim IsInit As Boolean = False

        Try

            '起動中でも使えるようにアクティブ化を通知する
            RtnCode = FK01_UpdateActivePG(gstrPgID, Me.Handle, sErrMsg)
            ' Only negative results stop setup here; zero and positive results continue.
            If RtnCode < 0 Then
                Exit Try

            End If

            'ショートカットキーの設定

            RtnCode = SetShortcutsAll(sErrMsg)
            If RtnCode <> 0 Then
                Exit Try
            End If

            ' A return of 15 is replaced by a fixed system-error text about an empty tax-category
            ' master; any other nonzero code keeps the message set by FK14_SetKazeiInfo.
            RtnCode = FK14_SetKazeiInfo(TaxRates, sErrMsg)
            If RtnCode <> 0 Then
                If RtnCode = 15 Then
                    sErrMsg = "システムエラーです。" & vbCrLf &
                              "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If


            ' Loads the slip-category lists for the two codes into g_DenkuUriAll and
            ' g_DenkuSirAll; as with the tax step, code 15 is replaced by a master-shortage
            ' message.
            RtnCode = FK07_SetDenkuLst(
                        "5",
                        g_DenkuUriAll, Nothing, sErrMsg, 1, "", False)
            If RtnCode <> 0 Then
                If RtnCode = 15 Then
                    sErrMsg = "システムエラーです。" & vbCrLf &
                              "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If

            RtnCode = FK07_SetDenkuLst(
                        "1",
                        g_DenkuSirAll, Nothing, sErrMsg, 1, "", False)
            If RtnCode <> 0 Then
                If RtnCode = 15 Then
                    sErrMsg = "システムエラーです。" & vbCrLf &
                              "（伝区マスタのデータが不足しています。）"
                End If
                Exit Try
            End If


            '****************************
            ' 商品コード
            '****************************
            RtnCode = FK02_Search_Hin(gunyZEI_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "", "", 0, -1, 0, 0)
            ' Only a zero result updates TaxItemCategoryCode from gusrFK02_Hin; a positive result
            ' leaves it unchanged and setup continues.
            If RtnCode = 0 Then
                TaxItemCategoryCode = gusrFK02_Hin.HIN_SYU_CD

            ElseIf RtnCode < 0 Then
                Exit Try

            End If

            ' 採番管理マスタから採番方法を取得
            RtnCode = FK01_GetSaiban_Oya(False, "5", nSaibanHou, 0, sErrMsg, 0, 0)
            ' Only -255 aborts here; any other code falls through to the numbering-method test,
            ' which treats a manual method as a system error, per the message for sales slip
            ' numbers. The second check below does the same for purchase slip numbers.
            If RtnCode = -255 Then
                Exit Try
            End If

            If nSaibanHou = FKDef.genmSaibanHou.Nyuryoku Then
                sErrMsg = "システムエラーです。" & vbCrLf &
                          "（採番管理マスタで売上伝票Noの採番方法が手入力に設定されています。）"
                Exit Try
            End If

            ' 採番管理マスタから採番方法を取得
            RtnCode = FK01_GetSaiban_Oya(False, "1", nSaibanHou, 0, sErrMsg, 0, 0)
            If RtnCode = -255 Then
                Exit Try
            End If

            If nSaibanHou = FKDef.genmSaibanHou.Nyuryoku Then
                sErrMsg = "システムエラーです。" & vbCrLf &
                          "（採番管理マスタで仕入伝票Noの採番方法が手入力に設定されています。）"
                Exit Try
            End If

            ' The result-list path is built once per load and stays the same for every run and for
            ' F10.
            Com05_PathBuild(gstrMyTmpDirNm, C_RESULT_FILENAME, m_sResultFileFullPath)

            '最終状態を取得
            RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", LastSizeState)

            ' A saved minimized state restores nothing and a maximized state maximizes; any other
            ' numeric state reads the four saved bounds. Each bound is applied only when it reads
            ' as numeric, so a missing or damaged entry keeps the designer value.
            If RtnCode = 0 AndAlso IsNumeric(LastSizeState) Then
                Dim LastSize As Integer = CInt(LastSizeState)
                If LastSize = FormWindowState.Minimized Then

                ElseIf LastSize = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized

                Else
                    '最後の座標と大きさを取得
                    'ファイルが存在しない時も0で返る
                    RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", LastSizeState)
                    If RtnCode = 0 AndAlso IsNumeric(LastSizeState) Then
                        Me.Left = CInt(LastSizeState)
                    End If

                    RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", LastSizeState)
                    If RtnCode = 0 AndAlso IsNumeric(LastSizeState) Then
                        Me.Top = CInt(LastSizeState)
                    End If

                    RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", LastSizeState)
                    If RtnCode = 0 AndAlso IsNumeric(LastSizeState) Then
                        Me.Width = CInt(LastSizeState)
                    End If

                    RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", LastSizeState)
                    If RtnCode = 0 AndAlso IsNumeric(LastSizeState) Then
                        Me.Height = CInt(LastSizeState)
                    End If
                End If
            End If


            ' Reads the permission levels later used by SubChangeMode; either failure aborts
            ' setup.
            RtnCode = FK01_GetKengen(C_SIRINP_PGID, gstrInpMan, m_nKyokaKbn_SirInp, sErrMsg)
            If RtnCode <> 0 Then
                Exit Try
            End If

            RtnCode = FK01_GetKengen(C_NHNLST_PGID, gstrInpMan, m_nKyokaKbn_NhnLst, sErrMsg)
            If RtnCode <> 0 Then
                Exit Try
            End If

            ' Both delivery dates and the sales date start at the server's current date, so an
            ' unedited run covers a single day.
            txtHaitYmd_Fr.Text = gcnnMain.GetSvrTime(True)
            txtHaitYmd_To.Text = gcnnMain.GetSvrTime(True)


            ' 事業所コンボに値をセット
            RtnCode = FK04_SetCombo_Jigyou(
                    True,
                    sErrMsg,
                    cboJigyou
                )
            If RtnCode < 0 Then
                Exit Try
            End If


            With txtTokskCd_Fr
                .Text = ""
                .CdCheck()
            End With

            With txtTokskCd_To
                .Text = ""
                .CdCheck()
            End With

            With txtTanCd
                .Text = ""
                .CdCheck()
            End With

            FK04_GetComboSelectIndex(cboJigyou, "", True, 0, 0)

            txtDenYmd.Text = gcnnMain.GetSvrTime(True)


            ' The simultaneous-purchase box defaults on and is turned off only by a stored value
            ' that converts to False; the immediate-print box below defaults off and is turned on
            ' only by a stored True. An empty or missing entry keeps the default, and a value
            ' CBool cannot convert throws into the Catch, ending setup in InitErr mode.
            chkDoujiSir.Checked = True
            RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "LetDoujiSir", LastSizeState)
            If RtnCode = 0 AndAlso LastSizeState <> "" AndAlso Not CBool(LastSizeState) Then
                chkDoujiSir.Checked = False
            End If

            chkSokuden.Checked = False
            RtnCode = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "LetSokuden", LastSizeState)
            If RtnCode = 0 AndAlso LastSizeState <> "" AndAlso CBool(LastSizeState) Then
                chkSokuden.Checked = True
            End If


            ' Joken mode is applied after the checkboxes are restored, so a missing permission
            ' overrides a saved checked state.
            SubChangeMode(MyMode.Joken)
            IsInit = True

        Catch ex As Exception
            Dim st As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If Not IsInit Then
                SubChangeMode(MyMode.InitErr)
            End If

            If sErrMsg <> "" Then
                ' The form is shown first so it is on screen behind the message, even when setup
                ' failed.
                Me.Show()
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' The form is disabled while a run or the launched delivery-note program is active; this
    ''' handler turns that into a wait cursor and progress animation, and re-enabling stops them.
    ''' </summary>
    Private Sub FRM_F32_001_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

        End If

    End Sub

    Private Sub FRM_F32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyCode As Keys = e.KeyCode

        'キー制御

    End Sub

    ''' <summary>
    ''' Saves the two checkbox states and the window geometry under the form name, the same keys
    ''' Load reads back. When a caller handle is set, that window is brought to the front.
    ''' Exceptions are swallowed, so saving errors never cancel the close.
    ''' </summary>
    Private Sub FRM_F32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '*************************************
            'ユーザ操作ミス履歴書き込み
            '*************************************
            FK01_WriteOpeLog("終了", "")

            '****************************************
            ' 終了処理
            '****************************************
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "LetDoujiSir", chkDoujiSir.Checked)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "LetSokuden", chkSokuden.Checked)

            '最後の状態を記録
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            '起動時の座標と大きさを記録
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            '起動元の前面表示

            If m_Yobidasimoto_Handle <> 0 Then

                Dim sErrMsg As String = ""

                FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, sErrMsg)
            End If


        Catch ex As Exception
            '****************************************
            ' 予期せぬエラー
            '****************************************

        End Try

    End Sub

    ''' <summary>
    ''' Shows the help text for the focused control. For a date control holding a value, it selects
    ''' two characters starting at index 4.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.GotFocus,
                btnF6.GotFocus,
                btnF7.GotFocus,
                btnF8.GotFocus,
                btnF9.GotFocus,
                btnF10.GotFocus,
                btnF11.GotFocus,
                btnF12.GotFocus,
                txtHaitYmd_Fr.GotFocus,
                txtHaitYmd_To.GotFocus,
                cboJigyou.GotFocus,
                txtTokskCd_Fr.GotFocus,
                txtTokskCd_To.GotFocus,
                txtTanCd.GotFocus,
                txtDenYmd.GotFocus,
                chkDoujiSir.GotFocus,
                chkSokuden.GotFocus

        '※コントロール名は「txt，cbo等共通
        '                    ＋項目名
        '                    ＋チェック種類(定型チェックのみ)
        '                    ＋範囲区分(範囲指定のみ)」である前提。

        '説明文表示
        ShowSetumei(CType(sender, Control).Name)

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
    ''' Trims surrounding spaces from a GcTextBox as it validates.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
            .Text = .Text.Trim
        End With

    End Sub

    ''' <summary>
    ''' When the From delivery date was edited and is later than To, To is raised to match; for
    ''' example, moving From past To makes both equal. The comparison uses the displayed text, which
    ''' orders correctly for dates in one fixed format. Modified is cleared afterwards, so leaving
    ''' the box again without editing changes nothing.
    ''' </summary>
    Private Sub txtHaitYmd_Fr_LostFocus(sender As Object, e As EventArgs) Handles txtHaitYmd_Fr.LostFocus
        If txtHaitYmd_Fr.Modified Then
            If txtHaitYmd_Fr.Value.HasValue AndAlso
                    txtHaitYmd_Fr.Text > txtHaitYmd_To.Text Then
                txtHaitYmd_To.Text = txtHaitYmd_Fr.Text

            End If
        End If
        txtHaitYmd_Fr.Modified = False

    End Sub

    ''' <summary>
    ''' F5 runs the batch and F10 opens the result list; the other function keys have no action, and
    ''' SubChangeMode keeps them disabled.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        SubMainProc()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()
        ResultFileOpen_By_NotePad()

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Sets the accepted value range of the three date boxes.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtHaitYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtHaitYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


    End Sub

    ''' <summary>
    ''' Registers the form's shortcut keys with an empty exclusion list; returns 0 on success, or
    ''' -255 with a message when SetShortcuts throws.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim RtnValue As Integer = -255
        Dim IgnCmboLst As New List(Of String)

        Try
            PO_ErrMsg = ""

            IgnCmboLst.Clear()

            SetShortcuts(Me, GcShortcut1, IgnCmboLst.ToArray, True)

            RtnValue = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

        Return RtnValue

    End Function

    ''' <summary>
    ''' Switches the screen between its two modes; neither mode touches F12. An unknown mode shows a
    ''' parameter error.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)

        Dim sErrMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    With grpSearchJoken
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpMakeJoken
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Joken
                    With grpSearchJoken
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlSearchJoken, True)

                    With grpMakeJoken
                        .Enabled = True
                        .Visible = True
                    End With

                    SetChildCtrlEnabled(pnlMakeJoken, True)

                    ' The permission checks run after the panels are enabled, so they override
                    ' that. Each box is also unchecked, so a saved checked state cannot request
                    ' work the user may not do.
                    If FK01_Kengen_CanUse(m_nKyokaKbn_SirInp) = False Then
                        With chkDoujiSir
                            .Enabled = False
                            .Checked = False
                        End With
                    End If

                    If FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) = False Then
                        With chkSokuden
                            .Enabled = False
                            .Checked = False
                        End With
                    End If

                    ' Only F5 is usable in Joken mode; SubAfterJikkouBtn enables F10 later, after
                    ' a successful run.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    sErrMsg = "入力パラメータが不正です。" & vbCrLf &
                              "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            '****************************************
            ' エラーがあれば表示する
            '****************************************
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Walks a container recursively and sets Enabled on the inputs and buttons recognised by type
    ''' name. Panel and GroupBox are descended into rather than switched, and any other control
    ''' type, including labels, is left as it is. Matching is by exact type name, so a subclass with
    ''' a different name is skipped.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, PI_ChildEnabled As Boolean)

        For Each Ctl As Control In PI_Container.Controls
            Select Case TypeName(Ctl)
                Case "Ctl_GcColorText" _
                    , "Ctl_GcColorNum" _
                    , "Ctl_GcColorDate" _
                    , "Ctl_GcColorCombo" _
                    , "Ctl_GcCdBox" _
                    , "Ctl_ColorCheck" _
                    , "Ctl_ColorRadio" _
                    , "Button"

                    Ctl.Enabled = PI_ChildEnabled

                Case "Panel", "GroupBox"

                    If Ctl.HasChildren Then
                        SetChildCtrlEnabled(Ctl, PI_ChildEnabled)
                    End If

            End Select

        Next


    End Sub

    ''' <summary>
    ''' The label is cleared first, so controls with no text of their own, such as F6 to F9, leave
    ''' it empty.
    ''' </summary>
    Private Sub ShowSetumei(PI_CtrlName As String)

        'プチ説明の表示

        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtTokskCd_Fr.Name, txtTokskCd_To.Name
                lblSetumei.Text = "【得意先】出荷対象の売上伝票の得意先コードの範囲を入力します"

            Case cboJigyou.Name
                lblSetumei.Text = "【伝票事業所】出荷対象の売上伝票の事業所を指定します"

            Case txtTanCd.Name
                lblSetumei.Text = "【営業担当者】出荷対象の売上伝票の営業担当者を指定します"

            Case txtHaitYmd_Fr.Name, txtHaitYmd_To.Name
                lblSetumei.Text = "【配達日】出荷対象の受注伝票の配達日の範囲を入力します"

            Case txtDenYmd.Name
                lblSetumei.Text = "【売上日】自動作成する売上伝票の売上日を入力します。必須入力です"

            Case chkDoujiSir.Name
                lblSetumei.Text = "【同時処理 仕入伝票】チェックONで、受注伝票の配達区分が「直送」なら仕入伝票も同時に作成します"

            Case chkSokuden.Name
                lblSetumei.Text = "【同時処理 納品書】チェックONで、自動作成した売上伝票の納品書を即時発行します"

            Case btnF5.Name
                lblSetumei.Text = "【実行】一括出荷処理を行います"

            Case btnF6.Name

            Case btnF7.Name

            Case btnF8.Name

            Case btnF9.Name

            Case btnF10.Name
                lblSetumei.Text = "【リスト出力】自動作成した売上伝票の簡易確認用のテキストデータを出力します"

            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' InitErr hides and disables everything after a failed load; Joken is the normal
    ''' condition-entry state.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Joken
    End Enum

    Private Enum bgKickResult
        Ok
        Err
    End Enum

    Private Enum bgKickType
        Empty
        KickNhn
    End Enum

    ''' <summary>
    ''' Result of an F5 run; Warikomi is chosen for MakeJyuRelayData codes -150 and -100 and comes
    ''' with a request to run again.
    ''' </summary>
    Private Enum enmJikkouResult
        Ok
        Cancel
        Warikomi
        Err
    End Enum

    ''' <summary>
    ''' Per-run result. Initialize starts Result at Err, so any path that leaves before the success
    ''' branch keeps F10 disabled.
    ''' </summary>
    Private Structure typJikkouResult
        Public Result As enmJikkouResult                '実行結果
        Public TrkHdCnt_Uri As Integer                  '作成した売上伝票の件数
        Public SokudenDataNoLst As List(Of Integer)     '即時発行する売上伝票のデータNo
        Public TrkHdCnt_Sir As Integer                  '作成した仕入伝票の件数

        Public ErrMsg As String
        Public FocusCtl As Control

        Public Sub Initialize()
            Result = enmJikkouResult.Err
            TrkHdCnt_Uri = 0
            SokudenDataNoLst = New List(Of Integer)
            SokudenDataNoLst.Clear()
            TrkHdCnt_Sir = 0

            ErrMsg = ""
            FocusCtl = Nothing

        End Sub

    End Structure

    ''' <summary>
    ''' Launch data for the delivery-note program. IsEntryOk is set once the program ID is
    ''' registered, and IsKickOk from process start until it exits; AfterBgwKick uses the pair to
    ''' decide whether to release the registration.
    ''' </summary>
    Private Structure typBgKickInfo
        Public TaskType As bgKickType           '起動するタスク種別
        Public TargetPgId As String             '起動するタスクのPG_ID

        Public ExeFullPath As String            '実行ファイルのフルパス
        Public ExeCmdLine As String             '起動時に渡すコマンドライン

        Public IsEntryOk As Boolean             'タスク起動チェックＯＫか
        Public IsKickOk As Boolean              'タスク起動したか

        Public ErrMsg As String

        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""

            ExeFullPath = ""
            ExeCmdLine = ""

            IsEntryOk = False
            IsKickOk = False

            ErrMsg = ""

        End Sub

    End Structure


#End Region


    ''' <summary>
    ''' Runs the batch with the form disabled: it validates, logs the conditions, calls
    ''' MakeJyuRelayData, reports counts and optionally starts delivery-note printing. When the
    ''' background launch did not start, Finally restores the form through SubAfterJikkouBtn. When
    ''' it did start, the restore is left to the completion event, so the form stays disabled until
    ''' the launched program exits.
    ''' </summary>
    Private Sub SubMainProc()

        Dim RtnCode As Integer

        Dim typSijiJoken As New gtypSijiJoken
        Dim ErrMsg_Add As String = ""

        Dim IsFinBgTaskStart As Boolean = False

        Try
            Me.Enabled = False

            m_JikkouResult.Initialize()
            m_BgKick.Initialize()

            ' A validation failure leaves the message and the control to focus in m_JikkouResult,
            ' where SubAfterJikkouBtn picks them up.
            RtnCode = ErrCheck_Joken(m_JikkouResult.FocusCtl, m_JikkouResult.ErrMsg)

            If RtnCode <> 0 Then
                Exit Try
            End If

            Dim doujiStr As String = ""
            If chkDoujiSir.Checked Then
                doujiStr = ", 同時仕入ON"
            Else
                doujiStr = ", 同時仕入OFF"
            End If
            FK01_WriteOpeLog("実行",
                             "納品日: " & txtHaitYmd_Fr.Text & " ～ " & txtHaitYmd_To.Text & ", 得意先コード: " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text & ", 売上日: " & txtDenYmd.Text & doujiStr)

            'パラメータに値をセット
            With typSijiJoken
                .Initialize()

                ' Dates are passed with the slashes removed, the same form used for the
                ' input-limit checks.
                .HAIT_YMD_Fr = txtHaitYmd_Fr.Text.Replace("/", "").Trim
                .HAIT_YMD_To = txtHaitYmd_To.Text.Replace("/", "").Trim
                .DEN_YMD = txtDenYmd.Text.Replace("/", "").Trim
                .DOUJI_SIR = chkDoujiSir.Checked
                .SOKUDEN_FL = chkSokuden.Checked

                .TOKSK_CD_Fr = txtTokskCd_Fr.Text.Trim
                .TOKSK_CD_To = txtTokskCd_To.Text.Trim
                ' The office code is taken from the selected combo item's Tag.
                .JIGYOU_CD = Trim(cboJigyou.SelectedItem.Tag)

                .TAN_CD = txtTanCd.Text

            End With

            RtnCode = MakeJyuRelayData(Me,
                                       typSijiJoken, m_sResultFileFullPath,
                                       m_JikkouResult.TrkHdCnt_Uri, m_JikkouResult.SokudenDataNoLst,
                                       m_JikkouResult.TrkHdCnt_Sir, m_JikkouResult.ErrMsg,
                                       ErrMsg_Add)

            ' Return codes: 0 continues; -150 and -100 mark Warikomi and append a retry request;
            ' 100 marks Cancel; anything else marks Err. Every nonzero case leaves through Exit
            ' Try, so its message is shown by SubAfterJikkouBtn.
            Select Case RtnCode
                Case 0
                    m_JikkouResult.Result = enmJikkouResult.Ok

                Case -150, -100
                    m_JikkouResult.Result = enmJikkouResult.Warikomi
                    m_JikkouResult.ErrMsg &= vbCrLf & vbCrLf & "再度実行ボタンを押して下さい。"
                    Exit Try

                Case 100
                    m_JikkouResult.Result = enmJikkouResult.Cancel
                    Exit Try

                Case Else
                    m_JikkouResult.Result = enmJikkouResult.Err
                    Exit Try

            End Select


            ' An extra message from a successful run is shown before the count summary.
            If ErrMsg_Add <> "" Then
                MessageBox.Show(ErrMsg_Add, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The wording depends on whether purchase slips were requested; for example, 12 sales
            ' and 3 purchase slips give a two-line message with both counts.
            If typSijiJoken.DOUJI_SIR Then
                MessageBox.Show(CStr(m_JikkouResult.TrkHdCnt_Uri) & "件の売上伝票と、" & vbCrLf _
                                & CStr(m_JikkouResult.TrkHdCnt_Sir) & "件の仕入伝票を自動作成しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show(CStr(m_JikkouResult.TrkHdCnt_Uri) & "件の売上伝票を自動作成しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            ' Printing starts only when slips were flagged for it and the box is still checked;
            ' Sokuden_Nhn needs a non-empty list because it reads item 0 directly.
            If m_JikkouResult.SokudenDataNoLst.Count > 0 AndAlso chkSokuden.Checked Then
                '同時処理の即時発行
                IsFinBgTaskStart = Sokuden_Nhn(m_BgKick.ErrMsg)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            m_JikkouResult.ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If Not IsFinBgTaskStart Then
                SubAfterJikkouBtn()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks the run conditions in order and stops at the first failure, returning -255 with the
    ''' message and the control to focus; 0 means every check passed. Customer codes are compared as
    ''' text only when both are filled, so an empty bound is open-ended. For example, From "20" with
    ''' To "100" is rejected because "20" sorts after "100".
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        Dim RtnValue As Integer = -255

        Try
            '関数の返り値初期化
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' 運用情報取得
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            If txtTokskCd_Fr.Text.Trim <> "" AndAlso txtTokskCd_To.Text.Trim <> "" Then
                If txtTokskCd_Fr.Text > txtTokskCd_To.Text Then
                    PO_FocusCtl = txtTokskCd_To
                    PO_ErrMsg = "得意先の範囲指定が不正です。"
                    Exit Try
                End If
            End If

            ' The date range is checked only when both ends hold values.
            If txtHaitYmd_Fr.Value.HasValue Then
                If txtHaitYmd_To.Value.HasValue AndAlso
                        txtHaitYmd_Fr.Text > txtHaitYmd_To.Text Then
                    PO_FocusCtl = txtHaitYmd_To
                    PO_ErrMsg = "配達日の範囲指定が不正です。"
                    Exit Try
                End If
            End If

            ' The sales date is the only required field.
            If Not txtDenYmd.Value.HasValue Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日を入力して下さい。"
                Exit Try
            End If

            ' Each limit is compared as text with the slash-free sales date and is skipped when
            ' blank; a date before the minimum or after the maximum is rejected, and the message
            ' shows the limit in slash form.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > txtDenYmd.Text.Replace("/", "") Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Exit Try
                End If
            End If

            If Trim(gunyINP_MAX_YMD) <> "" Then
                If txtDenYmd.Text.Replace("/", "") > gunyINP_MAX_YMD Then
                    PO_FocusCtl = txtDenYmd
                    PO_ErrMsg = "売上日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Exit Try
                End If
            End If


            RtnValue = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

        End Try

        Return RtnValue

    End Function


    ''' <summary>
    ''' Prepares and starts the delivery-note launch. It returns True only after RunWorkerAsync is
    ''' called, which tells SubMainProc to leave the form restore to the completion event. A False
    ''' return leaves PO_ErrMsg for SubAfterJikkouBtn to show.
    ''' </summary>
    Private Function Sokuden_Nhn(ByRef PO_ErrMsg As String) As Boolean

        Dim RtnBool As Boolean = False

        Dim RtnCode As Integer

        Dim yobidasimoto_PG_ID As String = ""
        Dim yobidasimoto_PG_Name As String = ""

        Try
            PO_ErrMsg = ""

            With m_BgKick
                .Initialize()

                .TaskType = bgKickType.KickNhn
                .TargetPgId = C_NHNLST_PGID
                ' Joins the data numbers with commas; for example, 12, 15 and 20 give "12,15,20".
                Dim DataNoStr As String = m_JikkouResult.SokudenDataNoLst.Item(0)

                For Ctr As Integer = 1 To m_JikkouResult.SokudenDataNoLst.Count - 1
                    DataNoStr = DataNoStr & "," & m_JikkouResult.SokudenDataNoLst.Item(Ctr)
                Next

                Com05_PathBuild(gstrExeDirNm, C_NHNLST_EXENAME, m_BgKick.ExeFullPath)
                ' Command line: company code, input person, terminal, terminal name, this form's
                ' handle, a fixed keyword and the number list, separated by spaces.
                m_BgKick.ExeCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & CInt(Me.Handle) & " " & "売上即伝 " & DataNoStr

            End With

            ' Waits until any open delivery-note screen is closed, or stops if the user cancels.
            RtnCode = CheckHyojiPG(C_NHNLST_PGID, "納品書", "納品書の即時発行", PO_ErrMsg)
            If RtnCode <> 0 Then
                Exit Try
            End If

            'タスク起動チェック
            RtnCode = FK01_FncEntry_PGID(m_BgKick.TargetPgId, yobidasimoto_PG_ID, yobidasimoto_PG_Name, PO_ErrMsg, False)
            ' A positive result means another program holds the ID, and it is named in the
            ' message; every failure also advises printing later from the menu.
            If RtnCode <> 0 Then
                If RtnCode > 0 Then
                    PO_ErrMsg = "他端末もしくは自端末で 『" & yobidasimoto_PG_Name & "』 が起動されているため、" & vbCrLf &
                                "この端末で 『納品書』 を起動することはできません。"
                End If

                PO_ErrMsg &= vbCrLf & vbCrLf & "即時発行できませんので、後で[メニュー]→[納品書]で処理して下さい。"

                Exit Try

            Else
                ' From here on, the registration has to be released if the launch fails;
                ' AfterBgwKick does that.
                m_BgKick.IsEntryOk = True
                FK01_WriteOpeLog("発行", "納品書即時発行")


            End If

            bgwKick.RunWorkerAsync()
            RtnBool = True

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

        Return RtnBool

    End Function

    ''' <summary>
    ''' Loops while the target program is reported on screen. Code 15 brings its window forward and
    ''' asks the user to close it; OK checks again and Cancel stops. Code 0 returns 0, while any
    ''' other code, a failed bring-to-front or Cancel returns -255; Cancel adds no message of its
    ''' own.
    ''' </summary>
    Private Function CheckHyojiPG(PI_TargetPgId As String, PI_TargetPgNm As String, PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim Handle As IntPtr
        Dim RtnValue As Integer = -255 '関数の返り値初期化

        Try
            PO_ErrMsg = ""

            Dim FindHyojiPgRtn As Integer = 0

            Do
                FindHyojiPgRtn = FK01_FncCheckHyojiPG(PI_TargetPgId, Handle, PO_ErrMsg)

                If FindHyojiPgRtn = 0 Then
                    Exit Do
                ElseIf FindHyojiPgRtn <> 15 Then
                    Exit Try

                End If

                If FK01_FncToTopGamen(Handle, PO_ErrMsg) < 0 Then
                    Exit Try

                End If

                If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                                   C_GAMEN_NAME,
                                   MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Exclamation) = DialogResult.Cancel Then

                    Exit Try
                End If
            Loop

            RtnValue = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

        End Try

        Return RtnValue

    End Function


    '*****************************************************************************
    ' 関数名 : bgwKick_DoWork
    ' 機能   : 単一端末チェックが通っていた場合、起動側画面をモードレス出力処理
    '          のバックグラウンドワーカーにて起動する
    '　引数 : I-sender ：sender
    '        ：I-e     ：e
    '　戻値 : なし
    '           
    '*****************************************************************************
    Private Sub bgwKick_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick.DoWork

        Dim ErrMsg As String = ""
        Dim cProc As Process

        Try
            Dim ExeCmdLine As String = m_BgKick.ExeCmdLine

            ' This runs on the worker thread. Starting the program and then blocking on
            ' WaitForExit means the completion event fires only after the delivery-note program
            ' closes.
            cProc = Process.Start(m_BgKick.ExeFullPath, ExeCmdLine)
            m_BgKick.IsKickOk = True

            cProc.WaitForExit()
            cProc.Dispose()
            ' After a normal exit both flags are cleared, so AfterBgwKick skips its release step.
            m_BgKick.IsKickOk = False
            m_BgKick.IsEntryOk = False

        Catch ex As Exception

            Dim st As New StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Errors are appended to m_BgKick.ErrMsg, separated from any earlier text by a blank
            ' line, for SubAfterJikkouBtn to show.
            If ErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If

                m_BgKick.ErrMsg &= ErrMsg
            End If

        End Try

    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bgwKick.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once the worker finishes, and turns completion into the AfterBgwKick
    ''' event.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        '完了イベントを発生
        RaiseEvent_AfterBgwKick()

    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)

    End Sub

    ''' <summary>
    ''' Releases the program-ID registration only when it was made but IsKickOk is false, which
    ''' happens when Process.Start threw; after a normal exit both flags are already false. Release
    ''' errors join m_BgKick.ErrMsg, and the form is restored in every case.
    ''' </summary>
    Private Sub FRM_F32_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim ErrMsg As String = ""
        Dim IsFinWrite_Kakuteisiji As Boolean = False

        Try

            If m_BgKick.IsEntryOk AndAlso Not m_BgKick.IsKickOk Then
                m_BgKick.IsKickOk = False
                m_BgKick.IsEntryOk = False

                FK01_FncClear_PGID(m_BgKick.TargetPgId, ErrMsg)

                If ErrMsg <> "" Then
                    If m_BgKick.ErrMsg <> "" Then
                        m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                    End If

                    m_BgKick.ErrMsg &= ErrMsg
                    ErrMsg = ""
                End If

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                If m_BgKick.ErrMsg <> "" Then
                    m_BgKick.ErrMsg &= vbCrLf & vbCrLf
                End If

                m_BgKick.ErrMsg &= ErrMsg
            End If

            If Not IsFinWrite_Kakuteisiji Then
                SubAfterJikkouBtn()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Restores the screen after a run: it enables F10 on success, brings the form forward and
    ''' re-enables it, and focuses the control from validation if that control is still enabled. It
    ''' then shows the run error, followed by one message that combines the launch error with any
    ''' local error.
    ''' </summary>
    Private Sub SubAfterJikkouBtn()

        Dim sErrMsg As String = ""

        Try
            If m_JikkouResult.Result = enmJikkouResult.Ok Then
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            '画面を前面に戻す
            FK01_FncToTopGamen(Me.Handle, "")
            MyBase.Show()
            ' Re-enabling the form fires EnabledChanged, which ends the wait cursor and the
            ' progress animation.
            Me.Enabled = True

            Try
                If m_JikkouResult.FocusCtl IsNot Nothing AndAlso m_JikkouResult.FocusCtl.Enabled Then
                    m_JikkouResult.FocusCtl.Focus()
                End If
                ' Cleared so a later run does not refocus an old control; the inner Try keeps a
                ' focus error from skipping the messages below.
                m_JikkouResult.FocusCtl = Nothing

            Catch ex As Exception

            End Try

            If m_JikkouResult.ErrMsg <> "" Then
                MessageBox.Show(m_JikkouResult.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If sErrMsg = "" Then
                ' The launch error is placed ahead of any error raised in this method, and both
                ' appear in a single message box.
                sErrMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                sErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf & sErrMsg
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Logs the request with the conditions now on screen, which may differ from those of the last
    ''' run, and opens the list file at the fixed path in Notepad.
    ''' </summary>
    Private Sub ResultFileOpen_By_NotePad()
        Try
            'ユーザ操作ミス履歴書き込み
            Dim doujiStr As String = ""
            If chkDoujiSir.Checked Then
                doujiStr = ", 同時仕入ON"
            Else
                doujiStr = ", 同時仕入OFF"
            End If
            FK01_WriteOpeLog("テキスト", "作成リスト出力, 納品日: " & txtHaitYmd_Fr.Text & " ～ " & txtHaitYmd_To.Text & ", 得意先コード: " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text & ", 売上日: " & txtDenYmd.Text & doujiStr)

            'Note起動
            System.Diagnostics.Process.Start("NotePad.exe", m_sResultFileFullPath)

        Catch ex As Exception
            '****************************************
            ' 予期せぬエラー
            '****************************************
            Dim st As New StackTrace()
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' After the From customer code is edited, To is raised to match when From is greater by
    ''' trimmed text, and the name label is copied too. For example, From "300" with To "250" makes
    ''' both "300", and an empty To is always filled because any non-empty code sorts after "".
    ''' To.Modified is cleared so the copy counts as unedited.
    ''' </summary>
    Private Sub txtTokskCd_Fr_Validated(sender As Object, e As EventArgs) Handles txtTokskCd_Fr.Validated
        '得意先From -> To 連動セット
        If txtTokskCd_Fr.Modified Then
            'セット済みの値との比較
            '比較には空白を含む可能性もある得意先名マスタ検索キーでなく得意先コードに対して行う
            If Trim(txtTokskCd_Fr.Text) > Trim(txtTokskCd_To.Text) Then
                txtTokskCd_To.Text = txtTokskCd_Fr.Text
                txtTokskCd_To.Modified = False
                lblTokskRm_To.Text = lblTokskRm_Fr.Text

            End If
            txtTokskCd_Fr.Modified = False
        End If
    End Sub


    ''' <summary>
    ''' For the office combo, Backspace or Delete pressed while the list is closed are consumed and
    ''' select item 0, marked Modified; with the list open, the keys are left to the control. The
    ''' selection happens only when the combo is enabled, editable and not already on item 0.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown
        If GetCustomControlIsDroppedDown(sender) Then
            ' ドロップダウン中なら何もしない。
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                ' ドロップダウン中でなければキャンセルする。
                e.Handled = True

                Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

                '****************************************
                ' コンボボックスのValueに値をセット
                '****************************************
                If cbo.Enabled AndAlso
                            (Not cbo.ReadOnly) AndAlso
                            cbo.SelectedIndex <> 0 Then
                    '最初の項目が空の場合はそれを選択する
                    cbo.SelectedIndex = 0
                    cbo.Modified = True

                End If
            Case Else
        End Select
    End Sub

End Class
