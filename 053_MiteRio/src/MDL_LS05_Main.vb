' Starts the supplier-return list application, allowing one running instance per install folder
' through a named mutex. Shared initialization and logging run next, then the main form runs as
' the message loop, then shared finalization. Any exception becomes a warning message shown in
' Finally, and the mutex is released only if this process acquired it. The public module fields
' hold state and row colors shared with other code.
Option Explicit On

Imports System.Threading

Module MDL_LS05_Main
    Public Const C_MSGBOX_TITLE As String = "仕入返却一覧表"
    Public Const ProgramId As String = "LS05"

    Public m_Joken As ReturnListDataAccess.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_colorMeiKo As Color = Color.LightYellow
    Public m_colorMeiHenNashi As Color = Color.LightGray
    Public m_colorKeikoku As Color = Color.Red
    Public m_colorMiHen As Color = Color.Black
    Public m_colorIchibuHen As Color = Color.Green
    Public m_colorAllHen As Color = Color.Blue
    Private m_mutex As Mutex

    '-------------------------------------------------------------------------------
    '　機能：メイン処理
    '　引数：なし
    '　戻値：なし
    '-------------------------------------------------------------------------------
    Sub Main()
        Dim parMsg As String = ""
        Dim mutexName As String
        Dim result As Boolean = False

        Try
            result = False
            'アプリケーション名でMutexオブジェクトを作成する 
            mutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, mutexName)

            ' 二重起動チェック 
            If m_mutex.WaitOne(0, False) = False Then
                ' すでに起動していると判断する 
                result = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            Else
                result = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = ProgramId
            ' A nonzero result ends startup; Exit Sub still runs Finally, so the mutex is
            ' released.
            If (FK01_Initialize(True, parMsg) <> 0) Then
                Exit Sub
            End If
            FK01_WriteOpeLog("起動", "")

            Using FrmMain As New SupplierReturnListForm
                ' Only the constructor can have set DialogResult here, so Abort means the form
                ' refused to start and Run is skipped.
                If FrmMain.DialogResult <> DialogResult.Abort Then
                    Application.Run(FrmMain)
                End If
            End Using

            ' Runs only on the normal path, not after an exception or an early exit.
            FK01_Finalize()

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            ' Frame 0 of a trace taken here is Main itself, not where the exception was thrown.
            parMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString
        Finally
            If parMsg <> "" Then
                MessageBox.Show(parMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' ReleaseMutex throws if this thread does not own the mutex, so the flag guards it.
            If result Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
