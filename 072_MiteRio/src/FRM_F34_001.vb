' Runs the handheld link process from a single form. The constructor opens the HandyDB connection,
' creates the shared data-access classes and loads the slip-type and tax-class data; any failure
' leaves a message that the Finally block shows before setting DialogResult to Abort. The Execute
' button or F5 disables the form and starts bgwKousin, which runs four import steps and then the
' master update in a fixed order. RunWorkerCompleted re-enables the form and shows the entries
' from the shared g_logSyori, g_logTime and g_logMsg lists. Load and FormClosing restore and save
' the window geometry in the program's ini file.
Option Explicit On

Public Class FRM_F34_001

    ''' <summary>モード</summary>
    Private Enum MyMode
        ''' <summary>初期表示後エラーで閉じる場合</summary>
        InitErr
        ''' <summary>初期表示直後</summary>
        Init
        ''' <summary>確定処理後</summary>
        Kakutei
    End Enum

    ''' <summary>モード</summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' ロード
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' strMsg is the constructor's only failure signal: every early Exit Sub still passes
        ' through Finally, which warns and aborts only when strMsg is non-empty.
        Dim strMsg As String = ""
        Dim intSts As Integer
        Try

            Me.Text = lblFrmTitle.Text
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'DB接続設定（HandyDB）
            m_cnnTempDB = New Com01()
            ' A negative status means the udl file in gstrRegDirNm could not be applied, and the
            ' connection object's own error text becomes the warning.
            intSts = m_cnnTempDB.SetConnectionString("", gstrRegDirNm & "\HandyDB.udl")
            If intSts < 0 Then
                strMsg = m_cnnTempDB.ErrorMessage
                Exit Sub
            End If
            m_cnnTempDB.m_logDir = gstrMyLogDirNm
            ' Formatting with the invariant culture gives a four-digit year and a two-digit month
            ' whatever the system culture is, so each calendar month gets its own error log file.
            m_cnnTempDB.m_logFileNm = "HandyDBErr_" & Today.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log"

            'データアクセス・クラス：ｸﾘｯﾌﾟ・ｳﾘｯﾌﾟｽﾃｰｼｮﾝﾏｽﾀｸﾗｽ
            g_clsUri = New CLS_D11_Uri(gcnnMain)

            'データアクセス・クラス：出荷条件変更ﾏｽﾀｸﾗｽ
            g_clsHtu = New CLS_D21_Htu(gcnnMain)

            'データアクセス・クラス：出荷指示ﾏｽﾀｸﾗｽ
            g_clsSir = New CLS_D31_Sir(gcnnMain)

            'データアクセス・クラス：入荷指示ﾏｽﾀｸﾗｽ
            g_clsNsk = New CLS_D41_Nsk(gcnnMain)

            '伝区マスタの仕入データ取得
            intSts = FK07_SetDenkuLst("1", g_DenkuSir, Nothing, strMsg, 1, "", False)
            ' Status 15 is replaced by a specific message. Any other non-zero status keeps
            ' whatever strMsg holds after the call, and if that is empty the form is neither
            ' warned about nor aborted.
            If intSts <> 0 Then
                If intSts = 15 Then
                    strMsg = "システムエラーです。" & ControlChars.CrLf &
                             "（伝区マスタの仕入データが不足しています。）"
                End If
                Exit Sub
            End If

            '課税区分マスタ取得
            intSts = FK14_SetKazeiInfo(g_KazeiAll, strMsg)
            If intSts <> 0 Then
                If intSts = 15 Then
                    strMsg = "システムエラーです。" & ControlChars.CrLf &
                             "（課税区分マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            'ログファイルの削除
            FK01_KillOldLog("HandyRenkei_JikkoLog_")
            FK01_KillOldLog("HandyRenkei_ErrLog_")

            'コントロール初期化
            Call InitControl(strMsg)

            ' If InitControl reports an error, the mode is still switched to Init, and Finally
            ' then shows the message and sets Abort.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method running this line, so the message ends with
            ' this class and method name.
            Dim st = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_F34_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim strData As String = ""
        Try
            Dim intSts As Integer

            ' A negative result skips the geometry restore, and the window keeps its designer size
            ' and position.
            intSts = FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg)
            If intSts < 0 Then
                Exit Sub
            End If

            ' WindowState was saved with CStr on the enum, so it holds the number as text. For
            ' example, Maximized is stored as "2" and matches CStr(FormWindowState.Maximized).
            intSts = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strData)

            If intSts = 0 And strData <> "" Then
                ' A saved Minimized state falls through both branches, so the form never opens
                ' minimized and the stored size and position are ignored in that case.
                If strData = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strData <> CStr(FormWindowState.Minimized) Then
                    'Normal
                    '画面サイズ取得
                    intSts = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strData)
                    ' Each dimension is applied only when its own key was read and is non-empty,
                    ' so a partly written ini restores only the values it has.
                    If intSts = 0 And strData <> "" Then
                        Me.Width = CInt(strData)
                    End If
                    intSts = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strData)
                    If intSts = 0 And strData <> "" Then
                        Me.Height = CInt(strData)
                    End If
                    'Locationを指定（0,0で固定）する場合は下記4行すべてコメント
                    intSts = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strData)
                    If intSts = 0 And strData <> "" Then
                        Me.Top = CInt(strData)
                    End If
                    intSts = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strData)
                    If intSts = 0 And strData <> "" Then
                        Me.Left = CInt(strData)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim st = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        End Try
    End Sub

    Private Sub FRM_F34_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' All five values are written whatever the state is. A maximized window therefore saves
        ' its maximized bounds, which Load ignores because it only restores them for a normal
        ' state.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    Private Sub FRM_F34_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F5 is ignored while a custom drop-down is open or while the form is disabled. The form
        ' stays disabled from btnJikko_Click until RunWorkerCompleted, so F5 cannot start a second
        ' run.
        If GetCustomControlIsDroppedDown(ActiveControl) = True Then
            Exit Sub
        End If
        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                btnJikko_Click(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' モードを変更する
    ''' </summary>
    ''' <param name="PI_Mode">新しいモード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try

            ' InitErr and Init set F5 to F11 to OutOfUse in the same way and differ only in
            ' whether pnl1 is shown. Any other mode, Kakutei included, only produces the warning.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'エラーで閉じる場合
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    'クリア直後
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                             "PI_Mode = " & CStr(PI_Mode) & "  " &
                             "SubChangeModeプロシージャ"
            End Select

            ' The mode is stored even after the warning case. An exception before this line leaves
            ' the previous mode in place.
            m_mode = PI_Mode         '変更の最後にモードを保存

        Catch ex As Exception
            Dim st = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <remarks></remarks>
    Private Sub InitControl(ByRef PO_ErrMsg As String)

        Try
            ' The message is cleared first, so an empty PO_ErrMsg on return means success.
            PO_ErrMsg = ""

            Me.RichTextBox1.Text = ""

        Catch ex As Exception
            Dim st = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        End Try
    End Sub

    ''' <summary>
    ''' These base-form function-key hooks take no action here, so the run is started only through
    ''' btnJikko or the F5 handling in KeyDown.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()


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


    End Sub

    Protected Overrides Sub SubF11Syori()


    End Sub

    Private Sub pnlTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles pnlTitle.MouseDown
        ' A right-click on the title panel opens the context menu at the cursor position relative
        ' to the panel.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.ContextMenuStrip_Main.Show(Me.pnlTitle, e.X, e.Y)
        End If
    End Sub

    Private Sub 中継ﾃﾞｰﾀ確認ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 中継ﾃﾞｰﾀ確認ToolStripMenuItem.Click
        Dim frm As FRM_F34_002
        Dim strPassword As String

        frm = New FRM_F34_002
        strPassword = InputBox("パスワードを入力してください", "ハンディ連携処理")
        ' Both sides are lowercased, so the match ignores case. The first accepted entry opens
        ' FRM_F34_002 with data update allowed, the second opens it view-only, and both show it
        ' modelessly.
        If strPassword.ToLower = "@MAGIC@lornefen".ToLower Then
            frm.m_Kyoka_DataUpdate = True
            frm.Show()
        ElseIf strPassword.ToLower = "@MAGIC@".ToLower Then
            frm.m_Kyoka_DataUpdate = False
            frm.Show()
        Else
            ' Any other input, including the empty string InputBox returns on Cancel, disposes the
            ' unshown form.
            frm.Dispose()
        End If
    End Sub

    Private Sub btnJikko_Click(sender As Object, e As EventArgs) Handles btnJikko.Click

        Dim strMsg As String = ""

        Try
            Me.RichTextBox1.Text = ""

            ' Disabling the form blocks the button and F5 until RunWorkerCompleted restores it.
            ' Finally undoes this only when starting the worker failed.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            Dim intCnt As Integer
            intCnt = g_logSyori.Count

            ' RunWorkerAsync returns at once. All cleanup happens in RunWorkerCompleted, which
            ' runs after DoWork finishes.
            Me.bgwKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        Finally
            If strMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                MessageBox.Show(strMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Private Sub bgwKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKousin.DoWork
        Dim strMsg As String = ""

        ' The steps run in order inside one Try: the four handheld-to-main inspection imports
        ' (shipping, returns, receiving, stocktaking), then the master export. An exception stops
        ' every later step, and the error text is shown from the worker thread.
        Try
            '検品    出荷 指示                :ハンディ ==> ふくろう
            Call MDL_F34_003_SYUKKA.ProcSyukkaKenpin()

            '検品    返品                     :ハンディ ==> ふくろう
            Call MDL_F34_004_HENK.ProcHenkyakKenpin()

            '検品    入荷                     :ハンディ ==> ふくろう
            Call MDL_F34_005_NYUKA.ProcNyukaKenpin()

            '検品    棚卸                     :ハンディ ==> ふくろう
            Call MDL_F34_006_TANA.ProcTanaKenpin()

            'ふくろう発 マスタ                :ふくろう ==> ハンディ
            Call MDL_F34_002_MASTER.ProcUpdate_Master()

        Catch ex As Exception
            Dim st = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgwKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKousin.ProgressChanged
    End Sub

    Private Sub bgwKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKousin.RunWorkerCompleted

        Try
            ' The form is restored first, whether or not DoWork failed, so the UI never stays
            ' locked after a run.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If g_logSyori.Count > 0 Then
                Dim i As Integer
                ' g_logSyori, g_logTime and g_logMsg are treated as parallel lists, so index i
                ' must exist in all three. Each entry goes to the text box and to the error log.
                For i = 0 To g_logSyori.Count - 1
                    Me.RichTextBox1.Text &= g_logTime(i) & "  " & g_logSyori(i) & ControlChars.CrLf &
                                            g_logMsg(i) & ControlChars.CrLf

                    WriteErrorLog(g_logSyori(i) & "   [" & g_logTime(i) & "]" & ControlChars.CrLf & g_logMsg(i))

                    ' Every entry restores the window to Normal and brings it to the front, so a
                    ' minimized form reappears whenever the run produced entries.
                    Me.WindowState = FormWindowState.Normal
                    Me.BringToFront()

                Next

                If g_logSyori.Count > 0 Then
                    Me.RichTextBox1.SelectionStart = Me.RichTextBox1.Text.Length
                    Me.RichTextBox1.Focus()
                    Me.RichTextBox1.ScrollToCaret()
                End If
                ' The lists are cleared only after display, so entries do not carry over into the
                ' next run's output.
                g_logSyori.Clear()
                g_logTime.Clear()
                g_logMsg.Clear()
            End If

            ' The completion message is shown even when entries were listed. Any exception in this
            ' handler is swallowed, and then this message is skipped.
            MessageBox.Show("実行しました", "ハンディ連携処理", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            '何もしない
        End Try

    End Sub


End Class
