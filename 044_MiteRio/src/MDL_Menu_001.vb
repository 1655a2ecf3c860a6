Imports System.IO

''' <summary>
''' メインメニューのデータ: the program table behind the menu's controls, the running-program
''' check after a start, the terminals' log-in table C01_TANMATU, the operation log's
''' housekeeping and the title colour from the settings file.
''' </summary>
Module MDL_Menu_001

    ''' <summary>
    ''' プログラム情報: table 0 is C12_PROGRAM with the login's permission (PG_ID, PG_NM,
    ''' KYOKA_KBN, KYOKA_KBN_Login), primary key PG_ID. Filled by MDL_Main.ReadC12_PROGRAM.
    ''' </summary>
    Public m_dsPg As DataSet

    ''' <summary>操作ログの保存期間（月）。これより古いログはメニューの終了時に削除する。</summary>
    Private Const C_OPELOG_HOZON_MONTH As Integer = 12

    ''' <summary>端末の稼働区分（C01_TANMATU.ACTKBN）</summary>
    Public Const C_ACTKBN_STOP As Integer = 0
    Public Const C_ACTKBN_ACTIVE As Integer = 1

    ''' <summary>
    ''' The menu polls from its background worker and from the UI thread at once (the operation
    ''' log start); the one connection gcnnMain takes one command at a time.
    ''' </summary>
    Private ReadOnly m_lockDb As New Object

    ''' <summary>
    ''' 起動中のPGのハンドルを読み込む: whether program PI_PgId, started on this terminal, shows
    ''' its screen yet (its C14_ACTIVE_PG row has a window handle).
    ''' Returns 0 when it does, 15 when not (yet), -255 on error with PO_ErrMsg.
    ''' </summary>
    ''' <param name="PI_PgId">プログラムID ex)"LU31"</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    Public Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Return -255
            End If
            Dim ds As New DataSet
            Dim udtErr As Com01Def.Com01Err
            SyncLock m_lockDb
                udtErr = gcnnMain.ExecuteAdapter("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0",
                                                 ds, "", gstrKaiCd, gstrTanmatu, PI_PgId)
            End SyncLock
            Select Case udtErr
                Case Com01Def.Com01Err.Ok
                    Return 0
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 操作ログテーブル削除: removes this company's operation log rows (C16_OPERATION_LOG) older
    ''' than C_OPELOG_HOZON_MONTH months. A failure is written to the run log only: the menu is
    ''' closing.
    ''' </summary>
    Public Sub OpeLog_Delete()
        Try
            If gcnnMain Is Nothing Then Exit Sub
            Dim dtLimit As Date = CDate(gcnnMain.GetSvrTime(True)).AddMonths(-C_OPELOG_HOZON_MONTH)
            If gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND LOG_YMD < @p1", 0, gstrKaiCd, dtLimit) <> Com01Def.Com01Err.Ok Then
                FK01_WriteJikkoLog("操作ログの削除に失敗しました。" & gcnnMain.ErrorMessage)
            End If
        Catch ex As Exception
            FK01_WriteJikkoLog("操作ログの削除に失敗しました。" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ユーザの稼働状況取得: reads every terminal's row of C01_TANMATU (TANMATU, TANMATU_NM,
    ''' KAISYA_CD, TAN_CD, ACTKBN 1 logged in / 0 not, TRK_YMD first log-in, MNT_YMD last log-in,
    ''' company switch or log-out) into table 0 of PO_Ds. Returns 0 (also when there is none), or
    ''' -255 with PO_ErrMsg.
    ''' </summary>
    Public Function FncRead_C01_TANMATU(ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If PO_Ds Is Nothing Then PO_Ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT TANMATU, TANMATU_NM, KAISYA_CD, TAN_CD, ACTKBN, TRK_YMD, MNT_YMD FROM C01_TANMATU ORDER BY TANMATU",
                                                PO_Ds, "C01_TANMATU")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Return 0
                Case Else
                    PO_ErrMsg = "端末稼働テーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 端末の稼働登録: this terminal (gstrTanmatu) is logged in to gstrKaiCd by gstrInpMan
    ''' (ACTKBN 1). Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function TanmatuLogin(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim intRows As Integer = 0
        Dim udtErr As Com01Def.Com01Err =
            gcnnMain.RunSql("UPDATE C01_TANMATU SET TANMATU_NM = @p1, KAISYA_CD = @p2, TAN_CD = @p3, ACTKBN = @p4, MNT_YMD = GETDATE() WHERE TANMATU = @p0",
                            intRows, gstrTanmatu, gstrTanmatuName, gstrKaiCd, gstrInpMan, C_ACTKBN_ACTIVE)
        If udtErr = Com01Def.Com01Err.Ok AndAlso intRows = 0 Then
            udtErr = gcnnMain.RunSql("INSERT INTO C01_TANMATU (TANMATU, TANMATU_NM, KAISYA_CD, TAN_CD, ACTKBN, TRK_YMD, MNT_YMD) VALUES (@p0, @p1, @p2, @p3, @p4, GETDATE(), GETDATE())",
                                     0, gstrTanmatu, gstrTanmatuName, gstrKaiCd, gstrInpMan, C_ACTKBN_ACTIVE)
        End If
        If udtErr <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "端末稼働テーブルの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 会社切替の稼働登録: this terminal now works on gstrKaiCd. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function TanmatuSetKaisya(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        If gcnnMain.RunSql("UPDATE C01_TANMATU SET KAISYA_CD = @p1, MNT_YMD = GETDATE() WHERE TANMATU = @p0", 0, gstrTanmatu, gstrKaiCd) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "端末稼働テーブルの更新に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 端末の稼働解除: this terminal has logged out (ACTKBN 0). Failures are written to the run log.
    ''' </summary>
    Public Sub TanmatuLogout()
        Try
            If gcnnMain Is Nothing Then Exit Sub
            If gcnnMain.RunSql("UPDATE C01_TANMATU SET ACTKBN = @p1, MNT_YMD = GETDATE() WHERE TANMATU = @p0", 0, gstrTanmatu, C_ACTKBN_STOP) <> Com01Def.Com01Err.Ok Then
                FK01_WriteJikkoLog("端末稼働テーブルの更新に失敗しました。" & gcnnMain.ErrorMessage)
            End If
        Catch ex As Exception
            FK01_WriteJikkoLog("端末稼働テーブルの更新に失敗しました。" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ログイン情報: the login's name in this company (m_InpManNm), the SQL Azure(Self) user of the
    ''' settings file (m_selfUserId) and the version file in the program folder (m_VerChkFileNm).
    ''' Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function ReadLoginInfo(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If ReadInpManNm(PO_ErrMsg) < 0 Then Return -255

            Dim strIni As String = Path.Combine(gstrExeDirNm, "FkHb.ini")
            Com05.Com05_IniGet(strIni, "DB", "UserID", m_selfUserId)

            m_VerChkFileNm = ""
            Dim strFiles() As String = Directory.GetFiles(gstrExeDirNm, "Ver*.txt")
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)
            If strFiles.Length > 0 Then m_VerChkFileNm = Path.GetFileName(strFiles(strFiles.Length - 1))
            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' m_InpManNm: the name of login gstrInpMan in company gstrKaiCd (M29_TANTO), "" when the
    ''' login is not a person of that company (the administrator 9999). Returns 0 or -255.
    ''' </summary>
    Public Function ReadInpManNm(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        m_InpManNm = ""
        Dim ds As New DataSet
        Select Case gcnnMain.ExecuteAdapter("SELECT TAN_NM FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", ds, "", gstrKaiCd, gstrInpMan)
            Case Com01Def.Com01Err.Ok
                If Not IsDBNull(ds.Tables(0).Rows(0)("TAN_NM")) Then m_InpManNm = CStr(ds.Tables(0).Rows(0)("TAN_NM")).Trim
            Case Com01Def.Com01Err.Inv
            Case Else
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                Return -255
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' タイトルの色: the colours of the menu's title band from the settings file FkHb.ini,
    ''' section [MENU], keys TitleBackColor and TitleForeColor, each "R,G,B" or a colour name
    ''' ("Navy"). A missing or unreadable key keeps the colour it has. The band is the label and
    ''' the panel that holds it.
    ''' </summary>
    Public Sub SetTitleColor_FromIni(ByVal PI_Label As Label)
        Try
            Dim strIni As String = Path.Combine(gstrExeDirNm, "FkHb.ini")
            Dim strVal As String = ""
            Dim clr As Color
            If Com05.Com05_IniGet(strIni, "MENU", "TitleBackColor", strVal) = 0 AndAlso ParseColor(strVal, clr) Then
                PI_Label.BackColor = clr
                If PI_Label.Parent IsNot Nothing Then PI_Label.Parent.BackColor = clr
            End If
            If Com05.Com05_IniGet(strIni, "MENU", "TitleForeColor", strVal) = 0 AndAlso ParseColor(strVal, clr) Then
                PI_Label.ForeColor = clr
            End If
        Catch ex As Exception
            FK01_WriteJikkoLog("タイトル色の設定に失敗しました。" & ex.Message)
        End Try
    End Sub

    Private Function ParseColor(ByVal PI_Val As String, ByRef PO_Color As Color) As Boolean
        Dim strParts() As String = PI_Val.Split(","c)
        If strParts.Length = 3 Then
            Dim r, g, b As Integer
            If Integer.TryParse(strParts(0).Trim, r) AndAlso Integer.TryParse(strParts(1).Trim, g) AndAlso Integer.TryParse(strParts(2).Trim, b) AndAlso
               r >= 0 AndAlso r <= 255 AndAlso g >= 0 AndAlso g <= 255 AndAlso b >= 0 AndAlso b <= 255 Then
                PO_Color = Color.FromArgb(r, g, b)
                Return True
            End If
            Return False
        End If
        Dim clr As Color = Color.FromName(PI_Val.Trim)
        If Not clr.IsKnownColor Then Return False
        PO_Color = clr
        Return True
    End Function

    ''' <summary>
    ''' 削除のパスワード: the password that 会社データ削除 and テストデータ削除 ask for, from the
    ''' settings file FkHb.ini, section [MENU], key DelPassword ("" when it is missing, which no
    ''' typed password matches).
    ''' </summary>
    Public Function GetDelPassword() As String
        Dim strVal As String = ""
        Com05.Com05_IniGet(Path.Combine(gstrExeDirNm, "FkHb.ini"), "MENU", "DelPassword", strVal)
        Return strVal
    End Function

End Module
