''' <summary>
''' Starts the D61 program: a named mutex lets only one copy of the executable in this folder run,
''' the common setup runs, and FRM_D61_001 is then shown through Application.Run. typSettei holds
''' the screen settings in g_Settei, and its Initialize must run before the form is built so the
''' value arrays exist. Any exception becomes a message that the Finally block shows, and the mutex
''' is released only when this process acquired it.
''' </summary>
Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "修理入力"
    Public Const C_PG_ID As String = "D61"
    Private m_mutex As System.Threading.Mutex

    ''' <summary>画面の設定（運用情報 D61 から ReadUnyo_Settei が読む：表示項目・機能・フォントサイズ）</summary>
    Public g_Settei As New typSettei

    Public Class typSettei
        ''' <summary>表示項目（修理入力には切り替える項目がない）</summary>
        Public ReadOnly Hyoji_ItemName As New List(Of String)
        Public Hyoji_ItemValue() As Boolean
        ''' <summary>機能（修理入力には切り替える機能がない）</summary>
        Public ReadOnly Kinou_ItemName As New List(Of String)
        Public Kinou_ItemValue() As Boolean
        Public FromFontSize As Single

        Public Sub Initialize()
            ' With an empty name list, Count - 1 is -1, so ReDim gives an empty array rather than
            ' Nothing; the same holds for the next line.
            ReDim Hyoji_ItemValue(Hyoji_ItemName.Count - 1)
            ReDim Kinou_ItemValue(Kinou_ItemName.Count - 1)
            FromFontSize = 9.0F
        End Sub
    End Class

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
            strKeyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The mutex is created unowned; ownership is taken only by the WaitOne below.
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Return
            End If
            ' Set only after acquiring the mutex, because ReleaseMutex throws when called by a
            ' thread that does not own it.
            fTargetReleaseMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            g_Settei.Initialize()

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            ' Reached only when FK01_Initialize returned 0; any other return leaves through Exit
            ' Sub, and Finally shows its message.
            FK01_WriteOpeLog("起動", "")

            Using objFrm As New FRM_D61_001
                ' A form whose DialogResult is already Abort is not run, and the Using block still
                ' disposes it.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of the exception's own trace is where it was thrown, so the message names
            ' that method.
            Dim objStackFrame As StackFrame = New StackTrace(ex, False).GetFrame(0)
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
