' Uploads printed delivery slips to the WebReport electronic ledger from this print form.
' Upload_WR_Denpyo first checks that the WebReport database, the contract data and the storage
' data can be reached. It then works through up to six document types, renders the selected slips
' to PDFs in a temporary folder, and hands each PDF to WRUploadProcess inside a transaction for
' that slip. Rows of m_dtPrintOn are grouped by DATA_NO. The module-level m_WRUpload* fields carry
' customer and amount values between the lookup, print and upload calls, so they are reset at each
' group boundary. The progress form held in m_frmSyori lets the user cancel between rows.
Imports System.IO

Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "メンバー定義"

#End Region

#Region "WRUploadFL"
    ''' <summary>
    ''' 電子帳簿へのアップロード対象データが存在する場合、電子帳簿(WebReport)へアップロード処理を実施する
    ''' </summary>
    ''' <param name="PI_WRTempDirectory">WebReportアップロード対象の伝票PDFファイルを作成するテンポラリフォルダパス</param>
    ''' <param name="PO_UploadFl">アップロード対象伝票がDBに存在したか判定するためのフラグを返却</param>
    ''' <param name="PO_ErrMsg">エラーメッセージが発生した時のエラー内容を返却</param>
    ''' <returns>0:正常終了、それ以外:中止または異常終了</returns>
    Public Function Upload_WR_Denpyo(ByVal PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer
        ' Only explicit paths set this to 0, so a cancel or an exception returns -255. The setup
        ' checks and the no-customer check also return 0, but with PO_UploadFl = 0, so callers
        ' must read the flag to tell those stops apart from a successful upload.
        Dim Result As Integer = -255
        Dim strTokskCd As String = ""
        Dim nowDateTime As String = "", strFILEPATH As String = ""
        Dim resKbn As Integer = 0
        ' Set to 1 only by the early stops, before any report is started. It tells the Finally
        ' block not to end report pages.
        Dim stopByCondition As Integer = 0
        ' The main loop indexes this array by Shn, so its order must match the six flag checks
        ' below. Element 0 is also the caption of every message box.
        Dim XlsSheetNm() As String = {C_DOCUMENT_TITLE_SEI, C_DOCUMENT_TITLE_HIKAE, C_DOCUMENT_TITLE_JURYO, C_DOCUMENT_TITLE_SEIQ, C_DOCUMENT_TITLE_NOUHIN_KARI, C_DOCUMENT_TITLE_JURYO_KARI}

        Try
            PO_ErrMsg = ""

            'WebReporのデータベースへ接続する
            Ret = ConnectToWebReportDB(PO_ErrMsg)
            If Ret <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                        "アップロード処理を終了します。", XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                stopByCondition = 1
                Result = 0
                ' Jumping out of the Try with GoTo still runs the Finally block, which closes and
                ' disposes gcnnWReport.
                GoTo Upload_WR_Denpyo_Exit
            End If

            'WebReportに得意先コードでUP用の契約者情報が存在するかどうか確認する
            Ret = GetWRKeiyakuInfo(PO_ErrMsg)
            If Ret <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                    "アップロード処理を終了します。", XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                stopByCondition = 1
                Result = 0
                GoTo Upload_WR_Denpyo_Exit
            End If

            'WebReportより取得できたWR契約者のAzurストレージ情報を取得可能かどうか確認する
            Ret = GetWRAzureInfo(PO_ErrMsg)
            If Ret <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                        "アップロード処理を終了します。", XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_UploadFl = 0
                stopByCondition = 1
                Result = 0
                GoTo Upload_WR_Denpyo_Exit
            End If

            ' The boundary tests in the row loop compare neighbouring DATA_NO values. That works
            ' because rows of one slip land next to each other when they share customer and date.
            Dim R() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")

            If m_sokuden = False Then
                '２．送信済出力となっていない場合
                'アップロード対象の伝票が一枚も存在しない得意先であれば、空バインダーをアップロードしない
                '以降の帳票種類バインダーもアップロードしないように、対相の得意先はアップロード処理をスルーする
                Dim HasOne As Integer = 0
                ' The search stops at the first row whose WR_USER_NAME gets a GetWRUser result
                ' that is neither Com01Err.Inv nor negative.
                For i As Integer = 0 To R.Length - 1
                    Ret = GetWRUser(CStr(R(i).Item("WR_USER_NAME")), PO_ErrMsg)
                    If Ret <> Com01Def.Com01Err.Inv AndAlso Ret >= 0 Then
                        HasOne = 1
                        Exit For
                    End If
                Next
                If HasOne = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                        "アップロード処理を終了します。", XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PO_UploadFl = 0
                    stopByCondition = 1
                    Result = 0
                    GoTo Upload_WR_Denpyo_Exit
                End If
            End If

            '納品書・請求書・受領書をそれぞれアップロードする（再印字のため複製された処理を一つにまとめる）
            For Shn As Integer = 0 To 5

                ' When m_sokuden is True, the *_Sd flags decide which of the six types are
                ' processed; otherwise the plain flags decide. For example, if only WrOn_Juryo is
                ' True, only Shn = 2 is processed.
                If m_sokuden = True Then
                    '１．Webreport設定済対象で送信済部分出力の場合
                    'XlsSheetNm()の順番に並んでいるフラグを参照するため、該当のフラグが伝票無し扱い（False)になっている帳票種類はアップロードしない
                    If (Shn = 0 And m_Joken.WrOn_Sei_Sd = False) OrElse (Shn = 1 And m_Joken.WrOn_Hikae_Sd = False) OrElse (Shn = 2 And m_Joken.WrOn_Juryo_Sd = False) OrElse
                        (Shn = 3 And m_Joken.WrOn_Seiq_Sd = False) OrElse (Shn = 4 And m_Joken.WrOn_NouhiinKari_Sd = False) OrElse
                        (Shn = 5 And m_Joken.WrOn_JuryoKari_Sd = False) Then
                        Continue For
                    End If
                Else
                    '２．Webreport設定済対象  かつ  送信済部分出力 ではない場合
                    'XlsSheetNm()の順番に並んでいるフラグを参照するため、該当のフラグが伝票無し扱い（False)になっている帳票種類はアップロードしない
                    If (Shn = 0 And m_Joken.WrOn_Sei = False) OrElse (Shn = 1 And m_Joken.WrOn_Hikae = False) OrElse (Shn = 2 And m_Joken.WrOn_Juryo = False) OrElse
                        (Shn = 3 And m_Joken.WrOn_Seiq = False) OrElse (Shn = 4 And m_Joken.WrOn_NouhiinKari = False) OrElse
                        (Shn = 5 And m_Joken.WrOn_JuryoKari = False) Then
                        Continue For
                    End If
                End If

                m_nowDocNm = XlsSheetNm(Shn)

                'テーブル情報を編集する（帳票種類が変わる場合はコールする）
                m_PgTableInfo.PG_NM = m_nowDocNm

                '処理中フォームの編集／表示
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"アップロード中　　" & m_nowDocNm})
                ' The bar is sized to every row of m_dtPrintOn. CountUp runs once per sorted row,
                ' skipped rows included.
                m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

                'レポート開始
                With XlsxReport1
                    .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    '作業ファイル用(日付と時間)
                    nowDateTime = Str(Date.Now.Ticks)

                    .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}

                    .OverFit = True

                    Dim isTukNumExist As Boolean = False
                    '得意先印字順で処理
                    For i As Integer = 0 To R.Length - 1
                        ' A new slip group starts at the first row or when DATA_NO differs from
                        ' the previous row. Only then is a transaction opened and the customer
                        ' resolved.
                        If i = 0 OrElse (i <> 0 AndAlso CStr(R(i - 1).Item("DATA_NO")).Trim() <> CStr(R(i).Item("DATA_NO")).Trim()) Then
                            resKbn = 0
                            'トランザクションまたはデータベースにアクセスできないなどの原因で処理継続不可な場合の処理
                            If gcnnWReport.BeginTrans() <> 0 Then
                                MessageBox.Show("トランザクションの開始に失敗しました。" &
                                                        "登録スキップして処理を継続します。", XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' isTukNumExist is still False at this point, so no rollback is
                                ' attempted. The group's later rows then take the ElseIf skip.
                                resKbn = 1
                                GoTo lblUpSkip
                            End If
                            ' From here until commit or rollback, a True value marks an open
                            ' transaction for the current slip group.
                            isTukNumExist = True
                            '次の得意先のアップロード処理に移る前にバインダー追加パラメータ用として得意先コードと帳票出力先を初期化
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""
                            strTokskCd = ""
                            ' Maps the row's TOKSK_CD to the code that the WebReport user lookup,
                            ' the record check and the upload call all receive.
                            Ret = GetWRNmFromFKToksk(CStr(R(i).Item("TOKSK_CD")), strTokskCd, PO_ErrMsg)
                            If Ret <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                resKbn = 1
                                GoTo lblUpSkip
                            End If

                            Ret = GetWRUser(strTokskCd, PO_ErrMsg)
                            If Ret <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, XlsSheetNm(0), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                                resKbn = 1
                                GoTo lblUpSkip
                            End If

                            ' Uses the same "tk" kind, PG_ID and DATA_NO that the upload record is
                            ' later built with. A non-zero result rolls back and drops the whole
                            ' group.
                            Ret = ChoboRecordCheck("tk", strTokskCd, m_PgTableInfo.PG_ID, CStr(R(i).Item("DATA_NO")), m_PgTableInfo.PG_NM, gstrInpMan, PO_ErrMsg, 0)
                            If Ret <> 0 Then
                                resKbn = 1
                                GoTo lblUpSkip
                            End If
                        ElseIf isTukNumExist = False Then
                            ' This is a continuation row of a group that was rolled back or whose
                            ' transaction never started, so it is neither printed nor uploaded.
                            GoTo lblUpSkip
                        End If

                        '納品書
                        .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM_SEI & CStr(R(i).Item("DATA_NO")) & nowDateTime)
                        .Report.File()
                        ' A negative result ends the report and skips this slip.
                        Ret = PrintDenpyo(CInt(R(i).Item("DATA_NO")))

                        If Ret < 0 Then
                            resKbn = 1
                            ' The report is ended before the jump so that the next row can start a
                            ' fresh one. The skip label then rolls back the group.
                            .Report.End()
                            GoTo lblUpSkip
                        End If

                        .Report.End()

                        ' The current row is a group's last row when it is the end of the array or
                        ' the next row has a different DATA_NO.
                        If i = R.Length - 1 OrElse (i <> R.Length - 1 AndAlso CStr(R(i).Item("DATA_NO")).Trim() <> CStr(R(i + 1).Item("DATA_NO")).Trim()) Then
                            'アップロード方法修正　複数ページの出力がある帳票は1個のファイルにまとめて送信する
                            '受領書・仮納品書・仮受領書は合計金額を常に０円にする
                            If Shn = 2 Or Shn = 4 Or Shn = 5 Then
                                m_WRUploadKin = 0
                            End If

                            strFILEPATH = ""
                            ' The name joins customer code, document title, slip date, amount and
                            ' m_WRUploadKaiNm with double underscores. Splitting on invalid
                            ' file-name characters and joining with an empty string removes those
                            ' characters, so "A/B" becomes "AB".
                            strFILEPATH = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim() & "__" & m_PgTableInfo.PG_NM & "__" & CStr(R(i).Item("DEN_YMD")).Trim() & "__" & m_WRUploadKin & "__" & String.Join("", m_WRUploadKaiNm.Split(System.IO.Path.GetInvalidFileNameChars())) & ".pdf"

                            .Report.SavePdf(strFILEPATH)

                            Dim typ As New gtypWRUploadData
                            typ.initialize()
                            typ.TKbn = "tk"
                            typ.DataNo = CStr(R(i).Item("DATA_NO"))
                            typ.DenNo = CStr(R(i).Item("DEN_NO")).Trim()
                            typ.DenYmd = CStr(R(i).Item("DEN_YMD"))
                            typ.TorihikiskCd = m_WRUploadTorihikiskCd.Trim()
                            typ.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim()
                            typ.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim()
                            typ.FilePath = strFILEPATH
                            typ.PgId = m_PgTableInfo.PG_ID
                            typ.PgNm = m_PgTableInfo.PG_NM
                            typ.GokeiKin = m_WRUploadKin
                            typ.Inpman = gstrInpMan
                            ' Only a result of 0 commits the transaction and marks the row as
                            ' uploaded. Any other result rolls the group back.
                            Ret = WRUploadProcess(typ, 0, strTokskCd, PO_ErrMsg, 0)        'バインダー作成とUp作業を行う

                            If Ret <> 0 Then
                                resKbn = 1
                                GoTo lblUpSkip
                            Else
                                ' The commit happens before UpdateFl_DEN_FL_WRUpload, so the
                                ' WebReport registration stays committed whatever that update
                                ' returns.
                                gcnnWReport.Commit()
                                isTukNumExist = False
                                ' Once any slip of any type has been committed, this flag stays 1
                                ' for the rest of the call.
                                PO_UploadFl = 1
                                'WebReport登録処理できた場合、アップロード済フラグを立てる
                                m_WRUploadTorihikiskCd = ""
                                m_WRUploadTorihikiskNm1 = ""
                                m_WRUploadTorihikiskNm2 = ""
                                Ret = UpdateFl_DEN_FL_WRUpload(R(i), PO_ErrMsg)
                            End If

                        End If
lblUpSkip:

                        ' A rollback runs only when a transaction is open for this group and a
                        ' step failed. It also clears the carried customer fields so the next
                        ' group starts empty.
                        If isTukNumExist = True And resKbn = 1 Then
                            gcnnWReport.RollBack()

                            isTukNumExist = False
                            resKbn = 0

                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""
                        End If

                        m_frmSyori.CountUp(0)

                        ' DoEvents lets the progress form register a cancel click between rows.
                        System.Windows.Forms.Application.DoEvents()

                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            ' Cancelling leaves Result at -255 and skips the temp-folder deletion.
                            ' The Finally block still ends the report and closes the connection.
                            GoTo Upload_WR_Denpyo_Exit
                        End If

                    Next

                    ' stopByCondition is always 0 once the loop is reached. Exceptions from ending
                    ' the page or report are ignored.
                    If stopByCondition = 0 Then
                        Try
                            XlsxReport1.Page.End()
                        Catch ex As Exception

                        End Try

                        Try
                            XlsxReport1.Report.End()
                        Catch ex As Exception

                        End Try
                    End If

                    '処理中フォームを閉じる
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                    End If

                End With

            Next Shn
            If Directory.Exists(PI_WRTempDirectory) = True Then
                ' The temporary PDFs of all document types are deleted together, only after the
                ' type loop completes.
                Directory.Delete(PI_WRTempDirectory, True)
            End If

            Result = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' Upload_WR_Denpyo. Result stays -255.
            Dim stT As New StackTrace()
            Dim stF As StackFrame = stT.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stF.GetMethod().ReflectedType.ToString() & vbCrLf & stF.GetMethod().Name
            GoTo Upload_WR_Denpyo_Exit
        Finally

            ' This block runs on every exit, including the early GoTo stops. On those stops no
            ' report was started, so only the form and the connection are cleaned up.
            If stopByCondition = 0 Then
                Try
                    XlsxReport1.Page.End()
                Catch ex As Exception

                End Try

                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception

                End Try
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            Try
                ' gcnnWReport is closed and disposed on every path, even after a failed connect,
                ' and errors from either call are ignored.
                gcnnWReport.Close()
            Catch ex As Exception

            End Try

            Try
                gcnnWReport.Dispose()
            Catch ex As Exception

            End Try
        End Try

Upload_WR_Denpyo_Exit:

        ' Assigning to the function name sets the return value: 0 for completion or an early stop,
        ' -255 for a cancel or an exception.
        Upload_WR_Denpyo = Result

    End Function

#End Region

#Region "ユーザー定義構造体"
    ''' <summary>
    ''' Initialize sets every field back to zero or an empty string. A VB Structure cannot declare
    ''' its own parameterless constructor, so resets go through this method.
    ''' </summary>
    Private Structure typTotalByZeirit
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' The members take the implicit values InitErr = 0, Init = 1 and Display = 2.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Display
    End Enum

#End Region

#Region "列挙体"
    ''' <summary>
    ''' The implicit values run from DenYmd = 0 to ListEnd = 8, so ListEnd equals the number of
    ''' members declared before it.
    ''' </summary>
    Private Enum enmCol
        DenYmd
        DenNo
        TokskNm1
        NounyuNm1
        StartYmd
        EndYmd
        TanNm
        InpmanRm
        ListEnd
    End Enum

#End Region

End Class
