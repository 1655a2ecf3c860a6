' Prints the repair slip, opens lookup lists, works out stock and starts the insert of a new slip
' on this repair entry form. SubModePrint checks the Excel template, opens the progress form
' m_frmSyori and resets the paging fields, then calls PrintDataNormal. PrintDataNormal writes the
' on-screen values into the template through XlsxReport1, and the result is shown in a preview
' dialog. CalcGenZaiko combines the warehouse product master, a cumulative quantity sum and the
' quantity from GetMeisaiSur into stock figures. The two lookup functions turn slip lists into
' FK05 grid rows, and SubDataInsert hands the insert to the bgwKousin background worker.
Imports MiteRio.CLS_D61_Syu
Imports MiteRio.FK01
Imports System
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKDef

Imports GrapeCity
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input

Partial Public Class FRM_D61_001
    Inherits FRM_COM01_001

#Region "印刷"
    ''' <summary>
    ''' Runs the whole print flow. The form is disabled with a wait cursor until Finally restores
    ''' it. Errors are gathered in errMsg and shown once in Finally, so every Exit Sub inside the
    ''' Try still ends with the message box and cleanup.
    ''' </summary>
    Private Sub SubModePrint()
        Dim Ret As Integer
        Dim errMsg As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' A nonzero result from Com05_CheckFileExist counts as a missing template. The message
            ' is built here and Exit Sub passes it to Finally, which displays it.
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                errMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            FK01_WriteOpeLog("印刷", "伝票No: " & txtDenNo.Text)

            Dim strPreviewTitle As String

            strPreviewTitle = ""
            ' The title variable starts empty and is passed to FK04_GetPrinter; whatever it holds
            ' afterwards becomes the preview window title.
            FK04_GetPrinter(strPreviewTitle)
            '処理中メッセージ表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The progress form must exist before PrintDataNormal runs, because that function
            ' calls SetBarValue and CountUp on m_frmSyori and reads CancelClicked without checking
            ' for Nothing.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' These fields are read by PrintDataNormal: m_Design_PageRow sizes Page.Repeat and
            ' RowDelete, m_Design_StartRow seeds m_xlsOutRowCount, and m_outPageCount = 1 enables
            ' the final page step.
            m_outPageCount = 1                          '出力ページ数初期化
            m_prtJoken.Length = 0
            m_Design_StartRow = 1
            m_Design_PageRow = C_DSN_NOR_PAGEROW
            Ret = PrintDataNormal()
            ' PrintDataNormal returns 0 on success and -255 on an error or a cancel. It shows its
            ' own message, so errMsg stays empty here and Finally only closes the progress form.
            If Ret < 0 Then Exit Sub

            Dim hWindow As IntPtr
            '最前面ウィンドウに切替える
            hWindow = Me.Handle()
            ' The form is brought to the front before the progress form closes, so the preview
            ' dialog opens over this screen.
            FK01.FK01_FncToTopGamen(hWindow, errMsg)
            'メッセージ消去
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '□プレビュー表示
            Dim mp As New FRM_COM01_Preview(C_GAMEN_NAME, FK01.gstrMyTmpDirNm & "\" & "修理入力", strPreviewTitle, True)
            Dim rptDocument As AdvanceSoftware.VBReport.ReportDocument
            ' The document is fetched under the same name, C_GAMEN_NAME, that PrintDataNormal
            ' passed to Report.Start.
            rptDocument = XlsxReport1.GetDocument(C_GAMEN_NAME)
            mp.SetDocument(rptDocument)
            mp.ShowDialog(Me)
            mp.Dispose()


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method, not where the exception came from.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally

            ' The progress form is still open only if the code left the Try before it was closed.
            ' The inner Try swallows any close error so that Enabled, the cursor and the message
            ' are still handled.
            Try
                If m_frmSyori IsNot Nothing Then
                    Dim hWindow As IntPtr
                    '最前面ウィンドウに切替える
                    hWindow = Me.Handle()
                    FK01.FK01_FncToTopGamen(hWindow, "")
                    'メッセージ消去
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Writes one page of the slip into the template. The result starts at -255 and becomes 0 only
    ''' if every step finishes and the user does not cancel.
    ''' </summary>
    Private Function PrintDataNormal() As Integer
        Dim errMsg As String = ""

        PrintDataNormal = -255
        Dim intRowCnt As Integer
        Try
            With XlsxReport1

                m_frmSyori.SetBarValue(1, 0, 0)

                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_GAMEN_NAME)
                .Report.File()
                ' The sheet follows the sales slip number: a blank number selects the sheet
                ' without sales fields, and any other value selects the normal sheet.
                If Trim(txtUriDenNo.Text) = "" Then
                    .Page.Start(C_XLS_SHEET_NM_URI_NASI, "1")
                Else
                    .Page.Start(C_XLS_SHEET_NM_NOR, "1")
                End If
                .Page.Repeat(1, m_Design_PageRow)

                ' intRowCnt is never assigned, so it is 0, and these number formats apply to the
                ' same row-0 quantity and cost cells that are filled below.
                .Cell("**数量", 0, intRowCnt).Attr.Format = "#,##0"
                .Cell("**修理費用", 0, intRowCnt).Attr.Format = "#,##0"

                'タイトル行
                .Cell("**伝票日付", 0, 0).Value = Com06_DayFmt(txtDenYmd.Text)
                .Cell("**伝票No", 0, 0).Value = txtDenNo.Text
                ' The status text follows the first checked radio button. If none of the first
                ' three is checked, the text is the completed status.
                If radReserve.Checked Then
                    .Cell("**状況", 0, 0).Value = "予約"
                ElseIf radRepair.Checked Then
                    .Cell("**状況", 0, 0).Value = "修理中"
                ElseIf radMaint.Checked Then
                    .Cell("**状況", 0, 0).Value = "ﾒﾝﾃ中"
                Else
                    .Cell("**状況", 0, 0).Value = "修理・ﾒﾝﾃ済"
                End If
                .Cell("**担当者名", 0, 0).Value = lblTanRm.Text
                .Cell("**商品コード", 0, 0).Value = txtHinCd.Text
                .Cell("**商品名1", 0, 0).Value = lblHinNm1.Text
                .Cell("**商品名2", 0, 0).Value = lblHinNm2.Text
                .Cell("**倉庫名", 0, 0).Value = lblSoukoNm.Text
                .Cell("**数量", 0, 0).Value = txtSur.Value
                .Cell("**修理期間", 0, 0).Value = Com06_DayFmt(txtRepYmdFr.Text) & " ～ " & Com06_DayFmt(txtRepYmdTo.Text)
                .Cell("**修理先名1", 0, 0).Value = txtRepNm1.Text
                .Cell("**修理先名2", 0, 0).Value = txtRepNm2.Text
                .Cell("**修理先郵便番号", 0, 0).Value = txtPostNo_Rep.Text
                .Cell("**修理先住所1", 0, 0).Value = txtAdr1_Rep.Text
                .Cell("**修理先住所2", 0, 0).Value = txtAdr2_Rep.Text
                .Cell("**修理先電話番号", 0, 0).Value = txtTelNo_Rep.Text
                .Cell("**修理先FAX番号", 0, 0).Value = txtFaxNo_Rep.Text
                .Cell("**修理内容", 0, 0).Value = txtRepairContent.Text
                .Cell("**修理結果", 0, 0).Value = txtRepairResult.Text
                .Cell("**修理費用", 0, 0).Value = txtRepairCost.Value
                ' Sales and delivery cells are filled only when the sales slip number is
                ' non-blank, which matches the sheet chosen above.
                If Trim(txtUriDenNo.Text) <> "" Then
                    .Cell("**売上伝票No", 0, 0).Value = txtUriDenNo.Text
                    .Cell("**得意先コード", 0, 0).Value = txtTokskCd.Text
                    .Cell("**得意先名1", 0, 0).Value = lblTokskNm.Text
                    .Cell("**納入先名1", 0, 0).Value = txtNounyuNm1.Text
                    .Cell("**納入先名2", 0, 0).Value = txtNounyuNm2.Text
                    .Cell("**納入先郵便番号", 0, 0).Value = txtPostNo.Text
                    .Cell("**納入先住所1", 0, 0).Value = txtAdr1.Text
                    .Cell("**納入先住所2", 0, 0).Value = txtAdr2.Text
                    .Cell("**納入先電話番号", 0, 0).Value = txtTelNo.Text
                    .Cell("**納入先FAX番号", 0, 0).Value = txtFaxNo.Text
                    .Cell("**貸出期間", 0, 0).Value = Com06_DayFmt(txtRenYmdFr.Text) & " ～ " & Com06_DayFmt(txtRenYmdTo.Text)
                End If
                ' InvariantInfo keeps the slash separators no matter what the culture is, and the
                ' word 作成 is appended after the date.
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                m_xlsOutRowCount = m_Design_StartRow     'Excele出力行数クリア

                'Excele出力完了度数を＋１する
                '(Excel出力の処理完了度として処理件数を１増加)
                m_frmSyori.CountUp(0)
                'イベント
                Application.DoEvents()
                ' The cancel check runs after one unit of progress is counted. A cancel sets
                ' errMsg, Finally shows it, and the result stays -255.
                If m_frmSyori.CancelClicked Then                   'キャンセルされたかを調べる
                    errMsg = "処理を中止しました。"
                    Exit Function
                End If

                ' SubModePrint always sets m_outPageCount to 1 before calling, so this page step
                ' and row delete run on every print from there.
                If m_outPageCount = 1 Then
                    .Page.Next(True)
                    .RowDelete(m_Design_PageRow)
                End If
            End With

            PrintDataNormal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally
            ' Page.End and Report.End run on success, on failure and on cancel. Their own
            ' exceptions are swallowed so they cannot replace the message built in the Catch.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "XlsxReportのエラー"
    ''' <summary>
    ''' Report library errors are passed to Com02_JudgeVBReportError together with the report
    ''' control.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub

