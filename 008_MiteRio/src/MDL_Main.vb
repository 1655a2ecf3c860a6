' Enforces a single running instance per executable path with a named mutex, then initializes
' FK01, logs startup, runs the history form and finalizes FK01. Any error text is gathered in
' strErrMsg and shown once in Finally. The mutex is released only when this instance acquired it.
Option Strict Off
Option Explicit On 
Imports System.Threading
Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "入出庫更新履歴照会" 'メッセージボックスのタイトル名称
    Public Const C_PG_ID As String = "DR41" 'プログラムID
    Private m_mutex As Mutex 'ミューテックスオブジェクト

    '-------------------------------------------------------------------------------
    ' メイン処理
    '-------------------------------------------------------------------------------
    Public Sub Main()

        Dim strErrMsg As String = "" 'エラーメッセージ
        Dim strMutexName As String 'ミューテックス名
        Dim fMutex As Boolean = False

        Try

            fMutex = False

            ' DirectoryPath has no trailing backslash, so directory C:\Tools and assembly A give
            ' "C:ToolsA.exe"; copies in different folders get different names and do not block
            ' each other.
            strMutexName = Replace(My.Application.Info.DirectoryPath +
                                       My.Application.Info.AssemblyName + ".exe",
                                       "\", "")

            m_mutex = New Mutex(False, strMutexName)

            ' A zero timeout returns at once, with False when another instance holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then

                fMutex = False

                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Application.Exit()

            Else

                fMutex = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'モジュール全体に関わる共通プロパティへの設定
                FK01.gstrPgID = C_PG_ID

                '初期処理
                If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                    ' This skips the form and FK01_Finalize, but Finally still shows any message
                    ' FK01_Initialize put in strErrMsg.
                    Exit Try
                End If
                FK01.FK01_WriteOpeLog("起動", "")

                Dim f As New MiteRio.InboundHistoryForm

                '新規の呼び出しの場合
                If f.DialogResult <> DialogResult.Abort Then

                    Application.Run(f)

                Else


                    f.Dispose()
                End If

                'モジュール終了処理
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                'エラーがある場合は、メッセージを表示
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' ReleaseMutex throws if the mutex is not owned, so this flag guards it.
            If fMutex = True Then
                'ミューテックスを解放する
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
