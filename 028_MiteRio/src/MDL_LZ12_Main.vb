''' <summary>
''' Starts the 商品台帳 program: take a named mutex so only one copy of this executable runs,
''' initialize, log the start, run FRM_LZ12_001 and finalize once it closes. Failures from any step
''' become a single message shown from Finally, and the mutex is released there only if this copy
''' acquired it. The search conditions and the progress dialog kept here are shared with the forms.
''' </summary>
Module MDL_LZ12_Main

    Public Const C_MSGBOX_TITLE As String = "商品台帳"
    Public Const C_PG_ID As String = "LZ12"

    Private m_mutex As System.Threading.Mutex

    'パラメータ用変数
    Public m_Joken As MDL_LZ12_001.Joken

    ''処理中中央ダイアログ
    Public m_frmSyori As FRM_COM09_001

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim strMutexNm As String
        Dim flgMutex As Boolean = False

        Try

            ''同一アプリケーション二重起動チェック
            flgMutex = False
            ' Mutex name example: folder C:\Apps with assembly LZ12 becomes C:AppsLZ12.exe once
            ' backslashes are removed.
            strMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexNm)
            If m_mutex.WaitOne(0, False) = False Then
                flgMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            flgMutex = True

            'アプリケーションのVisualStylesを有効にする
            Application.EnableVisualStyles()
            'System.Windows.Forms.ウィンドウのテキストを描画するときに既定で使用される方法を変更する
            Application.SetCompatibleTextRenderingDefault(False)

            ''PGID設定
            gstrPgID = C_PG_ID

            ''イニシャライズ
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                ' Any text left in strErrMsg is shown in Finally.
                Exit Try
            End If

            ''開始ログを書く
            FK01_WriteOpeLog("起動", "")

            ''フォームの値設定
            Using frmMainForm As New FRM_LZ12_001
                ' A form that set DialogResult to Abort before being shown is skipped and disposed
                ' by Using.
                If Not frmMainForm.DialogResult = DialogResult.Abort Then
                    ''ダイアログを表示
                    Application.Run(frmMainForm)
                End If
            End Using

            ''ファイナライズ
            FK01_Finalize()


        Catch ex As Exception

            ' The trace comes from the exception, so frame 0 is the method that threw; False
            ' leaves out file and line data.
            Dim st As New StackTrace(ex, False)
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf _
                        & ControlChars.CrLf & sf.GetMethod().ToString

        Finally

            ''エラーメッセージを表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ''二重起動チェック用Mutexクラス開放
            If flgMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
