''' <summary>
''' Starts 得意先登録 (M32). A mutex named after the exe path blocks a second copy. Then it runs
''' initialization and the start log, and runs CustomerMasterForm as the message loop unless its
''' DialogResult is already Abort. Public fields hold state that any part of the program can reach:
''' three class objects, four permission flags, five flags for linked accounting software and forms,
''' and fourteen value lists that start empty. Error text is shown once in Finally, and the mutex is
''' released only when it was taken.
''' </summary>
Module MDL_M32_Main

    Public Const C_MSGBOX_TITLE As String = "得意先登録"
    Public Const C_PG_ID As String = "M32"
    Private m_mutex As System.Threading.Mutex

    Public m_clsToksk As CLS_M32_Toksk
    Public m_clsTokskBnr As CLS_M31_TokskBnr
    Public m_clsKaisyu As CLS_M23_Kaisyu

    '権限
    Public m_kengenHyj As Boolean       '一覧表示
    ''' <summary>
    ''' Boolean fields start False, so each right stays off until code sets its flag.
    ''' </summary>
    Public m_kengenAdd As Boolean       '追加
    Public m_kengenEdt As Boolean       '編集
    Public m_kengenDel As Boolean       '削除

    '連携できる会計ソフト・帳票
    Public m_canUseYayoi As Boolean
    ''' <summary>
    ''' These also start False, so a linked product counts as unusable until its flag is set.
    ''' </summary>
    Public m_canUseBugyo_i As Boolean
    Public m_canUseDaijin As Boolean
    Public m_canUseUnsou As Boolean
    Public m_canUseSoufu As Boolean

    '区分リスト
    Public m_listTokskSyubetu As New List(Of MstDef.gtypValList)
    ''' <summary>
    ''' Each list is created empty at start, so reading one before it is filled yields no entries.
    ''' </summary>
    Public m_listTaxProcFl As New List(Of MstDef.gtypValList)
    Public m_listGenkakeFl As New List(Of MstDef.gtypValList)
    Public m_listTaxHsuFl As New List(Of MstDef.gtypValList)
    Public m_listKngHsuFl As New List(Of MstDef.gtypValList)
    Public m_listTkaSyurui As New List(Of MstDef.gtypValList)
    Public m_listTkaSyuruiRent As New List(Of MstDef.gtypValList)
    Public m_listNhnPrnFl As New List(Of MstDef.gtypValList)
    Public m_listSekPrnFl As New List(Of MstDef.gtypValList)
    Public m_listTesuuryoFl As New List(Of MstDef.gtypValList)
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listSeqSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listJidoHikiKozaFl As New List(Of MstDef.gtypValList)
    Public m_listJidoKozaSyu As New List(Of MstDef.gtypValList)

    ''' <summary>自動引落口座区分（JIDO_HIKI_KOZA_FL） 0:口座コード 1:個別指定</summary>
    Enum genmJidoHikiKozaFl
        ''' <summary>
        ''' KozaCd is 0 and Toksk 1 by default numbering, matching the 0 and 1 in the summary;
        ''' reordering the members changes that mapping.
        ''' </summary>
        KozaCd
        Toksk
    End Enum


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
            ' For example, C:\App and Prog give C:AppProg.exe. A backslash would mark a mutex
            ' namespace.
            strKeyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                fTargetReleaseMutex = False
                '既に起動されていると判断する
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションを終了する
                Application.Exit()
                ' Return inside Try still runs Finally; the flag is False and strErrMsg is empty
                ' there, so nothing more is shown or released.
                Return
            End If
            fTargetReleaseMutex = True


            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通処理変数に値を設定
            gstrPgID = C_PG_ID

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            ' Reached only when FK01_Initialize returned 0. On a nonzero result, the Exit Sub
            ' above still passes through Finally, which shows any text left in strErrMsg.
            FK01_WriteOpeLog("起動", "")


            Using objFrm As New CustomerMasterForm
                ' A form whose DialogResult is already Abort after construction is never run;
                ' Using disposes it either way.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            'アプリケーションの終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' The exception's own stack trace is not used, so the message does not show where
            ' inside the form the error arose.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The error text goes to strErrMsg, and Finally shows it only when it is non-empty.
            ' Frame 0 is Main itself.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' ReleaseMutex throws on a mutex the thread does not own, so it runs only after
            ' WaitOne succeeded.
            If fTargetReleaseMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub


End Module
