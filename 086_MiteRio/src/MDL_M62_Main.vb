Imports System.Threading
''' <summary>
''' The start of M62 (商品種別登録), as the menu starts it: FkHb_M62.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with the return codes and the choice lists that the screen reads.
''' </summary>
Module MDL_M62_Main

    Public Const C_MSGBOX_TITLE As String = "商品種別登録"
    Public Const C_PG_ID As String = "M62"

    Public Const RTN_OK As Integer = 0
    Public Const RTN_ERR As Integer = -255

    Public m_listHinSyuBnr As New List(Of MstDef.gtypValList)      '商品種別分類の選択リスト
    Public m_listHinSyuSiyo As New List(Of MstDef.gtypValList)     '使用区分の選択リスト

    Private m_mutex As Mutex

    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False
        Try
            '二重起動チェック
            m_mutex = New Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' WaitOne(0) does not wait; False means another process already owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Finally releases the mutex only when this process owns it.
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim objForm As New FRM_M62_001
            ' A form whose DialogResult is already Abort right after construction is disposed
            ' without ever being shown.
            If objForm.DialogResult = DialogResult.Abort Then
                objForm.Dispose()
            Else
                Application.Run(objForm)
            End If

            ' FK01_Finalize runs only when the program ends normally, not after a failed
            ' FK01_Initialize or an exception.
            FK01_Finalize()
        Catch ex As Exception
            ' The message gives the exception text and the signature of Main.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
