' Builds invoice reports from an Excel template through the XlsxReport1 component, one billing
' customer (SEQSK_CD) at a time. The output is either one combined report or a separate PDF per
' customer. PrintData loops over m_dtPrintOn and calls Print_OneSeqsk for each customer not yet
' printed. That method selects the customer's slips and passes each one to the sales or receipt
' printer, adding group headers, group subtotals and page breaks along the way. The methods share
' state through form fields: m_drSeqsk is the customer row, m_SeiqNow holds its rows, page row,
' line count and running totals, and m_Joken holds the print options. Helpers start at -255,
' return 0 on success, and most calls stop the run at the first negative result.
Imports MiteRio.MDL_DL18_Main
Imports MiteRio.FK01
Imports MiteRio.MDL_DL18_001


Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports System.IO
Imports AdvanceSoftware.VBReport
Imports OfficeOpenXml

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    'ページ

    '帳票名（請求書/請求書_控)



    Protected Function PrintData(ByRef PO_ErrMsg As String, Optional PI_PDFSavePath As String = "") As Integer
        ' Any exit before Return 0 (a failed customer, a Cancel or an exception) leaves this -255
        ' as the result.
        PrintData = -255
        Try
            PO_ErrMsg = ""

            ' The progress dialog gets the number of rows in m_dtPrintOn and is counted up once
            ' per printed customer.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")

            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            '登録ブック開く
            With XlsxReport1
                ' The template path is gstrXlsDirNm plus m_ExcelTemplateNm.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Without a PDF path every customer goes into one report; with a path each
                ' customer gets its own report, ended and saved as a PDF at the bottom of the
                ' loop. A customer already marked printed gets neither.
                If PI_PDFSavePath = "" Then
                    ' The combined report is named after m_nowDocNm; ReturnSheetNm uses that same
                    ' name to choose between the invoice sheets and the copy sheets.
                    .Report.Start(ReportMode.Speed, m_nowDocNm)
                    .Report.File()
                End If
                ' An empty filter with a sort returns every row ordered by customer code.
                ' m_drSeqsk is a form field, so the helpers read the current customer from it.
                For Each m_drSeqsk In m_dtPrintOn.Select("", "SEQSK_CD ASC")
                    ' Sumi is set to 1 only after a customer prints successfully, so a later call,
                    ' for example after a Cancel, prints only the customers still pending.
                    If CInt(m_drSeqsk("Sumi")) = 1 Then
                        ' No report was started for it, so none is ended or saved as its PDF.
                        Continue For
                    Else
                        If PI_PDFSavePath <> "" Then
                            ' Each per-customer report is named with the document name followed by
                            ' the customer code.
                            .Report.Start(ReportMode.Speed, m_nowDocNm & CStr(m_drSeqsk("SEQSK_CD")))
                            .Report.File()
                        End If

                        ' A failure ends the whole run with -255. The helper has already shown the
                        ' error in a message box, and PO_ErrMsg stays empty.
                        If Print_OneSeqsk() < 0 Then
                            Exit Function
                        End If
                        m_drSeqsk("Sumi") = 1
                        m_frmSyori.CountUp(0)
                        ' DoEvents lets the progress dialog repaint and register a Cancel click
                        ' before the next customer.
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    If PI_PDFSavePath <> "" Then
                        ' The customer's name comes from SeqInfo rather than from the print list
                        ' row.
                        Dim drSeqsk = m_dsSeq.Tables("SeqInfo").Select("SEQSK_CD ='" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "")
                        .Report.End()
                        ' The file name is document name, closing date, customer code plus
                        ' SEQSK_NM1, then URI_KIN. It needs at least one SeqInfo row for the code;
                        ' otherwise drSeqsk(0) throws and the run returns -255.
                        .Report.SavePdf(PI_PDFSavePath & "\" & m_nowDocNm & "_" & m_Joken.SimeYmd & "_" & CStr(m_drSeqsk("SEQSK_CD")).Trim & CStr(drSeqsk(0)("SEQSK_NM1")).Trim & "_" & CStr(m_drSeqsk("URI_KIN")).Trim & ".pdf")
                    End If

                    ' A Cancel stops the run after the finished customer's PDF has been saved.
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                ' Ends the combined report that was started before the loop.
                .Report.End()

            End With
            Try
                ' Errors from these two cleanup steps are swallowed, so a completed print still
                ' returns 0.
                FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names PrintData and its
            ' class.
            Dim objSt As New StackTrace
            Dim objStf As StackFrame = objSt.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & objStf.GetMethod.Name

        Finally
            '全てのデータの受け渡し処理が終わったらプリントします。
            Try
                ' Page and report are ended in separate Try blocks, so a failure ending the page
                ' still lets the report be ended and cannot replace the result.
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

        End Try
    End Function

    Private Function Print_OneSeqsk() As Integer
        Dim disperr As String = ""
        Print_OneSeqsk = -255
        Try
            With XlsxReport1
                ' The tax totals and the per-customer state are reset for every customer, so no
                ' totals carry over between customers.
                m_TotalByZeirit.Clear()
                m_SeiqNow.Initialize()

                m_SeiqNow.SeqskCd = CStr(m_drSeqsk("SEQSK_CD"))
                ' With TokskYmd, slips are grouped by delivery customer first, so each TOKSK_CD
                ' forms one block. Otherwise date comes first, and codes can alternate, e.g. A, B,
                ' A.
                If m_Joken.koSort = enmKoSort.TokskYmd Then
                    m_SeiqNow.drDen = m_dtSeqskDen.Select("SEQSK_CD = '" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "TOKSK_CD ASC, DEN_YMD ASC, DATA_KBN ASC, DEN_NO ASC")
                Else
                    m_SeiqNow.drDen = m_dtSeqskDen.Select("SEQSK_CD = '" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "DEN_YMD ASC, TOKSK_CD ASC, DATA_KBN ASC, DEN_NO ASC")
                End If
                ' koAri becomes true as soon as two neighbouring slips differ in TOKSK_CD, i.e.
                ' more than one delivery customer appears. With zero or one slip the loop does not
                ' run and koAri keeps its initialized value.
                For i As Integer = 1 To m_SeiqNow.drDen.Length - 1
                    If CStr(m_SeiqNow.drDen(i - 1)("TOKSK_CD")) = CStr(m_SeiqNow.drDen(i)("TOKSK_CD")) Then
                        'anything.
                    Else
                        m_SeiqNow.koAri = True
                        Exit For
                    End If
                Next

                ' The first page is opened before any line is printed, even when the customer has
                ' no slips.
                If MakeNewPage() < 0 Then Exit Function

                ' meisaiCnt 1 means the next line is the first on the page; the page-break checks
                ' in the slip printers rely on this.
                m_SeiqNow.meisaiCnt = 1
                For i As Integer = 0 To m_SeiqNow.drDen.Length - 1
                    m_SeiqNow.denIdx = i

                    ' The slip's keys are copied into m_SeiqNow for the detail and header
                    ' printers.
                    m_SeiqNow.denDataNo = m_SeiqNow.drDen(i)("DATA_NO")
                    m_SeiqNow.denTokskCd = m_SeiqNow.drDen(i)("TOKSK_CD")
                    m_SeiqNow.denTokskNm1 = m_SeiqNow.drDen(i)("TOKSK_NM1")
                    m_SeiqNow.denTokskNm2 = m_SeiqNow.drDen(i)("TOKSK_NM2")

                    ' The first slip gets a group header only when several delivery customers are
                    ' present.
                    If i = 0 Then
                        If m_SeiqNow.koAri Then
                            If Print_MeisaiTokskTop() < 0 Then Exit Function
                        End If
                    Else
                        ' At each change of TOKSK_CD the previous group is subtotalled (TokskYmd
                        ' order only), a new page is optionally started, and a header is printed.
                        ' With date order, A, B, A yields three headers and no subtotals.
                        If CStr(m_SeiqNow.drDen(i - 1)("TOKSK_CD")) <> CStr(m_SeiqNow.drDen(i)("TOKSK_CD")) Then
                            If m_Joken.koSort = enmKoSort.TokskYmd Then
                                If Print_MeisaiTokskGokei() < 0 Then Exit Function
                            End If
                            If m_Joken.tokuisakiBetu Then
                                If MakeNewPage() < 0 Then Exit Function
                            End If
                            If Print_MeisaiTokskTop() < 0 Then Exit Function
                        End If
                    End If

                    ' Slips whose DATA_KBN is Uriage go to the sales printer; every other kind
                    ' goes to the receipt printer.
                    If CInt(m_SeiqNow.drDen(i)("DATA_KBN")) = enmDataKbn.Uriage Then
                        If Print_OneDenpyo_Uri() < 0 Then Exit Function
                    Else
                        If Print_OneDenpyo_Nyk() < 0 Then Exit Function
                    End If
                Next

                ' The last group's subtotal is printed here, because the loop prints a subtotal
                ' only when the code changes.
                If m_SeiqNow.koAri And m_Joken.koSort = enmKoSort.TokskYmd Then
                    If Print_MeisaiTokskGokei() < 0 Then Exit Function
                End If

                ' This option prints per-tax-rate totals built from all of the customer's sales
                ' lines. Lines with a blank KAZEI_CD are left out. The results of these total
                ' printers are not checked.
                If m_Joken.injiKubunKisai Then
                    Dim seqUris() As DataRow = m_dsSeq.Tables("SeqUriage").Select("SEQSK_CD = '" & CStr(m_drSeqsk("SEQSK_CD")) & "'", "DEN_YMD, DEN_NO, LINE_NO")
                    For Each dr In seqUris

                        If Trim(CStr(dr("KAZEI_CD"))) <> "" Then
                            AddToTotalByZeirit(dr("KAZEI_CD"), dr("KAZEI_RM"), dr("ZEIRIT"), dr("KIN"), dr("ZEIOFF"), dr("IKKATUZEI"))

                        End If
                    Next
                    Print_ZeiritGokei()
                Else
                    If m_Joken.injiUriGokei Then
                        Print_MeisaiUriGokei()
                    End If
                End If

                ' Closes the customer's last page; the report itself is ended by PrintData.
                .Page.End()
            End With
            Return 0
        Catch ex As Exception
            Dim objSt As New StackTrace
            Dim objStf As StackFrame = objSt.GetFrame(0)
            disperr = ex.Message & vbCrLf & vbCrLf & objStf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & objStf.GetMethod.Name
        Finally
            ' Errors are shown here, with C_XLS_SHEET_NM_SEI as the caption, and the function
            ' still returns -255.
            If disperr <> "" Then
                MessageBox.Show(disperr, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Function Print_OneDenpyo_Uri() As Integer
        Dim disperr As String = ""
        Print_OneDenpyo_Uri = -255

        Try
            ' The lines of the current slip are matched by DATA_NO, which is joined in unquoted,
            ' so the filter treats it as a number.
            Dim drUriages() As DataRow = m_dsSeq.Tables("SeqUriage").Select("DATA_NO = " & m_SeiqNow.denDataNo & "", "LINE_NO ASC")

            ' Total mode prints one summary line per slip, and only if the slip has lines; an
            ' empty slip prints nothing and leaves the line count unchanged.
            If m_Joken.chkGoukei Then

                If drUriages.Length > 0 Then
                    If m_SeiqNow.meisaiCnt <> 1 Then
                        ' A page break happens when the count has passed the page capacity. For
                        ' example, with a capacity of 20, the 21st line opens a new page before it
                        ' is printed. A count of 1 never triggers a break.
                        If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                            If MakeNewPage() < 0 Then Exit Function
                        End If
                    End If

                    If Print_GokeiSeiq(drUriages, True) < 0 Then Exit Function

                    m_SeiqNow.MeisaiCountUp(m_Joken.chkGoukei)
                End If

            Else
                For i As Integer = 0 To drUriages.Length - 1
                    If m_SeiqNow.meisaiCnt <> 1 Then
                        If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                            If MakeNewPage() < 0 Then Exit Function
                        End If
                    End If

                    ' Lines numbered at or above gunyTAX_LAST_LINE_NO are printed as tax lines;
                    ' lower numbers are printed as normal item lines.
                    If CInt(drUriages(i)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                        If Print_MeisaiUriTax(drUriages(i)) < 0 Then Exit Function
                    Else
                        If Print_MeisaiUriNormal(drUriages(i)) < 0 Then Exit Function
                    End If

                    ' In detail mode, each line adds its ZEIOFF and IKKATUZEI amounts to the
                    ' running totals of both the current delivery group and the whole customer.
                    m_SeiqNow.tokskKeiNuki += CDec(drUriages(i)("ZEIOFF"))
                    m_SeiqNow.tokskKeiZei += CDec(drUriages(i)("IKKATUZEI"))

                    m_SeiqNow.seqskKeiNuki += CDec(drUriages(i)("ZEIOFF"))
                    m_SeiqNow.seqskKeiZei += CDec(drUriages(i)("IKKATUZEI"))

                    m_SeiqNow.MeisaiCountUp(m_Joken.chkGoukei)
                Next
            End If

            Return 0


        Catch ex As Exception
            Dim objSt As New StackTrace
            Dim objStf As StackFrame = objSt.GetFrame(0)
            disperr = ex.Message & vbCrLf & vbCrLf & objStf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & objStf.GetMethod.Name
        Finally
            If disperr <> "" Then
                MessageBox.Show(disperr, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Function Print_OneDenpyo_Nyk() As Integer
        Dim disperr As String = ""
        Print_OneDenpyo_Nyk = -255

        Try
            ' Receipt lines are matched by DATA_NO in the same way as sales lines, ordered by
            ' LINE_NO.
            Dim drNyukins() As DataRow = m_dsSeq.Tables("SeqNyukin").Select("DATA_NO = " & m_SeiqNow.denDataNo & "", "LINE_NO ASC")

            If m_Joken.chkGoukei Then
                ' In total mode the receipt slip becomes a single summary line, and the False
                ' argument marks it as a receipt. No running totals are added here in either mode.
                If drNyukins.Length > 0 Then
                    If m_SeiqNow.meisaiCnt <> 1 Then
                        If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                            If MakeNewPage() < 0 Then Exit Function
                        End If
                    End If

                    If Print_GokeiSeiq(drNyukins, False) < 0 Then Exit Function

                    m_SeiqNow.MeisaiCountUp(m_Joken.chkGoukei)
                End If
            Else
                For i As Integer = 0 To drNyukins.Length - 1
                    If m_SeiqNow.meisaiCnt <> 1 Then
                        If m_SeiqNow.meisaiCnt = ReturnMeisaiCnt() + 1 Then
                            If MakeNewPage() < 0 Then Exit Function
                        End If
                    End If

                    If Print_MeisaiNyukin(drNyukins(i)) < 0 Then Exit Function

                    m_SeiqNow.MeisaiCountUp(m_Joken.chkGoukei)
                Next
            End If

            Return 0


        Catch ex As Exception
            Dim objSt As New StackTrace
            Dim objStf As StackFrame = objSt.GetFrame(0)
            disperr = ex.Message & vbCrLf & vbCrLf & objStf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & objStf.GetMethod.Name
        Finally
            If disperr <> "" Then
                MessageBox.Show(disperr, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 印刷方法により１ページの行数を返します。
    ''' </summary>
    Private Function ReturnMeisaiCnt() As Integer
        ' The capacity depends on the mode, so the page-break checks in both slip printers follow
        ' whichever mode is active.
        If m_Joken.chkGoukei Then
            ReturnMeisaiCnt = C_DSN_MEISAI_CNT_GOKEI
        Else
            ReturnMeisaiCnt = C_DSN_MEISAI_CNT
        End If
    End Function


    ''' <summary>
    ''' 印刷シート名を返します。
    ''' </summary>
    Private Function ReturnSheetNm(ByRef PI_sheetRow As Integer) As String
        Dim rtnNm As String = ""
        ' The initial 1 is always overwritten below by the page-row constant of the chosen mode.
        PI_sheetRow = 1
        If m_Joken.chkGoukei Then
            PI_sheetRow = C_DSN_PAGEROW_GOKEI
            ' A document name equal to C_XLS_SHEET_NM_SEI selects the invoice sheets; any other
            ' name selects the copy sheets. In total mode, injiNykMei also switches to the sheet
            ' variant that includes receipts.
            Select Case m_nowDocNm
                Case C_XLS_SHEET_NM_SEI
                    If m_Joken.injiNykMei Then
                        rtnNm = C_XLS_SHEET_NM_GOKEI_NYK_SEI
                    Else
                        rtnNm = C_XLS_SHEET_NM_GOKEI_SEI
                    End If
                Case Else
                    If m_Joken.injiNykMei Then
                        rtnNm = C_XLS_SHEET_NM_GOKEI_NYK_HIKAE
                    Else
                        rtnNm = C_XLS_SHEET_NM_GOKEI_HIKAE
                    End If
            End Select
        Else
            PI_sheetRow = C_DSN_PAGEROW
            Select Case m_nowDocNm
                Case C_XLS_SHEET_NM_SEI
                    rtnNm = C_XLS_SHEET_NM_SEI
                Case Else
                    rtnNm = C_XLS_SHEET_NM_HIKAE
            End Select
        End If
        ReturnSheetNm = rtnNm
    End Function

    Private Function Print_MeisaiUriNormal(ByRef PI_dr As DataRow) As Integer
        Dim disperr As String = ""
        Print_MeisaiUriNormal = -255

        Try
            ' cy is the current row on the page; every cell below is written to that row of its
            ' named range.
            Dim thisRow As Integer = m_SeiqNow.cy
            With XlsxReport1
                ' The date is printed only when it differs from the previously printed line, so
                ' repeated dates stay blank until the date changes.
                If m_SeiqNow.nowDenYmd <> CStr(PI_dr("DEN_YMD")).Trim Then
                    .Cell("**明細_年月日", 0, thisRow).Value = Com06.ToYMDFormat(PI_dr("DEN_YMD").ToString, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    m_SeiqNow.nowDenYmd = CStr(PI_dr("DEN_YMD")).Trim
                End If

                .Cell("**明細_伝区", 0, thisRow).Value = PI_dr("DENKU_RM").ToString
                ' The slip number is printed only when DATA_KBN or DEN_NO changes, so continuation
                ' lines of a slip leave it blank.
                If m_SeiqNow.nowDataKbn <> CInt(PI_dr("DATA_KBN")) Or m_SeiqNow.nowDenNo <> CInt(PI_dr("DEN_NO")) Then
                    .Cell("**明細_伝票NO", 0, thisRow).Value = PI_dr("DEN_NO").ToString
                    m_SeiqNow.nowDataKbn = PI_dr("DATA_KBN")
                    m_SeiqNow.nowDenNo = PI_dr("DEN_NO")
                End If
                If m_Joken.injiHinCd Then
                    ' A non-blank OUTHIN code or name overrides the item master's value; the same
                    ' rule applies to both names below.
                    If CStr(PI_dr("OUTHIN_CD")).Trim = "" Then
                        .Cell("**明細_商品コード", 0, thisRow).Value = CStr(PI_dr("HIN_CD"))
                    Else
                        .Cell("**明細_商品コード", 0, thisRow).Value = CStr(PI_dr("OUTHIN_CD"))
                    End If
                End If
                If CStr(PI_dr("OUTHIN_NM1")).Trim = "" Then
                    .Cell("**明細_品名１", 0, thisRow).Value = CStr(PI_dr("HIN_NM1"))
                Else
                    .Cell("**明細_品名１", 0, thisRow).Value = CStr(PI_dr("OUTHIN_NM1"))
                End If
                If m_Joken.injiHinNm2 Then
                    If CStr(PI_dr("OUTHIN_NM2")).Trim = "" Then
                        .Cell("**明細_規格型番", 0, thisRow).Value = CStr(PI_dr("KIKAKU"))
                    Else
                        .Cell("**明細_規格型番", 0, thisRow).Value = CStr(PI_dr("OUTHIN_NM2"))
                    End If
                End If
                ' Lines with DENKU_CD 590 stop after the item name: no quantity, unit, price,
                ' amount, remarks or tax label is printed for them.
                If CStr(PI_dr("DENKU_CD")) <> "590" Then
                    If CStr(PI_dr("DENKU_CD")) <> "590" Then
                        ' Zero keeps the trailing zeros, Space uses the effective-digit formatter,
                        ' and any other setting trims them. With two decimals, 12.50 becomes 12.5
                        ' and 3.00 becomes 3. When there are no decimals the trim is skipped,
                        ' because trimming 10 would leave 1.
                        Select Case m_Joken.SurInjiDecZero
                            Case enmInjiDecimalZero.Zero
                                .Cell("**明細_数量", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            Case enmInjiDecimalZero.Space
                                .Cell("**明細_数量", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                            Case Else
                                If gKetaSUR_SYOSU_DISP = 0 Then
                                    .Cell("**明細_数量", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                Else
                                    .Cell("**明細_数量", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                End If
                        End Select
                    End If
                    .Cell("**明細_単位", 0, thisRow).Value = CStr(PI_dr("TANI_NM"))
                    If CStr(PI_dr("DENKU_CD")) <> "590" Then
                        ' The unit price follows the same three decimal-zero rules as the
                        ' quantity, using its own setting and digit count.
                        Select Case m_Joken.TankaInjiDecZero
                            Case enmInjiDecimalZero.Zero
                                .Cell("**明細_単価", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                            Case enmInjiDecimalZero.Space
                                .Cell("**明細_単価", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                            Case Else
                                If gKetaTANKA_SYOSU_DISP = 0 Then
                                    .Cell("**明細_単価", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                Else
                                    .Cell("**明細_単価", 0, thisRow).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_dr("TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                End If
                        End Select
                    End If
                    .Cell("**明細_商品種別", 0, thisRow).Value = PI_dr("HIN_SYU_RM").ToString

                    ' The period is printed on a slip's first line, and also on the top row of a
                    ' page, so it reappears after a page break.
                    If PI_dr("LINE_NO").ToString.Equals("1") Or thisRow = 0 Then
                        .Cell("**明細_期間", 0, thisRow).Value = PI_dr("KIKAN").ToString
                    End If

                    If CStr(PI_dr("DENKU_CD")) <> "590" Then
                        .Cell("**明細_金額", 0, thisRow).Value = Com06.ToCurrency(PI_dr("KIN").ToString)
                    End If


                    If PI_dr("LINE_NO").ToString.Equals("1") Then
                        .Cell("**明細_納入先名", 0, thisRow).Value = PI_dr("NOUNYU_NM1").ToString
                    End If
                    .Cell("**明細_備考１", 0, thisRow).Value = PI_dr("BIKOU").ToString
                    .Cell("**明細_備考２", 0, thisRow).Value = PI_dr("BIKOU2").ToString
                    .Cell("**明細_備考１＋２", 0, thisRow).Value = PI_dr("BIKOU").ToString.Trim & " " & PI_dr("BIKOU2").ToString.Trim


                    ' A non-zero rate is shown with the label, e.g. ZEIRIT 10 gives "(label 10%)".
                    ' A zero rate shows only the label in parentheses.
                    If CInt(PI_dr("ZEIRIT")) <> 0 Then
                        .Cell("**明細_課税+税率", 0, thisRow).Value = "(" & CStr(PI_dr("KAZEI_RM")) & " " & CStr(CInt(PI_dr("ZEIRIT"))) & "%)"
                    Else
                        .Cell("**明細_課税+税率", 0, thisRow).Value = "(" & CStr(PI_dr("KAZEI_RM")) & ")"
                    End If
                End If

            End With
            Return 0


        Catch ex As Exception
            Dim objSt As New StackTrace
            Dim objStf As StackFrame = objSt.GetFrame(0)
            disperr = ex.Message & vbCrLf & vbCrLf & objStf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & objStf.GetMethod.Name
        Finally
            ' Errors are shown in a message box and the function returns -255, so the caller stops
            ' printing.
            If disperr <> "" Then
                MessageBox.Show(disperr, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


End Class
