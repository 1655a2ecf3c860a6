Imports System.Threading
''' <summary>
''' The start of DL06 (出荷指示書), as the menu starts it: FkHb_DL06.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what MDL_DL06_001 reads and fills: the conditions, the orders found, those chosen to issue and their lines.
''' </summary>
Module MDL_DL06_Main

    Public Const C_MSGBOX_TITLE As String = "出荷指示書"
    Public Const C_PG_ID As String = "DL06"

    Public m_Joken As New MDL_DL06_001.Joken     '検索条件・出力オプション
    Public m_dtDenpyo As DataTable              '検索した受注
    Public m_dtPrintOn As DataTable             '発行する受注（JDATA_NO）
    Public m_dtMeisai As DataTable              '発行する受注の明細
    Public m_sokuden As Boolean = False         '即伝（m_Joken.JDataNo の受注）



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

            Dim objForm As New FRM_DL06_001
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
