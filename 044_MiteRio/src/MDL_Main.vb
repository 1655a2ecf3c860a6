''' <summary>
''' メインメニューの起動: the program's start. Reads the start arguments "&lt;KaiCd&gt; &lt;InpMan&gt;
''' &lt;Tanmatu&gt; &lt;TanmatuName&gt;" through FK01_Initialize, records this terminal as logged in,
''' shows frmSysMenu, and on its close records the log-out and ends. Also holds what the menu and
''' its dialogs share: the program table read, the login's name, the version shown.
''' </summary>
Module MDL_Main

    Private Const C_MSGBOX_TITLE As String = "メインメニュー"

    ''' <summary>メインメニューのプログラムID（実行ファイル FkHb_C00.exe）</summary>
    Public Const C_PG_ID As String = "C00"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>会社クラス（会社データ削除で使う）</summary>
    Public m_clsKaisya As CLS_M02_Kaisya
    ''' <summary>処理中画面（会社データ削除・テストデータ削除の進行表示）</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>ログイン担当者名（M29_TANTO.TAN_NM、なければ空）</summary>
    Public m_InpManNm As String = ""
    ''' <summary>
    ''' 版の確認ファイル名: the name of the version file "Ver&lt;version&gt;.txt" in the program folder
    ''' (the newest by name when there are several), "" when there is none. The status line shows
    ''' it without ".txt".
    ''' </summary>
    Public m_VerChkFileNm As String = ""
    ''' <summary>SQL Azure(Self) のユーザID（FkHb.ini [DB] UserID）</summary>
    Public m_selfUserId As String = ""
    ''' <summary>会社データ新規作成（FkHb_C01.exe）のフルパス。メニューの表示時に設定。</summary>
    Public m_exePath__InsKaisya As String = ""

    ''' <summary>
    ''' プロジェクトのメイン処理
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim blnReleaseMutex As Boolean = False
        Dim blnLogin As Boolean = False
        Try
            ' One menu per program folder, as the other programs' Mains do.
            Dim strKeyName As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strKeyName)
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            blnReleaseMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通の初期処理（起動引数：会社 ログイン 端末 端末名）
            gstrPgID = C_PG_ID
            If FK01_Initialize(False, strErrMsg) <> 0 Then Exit Sub

            'ログイン情報（担当者名・版・ユーザID）
            If ReadLoginInfo(strErrMsg) < 0 Then Exit Sub

            '端末の稼働登録
            If TanmatuLogin(strErrMsg) < 0 Then Exit Sub
            blnLogin = True

            FK01_WriteOpeLog("起動", "")

            Using frm As New frmSysMenu
                Application.Run(frm)
            End Using

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnLogin Then TanmatuLogout()
            FK01_Finalize()
            If blnReleaseMutex Then m_mutex.ReleaseMutex()
        End Try
    End Sub

    ''' <summary>
    ''' 権限テーブル読込: fills MDL_Menu_001.m_dsPg with the program table C12_PROGRAM, one row per
    ''' program (PG_ID, PG_NM, KYOKA_KBN) with the login's permission value of this company from
    ''' M30_KENGEN as KYOKA_KBN_Login (-1 where the login has none, so KYOKA_KBN decides). Its
    ''' primary key is PG_ID, so Rows.Find(pgid) gives a program's row. Returns 0, or -255 with
    ''' PO_ErrMsg.
    ''' </summary>
    Public Function ReadC12_PROGRAM(ByRef PO_ErrMsg As String) As Integer
        ReadC12_PROGRAM = -255
        PO_ErrMsg = ""
        Try
            Dim ds As New DataSet
            Dim strSql As String =
                "SELECT P.PG_ID, P.PG_NM, P.KYOKA_KBN, ISNULL(K.KYOKA_KBN, -1) AS KYOKA_KBN_Login" &
                " FROM C12_PROGRAM AS P" &
                " LEFT JOIN M30_KENGEN AS K ON K.KAISYA_CD = @p0 AND K.TAN_CD = @p1 AND K.PG_ID = P.PG_ID" &
                " ORDER BY P.PG_ID"
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "C12_PROGRAM", gstrKaiCd, gstrInpMan)
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "プログラムマスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Exit Function
            End Select
            Dim tbl As DataTable = ds.Tables("C12_PROGRAM")
            If tbl Is Nothing Then
                tbl = ds.Tables.Add("C12_PROGRAM")
                tbl.Columns.Add("PG_ID", GetType(String)) : tbl.Columns.Add("PG_NM", GetType(String))
                tbl.Columns.Add("KYOKA_KBN", GetType(Integer)) : tbl.Columns.Add("KYOKA_KBN_Login", GetType(Integer))
            End If
            tbl.PrimaryKey = New DataColumn() {tbl.Columns("PG_ID")}
            MDL_Menu_001.m_dsPg = ds
            ReadC12_PROGRAM = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

End Module
