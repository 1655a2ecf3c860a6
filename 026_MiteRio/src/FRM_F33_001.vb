' A Windows form that collects a customer-code range, a sales date, an office and a sales rep,
' then runs a batch posting of sales slips through BatchKeijoProc and lets the user open the
' resulting text list in Notepad. The constructor checks the execute permission and creates the
' data objects the batch needs. Load then restores the saved window placement, resets the inputs,
' fills the office combo and switches to condition mode. F5 drives SubMainProc, which validates
' through ErrCheck_Joken, packs the inputs into a condition structure and runs the batch. F10 is
' enabled only after a successful run and opens the list file whose path Load built. Closing saves
' the window placement back to the same ini keys Load reads.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Public Class FRM_F33_001

    '画面タイトル
    Private Const C_GAMEN_NAME As String = "一括計上処理"
    ''' <summary>
    ''' File name of the result list; Load joins it to the temporary directory to form
    ''' m_sResultFileFullPath, which is passed to the batch as its output path and later opened by
    ''' F10.
    ''' </summary>
    Private Const C_RESULT_FILENAME As String = "一括出荷処理_更新リスト.txt"


    '  画面の動作モード指定値
    Private Enum MyMode
        ''' <summary>
        ''' Set when construction or Load fails; it hides the condition area and disables F5–F11,
        ''' leaving F12 so the user can still close the screen.
        ''' </summary>
        InitErr = 0
        Joken = 1
    End Enum
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is assigned even when the mode value is not
    ''' recognised.
    ''' </summary>
    Private m_Mode As MyMode

    ''' <summary>
    ''' Window handle of a calling screen; FormClosing brings that window to the front only when
    ''' this is non-zero.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    '結果リストファイル名（フルパス）
    Private m_sResultFileFullPath As String = ""

    Public Sub New()

        'この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' Any non-empty message here is shown by the Finally block, which also sets DialogResult
        ' to Abort.
        Dim strMsg As String = ""

        Try
            '-------------------------------------------------------------------------------
            '   コンストラクタ処理
            '-------------------------------------------------------------------------------
            '画面タイトル設定
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            Call SetNrmCtlProperty()

            ' On failure Exit Sub still runs the Finally block, so the permission message is
            ' shown, the dialog result becomes Abort, and the data objects below are not created.
            If FK01_Kengen_CanExecute(-1) = False Then
                strMsg = "一括計上処理の実行権限がありません。"
                Exit Sub
            End If

            'オブジェクトの生成
            g_clsUri = New CLS_D11_Uri(gcnnMain)
            g_clsSir = New CLS_D31_Sir(gcnnMain)
            g_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            g_clsToksk = New CLS_M32_Toksk(gcnnMain)
            g_clsSirsk = New CLS_M42_Sirsk(gcnnMain)

        Catch ex As Exception
            ' The error text combines the exception message with the reflected type and method
            ' name of stack frame 0, taken from a trace built inside this catch block.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_F33_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""
        Dim sTmp As String = ""
        ' Only set at the end of the Try block, so any early Exit Sub or exception leaves it False
        ' and the Finally block drops the form into InitErr mode.
        Dim bLoadSuccess As Boolean = False

        Try
            '
            '-------------------------------------------------------------------------------
            '   Load処理
            '-------------------------------------------------------------------------------
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            '------- ショートカット設定 -------
            If SetShortcutsAll(strMsg) <> 0 Then Exit Sub

            ' 結果リストファイルのフルパス作成
            Call Com05_PathBuild(gstrMyTmpDirNm, C_RESULT_FILENAME, m_sResultFileFullPath)

            ' 前回終了時のサイズ・位置を復元----------------------------------------------------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sTmp) = 0 _
                    AndAlso IsNumeric(sTmp) Then
                ' The value was written by FormClosing as CInt(WindowState): 0 is Normal, 1 is
                ' Minimized and 2 is Maximized.
                Dim lWindowState As Integer = CInt(sTmp)
                Select Case lWindowState
                    ' A form closed while minimized keeps its designer position and size, so it
                    ' never reopens as an invisible icon.
                    Case FormWindowState.Minimized
                        '---- 前回「最小化」だったときは、位置とサイズを復元しない
                    Case FormWindowState.Maximized
                        '---- 前回「最大化」だったときは、最大化
                        Me.WindowState = FormWindowState.Maximized
                    ' Each coordinate is restored on its own; for example, WindowState "0" and
                    ' GamenLeft "120" with no valid GamenTop gives Left = 120 and leaves Top at
                    ' its default.
                    Case Else
                        '---- 上記以外のときは、位置とサイズを復元する
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sTmp) = 0 _
                                AndAlso IsNumeric(sTmp) Then
                            Me.Left = CInt(sTmp)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sTmp) = 0 _
                                AndAlso IsNumeric(sTmp) Then
                            Me.Top = CInt(sTmp)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sTmp) = 0 _
                                AndAlso IsNumeric(sTmp) Then
                            Me.Width = CInt(sTmp)
                        End If
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sTmp) = 0 _
                                AndAlso IsNumeric(sTmp) Then
                            Me.Height = CInt(sTmp)
                        End If
                End Select
            End If

            '開始終了の得意先コードのセット,移動コード検証なしで行う
            With txtTokskCd_Fr
                ' The code box is cleared before CdCheck, so both ends of the customer range start
                ' blank, meaning no bound on that side.
                .Text = ""
                Call .CdCheck()
            End With

            With txtTokskCd_To
                .Text = ""
                Call .CdCheck()
            End With

            '売上日のデフォルト設定（今日の日付に補正）
            txtDenYmd.Text = gcnnMain.GetSvrTime(True)

            ' 事業所コンボセット
            If FK04_SetCombo_Jigyou(True, strMsg, cboJigyou) < 0 Then Exit Sub

            '営業担当者のデフォルトをセット（移動コード検証なしでセット）
            With txtTanCd
                .Text = ""
                Call .CdCheck()
            End With

            'コンボのデフォルトをセット
            Call FK04_GetComboSelectIndex(cboJigyou, "", True, 0, 0)

            '抽出条件エリアが抽出可能になる（F5,F6,F7,F8,F9,F10,F11）
            Call SubChangeMode(MyMode.Joken)
            bLoadSuccess = True
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If bLoadSuccess = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If strMsg <> "" Then
                ' The form is shown before the message box so the error appears over a visible
                ' window rather than during a hidden load.
                Show()
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    '----------------------------------------------------------------------
    '   Processing中アイコン
    '----------------------------------------------------------------------
    Private Sub FRM_F33_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' SubMainProc disables the whole form while the batch runs; this handler turns that into a
        ' wait cursor and progress animation, and re-enabling stops both.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
    Private Sub FRM_F33_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
        End Select

    End Sub
    ''' <summary>
    ''' Writes the close to the operation log, then saves WindowState, Left, Top, Width and Height
    ''' under this form's name for Load to restore next time.
    ''' </summary>
    Private Sub FRM_F33_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            '-------------------------------------------------------------------------------
            '   FormClosing時の処理
            '-------------------------------------------------------------------------------
            Call FK01_WriteOpeLog("終了", "")

            ' 位置・サイズ保存
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState).ToString)
            ' Left, Top, Width and Height are saved even when the window is maximized or
            ' minimized; Load ignores them in those two states.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)

            ' 呼び出し元画面があれば呼び出し元を最前面に         
            If m_Yobidasimoto_Handle <> Nothing Then
                Dim sMsg As String = ""
                Call FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), sMsg)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
          Handles txtDenYmd.GotFocus _
        , txtTokskCd_Fr.GotFocus _
        , txtTokskCd_To.GotFocus _
        , cboJigyou.GotFocus _
        , txtTanCd.GotFocus _
        , btnF5.GotFocus _
        , btnF6.GotFocus _
        , btnF7.GotFocus _
        , btnF8.GotFocus _
        , btnF9.GotFocus _
        , btnF10.GotFocus _
        , btnF11.GotFocus _
        , btnF12.GotFocus

        ' Each listed control updates the help label with its own description as it receives
        ' focus.
        Call ShowSetumei(DirectCast(sender, Control).Name)

        'デートボックスの場合、全選択すると「/」マークも選択された状態になるので、
        '月部分のみフォーカスがある状態で入力されたものとして、コントロールの書式を'選択する処理を実装した。
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim txt As Ctl_GcColorDate = sender
            ' The partial selection is applied only when the date box holds a value; an empty box
            ' keeps the default selection.
            If IsNothing(txt.Value) = False Then
                txt.SelectionStart = 4
                txt.SelectionLength = 2
            End If
            txt = Nothing
        End If

    End Sub
