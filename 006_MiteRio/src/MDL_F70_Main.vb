''' <summary>
''' コード変更（F70）の起動と、変更処理の間に画面と MDL_F70_001 が共に使う値。
''' </summary>
Module MDL_F70_Main

    Public Const C_MSGBOX_TITLE As String = "コード変更"
    Public Const C_PG_ID As String = "F70"
    Private m_mutex As System.Threading.Mutex

    ''' <summary>処理中の進捗画面</summary>
    Public m_frmSyori As FRM_COM09_001
    ''' <summary>変更するコードの組（旧・新）</summary>
    Public m_ChgList As New List(Of MDL_F70_001.ChgInfo)
    ''' <summary>変更する商品分類コードの組（旧・新と上位の分類）</summary>
    Public m_ChgList_HinBnr As New List(Of MDL_F70_001.ChgInfo_HinBnr)
    ''' <summary>変更した日時（サーバー時刻、履歴に残す）</summary>
    Public m_chgTime As String = ""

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
            ' The executable's full path without backslashes names the mutex, so two copies
            ' started from the same folder collide while a copy in another folder does not.
            strKeyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                ' Ownership was not acquired, so the flag stays False and Finally will not call
                ' ReleaseMutex, which throws for a thread that does not own the mutex.
                fTargetReleaseMutex = False
                '既に起動されていると判断する
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションを終了する
                Application.Exit()
                ' Return leaves through Finally; with no message and the flag False, nothing more
                ' happens there.
                Return
            End If
            fTargetReleaseMutex = True


            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            ' Must run before any window is created, since SetCompatibleTextRenderingDefault
            ' throws once one exists.
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通処理変数に値を設定
            gstrPgID = C_PG_ID

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            ' Reached only when initialization returned 0. A nonzero result exits through Finally,
            ' which shows its message and releases the mutex but skips FK01_Finalize.
            FK01_WriteOpeLog("起動", "")


            Using objFrm As New FRM_F70_001
                ' A form already marked Abort before it is shown is not run, and Using disposes it
                ' either way.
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
