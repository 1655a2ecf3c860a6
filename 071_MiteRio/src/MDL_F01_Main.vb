Imports System.Threading
''' <summary>
''' The start of F01 (マスタインポート), as the menu starts it: FkHb_F01.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with what the import modules (MDL_F01_*, ProductImporter) read and fill: the file's character code
''' and separator, the column IDs of the ID line, the progress window and the counts of the rows written.
''' </summary>
Module MDL_F01_Main

    Public Const C_MSGBOX_TITLE As String = "マスタインポート"
    Public Const C_PG_ID As String = "F01"

    Public m_txtCharactorCode As Integer = 0        '文字コード 0:Shift-JIS 1:UTF-8
    Public m_txtSeparator As Integer = 0            '区切り文字 0:タブ 1:カンマ
    Public m_arrID As New List(Of Integer)          '項目ID行の項目ID（左から順）
    Public m_frmSyori As FRM_COM09_001              '処理中画面
    Public m_insCnt As Integer                      '追加件数
    Public m_updCnt As Integer                      '更新件数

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

            Dim objForm As New FRM_F01_001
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