''' <summary>
''' Trims leading and trailing spaces from the sending text box during validation; sender must be a
''' GcTextBox or the assignment fails.
''' </summary>
Private Sub txtNrmCtl_Validating(sender As Object, e As CancelEventArgs)

        Dim txt As GcTextBox = sender
        txt.Text = txt.Text.Trim()

    End Sub

    '----------------------------------------------------------------------
    '   ファンクションキー処理
    '
    '   注) ANDステータス変数
    '       無し
    '----------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        ' F5 runs the whole validate-and-post sequence.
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
        ' F10 opens the result list written by the last batch run.
        ResultFileOpen_By_NotePad()
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub

    '----------------------------------------------------------------------
    '   各コントロールのプロパティをセット
    '----------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()

        '-------------------------------------------------------------------------------
        '   コントロールのプロパティをセット
        '-------------------------------------------------------------------------------
        With txtDenYmd
            ' Limits the sales-date box to 1901/01/01 through 2999/12/31.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


    End Sub
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the shortcut setup completes, so the caller sees a non-zero value on
        ' any exception.
        Dim lngFncRtn As Integer = -255

        Dim pSkipCtls As New List(Of String)

        Try
            PO_ErrMsg = ""
            ' The skip list is empty, so SetShortcuts processes every control on the form with no
            ' exclusions.
            pSkipCtls.Clear()

            SetShortcuts(Me, GcShortcut1, pSkipCtls.ToArray, True)

            lngFncRtn = 0       '--- 戻り値=正常
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------
    '   フォームのモード設定
    '
    '   注) ANDステータス変数
    '       無し
    '
    '----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                ' F12 is not listed in either branch, so closing the screen remains possible after
                ' an initialisation error.
                Case MyMode.InitErr

                    With Me.grpSearchJoken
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

                    With Me.grpSearchJoken
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Re-enables the input controls inside the search panel, recursing through
                    ' nested panels and group boxes.
                    Call SetChildCtrlEnabled(Me.pnlSearchJoken, True)
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' An unrecognised mode only produces this message; button states are not
                    ' changed.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Matches controls by their exact runtime type name, so only the listed types are switched; a
    ''' subclass of one of them, or any other type, is left as it is. Panels and group boxes are not
    ''' disabled themselves; instead the method recurses into their children.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each cntChild As Control In PI_Container.Controls
            Select Case TypeName(cntChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    cntChild.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If cntChild.HasChildren = True Then
                        Call SetChildCtrlEnabled(cntChild, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub

    '----------------------------------------------------------------------
    '   各コントロールの項目説明
    '----------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String)
        '
        '-------------------------------------------------------------------------------
        '   PI_CtrlName（制御を受けたコントロール）に対応する項目説明文を表示
        '-------------------------------------------------------------------------------

        lblSetumei.Text = ""

        Select Case PI_CtrlName

                '-----------------------------------------------------
                '   検索エリア
                '-----------------------------------------------------
            Case txtTokskCd_Fr.Name, txtTokskCd_To.Name
                lblSetumei.Text = "【得意先】計上対象の売上伝票の得意先コードの範囲を入力します"
            Case cboJigyou.Name     '事業所
                lblSetumei.Text = "【伝票事業所】出荷対象の売上伝票の事業所を指定します"
            Case txtTanCd.Name      '担当者コード
                lblSetumei.Text = "【営業担当者】出荷対象の売上伝票の営業担当者を指定します"
            Case txtDenYmd.Name     '売上日付
                lblSetumei.Text = "【売上日】計上対象の売上伝票の売上日を入力します。必須入力です"
            Case Me.btnF5.Name      'F5 実行
                lblSetumei.Text = "【実行】一括計上処理を行います"
            Case Me.btnF6.Name      'F6
            Case Me.btnF7.Name      'F7
            Case Me.btnF8.Name      'F8
            Case Me.btnF9.Name      'F9
            Case Me.btnF10.Name     'F10 リスト出力
                lblSetumei.Text = "【リスト出力】自動更新した売上伝票の簡易確認用のテキストデータを出力します"
            Case Me.btnF11.Name
            Case Me.btnF12.Name     'F12 終了
                lblSetumei.Text = "【終了】この画面を終了します"
        End Select

    End Sub

    Private Sub SubMainProc()
        '-------------------------------------------------------------------------------
        '   メイン処理
        '-------------------------------------------------------------------------------
        Dim strMsg As String = ""               'メッセージ
        Dim lngFncRtn As Integer                '関数戻り値

        Dim pFocusCtrl As Control = Nothing
        Dim stSijiJoken As gtypSijiJoken = Nothing
        Dim lngSuccessHeadCnt As Integer = 0
        Dim lngSuccessSirCnt As Integer = 0

        Try

            ' The form is disabled first; every Exit Sub below still passes through Finally, which
            ' re-enables it, restores focus and shows any message.
            Me.Enabled = False

            '指示画面判定処理
            lngFncRtn = ErrCheck_Joken(pFocusCtrl, strMsg)
            ' On a validation failure, pFocusCtrl and strMsg are already filled, so Finally moves
            ' focus to the offending control and shows the reason.
            If lngFncRtn <> 0 Then
                Exit Sub
            End If

            Call FK01_WriteOpeLog("実行", "得意先コード: " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text & "," & _
                                         " 売上日: " & txtDenYmd.Text & "," & _
                                         " 伝票事業所: " & cboJigyou.Text)

            stSijiJoken.Initialize()

            stSijiJoken.TOKSK_CD_Fr = txtTokskCd_Fr.Text.Trim()
            stSijiJoken.TOKSK_CD_To = txtTokskCd_To.Text.Trim()
            stSijiJoken.DEN_YMD = txtDenYmd.Text.Trim()
            ' The office code comes from the Tag of the selected combo item, not from its display
            ' text; the display text is used only for the log.
            stSijiJoken.JIGYOU_CD = Trim(CStr(cboJigyou.SelectedItem.Tag))
            ' The sales-rep code is passed untrimmed, unlike the other text fields.
            stSijiJoken.TAN_CD = txtTanCd.Text

            '一括計上処理
            lngFncRtn = BatchKeijoProc(Me, stSijiJoken, m_sResultFileFullPath, lngSuccessHeadCnt, lngSuccessSirCnt, strMsg)

            Select Case lngFncRtn
                ' For -100 and -150, a prompt to press Run again is appended to the message the
                ' batch returned, and Finally displays it.
                Case -100, -150
                    ' 処理キャンセル
                    strMsg &= vbCrLf & vbCrLf & "再度実行ボタンを押して下さい。"
                    Exit Sub
                ' For -105, no text is added; whatever message the batch returned is shown by
                ' Finally.
                Case -105
                    ' ユーザーによる処理中止指示
                    Exit Sub
                Case 0
                    ' 正常終了のため以下で終了メッセージ表示
                Case Else
                    Exit Sub
            End Select

            ' Reports the two counters, e.g. 12 and 3 give "12件の売上伝票と、3件の仕入伝票を自動更新しました。".
            MessageBox.Show(lngSuccessHeadCnt & "件の売上伝票と、" & lngSuccessSirCnt & "件の仕入伝票を自動更新しました。", _
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' F10 becomes usable only after a run returns 0, so the list can only be opened after
            ' the batch has produced it.
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Brings this screen back to the front and re-enables it before focusing, because a
            ' disabled form cannot take focus.
            Call FK01_FncToTopGamen(Me.Handle, "")
            Me.Show()
            Me.Enabled = True
            Try
                ' Focus is restored only to a control that is still enabled; any error while
                ' focusing is ignored so the message below is still shown.
                If pFocusCtrl IsNot Nothing Then
                    If pFocusCtrl.Enabled Then
                        pFocusCtrl.Focus()
                    End If
                End If
                pFocusCtrl = Nothing
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when every check passes. Otherwise it keeps -255 and sets PO_ErrMsg, and, for the
    ''' input checks, also sets PO_FocusCtl to the control at fault. Exit Try jumps to the Return,
    ''' so the first failing check wins.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        '
        '-------------------------------------------------------------------------------
        '   検索条件チェック
        '-------------------------------------------------------------------------------
        Dim lngFncRtn As Integer = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '運用情報取得
            Call FK01_GetUnyoInfoComm(PO_ErrMsg)

            ' The range is checked only when both ends are filled; a blank end means unbounded.
            ' The comparison is by string, so equal-length codes such as "00100" and "00050" put
            ' From after To and raise the error.
            If txtTokskCd_Fr.Text.Trim <> "" AndAlso txtTokskCd_To.Text.Trim <> "" Then
                If txtTokskCd_Fr.Text > txtTokskCd_To.Text Then
                    PO_FocusCtl = txtTokskCd_To
                    PO_ErrMsg = "得意先の範囲指定が不正です。"
                    Exit Try
                End If
            End If

            ' The sales date is the only required input; an empty box returns with focus on it.
            If txtDenYmd.Value Is Nothing Then
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日を入力して下さい。"
                Exit Try
            End If

            'データ入力可能範囲チェック
            If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > txtDenYmd.Text Then
                '入力可能年月日下限以降の日付以外入力不可
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                Exit Try
            End If
            If Trim(gunyINP_MAX_YMD) <> "" AndAlso txtDenYmd.Text > gunyINP_MAX_YMD Then
                '入力可能年月日上限以前の日付以外入力不可
                PO_FocusCtl = txtDenYmd
                PO_ErrMsg = "売上日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                Exit Try
            End If

            ' Reached only when every check has passed.
            lngFncRtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return lngFncRtn

    End Function

#Region "F10テキスト作成処理"

    ''' <summary>
    ''' 作成されたテキストファイルをNotePadで開く
    ''' </summary>
    Private Sub ResultFileOpen_By_NotePad()

        Try
            Call FK01_WriteOpeLog("テキスト", "作成リスト出力," & _
                                         " 得意先コード: " & txtTokskCd_Fr.Text & " ～ " & txtTokskCd_To.Text & "," & _
                                         " 売上日: " & txtDenYmd.Text & "," & _
                                         " 伝票事業所: " & cboJigyou.Text)

            ' Launches Notepad with the list path as its argument. The file is not checked first,
            ' so a missing file is handled by Notepad itself.
            System.Diagnostics.Process.Start("NotePad.exe", m_sResultFileFullPath)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            ' Launch failures are reported directly here, because this method returns nothing to
            ' its caller.
            MessageBox.Show(ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name, _
                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' ドロップダウンが展開されていないコンボボックスでBackSpaceキー、Deleteキー押下で先頭が空のコンボボックスを空にする
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown

        ' While the dropdown is open, Delete and Backspace are left to the control itself.
        If GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' The key is marked handled, so the combo does not apply its own Delete or
                ' Backspace behaviour.
                e.Handled = True

                Dim cbo As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)

                ' Index 0 is the blank first entry; selecting it clears the office. Modified is
                ' set so the change counts as a user edit. Disabled, read-only or already-blank
                ' combos are left unchanged.
                If cbo.Enabled = True AndAlso cbo.ReadOnly = False AndAlso cbo.SelectedIndex <> 0 Then
                    cbo.SelectedIndex = 0
                    cbo.Modified = True
                End If

                cbo = Nothing
        End Select

    End Sub

End Class
