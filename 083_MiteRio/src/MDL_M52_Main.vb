''' <summary>
''' Starts the product registration program as a single instance and holds module-level state that
''' the rest of the program shares. Main builds a named mutex from the executable's folder and file
''' name. Only the process that takes the mutex runs common initialization, logs startup, shows
''' ProductMasterForm and then finalizes; a second process shows a warning and ends. Any error
''' message, whether from initialization or from an exception, is shown once in the Finally block,
''' which also releases the mutex if it was taken. The public lists, permission flags and column
''' lists are shared module fields, and typItiranItem pairs an integer id with a display name.
''' </summary>
Module MDL_M52_Main

    Public Const C_MSGBOX_TITLE As String = "商品登録"
    ''' <summary>
    ''' Copied into gstrPgID in Main before FK01_Initialize is called.
    ''' </summary>
    Public Const ProgramId As String = "M52"
    Public Const C_PGID_UNSOU As String = "M35"
    Public Const C_PGID_SOUFU As String = "M36"

    ''--------------------------------------------------------------------------------
    '''<summary>プロジェクト排他用ミューテックス</summary>
    ''--------------------------------------------------------------------------------
    Private m_mutex As System.Threading.Mutex

    ''--------------------------------------------------------------------------------
    '''<summary>スレッドグローバル変数</summary>
    ''--------------------------------------------------------------------------------
    Public _productData As CLS_M52_Hin
    Public _taxData As CLS_M01_Kazei
    Public _productImageData As CLS_M51_HinBnr

    ''--------------------------------------------------------------------------------
    '''<summary>スレッド内グローバル変数</summary>
    ''--------------------------------------------------------------------------------
    Public m_listKngHsuFl As New List(Of MstDef.gtypValList)
    Public m_listKakerituYouhi As New List(Of MstDef.gtypValList)
    Public m_listZaikoYouhi As New List(Of MstDef.gtypValList)
    Public m_listTanaHou As New List(Of MstDef.gtypValList)
    Public m_listGenkaHou As New List(Of MstDef.gtypValList)
    Public m_listHanBnrFl As New List(Of MstDef.gtypValList)
    Public m_listTuisekiFl As New List(Of MstDef.gtypValList)
    Public m_listKazeiUri As New List(Of MstDef.gtypValList)
    Public m_listKazeiSir As New List(Of MstDef.gtypValList)
    Public m_listHinSyu As New List(Of MstDef.gtypValList)
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)


    Public m_kengenHyj As Boolean       '一覧表示
    Public m_kengenAdd As Boolean       '追加
    Public m_kengenEdt As Boolean       '編集
    Public m_kengenDel As Boolean       '削除


    ''' <summary>
    ''' Unlike the lists above, which are created at declaration, these three start as Nothing until
    ''' assigned.
    ''' </summary>
    Public m_itiranColList As List(Of typItiranItem)
    Public m_itiranColSelect As List(Of typItiranItem)
    Public m_itiranColHyojiOff As List(Of typItiranItem)

#Region "〇重複実行防止関連(Main,AplCheck)"

    '-Main処理------------------------------------------------------------------------
    ' 機能      :商品登録を起動する
    '
    ' 返り値    :なし
    '
    ' 機能説明  :プログラムの実行位置
    '-------------------------------------------------------------------------------
    <STAThread>
    Public Sub Main()

        Dim strErrmsg As String = "" 'エラーメッセージ
        Dim blnMutex As Boolean = False '排他制御フラグ

        ' Backslashes are stripped because they act as namespace separators in mutex names; for
        ' example, folder C:\App with assembly M52 gives C:\AppM52.exe, which becomes
        ' C:AppM52.exe.
        Dim strMutex As String
        Try
            blnMutex = False
            'exeの保存場所＆ファイル名

            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            'ミューテックスオブジェクトの生成
            m_mutex = New System.Threading.Mutex(False, strMutex)
            'ミューテックスの所有権を要求するラベル。
            If m_mutex.WaitOne(0, False) = False Then
                'ミューテックスを取得できなかった　＝　すでに起動してる
                'メッセージを表示して終了する。
                blnMutex = False
                ' WaitOne with a zero timeout returns at once, so a second instance reaches this
                ' warning without waiting; blnMutex stays False, so Finally does not release a
                ' mutex this process never owned.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()

            Else
                ' Tells Finally to release the mutex; both acquiring and releasing happen on
                ' Main's thread, as ReleaseMutex requires.
                blnMutex = True

                ''<< VISUAL STYLES対応 >>
                Application.EnableVisualStyles()
                ' Both visual style calls must come before the first window is created, which is
                ' why they precede constructing ProductMasterForm.
                Application.SetCompatibleTextRenderingDefault(False)
                '-----------------------------------------------------------------

                '初期処理（共通）を実行
                gstrPgID = ProgramId
                ' A nonzero result skips the log, the form and FK01_Finalize; any text left in
                ' strErrmsg is then shown by Finally.
                If FK01_Initialize(True, strErrmsg) <> 0 Then
                    Exit Try
                End If
                FK01_WriteOpeLog("起動", "")

                '商品登録を起動
                Dim frmMain As New ProductMasterForm
                ' DialogResult is checked right after construction, so a form that set Abort while
                ' being built is disposed without ever being shown.
                If frmMain.DialogResult <> DialogResult.Abort Then
                    ' Application.Run blocks until the form closes, so FK01_Finalize runs only
                    ' after the user is done.
                    Application.Run(frmMain)
                Else
                    frmMain.Dispose()
                End If

                FK01_Finalize()

            End If

        Catch ex As Exception

            ' Frame 0 is Main itself, so the message names Main rather than the method that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetMethod().ToString
            Exit Try

        Finally

            'エラー処理
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutex = True Then
                'アプリケーションの終了時に、取得したミューテックスを解放する。
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

#End Region

    Public Structure typItiranItem
        Public itemId As Integer
        Public itemNm As String

        Public Sub Initialize(PI_id As Integer, PI_nm As String)
            itemId = PI_id
            itemNm = PI_nm
        End Sub
    End Structure

End Module
