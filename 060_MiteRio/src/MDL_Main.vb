''' <summary>
''' Runs the program entry point and holds state shared across the program. Main takes a named mutex
''' so that only one instance runs, and fills g_Settei's arrays. It then runs common initialization,
''' shows the main form and finalizes. Its Finally shows any collected error message and releases
''' the mutex only when this process acquired it. typSettei's arrays stay Nothing until Initialize
''' is called.
''' </summary>
Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "売上入力"
    Public Const C_PG_ID As String = "D11"
    ''' <summary>
    ''' Held for the process lifetime and released only by Main's Finally.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>伝票設定（表示項目・機能）：FRM_D11_005 で変更し、C15_UNYO に保存する</summary>
    Public g_Settei As New typSettei
    ''' <summary>メモ：FRM_D11_002 との受け渡し</summary>
    Public g_sMemo As String = ""
    ''' <summary>伝票複写：FRM_D11_004 との受け渡し</summary>
    Public g_CopySetting As typCopySetting
    ''' <summary>税率別の集計</summary>
    Public g_TotalByZeirit As New List(Of typTotalByZeirit)

    ''' <summary>機能設定（Kinou_ItemName の位置）</summary>
    Public Enum SettingRegistration As Integer
        ''' <summary>
        ''' Each value is an index into Kinou_ItemValue, so it must stay in step with the order of
        ''' Kinou_ItemName.
        ''' </summary>
        Kino_AutoSansyo = 0             '商品コード入力時に自動で参照画面を開く
        Kino_DenpyouNo_Auto = 1         '登録した伝票No.を知らせる
    End Enum

    Public Class typSettei
        ''' <summary>表示項目（ChangeFromSettei_Hyoji の Case 番号の順）</summary>
        Public ReadOnly Hyoji_ItemName As New List(Of String)(New String() {
            "使用日程", "期間", "現掛区分", "御担当", "納入先", "電話番号", "住所", "件名",
            "得意先担当", "地区", "取引方法", "支払", "目的", "摘要", "メモ", "原価",
            "終了日", "備考２", "マーク", "仕入先", "税区分", "最終返却日"})
        ''' <summary>
        ''' Sized by Initialize to one flag per Hyoji_ItemName entry, so 22 names give indices 0 to
        ''' 21.
        ''' </summary>
        Public Hyoji_ItemValue() As Boolean
        ''' <summary>機能（SettingRegistration の順）</summary>
        Public ReadOnly Kinou_ItemName As New List(Of String)(New String() {"自動参照", "伝票No通知"})
        Public Kinou_ItemValue() As Boolean
        Public FromFontSize As Single

        Public Sub Initialize()
            ' ReDim takes an upper bound, so Count - 1 gives exactly one element per name.
            ReDim Hyoji_ItemValue(Hyoji_ItemName.Count - 1)
            For i As Integer = 0 To Hyoji_ItemValue.Length - 1
                Hyoji_ItemValue(i) = True
            Next
            ' ReDim leaves Boolean elements False, so only index 1 starts on and automatic
            ' reference starts off.
            ReDim Kinou_ItemValue(Kinou_ItemName.Count - 1)
            Kinou_ItemValue(SettingRegistration.Kino_DenpyouNo_Auto) = True
            FromFontSize = 9.0F
        End Sub
    End Class

    Public Structure typCopySetting
        Dim Old_DATA_NO As Integer
        Dim Old_TOKSK_CD As String
        Dim Old_TOKSK_NM1 As String
        Dim Old_TOKSK_NM2 As String
        Dim Old_TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim Old_GENKAKE_FL As FKDef.genmGenKakeFl
        Dim Old_SIME_TYPE As FKDef.genmSimeType
        Dim Old_SEQSK_CD As String
        Dim New_TOKSK_CD As String
        Dim New_TOKSK_NM1 As String
        Dim New_TOKSK_NM2 As String
        Dim New_TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim New_GENKAKE_FL As FKDef.genmGenKakeFl
        Dim New_SIME_TYPE As FKDef.genmSimeType
    End Structure

    ''' <summary>明細を税区分・税率ごとに集計した情報</summary>
    Public Structure typTotalByZeirit
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim ZEIRIT As Integer
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        ''' <summary>
        ''' New structures leave String fields Nothing, so this sets them to "" before any
        ''' concatenation.
        ''' </summary>
        Public Sub Initialize()
            KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0
            KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : HasuuZei = 0
        End Sub
    End Structure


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
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Returning before the flag is set keeps Finally from releasing a mutex this
                ' process never owned.
                Return
            End If
            fTargetReleaseMutex = True

            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通処理変数に値を設定
            gstrPgID = C_PG_ID
            g_Settei.Initialize()

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Using objFrm As New FRM_D11_001
                ' The form's constructor may set Abort, and then Application.Run is skipped but
                ' finalization still runs.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            'アプリケーションの終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main and not the
            ' throwing method.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws when the caller does not own the mutex, so the flag guards it.
            If fTargetReleaseMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
