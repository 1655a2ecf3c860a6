' Program entry point. It blocks a second copy with a named mutex, runs common initialization,
' then shows the main form in a message loop and writes start and finish log entries. The shared
' members hold the set-product class used by the entry dialog and the permission flags. Any error
' message is shown once in Finally, and the mutex is released there only if it was acquired.
Option Strict On
Option Explicit On

Module MDL_M59_Main
    Public Const C_MSGBOX_TITLE As String = "セット品登録"
    Public Const C_PG_ID As String = "M59"
    Dim m_mutex As System.Threading.Mutex
    Public m_clsKouseiHin As CLS_M59_KouseiHin
    Public m_clsHin As CLS_M52_Hin           '商品マスタクラス

    Public m_kengenHyj As Boolean   '権限（表示系）
    Public m_kengenAdd As Boolean   '権限（追加系）
    Public m_kengenEdt As Boolean   '権限（編集系）
    Public m_kengenDel As Boolean   '権限（削除系）

    Sub Main()
        Dim strMsg As String = ""
        Dim strMutexName As String
        Dim b_flag As Boolean = False

        Try
            'アプリケーションの二重起動を禁止
            b_flag = False
            ' Backslashes are removed because the mutex name's prefix part uses them. Including
            ' the directory lets copies installed in different folders run side by side.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout makes this a non-blocking test. False means another instance already
            ' owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                b_flag = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_M59_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                b_flag = True
            End If

            '初期処理
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'PG_ID設定
            gstrPgID = C_PG_ID

            ' A nonzero result ends startup. Finally still shows any strMsg and releases the
            ' mutex.
            If FK01_Initialize(True, strMsg) <> 0 Then
                Exit Sub
            End If
            'Log Start
            FK01_WriteOpeLog("起動", "")
            'Form生成
            Using frm As New SetProductForm
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without running.
                If frm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using
            'ログ書込み
            FK01_Finalize()

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ToString()

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_M59_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Released only when owned, since ReleaseMutex throws for a mutex this thread does not
            ' hold.
            If b_flag Then m_mutex.ReleaseMutex()
        End Try

    End Sub

End Module
