' Part of the estimate print form: it keeps a few print options in an INI file, handles selection
' and range-entry events on the search panel, and uploads each estimate slip to the WebReport
' store as a PDF. ReadIni and WriteIni mirror each other: both use the same keys under a section
' named after the form, so a value written as "1" or "0" reads back into the same flag or check
' box. Upload_WR_Denpyo walks the rows of m_dtPrintOn grouped by MDATA_NO and opens one WebReport
' transaction per slip. For each slip it renders the slip through XlsxReport1, saves and uploads
' the PDF, then commits or rolls back. It reads the m_WRUpload* fields for the file name and the
' upload record, and closes gcnnWReport in its Finally block on every exit.
Imports System.IO
Imports AdvanceSoftware.VBReport

Partial Public Class EstimatePrintForm
    Inherits FRM_COM01_001

    '共通の帳票用エクセルテンプレートシート名

    Private Structure typTotalByZeirit
        Public ZEIRIT As Decimal
        Public TaxCategoryCode As String
        Public TaxCategoryRemark As String
        Public Amount As Decimal
        Public ZEIOFF As Decimal
        Public Tax As Decimal
        Public LumpSumTax As Decimal
        ''' <summary>
        ''' 項目をイニシャライズします。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Resets every field to zero or the empty string, so a reused instance carries no
            ' amounts or codes from an earlier use.
            ZEIRIT = 0
            TaxCategoryCode = ""
            TaxCategoryRemark = ""
            Amount = 0
            ZEIOFF = 0
            Tax = 0
            LumpSumTax = 0
        End Sub
    End Structure

