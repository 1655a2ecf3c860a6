''' <summary>
''' 得意先登録 (M32) の開始と、画面が共有する値: the master classes, the rights, the accounting
''' package in use, the value lists of the combos (filled by the screen) and 引落し口座 区分.
''' </summary>
Module MDL_M32_Main

    Public Const C_MSGBOX_TITLE As String = "得意先登録"
    Public Const C_PG_ID As String = "M32"
    Private m_mutex As System.Threading.Mutex

    Public m_clsToksk As CLS_M32_Toksk              '得意先マスタ
    Public m_clsTokskBnr As CLS_M31_TokskBnr        '得意先分類マスタ
    Public m_clsKaisyu As CLS_M23_Kaisyu            '回収方法マスタ

    Public m_kengenHyj As Boolean       '権限（表示）
    Public m_kengenAdd As Boolean       '権限（追加）
    Public m_kengenEdt As Boolean       '権限（編集）
    Public m_kengenDel As Boolean       '権限（削除）

    Public m_canUseYayoi As Boolean     '弥生会計連携
    Public m_canUseBugyo_i As Boolean   '勘定奉行i連携
    Public m_canUseDaijin As Boolean    '会計大臣連携
    Public m_canUseUnsou As Boolean     '運送会社マスタ（M35）を使える
    Public m_canUseSoufu As Boolean     '送付元マスタ（M36）を使える

    Public m_listTokskSyubetu As New List(Of MstDef.gtypValList)
    Public m_listTaxProcFl As New List(Of MstDef.gtypValList)
    Public m_listTaxHsuFl As New List(Of MstDef.gtypValList)
    Public m_listKngHsuFl As New List(Of MstDef.gtypValList)
    Public m_listGenkakeFl As New List(Of MstDef.gtypValList)
    Public m_listNhnPrnFl As New List(Of MstDef.gtypValList)
    Public m_listSekPrnFl As New List(Of MstDef.gtypValList)
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listSeqSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listTkaSyurui As New List(Of MstDef.gtypValList)
    Public m_listTkaSyuruiRent As New List(Of MstDef.gtypValList)
    Public m_listTesuuryoFl As New List(Of MstDef.gtypValList)
    Public m_listJidoKozaSyu As New List(Of MstDef.gtypValList)
    Public m_listJidoHikiKozaFl As New List(Of MstDef.gtypValList)

    ''' <summary>引落し口座（M32_TOKSK.JIDO_HIKI_KOZA_FL）: 0 口座コード, 1 個別指定</summary>
    Public Enum genmJidoHikiKozaFl As Integer
        KozaCd = 0
        Kobetu = 1
    End Enum

    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim blnMutex As Boolean = False

        Try
            'アプリケーション名（フルパス）をキー名にする（\ は名前空間の区切りになるので除く）
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Using frm As New CustomerMasterForm
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            FK01_Finalize()

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
