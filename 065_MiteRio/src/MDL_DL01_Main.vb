' Starts the quotation print program. Main blocks a second instance with a named mutex, sets up
' the FK01 environment, logs the start, runs the print form until it closes, and then calls the
' finalize step. Any exception text is shown in a message box from Finally, and the mutex is
' released only when this instance acquired it. The public fields hold the condition, the
' processing form and three DataTables for use by other code.
Option Strict On
Imports System.Threading
Imports System.Diagnostics

''' <summary>
'''メインモジュール
''' </summary>
''' <remarks>
''' </remarks>

Module MDL_DL01_Main

    '定数
    Public Const C_MSGBOX_TITLE As String = "見積書"                                 'MessageBoxのタイトル
    Public Const C_PG_ID As String = "DL01"                                          'このPGのID


    ''' <summary>タイトル文字（正）</summary>
    Public Const C_DOCUMENT_TITLE_SEI As String = "見積書"

    ''' <summary>タイトル文字（控）</summary>
    Public Const C_DOCUMENT_TITLE_HIKAE As String = "見積書_控"

    ''' <summary>タイトル文字（FAX送信案内）</summary>
    Public Const C_DOCUMENT_TITLE_FAX As String = "FAX送信案内"

    '二重起動防止用
    Private m_mutex As Mutex

    Public m_Joken As QuotationReportData.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    Public m_dtMeisai As DataTable

    ''' <summary>
    ''' メインモジュール
    ''' </summary>
    ''' <remarks>
    ''' アプリケーションの開始位置
    ''' </remarks>
    <STAThread()>
    Public Sub Main()
        Dim errMessage As String = "" 'エラーメッセージ
        Dim strAplName As String      'アプリケーション名
        Dim blnMutex As Boolean = False

        Try
            '二重起動チェック
            blnMutex = False
            ' Backslashes are removed because a mutex name treats them as namespace separators.
            ' For example, directory "C:\Tools" with assembly "Est" gives "C:ToolsEst.exe", so
            ' copies started from different folders do not block each other.
            strAplName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New Mutex(False, strAplName)
            ' A timeout of 0 returns at once, and False means another process already owns the
            ' mutex.
            If m_mutex.WaitOne(0, False) = False Then
                Dim strMsg As String = "このアプリケーションを複数起動することはできません"
                blnMutex = False
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End If
            ' This flag is set only after ownership is acquired, so Finally never releases a mutex
            ' this instance does not own, which would throw.
            blnMutex = True
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'プログラムIDの設定
            FK01.gstrPgID = C_PG_ID

            '初期処理
            If (FK01.FK01_Initialize(True, errMessage) <> 0) Then
                ' Leaving here skips the finalize call, but Finally still runs.
                Exit Sub
            End If

            '操作ログ
            FK01.FK01_WriteOpeLog("起動", "")

            Using Form As New EstimatePrintForm
                ' The form's constructor can set Abort to stop the message loop from starting.
                If Form.DialogResult <> DialogResult.Abort Then
                    'フォームが終了ステータス以外なら、フォームを実行する
                    Call Application.Run(Form)
                End If
            End Using

            '終了時処理
            FK01.FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 of a freshly built StackTrace is Main itself, not the frame where the
            ' exception was thrown.
            Dim st As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMessage = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally
            ' An empty string means no error.
            If errMessage <> "" Then
                'エラーが発生していれば
                MessageBox.Show(errMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    '接頭語が変更される項目の前回印字区分INIキー
    Public m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Sei", _
                                           "ZenkaiInsatuOn_Hikae", _
                                           "ZenkaiInsatuOn_FAX"}
    '接頭語が変更される項目のプリンタ名INIキー
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinterName_Sei", _
                                            "ZenkaiPrinterName_Hikae", _
                                            "ZenkaiPrinterName_FAX"}

    '速プログラムの使用フラグ
    Public m_sokuden As Boolean = False
End Module
