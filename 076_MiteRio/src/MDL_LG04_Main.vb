' Starts the daily stock inquiry program. A named mutex blocks a second copy, the FK01 layer is
' initialized under the program ID, startup is logged, and the main form runs before FK01 is
' finalized. The Finally block shows any collected error message and releases the mutex only when
' this instance acquired it.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Windows.Forms


Module MDL_LG04_Main
  ' メッセージボックスのタイトル文字列
  Public Const C_MSGBOX_TITLE As String = "日別在庫照会"
  ' このプログラムのＩＤ
  Public Const ProgramId As String = "LG04"

  Private m_mutex As System.Threading.Mutex ' アプリケーション多重起動禁止用

  Public m_Joken As New RentalReport.Joken ' 検索条件

  Public m_frmSyori As FRM_COM09_001 = Nothing

  Public m_colorHin As Drawing.Color = Drawing.Color.LightYellow : Public m_colorSet As Drawing.Color = Drawing.Color.LightSkyBlue
  Public m_colorKosei As Drawing.Color = Drawing.Color.LightCyan : Public m_colorErr As Drawing.Color = Drawing.Color.LightGray
  ''' <summary>在庫照会システム メインプログラム</summary>
  <STAThread()>
  Public Sub Main()
    Dim strMsg As String = ""   ' エラーメッセージ
    Dim bMutex As Boolean = False
    'プログラムの二重起動を禁止する
    Try
      bMutex = False
      ' Backslashes are stripped because Windows treats them as namespace separators in mutex
      ' names, so copies run from one folder share a mutex.
      Dim sMutexName As String = Replace(My.Application.Info.DirectoryPath & _
                                       My.Application.Info.AssemblyName & ".exe", "\", "")
      m_mutex = New System.Threading.Mutex(False, sMutexName)
      ' A zero timeout tests ownership without blocking; False means another process holds the
      ' mutex.
      If m_mutex.WaitOne(0, False) = False Then
        bMutex = False
        MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Application.Exit()
        Exit Sub
      End If
      bMutex = True

      'ビジュアルスタイルを有効にする
      Application.EnableVisualStyles()
      'テキストの描画方法を既定の方法に設定する
      Application.SetCompatibleTextRenderingDefault(False)
      FK01.gstrPgID = ProgramId
      ' A nonzero result returns through Finally, which shows strMsg if filled, and skips
      ' FK01_Finalize.
      If FK01.FK01_Initialize(True, strMsg) <> 0 Then Return
      FK01.FK01_WriteOpeLog("起動", "")

      Using Frm1 As New DailyStockInquiryForm()
        '入力チェックで中止の場合には実行しない
        If Frm1.DialogResult <> Windows.Forms.DialogResult.Abort Then
          Application.Run(Frm1)
        End If
      End Using

      FK01.FK01_Finalize()
      Return

    Catch ex As Exception
      ' Frame 0 of a new trace is Main itself, not the throwing method.
      Dim methodName As String = New Diagnostics.StackTrace().GetFrame(0).GetMethod().ToString
      strMsg = ex.Message & vbCrLf & vbCrLf & methodName
    Finally
      If strMsg <> "" Then
        MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
      'プログラムの二重起動を禁止する
      If bMutex Then m_mutex.ReleaseMutex()
    End Try
  End Sub


End Module
