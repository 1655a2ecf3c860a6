' Starts the opening-stock registration program as a single instance. A named mutex blocks a
' second copy, FK01_Initialize does the shared setup, a start entry is written to the operation
' log, and FRM_F02_001 runs as the main form until it closes. FK01_Finalize then runs. The Finally
' block shows any collected error text and releases the mutex only if this process acquired it.
Imports System.Threading
Imports LornefenCommon
Imports LornefenCtlLib
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Framework.InputMan.Interop

Module MDL_F02_Main

    Public Const C_MSGBOX_TITLE As String = "開始在庫登録"
    Public Const C_PG_ID As String = "F02"
    '１重起動制御用のMutex
    Private m_mutex As Mutex
    ''' <summary>
    ''' Search conditions that StockDataAccess reads when it builds its queries and error texts.
    ''' </summary>
    Public m_Joken As Joken

    ''' <summary>
    '''起動処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <STAThread()> _
    Public Sub Main()
        Dim wstrMsg As String = ""
        Dim wstrMutexNm As String
        Dim wbolMutex As Boolean = False

        Try
            wbolMutex = False

            '二重起動ならエラーメッセージを表示し、起動しない。
            wstrMutexNm = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, wstrMutexNm)
            ' WaitOne with a zero timeout returns at once. wbolMutex stays False here, so the
            ' Finally block never releases a mutex this process did not own.
            If Not m_mutex.WaitOne(0, False) Then
                wbolMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", _
                        C_MSGBOX_TITLE, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            wbolMutex = True

            ' アプリケーションの現在のスタイルをコントロールに適用します
            Application.EnableVisualStyles()
            ' テキスト系コントロールをGDI+で描画します
            Application.SetCompatibleTextRenderingDefault(False)

            '画面を起動します
            gstrPgID = C_PG_ID
            If FK01_Initialize(True, wstrMsg) <> 0 Then
                Exit Try
            End If

            '開始のログを書込む
            FK01_WriteOpeLog("起動", "")

            Dim frm As New FRM_F02_001

            ' A form whose DialogResult is already Abort after construction is disposed without
            ' being run, and finalization still follows.
            If frm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                frm.Dispose()
            Else
                '初期画面として在庫登録画面を起動
                Application.Run(frm)
            End If

            '終了処理
            FK01_Finalize()

        Catch ex As System.Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            wstrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()
            '異常終了
        Finally
            'エラーメッセージ表示
            If wstrMsg <> "" Then
                MessageBox.Show(wstrMsg, _
                C_MSGBOX_TITLE, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)
            End If

            'Mutexが取得されていれば解放
            If wbolMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
