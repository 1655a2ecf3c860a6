''' <summary>
''' Starts the DL16 application. It takes a named system mutex so that only one copy runs per
''' executable path, then initializes the shared runtime through FK01_Initialize, logs the start,
''' runs CustomerNoticeForm as the message loop and finalizes. The module also holds the search
''' criteria and data tables that NoticeData reads and fills, so they live for the whole process.
''' Initialization errors and exceptions both end in a single message box in Finally. The mutex is
''' released there only if this process acquired it.
''' </summary>
Module MDL_DL16_Main

#Region "変数宣言"
    '***************************************
    'クラス定数定義
    '***************************************
    Public Const C_MSGBOX_TITLE As String = "得意先ご案内"
    Public Const C_PG_ID As String = "DL16"


    '***************************************
    'クラス変数宣言
    '***************************************
    Private m_mutex As System.Threading.Mutex
    Public m_Joken As NoticeData.Joken = Nothing

    'データ格納用
    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    Public m_dtMeisai As DataTable
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"
    Public m_DocmentNm As String = "得意先ご案内"
    Public m_shtNm As String = "得意先ご案内"

    Public m_pageRowArr As Integer = 74
    Public m_meisaiCntArr As Integer = 25

#End Region

    <STAThread()>
    Public Sub Main()
        '-------------------------------------------------------------------------------
        '   機能：アプリケーションのメイン エントリ ポイントです。
        '   引数：なし
        '   戻値：なし
        '-------------------------------------------------------------------------------
        'エラーメッセージ
        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim MutexGetFlg As Boolean = False

        Try
            MutexGetFlg = False

            '二重起動の回避のための処理
            strMutexNm = Replace(My.Application.Info.DirectoryPath & _
                My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New Threading.Mutex(False, strMutexNm)

            ' WaitOne(0) tests the mutex without waiting; False means another process already owns
            ' it.
            If m_mutex.WaitOne(0, False) = False Then
                MutexGetFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                    C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()

            Else
                MutexGetFlg = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                gstrPgID = C_PG_ID

                ' A nonzero result skips the form and FK01_Finalize; any text left in strErrMsg is
                ' shown in Finally.
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Try
                End If
                FK01_WriteOpeLog("起動", "")

                Using frmMain As New CustomerNoticeForm

                    ' The form runs only if its DialogResult is not already Abort right after
                    ' construction; otherwise control goes straight to FK01_Finalize.
                    If frmMain.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMain)
                    End If
                End Using

                FK01_Finalize()
            End If

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            ' Frame 0 of a newly built StackTrace is Main itself, so the message names this method
            ' rather than the place the exception was thrown.
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex is called only when this process acquired the mutex, because releasing
            ' a mutex it does not own throws.
            If MutexGetFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
