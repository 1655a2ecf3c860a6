' Starts the handheld link program as a single instance, initialises shared settings and runs the
' main form. It also holds the module-wide state the processing modules use: the temporary-DB
' connection, the slip classes and three parallel log lists.
Option Explicit On
Imports FK01 = MiteRio.MDL_FK01
Imports FK07 = MiteRio.MDL_FK07

Module MDL_F34_Main

    Public Const C_MSGBOX_TITLE As String = "ハンディ連携処理"
    Public Const C_PG_ID As String = "F34"      '2020.01.27 排他制御のため追加

    Public Const C_HANDY_UDL_FILENM As String = "HandyDB.udl"

    ' 二重起動チェック用の mutex
    Dim m_mutex As System.Threading.Mutex

    '一時DB用データベース接続用変数
    Public m_cnnTempDB As Com01              'データベース接続用

    ''' <summary>
    ''' Slip classes shared by the processing modules; g_clsNsk inserts the stocktake slips.
    ''' </summary>
    Public g_clsUri As CLS_D11_Uri              '売上
    Public g_clsHtu As CLS_D21_Htu              '発注
    Public g_clsSir As CLS_D31_Sir              '仕入
    Public g_clsNsk As CLS_D41_Nsk              '在庫
    Public g_DenkuSir() As FK07.gtypFK07Denku
    Public g_KazeiAll() As MDL_FK14.gtypFK14Kazei

    ''' <summary>
    ''' Parallel logs: each failure adds one entry to all three lists, so equal indexes belong
    ''' together.
    ''' </summary>
    Public g_logSyori As New List(Of String)
    Public g_logTime As New List(Of String)
    Public g_logMsg As New List(Of String)

    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutexOwned As Boolean = False
        
        Try
            blnMutexOwned = False
            ' The mutex name combines the program folder and file name, so copies in different
            ' folders can run side by side. Backslashes are removed because Windows reads a
            ' backslash in a mutex name as a namespace separator.
            Dim key As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, key)

            ' WaitOne with a timeout of 0 tests for ownership without waiting; a second copy shows
            ' the warning and returns.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexOwned = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Return
            Else
                blnMutexOwned = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '現在のPG_ID設定
            FK01.gstrPgID = C_PG_ID

            ' A nonzero result ends the program, and the Finally block still shows strMsg if it is
            ' set and releases the mutex.
            If FK01.FK01_Initialize(True, strMsg) <> 0 Then    'メッセージ有り　エラーの場合アプリを終了
                Exit Sub
            End If

            Using frm As New FRM_F34_001
                ' The form is run only if its DialogResult is not already Abort after
                ' construction.
                If Not (frm.DialogResult = Windows.Forms.DialogResult.Abort) Then
                    '入力フォームを表示する
                    Application.Run(frm)
                End If
            End Using

            Call FK01.FK01_Finalize()
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString
        Finally
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' ReleaseMutex is called only after a successful WaitOne, because releasing a
                ' mutex the thread does not own throws.
                If blnMutexOwned Then
                    m_mutex.ReleaseMutex()
                End If
            End Try

    End Sub

End Module
