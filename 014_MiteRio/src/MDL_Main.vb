''' <summary>The start of D33 (仕入返却入力), as the menu starts it, in the pattern of D13's.</summary>
Module MDL_Main

    Public Const C_MSGBOX_TITLE = "仕入返却入力"
    Public Const C_PG_ID As String = "D33"
    Private m_mutex As Threading.Mutex

    <STAThread()>
    Public Sub Main()

        Dim strMSG As String = ""
        Dim strMutexName As String
        Dim boolMutexCreated As Boolean = False

        Try
            boolMutexCreated = False

            ' Here + joins the strings as & does elsewhere; backslashes are then removed so the
            ' whole path forms one mutex name.
            strMutexName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")

            m_mutex = New Threading.Mutex(False, strMutexName)
            If m_mutex.WaitOne(0, False) = False Then
                boolMutexCreated = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Try still runs Finally, where the False flag prevents releasing a mutex
                ' this process does not own.
                Exit Try
            Else
                boolMutexCreated = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            ' A nonzero result skips the form and FK01_Finalize; the text the call left in strMSG
            ' is shown in Finally.
            If FK01_Initialize(True, strMSG) <> 0 Then
                Exit Try
            End If

            '画面遷移ログの出力
            FK01_WriteOpeLog("起動", "")


            Dim frmForm As New FRM_D33_001


            ' With no Using block, the form is disposed explicitly only on the Abort path; on the
            ' other path it is handed to Application.Run.
            If frmForm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                Application.Run(frmForm)
            Else
                frmForm.Dispose()
            End If

            'Finalize処理
            FK01_Finalize()


        Catch ex As System.Exception
            Dim stFrame As New System.Diagnostics.StackTrace
            ' Frame 0 of a trace taken here is Main itself, not the method that threw.
            strMSG = ex.Message & vbCrLf & vbCrLf & stFrame.GetFrame(0).GetMethod.ToString
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If boolMutexCreated Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub


End Module
