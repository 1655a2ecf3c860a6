''' <summary>
''' The start of F33 (一括計上処理), as the menu starts it: FkHb_F33.exe "KaiCd InpMan Tanmatu TanmatuName".
''' </summary>
Module MDL_F33_Main

    Public Const C_MSGBOX_TITLE As String = "一括計上処理"
    Public Const C_PG_ID As String = "F33"
    Private m_mutex As System.Threading.Mutex

    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim fTargetReleaseMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' A timeout of 0 tests ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The Return runs Finally. The flag is still False there, so a mutex this process
                ' does not own is not released.
                Return
            End If
            ' The flag is set only once the mutex is owned, because ReleaseMutex on a mutex that
            ' is not owned throws.
            fTargetReleaseMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' Exit Sub inside Try still runs Finally, which shows any message FK01_Initialize left
            ' in strMsg.
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Using objFrm As New FRM_F33_001
                ' A form that set DialogResult to Abort while it was being built is disposed
                ' without being shown.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            FK01.FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main, not the place
            ' where the exception was thrown.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If fTargetReleaseMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
