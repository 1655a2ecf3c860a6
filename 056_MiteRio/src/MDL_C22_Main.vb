''' <summary>
''' Holds the program's entry point plus module-level types and fields; Main reads none of these
''' fields. Main first claims a named mutex so that only one copy from a given install path runs. It
''' then sets the program ID, initializes FK01, logs startup, runs the main form and finalizes. Any
''' error text is collected in l_msg and shown once by the Finally block, which also releases the
''' mutex if this process took it.
''' </summary>
Module MDL_C22_Main

#Region "ユーザー定義型"
    Public Structure gtypSyoriCnt
        Public ReadCnt As Integer
        Public WriteCnt As Integer

        Public Sub Initialize()
            ReadCnt = 0
            WriteCnt = 0
        End Sub
    End Structure
    Public Structure gtypErrMsg
        Dim strErrMsg As String
        Public Sub Initialize()
            strErrMsg = ""
        End Sub
    End Structure
#End Region
#Region "定数"
    Public Const C_MSGBOX_TITLE As String = "伝票インポート"

    Public Const C_PG_ID As String = "C22"

#End Region
#Region "列挙体"
    Public Enum enmCharactorCode
        shift_JIS = 0
        utf8
        EndList
    End Enum


    '対象伝票種別
    Public Enum enmTaisyo
        Jyu = 0
        Uri
        Htu
        Sir
        EndList
    End Enum
#End Region
#Region "変数"
    Public m_arrID As New List(Of Integer)
    Private m_mutex As System.Threading.Mutex 'for Main
    Public m_taisyo As enmTaisyo '対象伝票種別
    Public m_insCnt As Integer = 0
    Public m_updCnt As Integer = 0
    '売上エラー配列
    Public g_Errmsg As New List(Of gtypErrMsg)
    '加減フォームの変数
    Public m_frmSyori As FRM_COM09_001 = Nothing

#End Region




#Region "エントリーポイント"
    Public Sub Main()
        Dim l_msg As String = ""

        Dim l_blnMutex As Boolean = False
        Dim l_ProductKey As String

        Try
            l_blnMutex = False

            'ミューテックスを生成
            l_ProductKey = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, l_ProductKey)

            ' A zero timeout returns at once; False means another process already owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                '多重起動している
                l_blnMutex = False
                '自分自身も含めた多重起動を許さない
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            l_blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)


            FK01.gstrPgID = C_PG_ID

            ' If initialization fails, Main ends here, and any text left in l_msg is shown by the
            ' Finally block.
            If FK01_Initialize(True, l_msg) <> 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")

            Using frmMain As FRM_C22_001 = New FRM_C22_001()
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being run.
                If frmMain.DialogResult = DialogResult.Abort Then
                Else
                    Application.Run(frmMain)
                End If
            End Using

            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            l_msg = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ToString

        Finally
            If l_msg <> "" Then
                MessageBox.Show(l_msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Only the owner may release a mutex, so the second-instance exit path skips this.
            If l_blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub
#End Region

End Module
