Imports System.Threading
''' <summary>
''' The start of DL21 (注文書), as the menu starts it: FkHb_DL21.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what MDL_DL21_001 and the screens read and fill: the conditions, the purchase orders found,
''' those chosen to issue and their lines, the progress form and the INI keys of each document.
''' </summary>
Module MDL_DL21_Main

    Public Const C_MSGBOX_TITLE As String = "注文書"
    Public Const C_PG_ID As String = "DL21"

    Public m_Joken As New MDL_DL21_001.Joken     '検索条件・印字オプション
    Public m_dtDenpyo As DataTable              '検索した発注
    Public m_dtPrintOn As DataTable             '発行する発注（HDATA_NO）
    Public m_dtMeisai As DataTable              '発行する発注の明細
    Public m_frmSyori As FRM_COM09_001 = Nothing '進捗

    ''' <summary>INI keys per document: index 0 見積依頼書, 1 注文書 (the order of m_chkInsatuOn / m_cboPrinter).</summary>
    Public m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Irai", "ZenkaiInsatuOn_Chumon"}
    Public m_iniKeyPrinterNm() As String = {"ZenkaiPrinterName_Irai", "ZenkaiPrinterName_Chumon"}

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

            Dim objForm As New FRM_DL21_001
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
