''' <summary>
''' データ削除処理（C30）の起動と、削除の前に残高を繰り越す処理。選んだ決算年月日（m_DelSetlYmd）までの
''' 締めが済んだ請求・支払の残高を M63_SEQSK_ZAN / M64_SIHSK_ZAN に積み、その日付を残高日にする。
''' 伝票の削除（MDL_C30_003）は残高日までに締められた伝票だけを消すので、消した伝票の額は残高に残る。
''' </summary>
Module MDL_C30_001

    Public Const C_MSGBOX_TITLE As String = "データ削除処理"
    Public Const C_PG_ID As String = "C30"
    ''' <summary>
    ''' The mutex is opened in Main and held for the whole run. It is released in Main's Finally
    ''' only when fTargetReleaseMutex is True.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>削除する決算年月日（yyyyMMdd）</summary>
    Public m_DelSetlYmd As String = ""
    ''' <summary>その曜日</summary>
    Public m_DelSetlYmdWeek As String = ""
    ''' <summary>処理中の進捗画面</summary>
    Public m_frmSyori As FRM_COM09_001

    ''' <summary>
    ''' プロジェクトのメイン処理
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        ' FK01_Initialize may fill strErrMsg when it fails, and the Catch may fill it as well.
        ' Finally shows whichever text is present.
        Dim strErrMsg As String = ""
        Dim strKeyName As String
        Dim fTargetReleaseMutex As Boolean = False
        Try

            'アプリケーション名（フルパス）をキー名にする
            fTargetReleaseMutex = False
            ' The key is the install folder plus the exe name with backslashes removed, because a
            ' backslash in a mutex name is read as a kernel namespace prefix. Copies run from
            ' different folders do not block each other.
            strKeyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' Passing False as the first argument means the mutex is not owned when it is created.
            ' Ownership comes only from a successful WaitOne below.
            m_mutex = New System.Threading.Mutex(False, strKeyName)

            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                ' WaitOne(0) failed without waiting, which means another process holds the mutex.
                fTargetReleaseMutex = False
                '既に起動されていると判断する
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'アプリケーションを終了する
                Application.Exit()
                ' Return still goes through Finally. strErrMsg is empty here, so no second message
                ' appears.
                Return
            End If
            ' This is set only after WaitOne succeeds, because ReleaseMutex throws when the
            ' calling thread does not own the mutex.
            fTargetReleaseMutex = True


            'ビジュアルスタイルを有効にする
            Application.EnableVisualStyles()
            ' This must run before any window is created, and FRM_C30_001 is created after it.
            Application.SetCompatibleTextRenderingDefault(False)

            'システム共通処理変数に値を設定
            gstrPgID = C_PG_ID

            'システム共通の初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Sub
            ' The log entry is written only after initialization succeeds, with gstrPgID already
            ' set to C30.
            FK01_WriteOpeLog("起動", "")


            Using objFrm As New FRM_C30_001
                ' If the form's DialogResult is already Abort right after construction, it is
                ' never run. FK01_Finalize is still called.
                If objFrm.DialogResult <> DialogResult.Abort Then
                    Application.Run(objFrm)
                End If
            End Using

            'アプリケーションの終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The error text goes to strErrMsg, and Finally shows it only when it is non-empty.
            ' Frame 0 is Main itself.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ToString

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Finally also runs after the early Exit Sub on a failed initialize, so the mutex is
            ' released on every path that acquired it.
            If fTargetReleaseMutex = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 得意先繰越残高：請求先ごとに、決算年月日までの売上入金（R11_URINYUKN）の計上行を債権照会（FK20）と
    ''' 同じ額で売掛残高に、決算年月日と最終請求締日までに締めた請求（R12_SEIQ）を請求残高に積み、それぞれの残高日を進める。
    ''' </summary>
    ''' <returns>0:正常 -255:エラー</returns>
    Public Function SetSeqskZan(ByRef PO_ErrMsg As String) As Integer
        ' The statements run in order. The INSERT first adds a row for each billing customer that
        ' has R11 rows up to @p1, so both UPDATEs find a row. The second statement adds R11
        ' amounts dated after ST_URZN_YMD and up to @p1, then sets ST_URZN_YMD to @p1. It touches
        ' only rows whose date is still earlier than @p1, so a rerun for the same date adds
        ' nothing. ISNULL turns an empty sum into 0.
        Dim sqls As String() = {
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD) SELECT DISTINCT R.KAISYA_CD, R.SEQSK_CD FROM R11_URINYUKN AS R" &
            " WHERE R.KAISYA_CD = @p0 AND R.DEN_YMD <= @p1 AND NOT EXISTS (SELECT 1 FROM M63_SEQSK_ZAN AS Z WHERE Z.KAISYA_CD = R.KAISYA_CD AND Z.SEQSK_CD = R.SEQSK_CD)",
            "UPDATE M63_SEQSK_ZAN SET ST_URZN_KIN = ST_URZN_KIN + ISNULL((SELECT SUM(R.ZEIOFF + " & FK20.ZeiSql & ") FROM R11_URINYUKN AS R " & FK20.UriHdJoin &
            " WHERE R.KAISYA_CD = M63_SEQSK_ZAN.KAISYA_CD AND R.SEQSK_CD = M63_SEQSK_ZAN.SEQSK_CD AND R.DEN_YMD > M63_SEQSK_ZAN.ST_URZN_YMD AND R.DEN_YMD <= @p1 AND " & FK20.KeijoSql & "), 0)," &
            " ST_URZN_YMD = @p1, CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND ST_URZN_YMD < @p1",
            "UPDATE M63_SEQSK_ZAN SET ST_SEZN_KIN = ST_SEZN_KIN + ISNULL((SELECT SUM(R.ZEIOFF + R.ZEI + R.IKKATUZEI) FROM R12_SEIQ AS R INNER JOIN M32_TOKSK AS TK" &
            " ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.SEQSK_CD WHERE R.KAISYA_CD = M63_SEQSK_ZAN.KAISYA_CD AND R.SEQSK_CD = M63_SEQSK_ZAN.SEQSK_CD" &
            " AND R.SEIQ_YMD > M63_SEQSK_ZAN.ST_SEZN_YMD AND R.SEIQ_YMD <= @p1 AND R.SEIQ_YMD <= TK.SEIQ_SIM_YMD), 0)," &
            " ST_SEZN_YMD = (SELECT MAX(R.SEIQ_YMD) FROM R12_SEIQ AS R INNER JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.SEQSK_CD" &
            " WHERE R.KAISYA_CD = M63_SEQSK_ZAN.KAISYA_CD AND R.SEQSK_CD = M63_SEQSK_ZAN.SEQSK_CD AND R.SEIQ_YMD <= @p1 AND R.SEIQ_YMD <= TK.SEIQ_SIM_YMD)" &
            " WHERE KAISYA_CD = @p0 AND EXISTS (SELECT 1 FROM R12_SEIQ AS R INNER JOIN M32_TOKSK AS TK ON TK.KAISYA_CD = R.KAISYA_CD AND TK.TOKSK_CD = R.SEQSK_CD" &
            " WHERE R.KAISYA_CD = M63_SEQSK_ZAN.KAISYA_CD AND R.SEQSK_CD = M63_SEQSK_ZAN.SEQSK_CD AND R.SEIQ_YMD > M63_SEQSK_ZAN.ST_SEZN_YMD AND R.SEIQ_YMD <= @p1 AND R.SEIQ_YMD <= TK.SEIQ_SIM_YMD)"}
        ' In the third statement, with bills on days A < B, both at or before @p1 but only A at or
        ' before SEIQ_SIM_YMD, only A's amount is added and ST_SEZN_YMD becomes A, not @p1. The
        ' EXISTS leaves customers with no new bill unchanged.
        Return RunZanSql(sqls, "得意先繰越残高の作成に失敗しました", PO_ErrMsg)
    End Function

    ''' <summary>
    ''' 仕入先繰越残高：支払先ごとに、決算年月日と最終支払締日までに締めた支払（R22_SIHA）を支払残高に
    ''' 積み、支払残高日を進める。
    ''' </summary>
    ''' <returns>0:正常 -255:エラー</returns>
    Public Function SetSihskZan(ByRef PO_ErrMsg As String) As Integer
        ' This follows the same pattern for payees. Missing M64 rows are inserted first. Then
        ' payments closed after ST_SHZN_YMD, at or before both @p1 and the supplier's SHA_SIM_YMD,
        ' are added, and ST_SHZN_YMD moves to the latest such closing date. The EXISTS skips
        ' payees with nothing new, so a rerun adds nothing.
        Dim sqls As String() = {
            "INSERT INTO M64_SIHSK_ZAN (KAISYA_CD, SIHSK_CD) SELECT DISTINCT R.KAISYA_CD, R.SIHSK_CD FROM R22_SIHA AS R" &
            " WHERE R.KAISYA_CD = @p0 AND R.SIH_SIMYMD <= @p1 AND NOT EXISTS (SELECT 1 FROM M64_SIHSK_ZAN AS Z WHERE Z.KAISYA_CD = R.KAISYA_CD AND Z.SIHSK_CD = R.SIHSK_CD)",
            "UPDATE M64_SIHSK_ZAN SET ST_SHZN_KIN = ST_SHZN_KIN + ISNULL((SELECT SUM(R.ZEIOFF + R.ZEI + R.IKKATUZEI) FROM R22_SIHA AS R INNER JOIN M42_SIRSK AS SR" &
            " ON SR.KAISYA_CD = R.KAISYA_CD AND SR.SIRSK_CD = R.SIHSK_CD WHERE R.KAISYA_CD = M64_SIHSK_ZAN.KAISYA_CD AND R.SIHSK_CD = M64_SIHSK_ZAN.SIHSK_CD" &
            " AND R.SIH_SIMYMD > M64_SIHSK_ZAN.ST_SHZN_YMD AND R.SIH_SIMYMD <= @p1 AND R.SIH_SIMYMD <= SR.SHA_SIM_YMD), 0)," &
            " ST_SHZN_YMD = (SELECT MAX(R.SIH_SIMYMD) FROM R22_SIHA AS R INNER JOIN M42_SIRSK AS SR ON SR.KAISYA_CD = R.KAISYA_CD AND SR.SIRSK_CD = R.SIHSK_CD" &
            " WHERE R.KAISYA_CD = M64_SIHSK_ZAN.KAISYA_CD AND R.SIHSK_CD = M64_SIHSK_ZAN.SIHSK_CD AND R.SIH_SIMYMD <= @p1 AND R.SIH_SIMYMD <= SR.SHA_SIM_YMD)" &
            " WHERE KAISYA_CD = @p0 AND EXISTS (SELECT 1 FROM R22_SIHA AS R INNER JOIN M42_SIRSK AS SR ON SR.KAISYA_CD = R.KAISYA_CD AND SR.SIRSK_CD = R.SIHSK_CD" &
            " WHERE R.KAISYA_CD = M64_SIHSK_ZAN.KAISYA_CD AND R.SIHSK_CD = M64_SIHSK_ZAN.SIHSK_CD AND R.SIH_SIMYMD > M64_SIHSK_ZAN.ST_SHZN_YMD AND R.SIH_SIMYMD <= @p1 AND R.SIH_SIMYMD <= SR.SHA_SIM_YMD)"}
        ' If a statement fails, the rest are not run. What the earlier statements wrote is left
        ' for the caller's transaction to keep or undo.
        Return RunZanSql(sqls, "仕入先繰越残高の作成に失敗しました", PO_ErrMsg)
    End Function

    ''' <summary>残高の文を順に、会社コードと決算年月日を値にして実行する（呼び出し側のトランザクションの中で）。</summary>
    Private Function RunZanSql(ByVal PI_Sqls As String(), ByVal PI_Msg As String, ByRef PO_ErrMsg As String) As Integer
        ' The message is cleared first, so a 0 result always comes with an empty PO_ErrMsg.
        PO_ErrMsg = ""
        Try
            For Each strSql As String In PI_Sqls
                ' @p0 is bound to the company code and @p1 to m_DelSetlYmd. m_DelSetlYmd must be
                ' set in yyyyMMdd form before the call, because the SQL compares it as a string
                ' with the stored dates.
                If FK01.gcnnMain.RunSql(strSql, 0, FK01.gstrKaiCd, m_DelSetlYmd) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = PI_Msg & vbCrLf & FK01.gcnnMain.ErrorMessage
                    Return -255
                End If
            Next
            Return 0
        Catch ex As Exception
            ' An exception gives the same -255 and message prefix as a failed statement.
            PO_ErrMsg = PI_Msg & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

End Module
