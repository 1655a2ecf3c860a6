' Starts the batch shipment program. A named mutex built from the executable's path stops a second
' instance from running. When the mutex is acquired, the shared connection is initialized, a
' startup log entry is written, the main form is run, and the connection is finalized. Any
' exception becomes a message that the Finally block shows, and the mutex is released only if this
' process acquired it.
Option Strict On
Option Explicit On

Imports System.Threading
Module MDL_Main

  '共通定数
  Public Const C_MSGBOX_TITLE As String = "一括出荷処理"
  Public Const C_PG_ID As String = "F32"

  ' ミューテックスオブジェクト
  Private m_mutex As Mutex

  '----------------------------------------------------------------------
  '   処理概要 : 各処理の開始処理を行う
  '----------------------------------------------------------------------
  Public Sub Main()

    Dim strErrMsg As String = ""    '完了メッセージ
    Dim strName As String
    Dim bolAcquired As Boolean = False

    Try

      bolAcquired = False
      '----------------------------------------
      '多重起動防止
      '----------------------------------------
      '自身のアプリケーションパス取得
      strName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
      ' ミューテックスオブジェクト生成
      m_mutex = New Mutex(False, strName)
      ' ミューテックスオブジェクトの初期所有権がないことを取得
      If Not m_mutex.WaitOne(0, False) Then
        ' 所有権を新たに取得できない場合は起動しているとみなす
        ' ミューテックスオブジェクトの初期所有権がない
        bolAcquired = False
        ' メッセージボックスを表示
        MessageBox.Show("このアプリケーションを複数起動することはできません",
                         C_MSGBOX_TITLE,
                         MessageBoxButtons.OK,
                         MessageBoxIcon.Exclamation)
        ' アプリケーションを終了
        Application.Exit()
      Else
        ' ミューテックスオブジェクトの初期所有権を取得
        bolAcquired = True

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        '共通項目の設定
        gstrPgID = C_PG_ID

        'コネクション作成、コード管理マスタ項目の取得
        If FK01_Initialize(True, strErrMsg) <> 0 Then
          ' Leaving here still runs Finally, which shows the message FK01_Initialize placed in
          ' strErrMsg and releases the acquired mutex.
          Exit Sub
        End If

        '起動操作ログの書き込み
        Call FK01_WriteOpeLog("起動", "")


        Dim frmMain As New FRM_F32_001
        ' The form's state is checked right after construction. A DialogResult of Abort makes the
        ' form be disposed without ever being shown.
        If frmMain.DialogResult <> DialogResult.Abort Then
          Application.Run(frmMain)
        Else
          frmMain.Dispose()
        End If

        'コネクション破棄、共通変数の破棄
        FK01_Finalize()

      End If

    Catch ex As Exception

      ' Frame 0 of a freshly built StackTrace is Main itself, so the message names this method
      ' rather than the method that threw.
      Dim trace As New System.Diagnostics.StackTrace
      Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
      strErrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ToString

    Finally
      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg,
                        C_MSGBOX_TITLE,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)

      End If
      ' The release is guarded because ReleaseMutex throws when the calling thread does not own
      ' the mutex, as in the duplicate-start path.
      If bolAcquired = True Then
        ' ミューテックスオブジェクトの所有権を解放
        m_mutex.ReleaseMutex()
      End If
    End Try

  End Sub

End Module
