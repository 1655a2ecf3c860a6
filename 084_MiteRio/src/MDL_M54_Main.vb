Imports System.Threading
''' <summary>
''' The start of M54 (得意先別商品単価登録), as the menu starts it: FkHb_M54.exe "KaiCd InpMan Tanmatu TanmatuName";
''' with the data classes that the screen and its workers share.
''' </summary>
Module MDL_M54_Main

    Public Const C_MSGBOX_TITLE As String = "得意先別商品単価登録"
    Public Const C_PG_ID As String = "M54"

    Public m_clsTokTnk As CLS_M54_TokskTnk      '得意先別商品単価
    Public m_clsToksk As CLS_M32_Toksk          '得意先
    Public m_clsKazei As CLS_M01_Kazei          '課税区分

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
            ' This flag is set only after the lock is owned, so Finally releases only a mutex this
            ' process holds.
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim objForm As New FRM_M54_001
            ' A new form's DialogResult is None unless it is set while the form is built, so Abort
            ' here means the screen gave up during construction. It is disposed instead of run.
            If objForm.DialogResult = DialogResult.Abort Then
                objForm.Dispose()
            Else
                Application.Run(objForm)
            End If

            ' This call is skipped when an exception ends the run.
            FK01_Finalize()
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ToString
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
