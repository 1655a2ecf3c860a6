''' <summary>
''' Runs the sales list program as a single instance. A named mutex blocks a second launch. The
''' shared FK01 layer is then initialized and the launch is logged. SalesListForm runs as the main
''' window, and FK01 is finalized afterwards. Any error message ends up in strMsg and is shown once
''' in Finally.
''' </summary>
Module MDL_LU81_Main

    Public m_frmSyori As FRM_COM09_001 = Nothing

    Public m_Joken As SalesListQueries.Joken = New SalesListQueries.Joken

    Public Const C_MSGBOX_TITLE As String = "売上一覧表"
    Public Const ProgramId As String = "LU81"

    'Mutexオブジェクト
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' スタートアップ
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Dim strMsg As String = ""
        Dim MyName As String
        Dim CreateFlag As Boolean = False

        Try
            '二重起動のチェック
            CreateFlag = False
            ' The mutex name is the exe's full path with the backslashes removed, so copies of the
            ' exe in different folders get different mutex names.
            MyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "") ' 多重起動チェック
            m_mutex = New System.Threading.Mutex(False, MyName)
            ' A zero timeout tests ownership without waiting, and False means another process
            ' already holds the mutex.
            If (m_mutex.WaitOne(0, False) = False) Then
                CreateFlag = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                System.Windows.Forms.Application.Exit()
                Exit Sub
            Else
                CreateFlag = True
            End If

            'アプリケーション起動
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = ProgramId

            '初期処理
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then
                ' A nonzero result skips the form and FK01_Finalize, and any message left in
                ' strMsg is shown in Finally.
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            Using frmLU81_001 As SalesListForm = New SalesListForm
                ' A form whose construction set DialogResult to Abort is disposed without being
                ' run.
                If frmLU81_001.DialogResult <> DialogResult.Abort Then
                    System.Windows.Forms.Application.Run(frmLU81_001)
                End If
            End Using

            '終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ToString()

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
            ' CreateFlag is True only when this process acquired the mutex, so a refused second
            ' instance does not try to release a mutex it never owned.
            If CreateFlag = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
