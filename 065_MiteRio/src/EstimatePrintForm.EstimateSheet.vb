' Prints one estimate into the XlsxReport1 workbook. It first sums the amounts of the estimate's
' detail rows and writes the grand total and the upload fields. It then lays the rows out two
' sheet lines apart, starting a new page through MakeNewPage when the page is full or after a CA2
' or CA4 row. Per-rate tax totals are gathered by AddToTotalByZeirit into m_TotalByZeirit during
' the detail pass and printed after the details when injiKubunKisai is set. The footer totals and
' gross margin are written before the page is closed.
Option Explicit On
Option Infer Off

Imports System
Imports System.Math
Imports System.Convert
Imports System.Collections.Generic
Imports AdvanceSoftware.VBReport

Partial Public Class EstimatePrintForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "メンバー定数"

#End Region

#Region "伝票エクセル印刷"
    ''' <summary>
    ''' Returns 0 when the sheet is complete, or -255 when any step throws. The error is shown in a
    ''' message box rather than passed up, so callers only see the code.
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_MDataNo As Integer) As Integer

        ' Stays -255 unless the Try block reaches its end, so any exception leaves the failure
        ' code in place.
        Dim WW_ERRCODE As Integer = -255
        Dim WW_ERR As String = ""

        ' Each row takes two sheet lines, so rows sit at offsets 0, 2, … 28. At 28, the check 28 +
        ' 2 >= 30 forces a new page, which gives 15 rows per page.
        Const C_SHOSAI_LINE_CNT As Integer = 30
        Dim WW_LINE As Integer = 0
        Dim WW_PAGE_NO As Integer
        Dim WW_TotalKIN As Decimal = 0
        Dim WW_TotalIKKATUZEI As Decimal = 0
        Dim WW_TotalZEIOFF As Decimal = 0        ' 合計金額
        Dim WW_TotalGEN_ZEIOFF As Decimal = 0    ' 合計原価

        Dim WW_KAZEI_KBN As Integer

        Try

            ' The per-rate accumulator is a member, so it is emptied first or totals from an
            ' earlier call would be printed again.
            m_TotalByZeirit.Clear()

            With XlsxReport1

                ' Rows come back in LINE_NO order, which the paging depends on. If no row matches,
                ' DR(0) below throws, the Catch shows the message and the function returns -255.
                Dim DR() As DataRow = MDL_DL01_Main.m_dtMeisai.Select("MDATA_NO =" & PI_MDataNo, "LINE_NO ASC")

                WW_PAGE_NO = 1

                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""
                Dim WR As DataRow = Nothing
                For i As Integer = 0 To DR.Length - 1
                    WR = DR(i)    '項目

                    ' Rows whose trimmed DENKU_CD is CA1 to CA4 are left out of every total. This
                    ' loop does not check LINE_NO, so rows the print loop skips still count.
                    If Not (CStr(WR("DENKU_CD")).Trim() = "CA1" OrElse
                            CStr(WR("DENKU_CD")).Trim() = "CA2" OrElse
                            CStr(WR("DENKU_CD")).Trim() = "CA3" OrElse
                            CStr(WR("DENKU_CD")).Trim() = "CA4") Then

                        ' For example, two rows with KIN 10000 and 5000 and IKKATUZEI 1000 and 500
                        ' give 15000 and 1500.
                        WW_TotalKIN = WW_TotalKIN + CDec(WR("KIN"))
                        WW_TotalIKKATUZEI = WW_TotalIKKATUZEI + CDec(WR("IKKATUZEI"))
                        WW_TotalZEIOFF = WW_TotalZEIOFF + CDec(WR("ZEIOFF"))
                        WW_TotalGEN_ZEIOFF = WW_TotalGEN_ZEIOFF + CDec(WR("GEN_ZEIOFF"))
                    End If

                Next

                ' The first page, and its header, is built from the first row.
                Call MakeNewPage(WW_PAGE_NO, DR(0))
                '' 総合計
                If CInt(DR(0)("TAX_PROC_FL")) <> FKDef.genmTaxProcFl.DenUti Then
                    ' When TAX_PROC_FL is not DenUti, tax is added: KIN 15000 plus IKKATUZEI 1500
                    ' prints 16500. Under DenUti, 15000 is printed.
                    .Cell("**御見積合計金額").Attr.Format = "\\#,##0"
                    .Cell("**御見積合計金額").Value = WW_TotalKIN + WW_TotalIKKATUZEI
                Else
                    .Cell("**御見積合計金額").Attr.Format = "\\#,##0"
                    .Cell("**御見積合計金額").Value = WW_TotalKIN
                End If

                '' for WRUP社コード
                m_WRUploadKin = If(CInt(DR(0)("TAX_PROC_FL")) <> FKDef.genmTaxProcFl.DenUti, WW_TotalKIN + WW_TotalIKKATUZEI, WW_TotalKIN)
                ' The upload amount set just above matches the printed total, so flag 2 uses KIN
                ' alone.
                m_WRUploadKaiNm = CStr(DR(0)("KAISYA_NM")).Trim()


                ' Only rows whose LINE_NO is below FK01.gunyTAX_LAST_LINE_NO are printed.
                ' All other rows are skipped.
                For i As Integer = 0 To DR.Length - 1
                    ' WR keeps the last row after this loop, and the tax summary below reads
                    ' TAX_PROC_FL from it.
                    WR = DR(i)    '項目

                    'ヘッダーを出力する行がらみの処理(ページ~税)
                    If CInt(WR("LINE_NO")) < FK01.gunyTAX_LAST_LINE_NO Then

                        '一行当りの明細数を超えたときは、次の明細行を作成する
                        '----------------------------------------------------------
                        '同伝票内で次行になる番号が税行ならば(ただし、先頭にはならない)
                        If i <> 0 Then
                            If WW_LINE + 2 >= C_SHOSAI_LINE_CNT _
                                    OrElse CStr(DR(i - 1)("DENKU_CD")) = "CA2" _
                                    OrElse CStr(DR(i - 1)("DENKU_CD")) = "CA4" Then
                                '次ページを作成する
                                WW_PAGE_NO = WW_PAGE_NO + 1
                                Call MakeNewPage(WW_PAGE_NO, WR)
                                WW_LINE = 0

                            Else
                                ' The row stays on the current page, two lines below the previous
                                ' one.
                                WW_LINE = WW_LINE + 2
                            End If
                        End If
                        '----------------------------------------------------------

                        If MDL_DL01_Main.m_Joken.InjiHinCd = True Then
                            ' The output code takes priority. HIN_CD is printed only when
                            ' OUTHIN_CD is blank, and neither is printed unless InjiHinCd is set.
                            If CStr(WR("OUTHIN_CD")).Trim() = "" Then
                                .Cell("**明細_商品コード", 0, WW_LINE).Value = CStr(WR("HIN_CD")).Trim()
                            Else
                                .Cell("**明細_商品コード", 0, WW_LINE).Value = CStr(WR("OUTHIN_CD")).Trim()
                            End If
                        End If
                        ' Same fallback for the name: HIN_NM1 is used when OUTHIN_NM1 is blank.
                        ' This cell is always written.
                        If CStr(WR("OUTHIN_NM1")).Trim() = "" Then
                            .Cell("**明細_品名１", 0, WW_LINE).Value = CStr(WR("HIN_NM1"))
                        Else
                            .Cell("**明細_品名１", 0, WW_LINE).Value = CStr(WR("OUTHIN_NM1"))
                        End If
                        '出力品名２コード
                        If MDL_DL01_Main.m_Joken.InjiHinNm2 = True Then
                            ' KIKAKU fills the spec cell when OUTHIN_NM2 is blank, and only when
                            ' InjiHinNm2 is set.
                            If CStr(WR("OUTHIN_NM2")).Trim() = "" Then
                                .Cell("**明細_規格型番", 0, WW_LINE).Value = CStr(WR("KIKAKU"))
                            Else
                                .Cell("**明細_規格型番", 0, WW_LINE).Value = CStr(WR("OUTHIN_NM2"))
                            End If
                        End If

                        '550:送料→伝票区分
                        If CStr(WR("DENKU_CD")) = "C12" Then
                            ' Only C12 rows print their DENKU_RM in the slip-category cell.
                            .Cell("**伝区", 0, WW_LINE).Value = CStr(WR("DENKU_RM"))
                        End If

                        ' C90 rows skip unit, quantity, price, amount, cost and tax accumulation.
                        ' They still get the category, period, remarks and tax label below.
                        If CStr(WR("DENKU_CD")) <> "C90" Then
                            .Cell("**明細_単位名称", 0, WW_LINE).Value = CStr(WR("TANI_NM"))
                            If CDec(WR("SUR")) <> 0 Then
                                Select Case MDL_DL01_Main.m_Joken.SurInjiDecZero
                                    Case (QuotationReportData.enmInjiDecimalZero.Zero)
                                        .Cell("**明細_数量", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    Case (QuotationReportData.enmInjiDecimalZero.Space)
                                        .Cell("**明細_数量", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(WR("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    ' In any other mode, trailing zeros and then a trailing dot
                                    ' are trimmed, so "1.50" becomes "1.5" and "2.00" becomes "2".
                                    ' No trimming is done when the setting has zero decimals, so
                                    ' "100" keeps its zeros.
                                    Case Else
                                        If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                                            .Cell("**明細_数量", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                        Else
                                            .Cell("**明細_数量", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP)).TrimEnd(CChar("0")).TrimEnd(CChar("."))
                                        End If
                                End Select
                            End If
                            ' Unit price follows the same three modes as quantity, using its own
                            ' decimal setting, and stays blank at zero.
                            If CDec(WR("TANKA")) <> 0 Then
                                Select Case MDL_DL01_Main.m_Joken.TankaInjiDecZero
                                    Case (QuotationReportData.enmInjiDecimalZero.Zero)
                                        .Cell("**明細_単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                    Case (QuotationReportData.enmInjiDecimalZero.Space)
                                        .Cell("**明細_単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(WR("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                    Case Else
                                        If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                            .Cell("**明細_単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                        Else
                                            .Cell("**明細_単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd(CChar("0")).TrimEnd(CChar("."))
                                        End If
                                End Select
                            End If

                            ' A zero amount leaves the amount cell empty rather than printing 0.
                            If CDec(WR("KIN")) <> 0 Then
                                .Cell("**明細_入力金額", 0, WW_LINE).Attr.Format = "#,##0"
                                .Cell("**明細_入力金額", 0, WW_LINE).Value = WR("KIN")
                            End If

                            '内消費税等の集計
                            If Trim(CStr(WR("KAZEI_CD"))) <> "" Then
                                ' Only rows with a non-blank KAZEI_CD feed the per-rate totals.
                                ' C90 rows and rows past the last line number never reach this
                                ' call.
                                Call AddToTotalByZeirit(WR("KAZEI_CD"), WR("KAZEI_RM"), WR("ZEIRIT"), WR("KIN"), WR("ZEIOFF"), WR("ZEI"), WR("IKKATUZEI"))
                            End If

                            ' The cost unit price is gated on TANKA, not GENTANKA, and uses
                            ' TANKA's mode and decimals, so it disappears whenever the selling
                            ' price is zero.
                            If CDec(WR("TANKA")) <> 0 Then
                                Select Case MDL_DL01_Main.m_Joken.TankaInjiDecZero
                                    Case (QuotationReportData.enmInjiDecimalZero.Zero)
                                        .Cell("**明細_原価単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("GENTANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                    Case (QuotationReportData.enmInjiDecimalZero.Space)
                                        .Cell("**明細_原価単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(WR("GENTANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                    Case Else
                                        If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                            .Cell("**明細_原価単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("GENTANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                        Else
                                            .Cell("**明細_原価単価", 0, WW_LINE).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(WR("GENTANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd(CChar("0")).TrimEnd(CChar("."))
                                        End If
                                End Select
                            End If

                            ' The cost cell is likewise gated on KIN, but it prints GENKA.
                            If CDec(WR("KIN")) <> 0 Then
                                .Cell("**明細_原価", 0, WW_LINE).Attr.Format = "#,##0"
                                .Cell("**明細_原価", 0, WW_LINE).Value = WR("GENKA")
                            End If
                        End If

                        ' These four cells are written for every printed row, C90 included.
                        .Cell("**明細_商品種別", 0, WW_LINE).Value = WR("HIN_SYU_RM")
                        .Cell("**明細_期間", 0, WW_LINE).Value = WR("BD_KIKAN")
                        .Cell("**明細_備考１", 0, WW_LINE).Value = WR("BIKOU")
                        .Cell("**明細_備考２", 0, WW_LINE).Value = WR("BIKOU2")

                        ' A blank KAZEI_RM clears the label. KAZEI_RM "課税" with ZEIRIT 10 prints
                        ' "(課税 10%)". A zero rate prints only "(課税)".
                        If CStr(WR("KAZEI_RM")).Trim() = "" Then
                            .Cell("**明細_課税+税率", 0, WW_LINE).Value = ""
                        ElseIf CInt(WR("ZEIRIT")) <> 0 Then
                            .Cell("**明細_課税+税率", 0, WW_LINE).Value = "(" & CStr(WR("KAZEI_RM")) & " " & CStr(CInt(WR("ZEIRIT"))) & "%)"
                        Else
                            .Cell("**明細_課税+税率", 0, WW_LINE).Value = "(" & CStr(WR("KAZEI_RM")) & ")"
                        End If

                    End If

                Next

                '外税対応
                If MDL_DL01_Main.m_Joken.injiKubunKisai = True Then
                    ' This value is the upper bound of the inner loop below. With 1, each rate
                    ' gets an amount line and a tax line; with 0, it gets the amount line only.
                    WW_KAZEI_KBN = 0
                    ' WR is the last row of DR here, not DR(0), so the summary mode comes from the
                    ' last row while the grand totals use the first.
                    Select Case CType(CInt(WR("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                        Case (FKDef.genmTaxProcFl.DenSoto),
                             (FKDef.genmTaxProcFl.DenMeisaiSoto),
                             (FKDef.genmTaxProcFl.DenUti)
                            WW_KAZEI_KBN = 1
                        Case Else
                            WW_KAZEI_KBN = 0
                    End Select


                    ' When no row had a tax category, nothing is printed here.
                    If m_TotalByZeirit.Count > 0 Then

                        '新しいページ開始
                        If WW_LINE + 2 >= C_SHOSAI_LINE_CNT Then

                            ' Advancing here, before any summary line, leaves one empty two-line
                            ' slot between the details and the per-rate lines.
                            WW_PAGE_NO = WW_PAGE_NO + 1
                            Call MakeNewPage(WW_PAGE_NO, WR)
                            WW_LINE = 0

                        Else
                            WW_LINE = WW_LINE + 2
                        End If


                        For i As Integer = 0 To m_TotalByZeirit.Count - 1
                            '外税
                            For w_WW_INDEX As Integer = 0 To WW_KAZEI_KBN

                                ' A zero-rate group prints only its amount line, because its tax
                                ' line is skipped.
                                If w_WW_INDEX = 1 AndAlso m_TotalByZeirit(i).ZEIRIT = 0 Then
                                Else
                                    '新しいページ開始
                                    If WW_LINE + 2 >= C_SHOSAI_LINE_CNT Then

                                        WW_PAGE_NO = WW_PAGE_NO + 1
                                        Call MakeNewPage(WW_PAGE_NO, WR)
                                        WW_LINE = 0
                                    Else
                                        WW_LINE = WW_LINE + 2
                                    End If

                                    ' Every summary line, amount or tax, puts its figure in the
                                    ' detail amount column.
                                    .Cell("**明細_入力金額", 0, WW_LINE).Attr.Format = "#,##0"

                                    Dim WW_KAZEIRIT As String = ""
                                    If m_TotalByZeirit(i).ZEIRIT <> 0 Then
                                        ' For example, TaxCategoryRemark "課税" with ZEIRIT 8 gives
                                        ' "課税 8%". A zero rate gives the remark alone.
                                        WW_KAZEIRIT = m_TotalByZeirit(i).TaxCategoryRemark & " " & CStr(m_TotalByZeirit(i).ZEIRIT) & "%"
                                    Else
                                        WW_KAZEIRIT = m_TotalByZeirit(i).TaxCategoryRemark
                                    End If

                                    ' Index 0 is the amount line. Under DenUti it is labelled
                                    ' tax-included, and otherwise tax-excluded; both print Amount.
                                    If w_WW_INDEX = 0 Then
                                        Select Case CType(CInt(WR("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                                            Case (FKDef.genmTaxProcFl.DenUti)
                                                ''消費税等
                                                .Cell("**明細_規格型番", 0, WW_LINE).Value = "税込金額 (" & WW_KAZEIRIT & ")"
                                                .Cell("**明細_入力金額", 0, WW_LINE).Value = m_TotalByZeirit(i).Amount
                                                Exit Select
                                            Case Else
                                                ''合計
                                                .Cell("**明細_規格型番", 0, WW_LINE).Value = "税抜金額 (" & WW_KAZEIRIT & ")"
                                                .Cell("**明細_入力金額", 0, WW_LINE).Value = m_TotalByZeirit(i).Amount
                                        End Select
                                    Else

                                        ' Index 1 is reached only under DenSoto, DenMeisaiSoto or
                                        ' DenUti, the modes that set the bound to 1. It prints Tax
                                        ' with a label chosen by mode.
                                        Select Case CType(CInt(WR("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                                            Case (FKDef.genmTaxProcFl.DenSoto),
                                                 (FKDef.genmTaxProcFl.DenMeisaiSoto)
                                                ''消費税等
                                                .Cell("**明細_規格型番", 0, WW_LINE).Value = "消費税   (" & WW_KAZEIRIT & ")"
                                                .Cell("**明細_入力金額", 0, WW_LINE).Value = m_TotalByZeirit(i).Tax
                                            Case (FKDef.genmTaxProcFl.DenUti)
                                                ''消費税等
                                                .Cell("**明細_規格型番", 0, WW_LINE).Value = "内消費税 (" & WW_KAZEIRIT & ")"
                                                .Cell("**明細_入力金額", 0, WW_LINE).Value = m_TotalByZeirit(i).Tax
                                        End Select

                                    End If
                                End If
                            Next

                        Next

                    End If
                End If

                '' 総合計
                If CInt(DR(0)("TAX_PROC_FL")) <> FKDef.genmTaxProcFl.DenUti Then
                    ' The footer total repeats the header rule: KIN plus IKKATUZEI, or KIN alone
                    ' under DenUti.
                    .Cell("**合計").Attr.Format = "\\#,##0"
                    .Cell("**合計").Value = WW_TotalKIN + WW_TotalIKKATUZEI
                Else
                    .Cell("**合計").Attr.Format = "\\#,##0"
                    .Cell("**合計").Value = WW_TotalKIN
                End If

                If CInt(DR(0)("TAX_PROC_FL")) <> FKDef.genmTaxProcFl.DenUti Then
                    ' In the ToString pattern, "\\" emits a literal backslash, so 15000 prints
                    ' "\15,000". Under DenUti, the net cell shows KIN and the tax is put in
                    ' parentheses, for example "(\1,500)".
                    .Cell("**税抜合計金額").Value = WW_TotalZEIOFF.ToString("\\#,##0")
                    .Cell("**消費税").Value = WW_TotalIKKATUZEI.ToString("\\#,##0")
                    .Cell("**消費税タイトル").Value = "消　 費 　税"
                Else
                    .Cell("**税抜合計金額").Value = WW_TotalKIN.ToString("\\#,##0")
                    .Cell("**消費税").Value = "(" & WW_TotalIKKATUZEI.ToString("\\#,##0") & ")"
                    .Cell("**消費税タイトル").Value = "内 消 費 税"
                End If
                ' Gross profit is the net total minus the net cost: 15000 - 9000 prints 6,000.
                .Cell("**原価計").Value = WW_TotalGEN_ZEIOFF.ToString("#,##0")
                .Cell("**粗利計").Value = (WW_TotalZEIOFF - WW_TotalGEN_ZEIOFF).ToString("#,##0")
                ' With a zero net total the margin cell is left blank instead of dividing by zero.
                If WW_TotalZEIOFF <> 0 Then
                    Dim w_per As Decimal

                    ' For example, (15000 - 9000) / 15000 * 100 = 40, which is rounded by Com07 to
                    ' two places and printed as "40.00%".
                    w_per = Com07.COM07_RoundDecimal((WW_TotalZEIOFF - WW_TotalGEN_ZEIOFF) / WW_TotalZEIOFF * 100, 2, Com07.Com07_RoundKbn.UpDown, False)
                    .Cell("**粗利率").Value = CDec(w_per).ToString("#,##0.00") & "%"
                End If

                ' Closes the last page opened by MakeNewPage. It is reached only when nothing
                ' above threw.
                .Page.End()
            End With

            ' Success is recorded only after the page has ended.
            WW_ERRCODE = 0

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' this class and method.
            Dim st As New StackTrace
            WW_ERR = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbNewLine + st.GetFrame(0).GetMethod.Name
        Finally
            ' The Finally shows the message only when the Catch filled WW_ERR, so a successful run
            ' shows nothing.
            If WW_ERR <> "" Then
                MessageBox.Show(WW_ERR, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The result is -255 after any exception and 0 otherwise.
        Return WW_ERRCODE
    End Function
#End Region

End Class
