Imports System.IO

''' <summary>
''' WebReport（電子帳簿）連携: the slip prints (見積書, 納品書, 請求書) upload their documents as PDF
''' files to the customer's WebReport user. The WebReport database is reached through
''' gcnnWReport (the [WebReport] section of FkHb.ini, else the program's own [DB] server and
''' database); its tables are WR_KEIYAKU (the company's contract), WR_AZURE (the contract's file
''' storage), WR_USER (the WebReport users that customers name in M32_TOKSK.WR_USER_NAME) and
''' WR_CHOBO (the uploaded documents). The storage of a contract is a folder (relative paths are
''' under the program folder); each file goes to storage\user\document name\.
''' </summary>
Public Module MDL_FK30_WebReport

    ''' <summary>WebReport データベースへの接続（ConnectToWebReportDB で開く）</summary>
    Public gcnnWReport As Com01

    ''' <summary>プログラム情報（GetC12Program で読む）: the document kind uploads are filed under.</summary>
    Public Structure typPgTableInfo
        Public PG_ID As String
        Public PG_NM As String
    End Structure
    ''' <summary>
    ''' Filled by GetC12Program and left unchanged when that call fails.
    ''' </summary>
    Public m_PgTableInfo As typPgTableInfo

    ''' <summary>アップロードする帳票の得意先（印刷時に設定）</summary>
    Public m_WRUploadTorihikiskCd As String = ""
    Public m_WRUploadTorihikiskNm1 As String = ""
    Public m_WRUploadTorihikiskNm2 As String = ""

    ''' <summary>契約者 ID・ストレージ（GetWRKeiyakuInfo / GetWRAzureInfo で読む）</summary>
    Private m_keiyakuId As String = ""
    ''' <summary>
    ''' Set by GetWRAzureInfo as an absolute path. WRUploadProcess creates the user and document
    ''' folders under it.
    ''' </summary>
    Private m_storageDir As String = ""

    ''' <summary>アップロードする 1 ファイルの情報</summary>
    Public Structure gtypWRUploadData
        Public TKbn As String
        Public DataNo As String
        Public DenNo As String
        Public DenYmd As String
        Public TorihikiskCd As String
        Public TorihikiskNm1 As String
        Public TorihikiskNm2 As String
        Public FilePath As String
        Public PgId As String
        Public PgNm As String
        Public GokeiKin As Decimal
        Public Inpman As String

        ''' <summary>
        ''' Resets every field, so values left over from a previous slip are not uploaded.
        ''' </summary>
        Public Sub initialize()
            TKbn = "" : DataNo = "" : DenNo = "" : DenYmd = ""
            TorihikiskCd = "" : TorihikiskNm1 = "" : TorihikiskNm2 = ""
            FilePath = "" : PgId = "" : PgNm = "" : GokeiKin = 0 : Inpman = ""
        End Sub
    End Structure

    ''' <summary>C12_PROGRAM からプログラム ID・名称を m_PgTableInfo に読む。0 / -255</summary>
    Public Function GetC12Program(ByVal PI_PgID As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim ds As New DataSet
        ' Ok takes the first row. Inv (no row) and errors fall through to the message below.
        Dim rtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter("SELECT PG_ID, PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", ds, "PG", PI_PgID)
        If rtn = Com01Def.Com01Err.Ok Then
            m_PgTableInfo.PG_ID = CStr(ds.Tables("PG").Rows(0)("PG_ID")).Trim()
            m_PgTableInfo.PG_NM = CStr(ds.Tables("PG").Rows(0)("PG_NM")).Trim()
            Return 0
        End If
        PO_ErrMsg = If(rtn = Com01Def.Com01Err.Inv, "プログラム情報（" & PI_PgID & "）が登録されていません", "プログラム情報の読み込みに失敗しました" & vbCrLf & gcnnMain.ErrorMessage)
        Return -255
    End Function

    ''' <summary>WebReport のデータベースに接続する（gcnnWReport）。0 / -255</summary>
    Public Function ConnectToWebReportDB(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            ' FkHb.ini is read from the program folder.
            Dim strIni As String = Path.Combine(gstrExeDirNm, "FkHb.ini")
            Dim strSect As String = "WebReport"
            Dim strServer As String = "", strDb As String = "", strUser As String = "", strPass As String = ""
            ' If the [WebReport] section is missing or its Server is empty, all four keys are read
            ' from [DB] instead.
            If Com05.Com05_IniGet(strIni, strSect, "Server", strServer) <> 0 OrElse strServer = "" Then strSect = "DB"
            ' Server is read again, because the section may have just changed to DB.
            Com05.Com05_IniGet(strIni, strSect, "Server", strServer)
            Com05.Com05_IniGet(strIni, strSect, "Database", strDb)
            Com05.Com05_IniGet(strIni, strSect, "UserID", strUser)
            Com05.Com05_IniGet(strIni, strSect, "Password", strPass)
            ' Each call creates a new connection object and replaces the previous one.
            gcnnWReport = New Com01
            If gcnnWReport.SetConnectionString("Data Source=" & strServer & ";Initial Catalog=" & strDb & ";User ID=" & strUser & ";Password=" & strPass & ";Connect Timeout=15") <> 0 Then
                PO_ErrMsg = gcnnWReport.ErrorMessage
                Return -255
            End If
            gcnnWReport.GetSvrTime()
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
            Return -255
        End Try
    End Function

    ''' <summary>会社の WebReport 契約者情報を読む。0 / 15（契約なし）/ -255</summary>
    Public Function GetWRKeiyakuInfo(ByRef PO_ErrMsg As String) As Integer
        Dim dt As DataTable = Nothing
        Dim rtn As Integer = ReadWR("SELECT KEIYAKU_ID FROM WR_KEIYAKU WHERE KAISYA_CD = @p0", dt, PO_ErrMsg, gstrKaiCd)
        ' Only a found row changes m_keiyakuId. A 15 (no contract) keeps the previous value.
        If rtn = 0 Then m_keiyakuId = CStr(dt.Rows(0)("KEIYAKU_ID")).Trim()
        Return rtn
    End Function

    ''' <summary>契約者のストレージ（保存先フォルダ）を読む。0 / 15 / -255</summary>
    Public Function GetWRAzureInfo(ByRef PO_ErrMsg As String) As Integer
        Dim dt As DataTable = Nothing
        ' Keyed by m_keiyakuId, so GetWRKeiyakuInfo must run first. SubWRUpdateDencho calls them
        ' in that order.
        Dim rtn As Integer = ReadWR("SELECT STORAGE_DIR FROM WR_AZURE WHERE KEIYAKU_ID = @p0", dt, PO_ErrMsg, m_keiyakuId)
        If rtn = 0 Then
            m_storageDir = CStr(dt.Rows(0)("STORAGE_DIR")).Trim().Replace("\", Path.DirectorySeparatorChar)
            ' A relative value such as WR\Files becomes <program folder>/WR/Files.
            If Not Path.IsPathRooted(m_storageDir) Then m_storageDir = Path.Combine(gstrExeDirNm, m_storageDir)
        End If
        Return rtn
    End Function

    ''' <summary>WebReport のユーザーがあるか。0: あり / 15: なし / -255</summary>
    Public Function GetWRUser(ByVal PI_UserName As String, ByRef PO_ErrMsg As String) As Integer
        Dim dt As DataTable = Nothing
        ' Nothing is treated as "". Only the row's existence matters, so the table is discarded.
        Return ReadWR("SELECT USER_NAME FROM WR_USER WHERE USER_NAME = @p0", dt, PO_ErrMsg, If(PI_UserName, "").Trim())
    End Function

    ''' <summary>得意先の WebReport ユーザー名（M32_TOKSK.WR_USER_NAME）。0 / 15（未設定、メッセージあり）/ -255</summary>
    Public Function GetWRNmFromFKToksk(ByVal PI_TokskCd As String, ByRef PO_WRUserName As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_WRUserName = ""
        Dim ds As New DataSet
        Dim rtn As Com01Def.Com01Err = gcnnMain.ExecuteAdapter("SELECT WR_USER_NAME FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", ds, "TK", gstrKaiCd, PI_TokskCd)
        ' A negative result is a read error. Inv (no such customer) leaves the name "", so it
        ' returns 15 below.
        If rtn < 0 Then
            PO_ErrMsg = "得意先の読み込みに失敗しました" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        If rtn = Com01Def.Com01Err.Ok Then PO_WRUserName = CStr(ds.Tables("TK").Rows(0)("WR_USER_NAME")).Trim()
        ' An unknown customer and a customer with a blank WR_USER_NAME both return 15 with the
        ' same message.
        If PO_WRUserName = "" Then
            PO_ErrMsg = "得意先（" & PI_TokskCd & "）に WebReport のユーザーが設定されていません"
            Return 15
        End If
        Return 0
    End Function

    ''' <summary>
    ''' 帳簿の確認: a document of this user, kind and slip that was uploaded before is taken out of
    ''' the ledger (the new upload replaces it), in the caller's transaction. 0 / -255
    ''' </summary>
    Public Function ChoboRecordCheck(ByVal PI_TKbn As String, ByVal PI_UserName As String, ByVal PI_PgID As String, ByVal PI_DataNo As String,
                                     ByVal PI_PgNm As String, ByVal PI_Inpman As String, ByRef PO_ErrMsg As String, ByVal PI_Mode As Integer) As Integer
        PO_ErrMsg = ""
        ' The match is on all six keys within the contract. Deleting zero rows still returns 0, so
        ' a first upload passes.
        If gcnnWReport.RunSql("DELETE FROM WR_CHOBO WHERE KEIYAKU_ID = @p0 AND USER_NAME = @p1 AND TKBN = @p2 AND PG_ID = @p3 AND PG_NM = @p4 AND DATA_NO = @p5", 0,
                              m_keiyakuId, PI_UserName, PI_TKbn, PI_PgID, PI_PgNm, PI_DataNo) < 0 Then
            PO_ErrMsg = "WebReport の帳簿を確認できませんでした" & vbCrLf & gcnnWReport.ErrorMessage
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>
    ''' バインダー（保存先フォルダ）を作ってファイルを置き、帳簿に登録する。0 / -255
    ''' </summary>
    Public Function WRUploadProcess(ByVal PI_Data As gtypWRUploadData, ByVal PI_Mode As Integer, ByVal PI_UserName As String, ByRef PO_ErrMsg As String, ByVal PI_Retry As Integer) As Integer
        PO_ErrMsg = ""
        Try
            ' Layout is storage/user/document name, for example <storage>/U01/納品書.
            Dim strDir As String = Path.Combine(Path.Combine(m_storageDir, PI_UserName), PI_Data.PgNm)
            ' Does nothing when the folder already exists.
            Directory.CreateDirectory(strDir)
            Dim strSrc As String = PI_Data.FilePath.Replace("\", Path.DirectorySeparatorChar)
            Dim strFile As String = Path.GetFileName(strSrc)
            ' A file with the same name in that folder is overwritten. Its ledger row is the one
            ' that ChoboRecordCheck deleted before this call.
            File.Copy(strSrc, Path.Combine(strDir, strFile), True)
            ' The fourteen values are bound to @p0 through @p13 in column order. FILE_NAME holds
            ' only the name, not the source path.
            If gcnnWReport.RunSql("INSERT INTO WR_CHOBO (KEIYAKU_ID, USER_NAME, TKBN, PG_ID, PG_NM, DATA_NO, DEN_NO, DEN_YMD, TORIHIKISK_CD, TORIHIKISK_NM1, TORIHIKISK_NM2, FILE_NAME, GOKEI_KIN, INPMAN)" &
                                  " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13)", 0,
                                  m_keiyakuId, PI_UserName, PI_Data.TKbn, PI_Data.PgId, PI_Data.PgNm, PI_Data.DataNo, PI_Data.DenNo, PI_Data.DenYmd,
                                  PI_Data.TorihikiskCd, PI_Data.TorihikiskNm1, PI_Data.TorihikiskNm2, strFile, PI_Data.GokeiKin, PI_Data.Inpman) < 0 Then
                PO_ErrMsg = "WebReport の帳簿に登録できませんでした" & vbCrLf & gcnnWReport.ErrorMessage
                Return -255
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "WebReport にアップロードできませんでした" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

    ''' <summary>WebReport の 1 件目を読む。0 / 15（なし）/ -255（メッセージ）</summary>
    Private Function ReadWR(ByVal PI_Sql As String, ByRef PO_Dt As DataTable, ByRef PO_ErrMsg As String, ByVal ParamArray PI_Values() As Object) As Integer
        PO_ErrMsg = ""
        ' Checked first, so calling this before ConnectToWebReportDB returns -255 instead of
        ' throwing.
        If gcnnWReport Is Nothing Then
            PO_ErrMsg = "WebReport データベースに接続されていません"
            Return -255
        End If
        Dim ds As New DataSet
        Dim rtn As Com01Def.Com01Err = gcnnWReport.ExecuteAdapter(PI_Sql, ds, "WR", PI_Values)
        If rtn < 0 Then
            PO_ErrMsg = gcnnWReport.ErrorMessage
            Return -255
        End If
        ' Any result that is not negative and not Ok, such as no rows, is reported as 15.
        If rtn <> Com01Def.Com01Err.Ok Then Return 15
        ' Callers read Rows(0) only after a 0 result.
        PO_Dt = ds.Tables("WR")
        Return 0
    End Function

End Module
