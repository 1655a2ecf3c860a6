''' <summary>
''' The start of a program whose part holds only its screen (a C# designer piece, no Sub Main of its
''' own), in the pattern of the other programs' Sub Main: one copy per folder (mutex), gstrPgID,
''' FK01_Initialize with the start arguments, the operation log, the screen registered for this
''' terminal once shown (C14_ACTIVE_PG, as the menu looks for it), FK01_Finalize.
''' </summary>
Public Module StartForm

    Public Sub Run(ByVal PI_PgID As String, ByVal PI_Title As String, ByVal PI_NewForm As Func(Of Form))

        Dim strMsg As String = ""
        Dim mutex As System.Threading.Mutex = Nothing
        Dim flgMutex As Boolean = False

        Try
            ' Backslashes are not allowed in a mutex name except for the Global\ or Local\ prefix.
            mutex = New System.Threading.Mutex(False, Replace(Application.StartupPath & IO.Path.GetFileName(Application.ExecutablePath), "\", ""))
            If mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            flgMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = PI_PgID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Try
            FK01_WriteOpeLog("起動", "")

            Using frm As Form = PI_NewForm()
                AddHandler frm.Shown, Sub()
                                          Dim strErr As String = ""
                                          If FK01_UpdateActivePG(gstrPgID, frm.Handle, strErr) < 0 Then
                                              MessageBox.Show(strErr, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                          End If
                                      End Sub
                Application.Run(frm)
            End Using

            FK01_Finalize()

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & "StartForm.Run"
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If flgMutex Then mutex.ReleaseMutex()
        End Try

    End Sub

End Module
