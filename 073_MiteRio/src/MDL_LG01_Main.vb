''' <summary>
''' Runs the program as a single instance, then initializes shared state, shows the schedule form
''' and finalizes. A named mutex keyed on the executable's path blocks a second launch, and the
''' Finally block releases it only when this run acquired it. The module also holds status label
''' constants, a shared search-condition object, a processing-form reference and the display colors.
''' </summary>
Module MDL_LG01_Main

    Public Const C_MSGBOX_TITLE As String = "商品予定表"
    Public Const C_PG_ID As String = "LG01"

    Public Const C_STATUS_JYUZAN As String = "受残"
    Public Const C_STATUS_URI As String = "貸中"
    Public Const C_STATUS_URI_HAN As String = "販売"
    Public Const C_STATUS_URI_HENPIN As String = "返品"
    Public Const C_STATUS_URI_HEN As String = "返済"
    Public Const C_STATUS_SYU_YOYAKU As String = "修予"
    Public Const C_STATUS_SYU As String = "修中"
    Public Const C_STATUS_SYU_SUMI As String = "修済"
    Public Const C_STATUS_HTU_YOYAKU As String = "発予"
    Public Const C_STATUS_HTU As String = "発残"
    Public Const C_STATUS_SIR As String = "仕貸"
    Public Const C_STATUS_SIR_HAN As String = "仕入"
    Public Const C_STATUS_SIR_HENPIN As String = "仕返"

    Private m_mutex As System.Threading.Mutex

    Public m_Joken As MDL_LG01_001.Joken = Nothing

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_colorMitumori As Color = Color.Green
    Public m_colorYoyaku As Color = Color.Purple
    Public m_colorJyuZan As Color = Color.Black
    Public m_colorUri As Color = Color.Blue
    Public m_colorUriHen As Color = Color.Red
    Public m_colorSyuYoyaku As Color = Color.Brown
    Public m_colorSyu As Color = Color.Brown
    Public m_colorSyuSumi As Color = Color.Brown

    'エントリーポイント
    <STAThread>
    Public Sub Main()

        Dim strMsg As String = ""        '(O)メッセージ 

        Dim bln_mutex As Boolean = False

        Try
            bln_mutex = False
            ' Backslashes are stripped because a mutex name treats them as namespace separators;
            ' for example, folder "C:\Tools" and assembly "LG" give the key "C:ToolsLG.exe".
            Dim strKey As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strKey)

            ' A zero timeout tests ownership without blocking, so a False result means another
            ' process already holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then

                bln_mutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub

            End If

            ' The flag is set only after ownership is taken, because ReleaseMutex throws when the
            ' calling thread does not own the mutex.
            bln_mutex = True

            ''Windows XP風にコントロールを表示する
            Application.EnableVisualStyles()
            ''レガシーなモードは使用しない
            Application.SetCompatibleTextRenderingDefault(False)

            'グローバル変数へPG-ID設定
            gstrPgID = C_PG_ID

            '初期処理
            If FK01_Initialize(True, strMsg) <> 0 Then
                'エラー
                Return
            End If

            '操作ログ
            FK01_WriteOpeLog("起動", "")

            '商品予定フォーム表示
            Using frm As New ProductScheduleForm()
                ' If the form set its DialogResult to Abort while it was being built, the message
                ' loop is skipped.
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            '終了処理
            FK01_Finalize()

        Catch ex As System.Exception

            ' Frame 0 of a new trace is Main itself, so the message names Main and not the method
            ' that threw.
            Dim trace As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & trace.GetMethod.ToString

        Finally

            ' This also runs after the early Return, so a message that initialization placed in
            ' strMsg is still shown.
            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            If bln_mutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
