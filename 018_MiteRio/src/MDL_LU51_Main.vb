' Starts a single-instance Windows Forms application. A named mutex built from the executable's
' folder and name blocks a second copy, then FK01 initialization runs, a start entry is logged,
' and the main form runs unless it already reports Abort. Any error or initialization message is
' shown in Finally, and the mutex is released only if this instance acquired it.
Option Strict On
Option Explicit On

Imports System.Threading
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Module MDL_LU51_Main
#Region "定数"
    ' メッセージボックスのタイトル
    Public Const C_MSGBOX_TITLE As String = "受注No別原価表"
    ' ﾌﾟﾛｸﾞﾗﾑID
    Public Const C_PG_ID As String = "LU51"

    ' テーブル名
    Public Const C_TABLE_JYU_NO As String = "JYU_NO"
    Public Const C_TABLE_JYU As String = "JYU"
    Public Const C_TABLE_URI As String = "URI"
    Public Const C_TABLE_SIR As String = "SIR"

#End Region
#Region "変数"
    '**************************** ミューテックス ****************************
    ' ミューテックス
    Private m_mutex As Mutex

    '設定されたパラメータを格納する
    '条件用ﾊﾟﾗﾒｰﾀ
    Public m_Joken As MDL_LU51_001.Joken


    '処理中フォームインスペース
    Public m_frmSyori As FRM_COM09_001
#End Region

#Region "Main"
    ''' <summary>
    ''' メイン
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Sub Main()

        Dim strMessage As String = "" ' ｸﾛｰｽﾞﾒｯｾｰｼﾞ

        Dim strMutexName As String ' ミューテックス名

        Dim blnMutex As Boolean = False

        Try

            blnMutex = False
            ' Backslashes are removed because they are reserved in mutex names; for example,
            ' folder C:\Tools and assembly LU51 give "C:ToolsLU51.exe".
            strMutexName = Replace _
            (My.Application.Info.DirectoryPath _
             & My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New Mutex(False, strMutexName)

            ' すでに起動していないかﾁｪｯｸ
            If Not m_mutex.WaitOne(0, False) Then

                ' Kept False so that Finally never calls ReleaseMutex on a mutex this process does
                ' not own.
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)

                'アプリケーションを終了する
                Application.Exit()
                Exit Sub
            End If

            'Lock
            blnMutex = True


            ' ビジュアルスタイル有効
            Application.EnableVisualStyles()

            ' テキスト描画形式規定値設定（GDI+）(TextRenderer)
            Application.SetCompatibleTextRenderingDefault(False)
            FK01.gstrPgID = C_PG_ID

            ' 初期処理
            If FK01.FK01_Initialize(True, strMessage) <> 0 Then

                ' The message that FK01_Initialize puts in strMessage is shown by the Finally
                ' block.
                Exit Sub
            End If

            '操作履歴書込み
            FK01.FK01_WriteOpeLog("起動", "")

            Using frmMain As New OrderCostReportForm()
                ' The form's constructor can set DialogResult to Abort to cancel startup before
                ' the message loop starts.
                If frmMain.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmMain)
                End If
            End Using

            ' 後処理
            FK01.FK01_Finalize()

        Catch ex As Exception

            Dim objStackTrace As New StackTrace
            ' Frame 0 is Main itself, not the method that threw the exception.
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMessage = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ToString

        Finally

            ' 終了メッセージ有なら表示
            If strMessage <> "" Then

                ' メッセージを表示しｱﾌﾟﾘｹｰｼｮﾝを終了します。
                MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub
#End Region

End Module