#Region "一覧項目用列挙体"
    ''' <summary>
    ''' スプレッドの項目位置を表す定数列挙
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol
        DenYmd              '0
        MitNo               '1
        TokskNm1            '2
        NounyuNm1           '3
        StartYmd            '4
        EndYmd              '5
        TanNm               '6
        InpmanRm            '7
        ''' <summary>
        ''' ListEnd has the value 8, the number of data columns declared before it.
        ''' </summary>
        ListEnd             '8
    End Enum
#End Region

#Region "作業モードの定数列挙"
    ''' <summary>
    ''' 作業モードの列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        InitErr = 0     '初期値（初期処理中エラー時）
        Init            '初期処理正常終了時
        Display         '表示処理実行後
    End Enum
#End Region

    ''' <summary>
    ''' Loads the form's options from the program INI file, using the section named after the form.
    ''' Returns 0 on success; on an exception it shows the message and returns -255.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim wstrRtn As String = ""
        Dim wstrBuf As String = ""
        Dim intRtn As Integer = -255

        Try
            wstrBuf = ""
            ' Only the exact text "1" turns on customer-code sorting; an empty, missing or other
            ' value leaves it off.
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", wstrBuf)
            If wstrBuf = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If

            wstrBuf = ""
            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", wstrBuf)
            ' The opposite default: only "0" turns the preview off, so an empty or missing key
            ' leaves it on.
            If wstrBuf = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If
            For i As Integer = 0 To 2
                Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), wstrBuf)
                ' The value is trimmed before the test, and anything other than "0" ticks the box,
                ' so the three print check boxes default to ticked.
                If wstrBuf.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            intRtn = 0

        Catch ex As Exception
            ' The message joins the exception text with the type and method name taken from the
            ' current stack frame, to show where the failure happened.
            Dim objCurMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wstrRtn = ex.Message & vbCrLf & vbCrLf & objCurMethod.GetMethod().ReflectedType.ToString() & vbCrLf & objCurMethod.GetMethod().Name

        Finally
            ' The message is shown in Finally only when the Catch block filled it, so a successful
            ' run shows nothing.
            If wstrRtn <> "" Then
                MessageBox.Show(wstrRtn, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' Writes the same keys ReadIni reads, always as "1" or "0", so the next ReadIni restores the
    ''' same state. Returns 0, or -255 after showing the error.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            If m_Joken.SortTokskCd Then
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If
            If m_Joken.SokudenPreviewOn Then
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If
            For i As Integer = 0 To 2
                If m_chkInsatuOn(i).Checked Then
                    Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next
            intRtn = 0

        Catch ex As Exception
            Dim objCurMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objCurMethod.GetMethod().ReflectedType.ToString() & vbCrLf & objCurMethod.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn
    End Function

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Adds a selection block that starts at the top-left cell and covers every row across
        ' seven columns.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, 7)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        ' Fills the From date only when this option becomes checked and the field is empty, so a
        ' date the user typed is kept.
        If rdoHakkoAlready.Checked = True AndAlso ChangeDateFrom.Text.Trim = "" Then
            '変更日付 from は当月の１ヶ月前
            ChangeDateFrom.Text = Now.AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

        End If
    End Sub

    ''' <summary>
    ''' 変更日付(Fr>to)チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChangeDateFrom_Validated(sender As Object, e As EventArgs) Handles ChangeDateFrom.Validated
        ' Only the inner With on ChangeDateTo takes effect. An empty To date is left alone.
        ' Otherwise a To date earlier than From is raised to From, e.g. From 20240310 and To
        ' 20240301 gives To 20240310; with fixed eight-digit yyyyMMdd text, string order matches
        ' date order.
        With ChangeDateFrom
            With ChangeDateTo
                If .Text.Trim <> "" Then
                    If .Text < Trim(ChangeDateFrom.Text) Then
                        .Text = ChangeDateFrom.Text
                    End If
                End If
            End With
        End With
    End Sub

    Private Sub txtMitNoFr_Validated(sender As Object, e As EventArgs) Handles txtMitNoFr.Validated
        txtMitNoFr.Text = Trim(txtMitNoFr.Text)
        ' The format "{0, 9}" right-aligns the text in nine characters by padding on the left,
        ' e.g. "123" becomes six spaces then "123". Numbers of different lengths then compare
        ' correctly as strings.
        txtMitNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtMitNoFr.Text)
        ' An empty To is less than any padded From, so it is filled with From; a To below From is
        ' raised to From.
        If txtMitNoTo.Text < txtMitNoFr.Text Then
            txtMitNoTo.Text = txtMitNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Pads the To number to nine characters in the same way as From, so the two compare correctly;
    ''' no cross-check is made from this side.
    ''' </summary>
    Private Sub txtMitNoTo_Validated(sender As Object, e As EventArgs) Handles txtMitNoTo.Validated
        txtMitNoTo.Text = Trim(txtMitNoTo.Text)
        txtMitNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtMitNoTo.Text)
    End Sub

    '2020/04/24 アップロード先

    Public Function Upload_WR_Denpyo(PI_WRTempDirectory As String, ByRef PO_UploadFl As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when the run finishes, or when it stops early on a setup failure after showing
        ' a message. Returns -255 on cancel or on an exception, with PO_ErrMsg set. PO_UploadFl
        ' becomes 1 once any slip commits, becomes 0 on the setup failures, and otherwise keeps
        ' the value passed in.
        Dim intResult As Integer
        Dim intRtn As Integer = -255

        Dim wrTokskKey As String = ""
        Dim wrToukatsu As String = ""
        Dim wrFLDir As String = ""
        Dim wrFlNo As Integer = 0

        ' Set to 1 only on the early exits taken before any report is started, so Finally does not
        ' call Page.End or Report.End on a report that was never begun.
        Dim intReportEnd As Integer = 0 'xlsxreportは、スタートエンドをペア扱いしないと以降出力されない？（監査ログの問題？
        Try

            PO_ErrMsg = ""
            ' Each of the three setup steps below follows the same pattern: on failure it shows a
            ' message, clears the upload flag and leaves through Exit Try with a result of 0.
            intResult = ConnectToWebReportDB(PO_ErrMsg)
            If intResult <> 0 Then
                MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'アップロードフラグを任意の問題で立てないときに下記たてる
                PO_UploadFl = 0
                intReportEnd = 1
                intRtn = 0
                Exit Try
            End If

            intResult = GetWRKeiyakuInfo(PO_ErrMsg)
            If intResult <> 0 Then
                MessageBox.Show("WebReport契約者情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'アップロードフラグを任意の問題で立てないときに下記たてる
                PO_UploadFl = 0
                intReportEnd = 1
                intRtn = 0
                Exit Try
            End If


            intResult = GetWRAzureInfo(PO_ErrMsg)
            If intResult <> 0 Then
                MessageBox.Show("WebReportストレージ情報を取得できません。" & vbCrLf &
                                "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                'アップロードフラグを任意の問題で立てないときに下記たてる
                PO_UploadFl = 0
                intReportEnd = 1
                intRtn = 0
                Exit Try
            End If


            '得意先コード、伝票日付、データNoで並べ替え
            Dim wRows() As DataRow = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")


            ''ＷＥＢ会員が存在するかチェック
            If m_sokuden = False Then
                ' Runs only when m_sokuden is False. It stops at the first row whose WR_USER_NAME
                ' gives a GetWRUser result that is neither Inv nor negative; if no row does, the
                ' upload ends with 0.
                Dim wrUseExistFl As Integer = 0
                For i As Integer = 0 To wRows.Length - 1
                    intResult = GetWRUser(CStr(wRows(i)("WR_USER_NAME")), PO_ErrMsg)

                    '正常で、存在するならループからぬける
                    If intResult <> Com01Def.Com01Err.Inv AndAlso intResult >= 0 Then
                        wrUseExistFl = 1
                        Exit For
                    End If
                Next
                If wrUseExistFl = 0 Then
                    MessageBox.Show("電子帳簿アップロードの対象となる得意先が選択されていません。" & vbCrLf &
                                    "アップロード処理を終了します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    'アップロードフラグを任意の問題で立てないときに下記たてる
                    PO_UploadFl = 0
                    intReportEnd = 1
                    intRtn = 0
                    Exit Try
                End If
            End If


            'インスタンス生成(ProgressBar出し分け、ステータス文字変更可)
            m_frmSyori = New FRM_COM09_001(Me, True, {"アップロード中　　" & m_nowDocNm})

            'ProgressBar設定
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)


            With XlsxReport1
                '帳票オブジェクトにExcelファイル設定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' The tick count makes the report names unique per run; Str adds a leading space
                ' to a positive number, and that space becomes part of the name.
                wrToukatsu = Str(System.DateTime.Now.Ticks)

                .Pdf.EmbedFonts = New String() {"メイリオ", "ＭＳ Ｐ明朝", "ＭＳ 明朝", "ＭＳ Ｐゴシック", "ＭＳ ゴシック"}
                'ページおさめるON ※明細がおさまりきらない場合縮小
                .OverFit = True
                ' True while a WebReport transaction is open and not yet committed or rolled back;
                ' the rollback check below relies on it.
                Dim transFlg As Boolean = False
                ' Rows are sorted by TOKSK_CD, then DEN_YMD and MDATA_NO descending, and
                ' consecutive rows with equal trimmed MDATA_NO are handled as one slip. Rows
                ' sharing an MDATA_NO are adjacent only when they also share the customer code and
                ' date.
                For i As Integer = 0 To wRows.Length - 1
                    Dim blnSkip As Boolean = False

                    ' On the first row of each MDATA_NO group a transaction is begun. If that
                    ' fails, the failure flag and skip are set and no transaction is marked open.
                    If i = 0 OrElse (i <> 0 AndAlso CStr(wRows(i - 1)("MDATA_NO")).Trim <> CStr(wRows(i)("MDATA_NO")).Trim) Then
                        'トランザクションスタート
                        If gcnnWReport.BeginTrans <> 0 Then
                            MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            wrFlNo = 1
                            blnSkip = True
                        Else
                            '処理進捗フラグON
                            transFlg = True

                            ' Cleared at the start of each slip; these fields are read later for
                            ' the PDF file name and the upload record.
                            m_WRUploadTorihikiskCd = ""
                            m_WRUploadTorihikiskNm1 = ""
                            m_WRUploadTorihikiskNm2 = ""

                            wrTokskKey = ""
                            ' Three checks run in sequence: the WebReport key for the customer,
                            ' the user check on that key, then ChoboRecordCheck. The first nonzero
                            ' result flags failure and skips printing for this row.
                            intResult = GetWRNmFromFKToksk(CStr(wRows(i)("TOKSK_CD")), wrTokskKey, PO_ErrMsg)
                            If intResult <> 0 Then
                                If PO_ErrMsg <> "" Then
                                    MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If
                                wrFlNo = 1
                                blnSkip = True
                            Else
                                '会員の上限等検証
                                intResult = GetWRUser(wrTokskKey, PO_ErrMsg)
                                If intResult <> 0 Then
                                    If PO_ErrMsg <> "" Then
                                        MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                    wrFlNo = 1
                                    blnSkip = True
                                Else
                                    '**チョボ履歴**
                                    intResult = ChoboRecordCheck("tk", wrTokskKey, m_PgTableInfo.PG_ID, CStr(wRows(i)("MDATA_NO")), m_PgTableInfo.PG_NM, FK01.gstrInpMan, PO_ErrMsg, 0)
                                    If intResult <> 0 Then
                                        wrFlNo = 1
                                        blnSkip = True
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' Each report is started under a name built from the document name, MDATA_NO
                    ' and the run's tick string, and File() runs before the slip is printed.
                    If Not blnSkip Then
                        ''*テンプレートファイルを開いて、一新しておく*/
                        .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(wRows(i)("MDATA_NO")) & wrToukatsu)
                        ''*シートのクリア*/
                        .Report.File()

                        ' A negative result from PrintDenpyo flags failure. Report.End is called
                        ' on both branches, so every Start is paired with an End.
                        intResult = PrintDenpyo(CInt(wRows(i)("MDATA_NO")))
                        If intResult < 0 Then
                            wrFlNo = 1
                            .Report.End()
                        Else
                            ''*終了宣言
                            .Report.End()

                            '次の伝票が変わるタイミングorデータの最終なら
                            If i = wRows.Length - 1 OrElse (i <> wRows.Length - 1 AndAlso CStr(wRows(i)("MDATA_NO")).Trim <> CStr(wRows(i + 1)("MDATA_NO")).Trim) Then
                                ' Runs only on the last row of a slip. The path has the form
                                ' TempDir\code__PG_NM__DEN_YMD__amount__name.pdf. Only the name
                                ' part is cleaned: Split on the invalid file-name characters
                                ' followed by Join drops them, e.g. "A/B" becomes "AB".
                                wrFLDir = ""
                                wrFLDir = PI_WRTempDirectory & "\" & m_WRUploadTorihikiskCd.Trim & "__" & m_PgTableInfo.PG_NM & "__" & CStr(wRows(i)("DEN_YMD")).Trim & "__" & CStr(m_WRUploadKin) & "__" & String.Join("", m_WRUploadKaiNm.Split(System.IO.Path.GetInvalidFileNameChars())) & ".pdf"

                                ' ファイルを出力
                                .Report.SavePdf(wrFLDir)

                                'ファイルアップロード処理、ファイル削除処理を呼ぶ----------------------------------------
                                Dim wrFLCtrl As New gtypWRUploadData
                                ' The upload record takes the slip's MDATA_NO, trimmed MIT_NO,
                                ' DEN_YMD as text, the trimmed customer fields, the saved PDF path
                                ' and the program and amount details.
                                wrFLCtrl.initialize()
                                wrFLCtrl.TKbn = "tk"
                                wrFLCtrl.DataNo = CStr(wRows(i)("MDATA_NO")) '事実上のデータNO
                                wrFLCtrl.DenNo = CStr(wRows(i)("MIT_NO")).Trim
                                wrFLCtrl.DenYmd = CStr(wRows(i)("DEN_YMD")) 'datetime型はなしにしている
                                wrFLCtrl.TorihikiskCd = m_WRUploadTorihikiskCd.Trim
                                wrFLCtrl.TorihikiskNm1 = m_WRUploadTorihikiskNm1.Trim
                                wrFLCtrl.TorihikiskNm2 = m_WRUploadTorihikiskNm2.Trim
                                wrFLCtrl.FilePath = wrFLDir

                                wrFLCtrl.PgId = m_PgTableInfo.PG_ID
                                wrFLCtrl.PgNm = m_PgTableInfo.PG_NM
                                wrFLCtrl.GokeiKin = m_WRUploadKin
                                wrFLCtrl.Inpman = FK01.gstrInpMan

                                ' The commit happens only after a successful upload. A failure
                                ' leaves the transaction open with the failure flag set, so the
                                ' check below rolls it back.
                                intResult = WRUploadProcess(wrFLCtrl, 0, wrTokskKey, PO_ErrMsg, 0)
                                If intResult <> 0 Then
                                    wrFlNo = 1
                                Else
                                    '問題なくアップロードできればコミットする
                                    gcnnWReport.Commit()
                                    transFlg = False
                                    'アップロードフラグが一つでも経ってるならば反映
                                    PO_UploadFl = 1

                                    m_WRUploadTorihikiskCd = ""
                                    m_WRUploadTorihikiskNm1 = ""
                                    m_WRUploadTorihikiskNm2 = ""

                                    'FKの変更流れを保持
                                    intResult = QuotationReportData.Update_DENHA_FL_WRUpload(wRows(i), PO_ErrMsg)
                                    ' The update runs after the commit, so its failure cannot undo
                                    ' the upload. Its message is shown and then cleared so it does
                                    ' not pass back to the caller.
                                    If intResult <> 0 AndAlso PO_ErrMsg <> "" Then
                                        MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        PO_ErrMsg = ""
                                    End If
                                End If
                            End If

                        End If
                    End If

                    ' Rolls back an open transaction when any step of the current row failed, then
                    ' resets both flags and the customer fields so the next slip starts clean.
                    If transFlg And wrFlNo = 1 Then
                        gcnnWReport.RollBack()
                        transFlg = False
                        wrFlNo = 0

                        m_WRUploadTorihikiskCd = ""
                        m_WRUploadTorihikiskNm1 = ""
                        m_WRUploadTorihikiskNm2 = ""
                    End If

                    ' The progress bar moves once per row. DoEvents lets the progress form process
                    ' a click on its cancel button before the check that follows.
                    m_frmSyori.CountUp(0)

                    Application.DoEvents()

                    If m_frmSyori.CancelClicked Then
                        ' Closes the progress form and deletes the temporary directory, then
                        ' Exit Try leaves the return value at -255.
                        PO_ErrMsg = "処理を中止しました。"
                        m_frmSyori.Close()
                        m_frmSyori = Nothing
                        If Directory.Exists(PI_WRTempDirectory) Then Directory.Delete(PI_WRTempDirectory, True)
                        Exit Try
                    End If
                Next

            End With
            ' Normal completion: closes the progress form and recursively deletes the temporary
            ' directory along with the PDFs saved in it.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            If Directory.Exists(PI_WRTempDirectory) Then Directory.Delete(PI_WRTempDirectory, True)

            intRtn = 0

        Catch ex As Exception
            Dim objCurMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Unlike ReadIni and WriteIni, the error text is not shown here; it is passed back
            ' through PO_ErrMsg and the result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objCurMethod.GetMethod().ReflectedType.ToString() & vbCrLf & objCurMethod.GetMethod().Name
        Finally
            ' Page.End and Report.End each sit in their own empty Catch, so a failure in one does
            ' not stop the other or replace the result.
            If intReportEnd = 0 Then
                Try
                    XlsxReport1.Page.End()

                Catch ex As Exception
                End Try
                Try
                    XlsxReport1.Report.End()

                Catch ex As Exception
                End Try
            End If
            ' The WebReport connection is closed and disposed on every path, including the early
            ' setup exits and cancel, each call guarded on its own.
            Try
                gcnnWReport.Close()
            Catch ex As Exception
            End Try
            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function

End Class
