Imports System.Threading
''' <summary>
''' The start of DL18 (請求書), as the menu starts it: FkHb_DL18.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what MDL_DL18_001 and the screens read: the conditions and print options, the progress form
''' and the INI keys of each document (index 0 正, 1 控: the order of m_chkInsatuOn).
''' </summary>
Module MDL_DL18_Main

    Public Const C_MSGBOX_TITLE As String = "請求書"
    Public Const C_PG_ID As String = "DL18"
    Public Const RTN_OK As Integer = 0
    Public Const RTN_ERR As Integer = -255
    Public Const ConstFunctionNoErr As Integer = 0      'WebReport 連携の戻り値: 正常
    Public Const ConstFunctionError As Integer = -255   'WebReport 連携の戻り値: 異常

    Public m_Joken As New MDL_DL18_001.Joken     '条件・印字オプション
    Public m_frmSyori As FRM_COM09_001 = Nothing  '進捗

    Public m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Sei", "ZenkaiInsatuOn_Hikae"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinterName_Sei", "ZenkaiPrinterName_Hikae"}

    Private m_mutex As Mutex

    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim objForm As New FRM_DL18_001
            If objForm.DialogResult = DialogResult.Abort Then
                objForm.Dispose()
            Else
                Application.Run(objForm)
            End If

            FK01_Finalize()
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
