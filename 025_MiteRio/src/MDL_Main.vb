' Starts the order-reference application as a single instance. A named mutex keyed to the
' executable's path blocks a second copy; then shared initialization runs, a start entry is
' logged, and the main form runs before finalization. Any error text is shown once by the Finally
' block, which releases the mutex only if this process acquired it.
Imports System.Data.SqlClient
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO
Imports GrapeCity.Framework.InputMan.Win.EventArgs

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "発注参照"
    Public Const C_PG_ID As String = "D21S"

    Private m_mutex As System.Threading.Mutex

    Public g_sMemo As String = ""

    <STAThread()>
    Public Sub Main()

        '----------初期処理開始----------
        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim IsMutexLocked As Boolean = False

        Try

            IsMutexLocked = False
            'Mutex初期化部分開始
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            'Mutex初期化部分終了

            '二重起動をチェックする
            If Not m_mutex.WaitOne(0, False) = True Then

                IsMutexLocked = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try

            End If

            IsMutexLocked = True

            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            '----------初期処理開始----------
            FK01.gstrPgID = C_PG_ID

            ' A nonzero result ends startup; any text left in strErrMsg is shown by Finally.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            Dim frm As New OrderReferenceForm

            If frm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            FK01.FK01_Finalize()
            '----------終了処理終了----------

            Exit Try

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)        '発生した関数を取得
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' ReleaseMutex throws when the mutex is not owned, hence the flag.
            If IsMutexLocked Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
