''' <summary>
''' Entry point and shared state for the product period price registration program. Main uses a
''' named mutex to refuse a second running copy. It then sets the program ID, runs the common
''' initialization and start-up log, shows the main form, and calls the common finalization. Forms
''' reach the public class objects declared here, such as m_clsKikanTnk in the new-code dialog, and
''' message boxes use C_MSGBOX_TITLE as their title.
''' </summary>
Module MDL_M61_Main

    Public Const C_MSGBOX_TITLE As String = "商品別期間単価登録"
    Public Const C_PG_ID As String = "M61"
    Private m_mutex As System.Threading.Mutex

    Public m_clsKikanTnk As CLS_M61_KikanTnk
    Public m_clsHin As CLS_M52_Hin
    Public m_clsKazei As CLS_M01_Kazei


    ''' <summary>
    ''' プロジェクトのメイン処理
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strKeyName As String
        Dim fTargetReleaseMutex As Boolean = False
        Try

            'アプリケーション名（フルパス）をキー名にする
            fTargetReleaseMutex = False
            ' Backslashes are removed because a mutex name may hold one only after a namespace
            ' prefix. Directory and assembly name are joined with no separator, so C:\Tools and
            ' M61 become C:ToolsM61.exe.
            strKeyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                fTargetReleaseMutex = False
                '既に起動されていると判断する
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションを終了する
                Application.Exit()
                Return
            End If
            ' This is set only after WaitOne succeeds, so Finally releases the mutex only when
            ' this process owns it, including after the early Exit Sub on a failed initialization.
            fTargetReleaseMutex = True


            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通処理変数に値を設定
            gstrPgID = C_PG_ID

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")


            Using objFrm As New PeriodPriceForm
                ' The form is run only if it did not set Abort while it was being constructed.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            'アプリケーションの終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The error text goes to strErrMsg, and Finally shows it only when it is non-empty.
            ' Frame 0 is Main itself.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If fTargetReleaseMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub


End Module
