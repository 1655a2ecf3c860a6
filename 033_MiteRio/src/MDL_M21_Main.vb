' Entry point for program M21. It blocks a second running copy with a named mutex, sets up
' WinForms rendering, and initialises the FK01 library. It then logs startup, runs the main form,
' and finalises FK01. Any warning or error text collected in gmsgTitle is shown in the Finally
' block, and the mutex is released only if it was acquired.
Imports System.Threading
Module MDL_M21_Main
    '=========================================================
    ' 名称        : Main.vb
    ' 機能        : 補助分類マスタメンテ
    ' 備考        :
    '
    '=========================================================
    Public Const C_MSGBOX_TITLE As String = "補助分類登録"
    Public Const C_PG_ID As String = "M21"

    Private m_mutex As Mutex


    Public m_kengenHyj As Boolean           '参照権限（True:あり）
    Public m_kengenAdd As Boolean           '追加権限（True:あり）
    Public m_kengenEdt As Boolean           '修正権限（True:あり）
    Public m_kengenDel As Boolean           '削除権限（True:あり）


    '========================================================================================
    ' メイン処理
    '========================================================================================
    Public Sub Main()

        Dim gmsgTitle As String = ""

        Dim appName As String       '二重起動チェック用
        Dim blnMutex As Boolean     '二重起動チェック用としてMutexの初期所有権があるかどうか保持
        Try
            blnMutex = False
            ' The name is the exe's folder, file name and ".exe" with every backslash removed,
            ' because a backslash in a mutex name is read as a namespace prefix; copies started
            ' from different folders therefore do not block each other.
            appName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, appName)

            'フォームの起動はMutexを取得できたときのみ
            If m_mutex.WaitOne(0, False) = False Then
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            blnMutex = True

            'すべてのコントロールでビジュアルスタイルを適用する
            Application.EnableVisualStyles()
            'コントロールを描画するとき、規定でGDI+互換のテキスト描画を使用する
            ' すべてのｺﾝﾄﾛｰﾙが合わせて変更しないと文字描画がズレます。
            Application.SetCompatibleTextRenderingDefault(False)

            'FKCOMMON DLLに渡すPGIDをセット
            gstrPgID = C_PG_ID

            'FK初期処理
            If FK01.FK01_Initialize(True, gmsgTitle) <> 0 Then
                ' Exit Sub inside Try still runs Finally, so any message left in gmsgTitle is
                ' shown and the mutex is released.
                Exit Sub
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("起動", "")

            'フォームの起動
            Dim objForm As New AuxClassificationForm
            ' The form can set Abort while it is being constructed; it is then disposed without
            ' ever being run.
            If objForm.DialogResult = Windows.Forms.DialogResult.Abort Then
                objForm.Dispose()
            Else
                Application.Run(objForm)
            End If

            'FK終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is Main itself, not the frame that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            gmsgTitle = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
        Finally

            '警告メッセージがある場合は表示
            If gmsgTitle <> "" Then
                MessageBox.Show(gmsgTitle, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws if this thread does not own the mutex, hence the flag.
            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
End Module