#End Region

#Region "ラベルへの数値編集"
    ''' <summary>
    ''' Shows a number in a label in red when it is negative and in black otherwise. For example,
    ''' -1234 shows as "-1,234" in red. A non-numeric value or Nothing leaves the text blank in
    ''' black, and a Nothing label is ignored.
    ''' </summary>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)
        If PI_Label IsNot Nothing Then
            With PI_Label
                '数値に負が入っていれば文字色を赤に
                If IsNumeric(PI_Value) AndAlso
                    CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                .Text = ""
                If IsNumeric(PI_Value) Then
                    .Text = Format((CDec(PI_Value)), "#,##0")
                End If
            End With
        End If
    End Sub
#End Region

#Region "計上日付再設定"
    Private Sub ResetKjnDate(PI_DenYmd As String, Optional PI_ResetGentnk_AllLine As Boolean = True, Optional PI_RefreshGenZaiko As Boolean = True)
        Dim errMsg As String = ""

        Try
            ' A Nothing date fails here. The Catch turns that into a message box, and m_KjnDate is
            ' left unchanged.
            PI_DenYmd = PI_DenYmd.Trim

            With m_KjnDate
                '[伝票日付]
                If PI_DenYmd <> "" Then
                    '有り (伝票の日付が指定された)
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    ' A blank slip date falls back to the date stored at startup, so the cost
                    ' reference date is never blank when StartUpSysYmd is set.
                    .GenkaKjnYmd = .StartUpSysYmd                   '空欄は起動時日付で計算
                End If


                '[伝票日付]
                If PI_DenYmd <> "" Then
                    '有り (伝票の日付が指定された)
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd                 '空欄は起動時日付で計算
                End If


                ' m_PreVal keeps the last applied dates, so later calls can tell whether the cost
                ' or stock reference date changed since the previous one.
                If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                    m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                    If PI_ResetGentnk_AllLine Then
                    End If
                End If

                If m_PreVal.ZaikoKjnYmd <> m_KjnDate.ZaikoKjnYmd Then
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd
                End If

            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally

            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "計上日時点での倉庫商品の現在庫数を計算"
    ''' <summary>
    ''' Computes stock figures for a warehouse and product as of PI_KjnYmd. It returns 0 on success,
    ''' -150 when either code is blank and -255 otherwise, with the text in PO_ErrMsg. PO_GenZaiko
    ''' is initialized first, so a failure leaves it in its initial state.
    ''' </summary>
    Private Function CalcGenZaiko(PI_SoukoCd As String, PI_HinCd As String, PI_KjnYmd As String, ByRef PO_GenZaiko As typGenZaiko, ByRef PO_ErrMsg As String,
                                  Optional PI_CalcKbn As Integer = 1) As Integer
        Dim iRet As Integer = -255
        Dim RetCode As Integer
        Dim uZaikoM As FK11.gtypFK11ZaikoM = Nothing
        Dim uGenmZaikoYouhi As genmZaikoYouhi = Nothing
        Dim uRuikeiSum As FK11.gtypFK11RuikeiSum = Nothing
        Dim Old_DataNo As Integer = 0

        Dim suuryou As Decimal = 0D

        Try
            PO_ErrMsg = ""
            PO_GenZaiko.Initialize()
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                iRet = -150
                Exit Try
            End If

            '倉庫商品マスタを取得
            RetCode = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, uZaikoM, uGenmZaikoYouhi, PO_ErrMsg)
            ' Both 0 and 15 continue; per the codes noted here, that covers a found record and a
            ' missing or deleted one. For 15 the master values are used as Read_M53_SOUKO_HIN left
            ' them. Any other code falls out of the Select and returns -255.
            Select Case RetCode
                Case 0, 15                      '0:該当レコードあり, 15:該当レコードなし、又は抹消データ
                    PO_GenZaiko.SaiteiZai = uZaikoM.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = uZaikoM.SAIDAI_ZAI

                    '計上日時点の在庫数を計算

                    'データNoの取り込み
                    Select Case m_Mode
                        Case MyMode.Add_1
                            '追加時は対象伝票なし
                        Case MyMode.Add_2
                            '追加時は対象伝票なし
                        Case Else
                            Old_DataNo = m_SyuriOld.DATA_NO
                    End Select

                    ' The cumulative sum runs from the master's ST_KAZN_YMD to the reference date.
                    ' A negative result ends the function with -255 and the message set by
                    ' GetRuikeiSum.
                    RetCode = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, uZaikoM.ST_KAZN_YMD, PI_KjnYmd, uRuikeiSum, PO_ErrMsg,
                                                "7", Old_DataNo, True, False)
                    If RetCode < 0 Then
                        Exit Try
                    End If

                    '明細数量を取得
                    RetCode = GetMeisaiSur(PI_HinCd, suuryou, PO_ErrMsg)
                    If RetCode < 0 Then
                        Exit Try
                    End If
                    ' The slip quantity adjusts stock only when the sales number is not the text
                    ' "0" and the status is not a reservation. Example: sum 5 and quantity 2 with
                    ' only a start date gives 3, so JituSur = ST_KAZN_SUR + 3. With both dates the
                    ' two steps cancel out, giving ST_KAZN_SUR + 5. When the condition fails,
                    ' JituSur keeps its initialized value.
                    If txtUriDenNo.Text <> "0" AndAlso Not radReserve.Checked Then
                        '予約以外は明細数量を反映
                        If txtRepYmdFr.Text <> "" Then
                            uRuikeiSum.SUR -= suuryou
                        End If
                        If txtRepYmdTo.Text <> "" Then
                            uRuikeiSum.SUR += suuryou
                        End If
                        PO_GenZaiko.JituSur = uZaikoM.ST_KAZN_SUR + uRuikeiSum.SUR
                    End If
                    iRet = 0
                    Exit Try
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        End Try
        Return iRet
    End Function

    ''' <summary>
    ''' Returns the slip quantity from txtSur as PO_Sur, with 0 for success and -255 on error. The
    ''' trimmed product code does not affect the result.
    ''' </summary>
    Private Function GetMeisaiSur(PI_HinCd As String, ByRef PO_Sur As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim iRet As Integer = -255
        Dim suuryou As Decimal = 0D

        Try
            PO_ErrMsg = ""
            PO_Sur = 0
            PI_HinCd = Trim(PI_HinCd)

            '明細数量を取得
            suuryou += txtSur.Value.Value

            PO_Sur = suuryou

            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        End Try
        Return iRet
    End Function

#End Region

#Region "照会(伝票No)"
    ''' <summary>
    ''' Shows a lookup grid for repair slips and returns 0 only when FK05.ShowSansyo returns 0, with
    ''' PO_SelIdx as it leaves it. Column 0 carries the data number at width 0, so each row keeps
    ''' its key without showing it. The first four columns are frozen.
    ''' </summary>
    Private Function ShowSansyoForDenNo(PI_DataLst As List(Of gtypSyuri), ByRef PO_SelIdx As Integer) As Integer
        Dim iRet As Integer = -255
        Dim errMsg As String = ""

        Dim uColStyles As FK05.gtypFK05ColStyles = Nothing
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim uData As FK05.gtypFK05Data = Nothing

        Try
            PO_SelIdx = 0

            uColStyles.Initialize()
            uColStyles.FrozenColCnt = 4
            With uColStyles.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 0
                .Visible = True
            End With
            With uColStyles.Col_1
                .Title = "伝票No"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 75
                .Visible = True
            End With
            With uColStyles.Col_2
                .Title = "伝票日付"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 90
                .Visible = True
            End With
            With uColStyles.Col_3
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 50
                .Visible = True
            End With
            With uColStyles.Col_4
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With uColStyles.Col_5
                .Title = "品名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With uColStyles.Col_6
                .Title = "開始日"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With uColStyles.Col_7
                .Title = "終了日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 75
                .Visible = True
            End With
            With uColStyles.Col_8
                .Title = "修理内容"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 150
                .Visible = True
            End With
            With DataLst
                .Clear()
                For i As Integer = 0 To PI_DataLst.Count - 1
                    uData.Initialize()
                    uData.Fld_0 = PI_DataLst(i).DATA_NO
                    uData.Fld_1 = PI_DataLst(i).DEN_NO
                    uData.Fld_2 = PI_DataLst(i).DEN_YMD
                    ' Only 8-character dates are passed to ToYMDFormat for the slash format;
                    ' values of any other length appear as stored.
                    If uData.Fld_2.Length = 8 Then
                        uData.Fld_2 = ToYMDFormat(uData.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' The status text uses the same four texts as the printed status, and any
                    ' state other than the first three shows as completed.
                    If PI_DataLst(i).SYURI_STATE = FKDef.genmSyuriState.Yoyaku Then
                        uData.Fld_3 = "予約"
                    ElseIf PI_DataLst(i).SYURI_STATE = FKDef.genmSyuriState.Syuri Then
                        uData.Fld_3 = "修理中"
                    ElseIf PI_DataLst(i).SYURI_STATE = FKDef.genmSyuriState.Maintenance Then
                        uData.Fld_3 = "ﾒﾝﾃ中"
                    Else
                        uData.Fld_3 = "修理・ﾒﾝﾃ済"
                    End If
                    uData.Fld_4 = PI_DataLst(i).TAN_RM
                    uData.Fld_5 = PI_DataLst(i).HIN_NM1
                    uData.Fld_6 = PI_DataLst(i).START_YMD
                    If uData.Fld_6.Length = 8 Then
                        uData.Fld_6 = ToYMDFormat(uData.Fld_6, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    uData.Fld_7 = PI_DataLst(i).END_YMD
                    If uData.Fld_7.Length = 8 Then
                        uData.Fld_7 = ToYMDFormat(uData.Fld_7, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    uData.Fld_8 = PI_DataLst(i).NAIYOU
                    .Add(uData)
                Next
            End With
            ' A nonzero result from ShowSansyo returns -255 without a message, because errMsg is
            ' still empty.
            If FK05.ShowSansyo(Me, "伝票No", uColStyles, DataLst, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRet
    End Function
#End Region

#Region "照会(売上伝票No)"
    ''' <summary>
    ''' Shows a lookup grid for sales slips the same way as the repair slip lookup, but with three
    ''' frozen columns. It returns 0 only when ShowSansyo returns 0.
    ''' </summary>
    Private Function ShowSansyoForUriNo(PI_DataLst As List(Of CLS_D11_Uri.gtypUriHd), ByRef PO_SelIdx As Integer) As Integer
        Dim iRet As Integer = -255
        Dim errMsg As String = ""

        Dim uColStyles As FK05.gtypFK05ColStyles = Nothing
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim uData As FK05.gtypFK05Data = Nothing

        Try
            PO_SelIdx = 0

            uColStyles.Initialize()
            uColStyles.FrozenColCnt = 3
            With uColStyles.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 0
                .Visible = True
            End With
            With uColStyles.Col_1
                .Title = "売上No"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 70
                .Visible = True
            End With
            With uColStyles.Col_2
                .Title = "売上日"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With
            With uColStyles.Col_3
                .Title = "計上"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 40
                .Visible = True
            End With
            With uColStyles.Col_4
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 70
                .Visible = True
            End With
            With uColStyles.Col_5
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With uColStyles.Col_6
                .Title = "得意先略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With uColStyles.Col_7
                .Title = "納入先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With uColStyles.Col_8
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With DataLst
                .Clear()
                For i As Integer = 0 To PI_DataLst.Count - 1
                    uData.Initialize()
                    uData.Fld_0 = PI_DataLst(i).DATA_NO
                    uData.Fld_1 = PI_DataLst(i).DEN_NO
                    uData.Fld_2 = PI_DataLst(i).DEN_YMD
                    If uData.Fld_2.Length = 8 Then
                        uData.Fld_2 = ToYMDFormat(uData.Fld_2, FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' The 計上 column shows a filled square when KEIJO_FL equals Sumi and an empty
                    ' square for any other value.
                    If PI_DataLst(i).KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                        uData.Fld_3 = "■"
                    Else
                        uData.Fld_3 = "□"
                    End If
                    uData.Fld_4 = PI_DataLst(i).JYU_NO
                    uData.Fld_5 = PI_DataLst(i).KENMEI
                    uData.Fld_6 = PI_DataLst(i).TOKSK_RM
                    uData.Fld_7 = PI_DataLst(i).NOUNYU_NM1
                    uData.Fld_8 = PI_DataLst(i).TAN_RM
                    .Add(uData)
                Next
            End With
            If FK05.ShowSansyo(Me, "売上No", uColStyles, DataLst, PO_SelIdx) <> 0 Then
                Exit Try
            End If
            iRet = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return iRet
    End Function
#End Region

#Region "追加"
    ''' <summary>
    ''' Starts the insert of a new slip. bKousinDone becomes True only after RunWorkerAsync is
    ''' called. Any earlier exit, whether failed checks, a failed read into the struct or an
    ''' exception, goes to Finally, which reports the error through SubAfterKousinBtn. This method
    ''' does not re-enable the form itself.
    ''' </summary>
    Private Sub SubDataInsert()
        Dim errMsg As String = ""
        Dim errCtrl As Control = Nothing
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1
        Dim bKousinDone As Boolean = False

        Try
            Me.Enabled = False

            '入力チェック
            If ErrCheck_2(errCtrl, errRow, errCol, errMsg) <> 0 Then Exit Sub

            Dim strWork As String = ""
            ' Select Case True takes the first checked radio button. If none is checked, the
            ' status in the log stays empty.
            Select Case True
                Case radReserve.Checked
                    strWork = radReserve.Text
                Case radRepair.Checked
                    strWork = radRepair.Text
                Case radMaint.Checked
                    strWork = radMaint.Text
                Case radRepMaint_End.Checked
                    strWork = radRepMaint_End.Text
            End Select
            FK01_WriteOpeLog("追加", "状況: " & strWork & ", 商品コード: " & txtHinCd.Text.Trim() & ", 伝票日付: " & txtDenYmd.Text.Trim())

            '入力値チェック(ハード)
            If ReadHdControlsToStruct(errMsg) <> 0 Then
                Exit Try
            End If

            '非同期でDB更新処理を実行
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = gcnnMain.GetSvrTime(False)  '更新時間を統一するため、ここでシステム日時を取得し、以降のすべての処理で統一する

            End With
            ' If the worker is already busy, RunWorkerAsync raises InvalidOperationException.
            ' bKousinDone then stays False and Finally reports the error.
            m_BgKick.Initialize()
            bgwKousin.RunWorkerAsync()
            bKousinDone = True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            errMsg = ex.Message & vbCrLf & vbCrLf &
                       sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                       sf.GetMethod.Name
        Finally
            ' Only the failure path comes here. m_BgKousin is reset and marked as an insert error
            ' with the focus target before SubAfterKousinBtn runs, so it finishes the same way the
            ' worker would after a failure.
            If Not bKousinDone Then
                '更新処理を実行しなかった場合は終了処理を実行

                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert

                    .Result = bgKousinResult.Err
                    .ErrMsg = errMsg
                    .FocusRow = errRow
                    .FocusCol = errCol
                    .FocusCtl = errCtrl
                End With
                SubAfterKousinBtn()  '終了処理(データ取得処理)
            End If
        End Try
    End Sub

#End Region


End Class
