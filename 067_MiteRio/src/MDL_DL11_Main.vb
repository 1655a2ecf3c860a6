''' <summary>
''' Starts the delivery-slip print program: Main allows only one running copy through a named mutex,
''' runs the shared FK01 setup, shows the print form until it closes, then calls FK01_Finalize. The
''' public tables, query conditions, form reference and flag are module-wide state for the rest of
''' the program. Both ini key arrays list their six keys in the same order as the six document title
''' constants.
''' </summary>
Module MDL_DL11_Main


    Public Const C_MSGBOX_TITLE As String = "納品書"
    Public Const C_PG_ID As String = "DL11"

    Public Const C_DOCUMENT_TITLE_SEI As String = "納品書"
    Public Const C_DOCUMENT_TITLE_HIKAE As String = "納品書(控)"
    Public Const C_DOCUMENT_TITLE_JURYO As String = "受領書"
    Public Const C_DOCUMENT_TITLE_SEIQ As String = "請求書"
    Public Const C_DOCUMENT_TITLE_NOUHIN_KARI As String = "(仮)納品書"
    Public Const C_DOCUMENT_TITLE_JURYO_KARI As String = "(仮)受領書"

    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable
    Public m_dtMeisai As DataTable

    Public m_Joken As New SlipPrintQuery.Joken

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Private m_mutex As Threading.Mutex
    Public m_iniKeyInsatuOn() As String = {
         "ZenkaiInsatuOn_Sei" _
        , "ZenkaiInsatuOn_Hikae" _
        , "ZenkaiInsatuOn_Juryo" _
        , "ZenkaiInsatuOn_Seiq" _
        , "ZenkaiInsatuOn_NouhinKari" _
        , "ZenkaiInsatuOn_JuryoKari"
    }
    Public m_iniKeyPrinterNm() As String = {
         "ZenkaiPrinterName_Sei" _
        , "ZenkaiPrinterName_Hikae" _
        , "ZenkaiPrinterName_Juryo" _
        , "ZenkaiPrinterName_Seiq" _
        , "ZenkaiPrinterName_NouhiinKari" _
        , "ZenkaiPrinterName_JuryoKari"
    }
    Public m_sokuden As Boolean = False

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""

        Dim fExit As Boolean = False

        Try
            '二重起動の抑止
            fExit = False
            ' The mutex name is the exe's folder and file name with backslashes removed, so only
            ' copies started from the same location collide.
            m_mutex = New Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' WaitOne with a zero timeout checks without blocking; False means another running
            ' copy already owns the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                ' fExit stays False so Finally does not release a mutex this process never
                ' acquired.
                fExit = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'アプリケーションを終了する
                Application.Exit()
            Else
                '排他した
                fExit = True
                'コントロールを表示する際に視覚効果を使用するように設定
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID

                '初期処理
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    ' A nonzero result from FK01_Initialize ends Main early, but Finally still
                    ' shows any message left in strErrMsg and releases the mutex.
                    Return
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Using frmMenu As DeliveryDocumentPrintForm = New DeliveryDocumentPrintForm()
                    '初期処理でエラーの場合は画面を表示しない
                    If frmMenu.DialogResult <> DialogResult.Abort Then
                        ' Only constructing the form can have set Abort, so a failed form setup
                        ' skips Application.Run entirely.
                        Application.Run(frmMenu)
                    End If
                End Using

                '終了処理
                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            Dim trace As New StackTrace
            ' Frame 0 of a fresh StackTrace is Main itself, so the message names this method, not
            ' where the exception arose.
            Dim sf As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                'エラーメッセージを表示
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Release only after a successful WaitOne, because releasing a mutex the thread does
            ' not own throws.
            If fExit = True Then
                '排他を解除する
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
