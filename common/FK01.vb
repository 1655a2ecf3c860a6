Imports System.IO
Imports System.Reflection

''' <summary>
''' システム共通: the globals of one running program (company, login, terminal, folders, the
''' operating settings guny* of C15_UNYO) and its start, end and logs. Other members of FK01
''' (permissions, running programs, date calculations, numbering) are in the FK01.*.vb files.
''' </summary>
Partial Public Module FK01

#Region "起動情報"
    ''' <summary>会社コード</summary>
    Public gstrKaiCd As String = ""
    ''' <summary>会社略称</summary>
    Public gstrKaiRyk As String = ""
    ''' <summary>ログイン担当者コード</summary>
    Public gstrInpMan As String = ""
    ''' <summary>ログイン担当者の事業・部課</summary>
    Public gstrInpJigyou As String = ""
    Public gstrInpBuka As String = ""
    ''' <summary>端末コード・端末名</summary>
    Public gstrTanmatu As String = ""
    Public gstrTanmatuName As String = ""
    ''' <summary>プログラムID・名称</summary>
    Public gstrPgID As String = ""
    Public gstrPgNm As String = ""
    ''' <summary>画面タイトルに付ける会社表示</summary>
    Public gstrFormCaption As String = ""
    ''' <summary>起動引数の4番目（端末名）以降。1番目以降が追加の引数。</summary>
    Public gstrAddParam() As String = New String() {""}
    ''' <summary>決算年月日（販売年度）</summary>
    Public gstrSetlYmd As String = ""
    Public gstrDefaultPrinterNm As String = ""
    ''' <summary>データベース接続</summary>
    Public gcnnMain As Com01
#End Region

#Region "フォルダ"
    ''' <summary>
    ''' All folder paths stay "" until FK01_Initialize has run SetFolders; gstrExeDirNm is the
    ''' folder the assembly was loaded from.
    ''' </summary>
    Public gstrExeDirNm As String = ""
    Public gstrDirNm As String = ""
    Public gstrXlsDirNm As String = ""
    Public gstrImgDirNm As String = ""
    Public gstrRepDirNm As String = ""
    Public gstrRegDirNm As String = ""
    ''' <summary>
    ''' The three My folders end in the terminal code, so each terminal that shares the program
    ''' folder keeps its own settings, temporary files and logs.
    ''' </summary>
    Public gstrMyRegDirNm As String = ""
    Public gstrMyTmpDirNm As String = ""
    Public gstrMyLogDirNm As String = ""
    ''' <summary>
    ''' The per-program, per-terminal ini is Reg\&lt;terminal&gt;\FkHb_&lt;PgID&gt;.ini, built from
    ''' gstrPgID as it stands when SetFolders runs.
    ''' </summary>
    Public gstrMyPgIniFullPath As String = ""
    ''' <summary>
    ''' SetFolders does not set this; a common C15_UNYO key HIN_GAZO_DIR would fill it through the
    ''' gstr fallback of FK01_GetUnyoInfoComm.
    ''' </summary>
    Public gstrHIN_GAZO_DIR As String = ""
#End Region

#Region "運用設定（C15_UNYO の共通行 UNYO_KEY = 名前から guny を除いたもの）"
    ''' <summary>
    ''' FK01_GetUnyoInfoComm first resets every field whose name starts with "guny", then assigns
    ''' each by reflection from the row whose UNYO_KEY is the name without "guny", so renaming one
    ''' of these fields cuts it off from its setting.
    ''' </summary>
    Public gunyAKAKUROTENKI_KBN As FKDef.genmAkakuroTenkiKbn
    Public gunyBUGYO_I_KETA_DEN_NO As Integer
    Public gunyCHECK_GENKAWARE As FKDef.genmCheck3Type
    Public gunyCHECK_YOSINGAKU As FKDef.genmCheck3Type
    Public gunyCHECK_ZAIKO As FKDef.genmCheck3Type
    Public gunyDEN_SEARCH_TOP As Integer
    Public gunyFB_HIKI_NYUKIN_OPTION As FKDef.genmFbHikiNyukinOption
    Public gunyGENKA_HOU As FKDef.genmGenkaHou
    Public gunyHAISO_SET_DEFAULT_TANTO As FKDef.genmHaisoDefaultTanto
    Public gunyHAISO_SET_DEFAULT_TIME As Integer
    Public gunyHANDY_OPTION As FKDef.genmHandyOption
    Public gunyHYOJI_SETTEI_TANTO As FKDef.genmKyokaKbn
    ''' <summary>
    ''' The date bounds keep the raw UNYO_VAL text and are "" when the company has no row for them.
    ''' </summary>
    Public gunyINP_MAX_YMD As String = ""
    Public gunyINP_MAX_YMD_JYUHTU As String = ""
    Public gunyINP_MIN_YMD As String = ""
    Public gunyINP_MIN_YMD_JYUHTU As String = ""
    Public gunyINP_TAN_KBN As FKDef.genmInpTanKbn
    Public gunyJYU_YOSHIN_CHECK As Integer
    Public gunyKAIKEI_SOFT As FKDef.genmKaikeiSoft
    Public gunyKAZEI_SIR_CD As String = ""
    Public gunyKAZEI_URI_CD As String = ""
    Public gunyKNSK_INIT_JIGYOU As FKDef.genmKnskInitJigyou
    Public gunyKNSK_INIT_URI_HIN As Integer
    Public gunyKNSK_INIT_URI_NOUNYU As Integer
    Public gunyMIHARAI_OPTION As FKDef.genmMiharaiOption
    Public gunyMST_SEARCH_TOP As Integer
    Public gunyRIREKI_KBN As FKDef.genmRirekiKbn
    Public gunySIHAKYOKA_KBN As FKDef.genmKyokaKbn
    Public gunySIRHIN_TANKA_KBN As FKDef.genmSirhinTankaKbn
    Public gunySIR_HISSU_HTUNO As FKDef.genmKyokaKbn
    Public gunySIWAKE_BMN As FKDef.genmSiwakeBmn
    Public gunyTANA_HOU As FKDef.genmTanaHou
    Public gunyTAX_LAST_LINE_NO As Integer
    Public gunyTENKIKYOKA_KBN As FKDef.genmKyokaKbn
    Public gunyTOKHIN_TANKA_KBN As Integer
    Public gunyURI_AUTO_SYUKKAKBN As Integer
    Public gunyURI_HISSU_JYUNO As FKDef.genmKyokaKbn
    Public gunyURI_USE_DOJISIR As FKDef.genmKyokaKbn
    Public gunyURI_USE_JYUGENKA As FKDef.genmKyokaKbn
    Public gunyUSE_GENKA_TO_TANKA As FKDef.genmKyokaKbn
    Public gunyUSE_RELAY_SOUKO_HENKO As FKDef.genmKyokaKbn
    Public gunyUSE_SOUKO As FKDef.genmKyokaKbn
    Public gunyUSE_ZEIDENPYU As Integer
    Public gunyWEB_REPORT_OPTION As FKDef.genmWebReportOption
    Public gunyZAIKO_KAISI_YMD As String = ""
    Public gunyZAIKO_KJN As FKDef.genmZaikoKjn
    Public gunyZEI_CD As String = ""
    Public gunyZEI_SANSYUTU As FKDef.genmZeiSansyutu
#End Region

#Region "表示設定（運用設定から）"
    ''' <summary>小数桁数（表示・計算）。キー TANKA_SYOSU_DISP などの値。</summary>
    Public gKetaTANKA_SYOSU_DISP As Integer
    ''' <summary>
    ''' These have no guny field, so a key such as TANKA_SYOSU_CALC reaches them through the gKeta
    ''' fallback; unlike the guny fields they are not reset before a load and keep the last value
    ''' read.
    ''' </summary>
    Public gKetaTANKA_SYOSU_CALC As Integer
    Public gKetaSUR_SYOSU_DISP As Integer
    Public gKetaSUR_SYOSU_CALC As Integer
    Public gKetaJUR_SYOSU_DISP As Integer
    ''' <summary>小数桁数に合わせた表示書式（例 "#,##0.00"）</summary>
    Public gstrFmtTankaSyosuDisp As String = "#,##0"
    ''' <summary>
    ''' NumberFormat rebuilds these from the gKeta*_DISP values at the end of every
    ''' FK01_GetUnyoInfoComm; for example, gKetaSUR_SYOSU_DISP = 3 gives "#,##0.000".
    ''' </summary>
    Public gstrFmtSurSyosuDisp As String = "#,##0"
    Public gstrFmtJurSyosuDisp As String = "#,##0"
    ''' <summary>商品分類・区分、得意先区分、仕入先区分、型番等の項目名</summary>
    Public gstrHIN_BNR1 As String = "分類1"
    ''' <summary>
    ''' The captions are filled through the gstr fallback of FK01_GetUnyoInfoComm when a common key
    ''' of the same name, such as HIN_BNR1, exists; otherwise they keep these defaults or the
    ''' previous company's value.
    ''' </summary>
    Public gstrHIN_BNR2 As String = "分類2"
    Public gstrHIN_BNR3 As String = "分類3"
    Public gstrHIN_KBN1 As String = "区分1"
    Public gstrHIN_KBN2 As String = "区分2"
    Public gstrHIN_KBN3 As String = "区分3"
    Public gstrHIN_KBN4 As String = "区分4"
    Public gstrHIN_KBN5 As String = "区分5"
    Public gstrTOKSK_KBN1 As String = "区分1"
    Public gstrTOKSK_KBN2 As String = "区分2"
    Public gstrTOKSK_KBN3 As String = "区分3"
    Public gstrTOKSK_KBN4 As String = "区分4"
    Public gstrTOKSK_KBN5 As String = "区分5"
    Public gstrSIRSK_KBN1 As String = "区分1"
    Public gstrSIRSK_KBN2 As String = "区分2"
    Public gstrSIRSK_KBN3 As String = "区分3"
    Public gstrSIRSK_KBN4 As String = "区分4"
    Public gstrSIRSK_KBN5 As String = "区分5"
    Public gstrKIKAKU_TITLE As String = "規格"
    ''' <summary>消費税計算区分（外税・内税）</summary>
    Public gstrZGKEISANKBN_GAIZEI As String = "1"
    Public gstrZGKEISANKBN_UTIZEI As String = "2"
#End Region

#Region "色・入力書式"
    Public gcolorChangeRow As Color = Color.Orange
    Public gcolorModeNew As Color = Color.FromArgb(0, 112, 192)
    Public gcolorModeEdt As Color = Color.FromArgb(0, 128, 0)
    Public gcolorModeDel As Color = Color.FromArgb(192, 0, 0)
    Public gcolorGokeiBack As Color = Color.FromArgb(255, 255, 204)
    Public gcolorGokeiFore As Color = Color.Black
    Public gcolorLightBlue As Color = Color.FromArgb(204, 236, 255)
    Public gcolorLabelBack As Color = Color.FromArgb(40, 74, 102)
    Public gcolorLabelFore As Color = Color.White
    Public gcolorButtonBack As Color = Color.FromArgb(51, 153, 153)

    ''' <summary>コード入力欄の書式（InputMan の Format 文字列と IME）</summary>
    Public Structure gtypEditerCharSet
        Public Format As String
        Public ImeMode As ImeMode
    End Structure
    Public gusrEditerCharSet_MstCd As gtypEditerCharSet = New gtypEditerCharSet With {.Format = "9A@", .ImeMode = ImeMode.Disable}
    Public gusrEditerCharSet_DenNo As gtypEditerCharSet = New gtypEditerCharSet With {.Format = "9", .ImeMode = ImeMode.Disable}
#End Region

    ''' <summary>運用設定 1 行</summary>
    Public Structure gtypUnyoInfo
        ''' <summary>
        ''' PG_ID and TAN_CD are "" on the company-wide rows, which are the only rows
        ''' FK01_GetUnyoInfoComm reads.
        ''' </summary>
        Public PG_ID As String
        Public TAN_CD As String
        Public UNYO_KEY As String
        Public KEY_NM As String
        Public UNYO_VAL As String
        Public BIKOU_1 As String
        Public BIKOU_2 As String
        Public BIKOU_3 As String
    End Structure

    ''' <summary>設定ファイル（bin の FkHb.ini）</summary>
    Private Const C_SYS_INI As String = "FkHb.ini"
    ''' <summary>会社なしの起動（メニューの会社データ作成 C01 が渡す会社コード）</summary>
    Public Const C_KAISYA_NONE As String = "9999"

    ''' <summary>
    ''' システム共通の初期処理: reads the start arguments "&lt;KaiCd&gt; &lt;InpMan&gt; &lt;Tanmatu&gt;
    ''' &lt;TanmatuName&gt; [more]" that the menu passes, sets the folders, opens gcnnMain from
    ''' FkHb.ini, and loads the company, the login's unit, the program name and the operating
    ''' settings. Returns 0, or -1 with PO_ErrMsg, which every caller (PI_MsgFl True) shows itself.
    ''' </summary>
    Public Function FK01_Initialize(ByVal PI_MsgFl As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Element 0 of GetCommandLineArgs is the program's own path, so Skip(1) leaves only the
        ' arguments the menu passed.
        Return FK01_Initialize(PI_MsgFl, PO_ErrMsg, Environment.GetCommandLineArgs().Skip(1).ToArray())
    End Function

    ''' <summary>
    ''' FK01_Initialize with the start arguments given instead of this process's command line.
    ''' </summary>
    Public Function FK01_Initialize(ByVal PI_MsgFl As Boolean, ByRef PO_ErrMsg As String, ByVal PI_Args() As String) As Integer
        ' The result is set to -1 first so that every Exit Try below, and the Catch, leave -1;
        ' only the last step sets 0.
        FK01_Initialize = -1
        PO_ErrMsg = ""
        Try
            ' An argument given empty ("" on the command line) keeps its place: the callers pass
            ' positional values, an empty warehouse among them (LZ11 to LZ12).
            Dim strArgs() As String = PI_Args.SelectMany(Function(s) If(s = "", {""}, s.Split(" "c).Where(Function(t) t <> ""))).ToArray()
            ' With fewer than four pieces (company, login, terminal, terminal name) the call is
            ' refused before any global is changed.
            If strArgs.Length < 4 Then
                PO_ErrMsg = "起動引数が不足しています。メインメニューから起動して下さい。"
                Exit Try
            End If
            gstrKaiCd = strArgs(0)
            gstrInpMan = strArgs(1)
            gstrTanmatu = strArgs(2)
            gstrTanmatuName = strArgs(3)
            gstrAddParam = strArgs.Skip(3).ToArray()

            ' SetFolders needs gstrTanmatu set above, because the per-terminal folders are named
            ' after it; it runs before the connection so that the log folder for database errors
            ' exists.
            SetFolders()

            Dim strServer As String = "", strDb As String = "", strUser As String = "", strPass As String = "", strFl As String = ""
            Dim strIni As String = Path.Combine(gstrExeDirNm, C_SYS_INI)
            ' Server and Database are required; OrElse skips reading Database when Server has
            ' already failed.
            If Com05.Com05_IniGet(strIni, "DB", "Server", strServer) <> 0 OrElse Com05.Com05_IniGet(strIni, "DB", "Database", strDb) <> 0 Then
                PO_ErrMsg = "接続設定（" & strIni & "）を読み込めませんでした。"
                Exit Try
            End If
            ' UserID, Password and DBServerFl are optional: their results are ignored and a
            ' missing value stays "", which Val turns into 0 for DBServerFl.
            Com05.Com05_IniGet(strIni, "DB", "UserID", strUser)
            Com05.Com05_IniGet(strIni, "DB", "Password", strPass)
            Com05.Com05_IniGet(strIni, "DB", "DBServerFl", strFl)
            gcnnMain = New Com01
            gcnnMain.m_DBServerFl = CType(Val(strFl), Com01Def.genmDBServerFl)
            gcnnMain.m_logDir = gstrMyLogDirNm
            ' Database errors go to a monthly file DBErr_yyyyMM.log in the terminal's log folder,
            ' with the month fixed at start.
            gcnnMain.m_logFileNm = "DBErr_" & Today.ToString("yyyyMM") & ".log"
            If gcnnMain.SetConnectionString("Data Source=" & strServer & ";Initial Catalog=" & strDb & ";User ID=" & strUser & ";Password=" & strPass & ";Connect Timeout=15") <> 0 Then
                PO_ErrMsg = gcnnMain.ErrorMessage
                Exit Try
            End If

            '会社
            Dim ds As New DataSet
            ' Ok reads row 0 only; Inv is handled as "no such company", and any other result as a
            ' failed connection.
            Select Case gcnnMain.ExecuteAdapter("SELECT KAISYA_NM, KAISYA_RYK FROM M02_KAISYA WHERE KAISYA_CD = @p0", ds, "", gstrKaiCd)
                Case Com01Def.Com01Err.Ok
                    gstrKaiRyk = CStr(ds.Tables(0).Rows(0)("KAISYA_RYK"))
                    gstrFormCaption = "[" & gstrKaiCd & "] " & CStr(ds.Tables(0).Rows(0)("KAISYA_NM"))
                Case Com01Def.Com01Err.Inv
                    ' 9999: the menu's start of the company-data creation (C01), before any company of its own.
                    If gstrKaiCd <> C_KAISYA_NONE Then
                        PO_ErrMsg = "会社コード[" & gstrKaiCd & "]は登録されていません。"
                        Exit Try
                    End If
                Case Else
                    PO_ErrMsg = "データベースに接続できませんでした。" & vbCrLf & gcnnMain.ErrorMessage
                    Exit Try
            End Select

            'ログイン担当者の事業・部課
            ds = New DataSet
            ' A login without an M29_TANTO row, or a failed read, is not an error here; the unit
            ' codes simply keep the values they held.
            If gcnnMain.ExecuteAdapter("SELECT JIGYOU_CD, BUKA_CD FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", ds, "", gstrKaiCd, gstrInpMan) = Com01Def.Com01Err.Ok Then
                gstrInpJigyou = CStr(ds.Tables(0).Rows(0)("JIGYOU_CD"))
                gstrInpBuka = CStr(ds.Tables(0).Rows(0)("BUKA_CD"))
            End If

            'プログラム名
            ds = New DataSet
            ' This method does not set gstrPgID; it must already hold the program ID for the name
            ' to be found here and for the per-program ini path in SetFolders.
            If gcnnMain.ExecuteAdapter("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "", gstrPgID) = Com01Def.Com01Err.Ok Then
                gstrPgNm = CStr(ds.Tables(0).Rows(0)("PG_NM"))
            End If

            '運用設定
            If FK01_GetUnyoInfoComm(PO_ErrMsg) < 0 Then Exit Try

            '今の販売年度の決算年月日、既定のプリンタ
            FK01_CalcKessanYmd(gcnnMain.GetSvrTime(True), gstrSetlYmd)
            ' A new PrinterSettings starts on the system default printer, so its name is the
            ' default printer's.
            gstrDefaultPrinterNm = New Printing.PrinterSettings().PrinterName

            FK01_Initialize = 0
        Catch ex As Exception
            ' Any exception, for example from reading a row or creating a folder, ends as -1 with
            ' this text plus the exception message.
            PO_ErrMsg = "初期処理に失敗しました。" & vbCrLf & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Folders under the program folder (where MiteRio.Common.dll was loaded from): Xls templates, Img,
    ''' Rep output, Reg settings, and per-terminal settings, temporary files and logs.
    ''' </summary>
    Private Sub SetFolders()
        ' CodeBase, not Location: a test runner's shadow copy of the assembly lies elsewhere.
        gstrExeDirNm = Path.GetDirectoryName(New Uri(GetType(FK01).Assembly.CodeBase).LocalPath)
        ' gstrDirNm is kept as a second name for the same program folder.
        gstrDirNm = gstrExeDirNm
        gstrXlsDirNm = Path.Combine(gstrExeDirNm, "Xls")
        gstrImgDirNm = Path.Combine(gstrExeDirNm, "Img")
        gstrRepDirNm = Path.Combine(gstrExeDirNm, "Rep")
        gstrRegDirNm = Path.Combine(gstrExeDirNm, "Reg")
        ' For example, terminal T1 gives Reg\T1, Tmp\T1 and Log\T1 under the program folder.
        gstrMyRegDirNm = Path.Combine(gstrRegDirNm, gstrTanmatu)
        gstrMyTmpDirNm = Path.Combine(gstrExeDirNm, "Tmp", gstrTanmatu)
        gstrMyLogDirNm = Path.Combine(gstrExeDirNm, "Log", gstrTanmatu)
        gstrMyPgIniFullPath = Path.Combine(gstrMyRegDirNm, "FkHb_" & gstrPgID & ".ini")
        ' CreateDirectory also makes the missing parents (Reg, Tmp, Log) and does nothing for a
        ' folder that already exists; Xls and Img are only named here, not created.
        For Each strDir As String In New String() {gstrRepDirNm, gstrMyRegDirNm, gstrMyTmpDirNm, gstrMyLogDirNm}
            Directory.CreateDirectory(strDir)
        Next
    End Sub

    ''' <summary>
    ''' システム共通の終了処理: releases this program's running-program row and closes gcnnMain.
    ''' </summary>
    Public Sub FK01_Finalize()
        ' Errors are swallowed so that ending the program does not fail here.
        Try
            ' Without a connection, as after an early failure of FK01_Initialize, nothing is
            ' released or closed.
            If gcnnMain Is Nothing Then Exit Sub
            Dim strErrMsg As String = ""
            ' The running-program row is released before the connection closes, since the release
            ' needs gcnnMain; its error message is dropped.
            FK01_FncClear_PGID(gstrPgID, strErrMsg)
            gcnnMain.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 操作ログ: one row of C16_OPERATION_LOG (who did what in which program, when).
    ''' </summary>
    Public Sub FK01_WriteOpeLog(ByVal PI_Syori As String, ByVal PI_Naiyou As String)
        Try
            ' Rows can only be written once FK01_Initialize has opened gcnnMain; before that, and
            ' on any failure, nothing is logged and nothing is raised.
            If gcnnMain Is Nothing Then Exit Sub
            ' LOG_YMD comes from the database server's clock through GETDATE(); company, terminal,
            ' login and program come from the globals set at start.
            gcnnMain.RunSql("INSERT INTO C16_OPERATION_LOG (KAISYA_CD, LOG_YMD, TANMATU, TANMATU_NM, TAN_CD, PG_ID, PG_NM, SYORI, NAIYOU)" &
                            " VALUES (@p0, GETDATE(), @p1, @p2, @p3, @p4, @p5, @p6, @p7)", 0,
                            gstrKaiCd, gstrTanmatu, gstrTanmatuName, gstrInpMan, gstrPgID, gstrPgNm, PI_Syori, PI_Naiyou)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 実行ログ: a line in the month's run log of this program in gstrMyLogDirNm.
    ''' </summary>
    Public Sub FK01_WriteJikkoLog(ByVal PI_Msg As String)
        Try
            ' The folder is created again in case it was removed after start; any failure to write
            ' is ignored, so logging never stops the caller.
            Directory.CreateDirectory(gstrMyLogDirNm)
            ' There is one file per program and month, e.g. <PgID>_JikkoLog_yyyyMM.log, and each
            ' line is a local timestamp, a tab and the message.
            File.AppendAllText(Path.Combine(gstrMyLogDirNm, gstrPgID & "_JikkoLog_" & Today.ToString("yyyyMM") & ".log"),
                               Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & PI_Msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the log files of gstrMyLogDirNm whose names start with PI_Prefix and that were
    ''' last written more than three months ago.
    ''' </summary>
    Public Sub FK01_KillOldLog(ByVal PI_Prefix As String)
        Try
            If Not Directory.Exists(gstrMyLogDirNm) Then Exit Sub
            ' The prefix is used as a file pattern, so "*" or "?" in PI_Prefix widen it, and ""
            ' matches every file in the folder.
            For Each strFile As String In Directory.GetFiles(gstrMyLogDirNm, PI_Prefix & "*")
                ' The limit is midnight of today three calendar months back; a file written after
                ' that instant is kept.
                If File.GetLastWriteTime(strFile) < Today.AddMonths(-3) Then File.Delete(strFile)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the company's common operating settings (C15_UNYO rows with PG_ID and TAN_CD
    ''' empty): each UNYO_KEY sets the guny field of that name, and the digit settings set the
    ''' display formats. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_GetUnyoInfoComm(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result for every early Exit Function and for the Catch.
        FK01_GetUnyoInfoComm = -255
        PO_ErrMsg = ""
        Try
            Dim lst As New List(Of gtypUnyoInfo)
            ' An empty PgID and TanCd select the company-wide rows, and the empty prefix selects
            ' every key; if the read fails, the fields keep their previous values, because the
            ' reset comes after it.
            If FK01_GetUnyoInfo("", "", "", lst, PO_ErrMsg) < 0 Then Exit Function
            ' A company without a row of a setting gets the empty value, not the previous company's.
            For Each fld As FieldInfo In GetType(FK01).GetFields()
                ' String fields get "" explicitly; every other field gets the default of its type
                ' from Activator.CreateInstance, which is 0 for Integer and the zero value for
                ' each enum.
                If fld.Name.StartsWith("guny") Then fld.SetValue(Nothing, If(fld.FieldType Is GetType(String), "", Activator.CreateInstance(fld.FieldType)))
            Next
            For Each udtUnyo As gtypUnyoInfo In lst
                ' Fields are looked up as guny, then gKeta, then gstr: key TANKA_SYOSU_DISP has no
                ' guny field and lands in gKetaTANKA_SYOSU_DISP, while HIN_BNR1 lands in
                ' gstrHIN_BNR1. GetField matches names case-sensitively.
                Dim fld As FieldInfo = GetType(FK01).GetField("guny" & udtUnyo.UNYO_KEY)
                If fld Is Nothing Then
                    fld = GetType(FK01).GetField("gKeta" & udtUnyo.UNYO_KEY)
                    If fld Is Nothing Then fld = GetType(FK01).GetField("gstr" & udtUnyo.UNYO_KEY)
                End If
                ' Keys with no matching field are skipped without an error.
                If fld Is Nothing Then Continue For
                If fld.FieldType Is GetType(String) Then
                    fld.SetValue(Nothing, udtUnyo.UNYO_VAL)
                ElseIf fld.FieldType.IsEnum Then
                    ' Val reads the leading number and gives 0 for "" or for text, so "2" gives 2
                    ' and "" gives 0; Enum.ToObject also accepts numbers that the enum does not
                    ' define.
                    fld.SetValue(Nothing, [Enum].ToObject(fld.FieldType, CInt(Val(udtUnyo.UNYO_VAL))))
                Else
                    ' Every other field type is taken as Integer; CInt rounds half to even, so
                    ' "2.5" becomes 2.
                    fld.SetValue(Nothing, CInt(Val(udtUnyo.UNYO_VAL)))
                End If
            Next
            ' The formats are rebuilt after each load so that they follow the digit settings just
            ' read.
            gstrFmtTankaSyosuDisp = NumberFormat(gKetaTANKA_SYOSU_DISP)
            gstrFmtSurSyosuDisp = NumberFormat(gKetaSUR_SYOSU_DISP)
            gstrFmtJurSyosuDisp = NumberFormat(gKetaJUR_SYOSU_DISP)
            FK01_GetUnyoInfoComm = 0
        Catch ex As Exception
            PO_ErrMsg = "運用設定の読み込みに失敗しました。" & vbCrLf & ex.Message
        End Try
    End Function

    Private Function NumberFormat(ByVal PI_Keta As Integer) As String
        ' For example, 2 gives "#,##0.00", while 0 or a negative count gives "#,##0".
        Return "#,##0" & If(PI_Keta > 0, "." & New String("0"c, PI_Keta), "")
    End Function

    ''' <summary>
    ''' Reads the operating settings of a program (PI_PgID) for a login (PI_TanCd, "" for the
    ''' whole company), the keys starting with PI_KeyPre ("" for all), into PO_Lst.
    ''' Returns 0 (also when none), or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_GetUnyoInfo(ByVal PI_PgID As String, ByVal PI_TanCd As String, ByVal PI_KeyPre As String,
                                     ByRef PO_Lst As List(Of gtypUnyoInfo), ByRef PO_ErrMsg As String) As Integer
        FK01_GetUnyoInfo = -255
        PO_ErrMsg = ""
        ' PO_Lst is ByRef, so a Nothing list is replaced; an existing list is cleared, so none of
        ' its earlier items come back.
        If PO_Lst Is Nothing Then PO_Lst = New List(Of gtypUnyoInfo)
        PO_Lst.Clear()
        Dim ds As New DataSet
        Dim strSql As String = "SELECT PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO" &
                               " WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY LIKE @p3 ORDER BY UNYO_KEY"
        ' The LIKE wildcards in the prefix are bracketed so they match literally, then "%" is
        ' added: "TANKA_" becomes "TANKA[_]%", and "" becomes "%", which matches every key.
        Select Case gcnnMain.ExecuteAdapter(strSql, ds, "", gstrKaiCd, PI_PgID, PI_TanCd, PI_KeyPre.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%")
            Case Com01Def.Com01Err.Ok
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' The key columns go through CStr, while the other text columns go through
                    ' NzStr so that a NULL becomes "".
                    PO_Lst.Add(New gtypUnyoInfo With {.PG_ID = CStr(dr("PG_ID")), .TAN_CD = CStr(dr("TAN_CD")), .UNYO_KEY = CStr(dr("UNYO_KEY")),
                               .KEY_NM = NzStr(dr("KEY_NM")), .UNYO_VAL = NzStr(dr("UNYO_VAL")), .BIKOU_1 = NzStr(dr("BIKOU_1")),
                               .BIKOU_2 = NzStr(dr("BIKOU_2")), .BIKOU_3 = NzStr(dr("BIKOU_3"))})
                Next
            ' Inv is taken as no rows, so the empty list returns with 0.
            Case Com01Def.Com01Err.Inv
            Case Else
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Exit Function
        End Select
        FK01_GetUnyoInfo = 0
    End Function

    ''' <summary>
    ''' Reads one operating setting into PO_Val (and its notes). Returns 0 when found, 1 when
    ''' the key has no row (PO_Val empty), -255 on error.
    ''' </summary>
    Public Function FK01_GetUnyoInfoOne(ByVal PI_PgID As String, ByVal PI_TanCd As String, ByVal PI_Key As String,
                                        ByRef PO_Val As String, ByRef PO_ErrMsg As String,
                                        Optional ByRef PO_Bikou1 As String = "", Optional ByRef PO_Bikou2 As String = "", Optional ByRef PO_Bikou3 As String = "") As Integer
        PO_Val = ""
        Dim lst As New List(Of gtypUnyoInfo)
        ' The key is passed as a LIKE prefix, so longer keys that begin with it also come back;
        ' the loop below keeps only the exact match.
        If FK01_GetUnyoInfo(PI_PgID, PI_TanCd, PI_Key, lst, PO_ErrMsg) < 0 Then Return -255
        For Each udtUnyo As gtypUnyoInfo In lst
            If udtUnyo.UNYO_KEY = PI_Key Then
                PO_Val = udtUnyo.UNYO_VAL
                PO_Bikou1 = udtUnyo.BIKOU_1
                PO_Bikou2 = udtUnyo.BIKOU_2
                PO_Bikou3 = udtUnyo.BIKOU_3
                Return 0
            End If
        Next
        ' A missing row gives 1, with PO_Val "" and the notes left as the caller passed them.
        Return 1
    End Function

    ''' <summary>
    ''' Writes one operating setting: updates its row, or adds it when missing. Returns 0, or
    ''' -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_WriteUnyoInfo(ByVal PI_PgID As String, ByVal PI_TanCd As String, ByVal PI_Key As String, ByVal PI_Val As String,
                                       ByRef PO_ErrMsg As String, Optional ByVal PI_HenkoOk As Boolean = True, Optional ByVal PI_HyojiOk As Boolean = True,
                                       Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "",
                                       Optional ByVal PI_KeyNm As String = "", Optional ByVal PI_Caption As String = "") As Integer
        PO_ErrMsg = ""
        Dim intRows As Integer = 0
        ' The update runs first and intRows receives the count of changed rows; on an existing row
        ' CNTER counts the changes, and KEY_NM, CAPTION, HENKO_OK, HYOJI_OK and the notes are left
        ' as they are.
        Dim udtErr As Com01Def.Com01Err = gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @p4, MNT_YMD = GETDATE(), INPMAN = @p5, CNTER = CNTER + 1" &
                                                          " WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND TAN_CD = @p2 AND UNYO_KEY = @p3", intRows,
                                                          gstrKaiCd, PI_PgID, PI_TanCd, PI_Key, PI_Val, gstrInpMan)
        ' The row is inserted only when the update succeeded but touched no row; it starts with
        ' CNTER 0 and BIKOU_3 "".
        If udtErr = Com01Def.Com01Err.Ok AndAlso intRows = 0 Then
            udtErr = gcnnMain.RunSql("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, INPMAN, KEY_NM, CAPTION, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3, TRK_YMD, MNT_YMD, CNTER)" &
                                     " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, '', GETDATE(), GETDATE(), 0)", 0,
                                     gstrKaiCd, PI_PgID, PI_TanCd, PI_Key, PI_Val, gstrInpMan, PI_KeyNm, PI_Caption, If(PI_HenkoOk, 1, 0), If(PI_HyojiOk, 1, 0), PI_Bikou1, PI_Bikou2)
        End If
        ' A failure of either statement ends with -255 and the connection's message.
        If udtErr <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "運用設定マスタの書き込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        Return 0
    End Function

    Private Function NzStr(ByVal PI_Val As Object) As String
        ' DBNull becomes ""; any other value goes through CStr.
        If IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val)
    End Function

End Module
