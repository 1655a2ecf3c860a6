' Starts the receipt program as a single instance. A named mutex built from the executable's
' folder and name stops a second copy. After common initialization and an operation log entry, the
' main form runs its message loop, and common finalization follows when it closes. The
' module-level tables and the m_Joken conditions are state shared with the query module. Any error
' text gathered along the way is shown once in Finally.
Imports GrapeCity.Win.Editors



Module MDL_DL15_Main

    Public Const C_MSGBOX_TITLE As String = "領収書"
    Public Const C_PG_ID As String = "DL15"

    Private m_mutex As System.Threading.Mutex

    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    Public m_dtMeisai As DataTable
    Public m_Joken As VoucherQueries.Joken

    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"
    Public m_DocmentNm As String = "領収書"
    Public m_shtNm As String = "領収書"
    Public m_pageRowArr As Integer = 49
    Public m_meisaiCntArr As Integer = 0

    Public m_frmSyori As FRM_COM09_001 = Nothing


    <STAThread>
    Public Sub Main()

        Dim WkErrText As String = ""

        Dim MutexName As String
        Dim MutexCreated As Boolean = False

        Try

            MutexCreated = False

            ' Backslashes are removed because Windows reserves them in object names for the
            ' Global\ or Local\ prefix. Keeping the folder in the name makes the lock apply per
            ' install location.
            MutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, MutexName)

            ' WaitOne(0) tests the mutex without blocking. On failure MutexCreated stays False, so
            ' Finally does not release a mutex this process never acquired.
            If Not m_mutex.WaitOne(0, False) Then

                MutexCreated = False

                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                MutexCreated = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID

                ' A nonzero result jumps straight to Finally, which shows whatever WkErrText the
                ' call filled in.
                If FK01_Initialize(True, WkErrText) <> 0 Then
                    Exit Try
                End If

                FK01_WriteOpeLog("起動", "")

                Using frmMain = New ReceiptIssueForm
                    ' If the form set DialogResult to Abort while it was being created,
                    ' Application.Run is skipped and the form is only disposed.
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

                ' FK01_Finalize runs only on a normal close. An exception jumps past it to Catch.
                FK01_Finalize()
            End If

        Catch ex As Exception

            ' Frame 0 is Main itself, so the message ends with this method's signature.
            Dim objThisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            WkErrText = ex.Message & vbCrLf & vbCrLf & objThisMethod.GetMethod().ToString()

        Finally
            If WkErrText <> "" Then
                MessageBox.Show(WkErrText, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Releasing a mutex the thread does not own throws ApplicationException, hence the
            ' flag check.
            If MutexCreated = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try


    End Sub


End Module
