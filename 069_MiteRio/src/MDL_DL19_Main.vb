Imports System.Threading
''' <summary>
''' The start of DL19 (受注別請求書), as the menu starts it: FkHb_DL19.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what MDL_DL18_001 reads: the conditions and print options, and the progress form.
''' </summary>
Module MDL_DL19_Main

    Public Const C_MSGBOX_TITLE As String = "受注別請求書"
    Public Const C_PG_ID As String = "DL19"
    Public Const RTN_OK As Integer = 0
    Public Const RTN_ERR As Integer = -255

    ''' <summary>
    ''' The Joken type comes from MDL_DL18_001; FRM_DL19_001 fills it through Initialize and copies
    ''' the screen back into it before issuing.
    ''' </summary>
    Public m_Joken As New MDL_DL18_001.Joken     '条件・印字オプション
    Public m_frmSyori As FRM_COM09_001 = Nothing  '進捗

    Private m_mutex As Mutex

    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' The mutex name is the exe path with its backslashes removed, since a backslash in a
            ' mutex name marks a namespace such as Global\; a second copy from the same folder
            ' finds the mutex held, WaitOne(0) returns False at once, and that copy quits.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Set only after the mutex is acquired, so Finally releases only a mutex this process
            ' owns.
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim objForm As New FRM_DL19_001
            ' An Abort result set while the form was being built means it is disposed without
            ' being run.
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
