' Builds a sales-results Excel report from the first table of m_ds with the VBReport component
' XlsxReport1, writing one template block per data row. PrintData starts the report, writes a
' header, and walks the rows in order. For the grouped layouts (PrintType 2 to 5), it closes each
' SYUKEI_CD1 group with KaiPage and Tyohyo_Kei before the next group starts, then adds a grand
' total; other layouts get only the grand total. Each detail row goes to the offset held in the
' form field m_xlsOutRowCount, and its amounts are added into m_Kei, which is reset only at the
' start of the run. A group break is found only by comparing with the previous row, so rows
' sharing a SYUKEI_CD1 must be adjacent to form one group.
Partial Public Class FRM_LU43_001
    Inherits FRM_COM01_001

#Region "印刷"

    ''' <summary>
    ''' 印刷データ作成処理
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' Stays empty on success and when PrintKeisen fails; any non-empty value is shown in one
        ' warning box by the Finally block.
        Dim ErrMsg As String = ""
        Dim dt As DataTable

        Dim intI As Integer
        ' Placeholder previous code, so on the first row the key-1 comparison for types 2 and 3
        ' sees a new group unless the first code equals this string; the group-break branches are
        ' also guarded by intRow <> 0.
        Dim strOldSYUKEI_CD1 As String = "12345678901234567890"
        Dim strOldSYUKEI_NM1 As String = ""
        Dim strArariRitu1 As String = ""
        Dim strArariRitu2 As String = ""
        Dim strOldSYUKEI_CD2 As String
        Dim strOldSYUKEI_NM2 As String
        ' Return value: remains -255 on an exception, a cancel or a PrintKeisen failure, and
        ' becomes 0 only after Report.End completes inside the Try.
        Dim r As Integer = -255
        ' Starts at 0 and is handed to Tyohyo_Syu; every layout, key-column and grouping choice
        ' below reads the value it holds after that call.
        Dim PrintType As Integer = 0

        Try

            ' 得意先行クラスの初期化
            m_Kei(0).Initialize()
            ' 担当者レベル行クラスの初期化
            m_Kei(1).Initialize()

            Tyohyo_Syu(PrintType)

            ' Only the first table is read, and rows are processed in their stored order.
            dt = m_ds.Tables(0)

            With XlsxReport1
                ' Progress maximum is the row count plus one: one CountUp per detail row and one
                ' more after the sheet is named, so a completed run fills the bar exactly.
                Call m_frmSyori.SetBarValue(dt.Rows.Count + 1, 0, 0)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Starts a Record-mode report from the template file whose path is built on the
                ' line above.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Record, "売上実績表")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")               '「売上実績」シート、ページ1を作成する
                .Page.Repeat(1, m_Design_PageRow)               'ヘッダ部を印刷

                'ヘッダーを印刷
                Call Tyohyo_Header(PrintType, CStr(dt.Rows(0)("SYUKEI_CD1")), CStr(dt.Rows(0)("SYUKEI_NM1")), PI_ForExcel)

                ' Reset after the header call above, which reads row 0 of dt; an empty table
                ' therefore throws there, so the run ends in the Catch with r = -255 and an error
                ' message.
                m_xlsOutRowCount = 0

                For intRow As Integer = 0 To dt.Rows.Count - 1

                    '日区分が変わった段で改ページ（合計・対象月）
                    If intRow <> 0 AndAlso strOldSYUKEI_CD1 <> CStr(dt.Rows(intRow)("SYUKEI_CD1")) AndAlso (PrintType = 4 Or PrintType = 5) Then
                        ' Types 4 and 5 on a SYUKEI_CD1 change: KaiPage runs with the new key, the
                        ' previous group's subtotal is written under the previous name, then
                        ' KaiPage runs again with True and PI_ForExcel, the only call in this
                        ' method that passes those values.
                        Call KaiPage(CStr(dt.Rows(intRow)("SYUKEI_CD1")), CStr(dt.Rows(intRow)("SYUKEI_NM1")), PrintType, False, False)
                        '計を書く
                        Call Tyohyo_Kei(PrintType, strOldSYUKEI_NM1)
                        Call KaiPage(CStr(dt.Rows(intRow)("SYUKEI_CD1")), CStr(dt.Rows(intRow)("SYUKEI_NM1")), PrintType, True, PI_ForExcel)
                        '日区分が変わった段で改ページ（対象年）
                    ElseIf intRow <> 0 AndAlso strOldSYUKEI_CD1 <> CStr(dt.Rows(intRow)("SYUKEI_CD1")) AndAlso (PrintType = 2 Or PrintType = 3) Then
                        Call KaiPage(CStr(dt.Rows(intRow)("SYUKEI_CD1")), CStr(dt.Rows(intRow)("SYUKEI_NM1")), PrintType, False, False)
                        '計を書く
                        Call Tyohyo_Kei(PrintType, strOldSYUKEI_NM1)
                        ' For types 2 and 3 the row counter is moved past the subtotal block here,
                        ' and the second KaiPage call keeps False, False, unlike the branch for
                        ' types 4 and 5.
                        m_xlsOutRowCount += m_Design_Rows
                        Call KaiPage(CStr(dt.Rows(intRow)("SYUKEI_CD1")), CStr(dt.Rows(intRow)("SYUKEI_NM1")), PrintType, False, False)
                    Else
                        ' Same key as the previous row, the first row, or a layout other than 2 to
                        ' 5: only KaiPage runs before the detail row is written.
                        Call KaiPage(CStr(dt.Rows(intRow)("SYUKEI_CD1")), CStr(dt.Rows(intRow)("SYUKEI_NM1")), PrintType, False, False)
                    End If

                    '対象済み行の印刷
                    intI = m_xlsOutRowCount

                    'サンプルレイアウト通りに書き方を修正
                    If PrintType = 0 Or PrintType = 4 Or PrintType = 2 Then
                        ' Amount layout for types 0, 2 and 4: the number format is applied to this
                        ' row's cells at offset intI before their values are written.
                        .Cell("**返品額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**経費額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**総売上額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**値引額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**返品額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**経費額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**総売上額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**値引額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, intI).Attr.Format = "#,##0"

                        If PrintType = 2 Then

                            ' Type 2 writes the key-1 code and name only on the first row of each
                            ' group, with a thin top border across four columns starting at the
                            ' key-1 code cell to mark the group start; later rows of the group
                            ' write nothing into those cells.
                            If strOldSYUKEI_CD1 <> CStr(dt.Rows(intRow)("SYUKEI_CD1")) Then
                                .Cell("**KEYコード1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD1")
                                .Cell("**KEY名称1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM1")
                                .Cell("**KEYコード1", 0, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 1, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 2, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 3, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                            End If

                            ' Key 2 is written on every type 2 row, so each detail line shows its
                            ' sub-key under the group's key 1.
                            .Cell("**KEYコード2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD2")
                            .Cell("**KEY名称2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM2")
                        Else
                            ' Type 4 shows only key 2 on each row, and type 0 shows only key 1,
                            ' the single key of that flat layout.
                            If PrintType = 4 Then
                                .Cell("**KEYコード2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD2")
                                .Cell("**KEY名称2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM2")
                            Else
                                .Cell("**KEYコード1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD1")
                                .Cell("**KEY名称1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM1")
                            End If
                        End If

                        ' Amounts are converted with CType to Decimal, which throws on a DBNull
                        ' value, so a null amount column ends the run in the Catch.
                        .Cell("**総売上額1", 0, intI).Value = CType(dt.Rows(intRow)("URIAGE_1"), Decimal)
                        .Cell("**返品額1", 0, intI).Value = CType(dt.Rows(intRow)("HENHIN_1"), Decimal)
                        .Cell("**値引額1", 0, intI).Value = CType(dt.Rows(intRow)("NEBIKI_1"), Decimal)
                        .Cell("**経費額1", 0, intI).Value = CType(dt.Rows(intRow)("KEIHI_1"), Decimal)
                        .Cell("**純売上額1", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_1"), Decimal)
                        ' Margin rate comes from CalcArariRitu on net sales and cost; Str turns
                        ' the result into text and ToEffectiveDigit_Zero with 1 formats it, so the
                        ' cell receives a string rather than a number.
                        strArariRitu1 = Com06.ToEffectiveDigit_Zero(Str(CalcArariRitu(CType(dt.Rows(intRow)("JUNURI_1"), Decimal), CType(dt.Rows(intRow)("GENKA_1"), Decimal))), 1)
                        .Cell("**粗利率1", 0, intI).Value = strArariRitu1
                        ' Gross profit is net sales minus cost: JUNURI_1 of 1000 and GENKA_1 of
                        ' 700 print 300.
                        .Cell("**粗利額1", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_1"), Decimal) - CType(dt.Rows(intRow)("GENKA_1"), Decimal)
                        .Cell("**総売上額2", 0, intI).Value = CType(dt.Rows(intRow)("URIAGE_2"), Decimal)
                        .Cell("**返品額2", 0, intI).Value = CType(dt.Rows(intRow)("HENHIN_2"), Decimal)
                        .Cell("**値引額2", 0, intI).Value = CType(dt.Rows(intRow)("NEBIKI_2"), Decimal)
                        .Cell("**経費額2", 0, intI).Value = CType(dt.Rows(intRow)("KEIHI_2"), Decimal)
                        .Cell("**純売上額2", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_2"), Decimal)
                        ' Same rate and profit rules for the second set of columns, using JUNURI_2
                        ' and GENKA_2.
                        strArariRitu2 = Com06.ToEffectiveDigit_Zero(Str(CalcArariRitu(CType(dt.Rows(intRow)("JUNURI_2"), Decimal), CType(dt.Rows(intRow)("GENKA_2"), Decimal))), 1)
                        .Cell("**粗利率2", 0, intI).Value = strArariRitu2
                        .Cell("**粗利額2", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_2"), Decimal) - CType(dt.Rows(intRow)("GENKA_2"), Decimal)

                        '行の計に加算
                        Dim intRowIdx As Integer
                        ' In this branch only types 0, 2 and 4 arrive, so m_Kei(0) collects the
                        ' flat type 0 totals and m_Kei(1) collects those of grouped types 2 and 4.
                        If PrintType = 0 Then
                            intRowIdx = 0 '品目
                        Else
                            intRowIdx = 1 '請求先
                        End If

                        ' Period-1 totals; the profit added is the same JUNURI minus GENKA
                        ' difference written to the cell, and cost is summed as well as the
                        ' derived profit.
                        m_Kei(intRowIdx).KeiUriage_1 += CType(dt.Rows(intRow)("URIAGE_1"), Decimal)
                        m_Kei(intRowIdx).KeiHenhin_1 += CType(dt.Rows(intRow)("HENHIN_1"), Decimal)
                        m_Kei(intRowIdx).KeiNebiki_1 += CType(dt.Rows(intRow)("NEBIKI_1"), Decimal)
                        m_Kei(intRowIdx).KeiKeihi_1 += CType(dt.Rows(intRow)("KEIHI_1"), Decimal)
                        m_Kei(intRowIdx).KeiJunuri_1 += CType(dt.Rows(intRow)("JUNURI_1"), Decimal)
                        m_Kei(intRowIdx).KeiArari_1 += CType(dt.Rows(intRow)("JUNURI_1"), Decimal) - CType(dt.Rows(intRow)("GENKA_1"), Decimal)
                        m_Kei(intRowIdx).KeiGenka_1 += CType(dt.Rows(intRow)("GENKA_1"), Decimal)

                        ' Period-2 totals follow the same rules as period 1.
                        m_Kei(intRowIdx).KeiUriage_2 += CType(dt.Rows(intRow)("URIAGE_2"), Decimal)
                        m_Kei(intRowIdx).KeiHenhin_2 += CType(dt.Rows(intRow)("HENHIN_2"), Decimal)
                        m_Kei(intRowIdx).KeiNebiki_2 += CType(dt.Rows(intRow)("NEBIKI_2"), Decimal)
                        m_Kei(intRowIdx).KeiKeihi_2 += CType(dt.Rows(intRow)("KEIHI_2"), Decimal)
                        m_Kei(intRowIdx).KeiJunuri_2 += CType(dt.Rows(intRow)("JUNURI_2"), Decimal)
                        m_Kei(intRowIdx).KeiArari_2 += CType(dt.Rows(intRow)("JUNURI_2"), Decimal) - CType(dt.Rows(intRow)("GENKA_2"), Decimal)
                        m_Kei(intRowIdx).KeiGenka_2 += CType(dt.Rows(intRow)("GENKA_2"), Decimal)

                        'サンプルレイアウト通りに書き方を修正
                    Else
                        ' Quantity layout for types 1, 3, 5 and any other value: quantity columns
                        ' are added, and returns, discounts and expenses share one column.
                        .Cell("**総売上数量1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**返品数量1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上数量1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**総売上額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**返品値引額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, intI).Attr.Format = "#,##0"
                        .Cell("**総売上数量2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**返品数量2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上数量2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**総売上額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**返品値引額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, intI).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, intI).Attr.Format = "#,##0"

                        ' Type 3 handles keys as type 2 does: key 1 and a top border only when the
                        ' group changes, key 2 on every row.
                        If PrintType = 3 Then
                            If strOldSYUKEI_CD1 <> CStr(dt.Rows(intRow)("SYUKEI_CD1")) Then
                                .Cell("**KEYコード1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD1")
                                .Cell("**KEY名称1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM1")
                                .Cell("**KEYコード1", 0, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 1, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 2, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                                .Cell("**KEYコード1", 3, intI).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                            End If

                            .Cell("**KEYコード2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD2")
                            .Cell("**KEY名称2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM2")
                        Else

                            ' Type 5 shows only key 2 on each row; type 1 and any other value show
                            ' only key 1.
                            If PrintType = 5 Then
                                .Cell("**KEYコード2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD2")
                                .Cell("**KEY名称2", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM2")
                            Else
                                .Cell("**KEYコード1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_CD1")
                                .Cell("**KEY名称1", 0, intI).Value = dt.Rows(intRow)("SYUKEI_NM1")
                            End If
                        End If

                        ' Quantity columns are taken as they stand; no quantity is derived here.
                        .Cell("**総売上数量1", 0, intI).Value = CType(dt.Rows(intRow)("URIAGESU_1"), Decimal)
                        .Cell("**返品数量1", 0, intI).Value = CType(dt.Rows(intRow)("HENHINSU_1"), Decimal)
                        .Cell("**純売上数量1", 0, intI).Value = CType(dt.Rows(intRow)("JUNURISU_1"), Decimal)
                        .Cell("**総売上額1", 0, intI).Value = CType(dt.Rows(intRow)("URIAGE_1"), Decimal)
                        ' The combined column adds returns, discounts and expenses: HENHIN_1 100,
                        ' NEBIKI_1 50 and KEIHI_1 20 print 170, while the three are still totalled
                        ' separately below.
                        .Cell("**返品値引額1", 0, intI).Value = CType(dt.Rows(intRow)("HENHIN_1"), Decimal) + CType(dt.Rows(intRow)("NEBIKI_1"), Decimal) + CType(dt.Rows(intRow)("KEIHI_1"), Decimal)
                        .Cell("**純売上額1", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_1"), Decimal)
                        strArariRitu1 = Com06.ToEffectiveDigit_Zero(Str(CalcArariRitu(CType(dt.Rows(intRow)("JUNURI_1"), Decimal), CType(dt.Rows(intRow)("GENKA_1"), Decimal))), 1)
                        .Cell("**粗利率1", 0, intI).Value = strArariRitu1
                        .Cell("**粗利額1", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_1"), Decimal) - CType(dt.Rows(intRow)("GENKA_1"), Decimal)
                        .Cell("**総売上数量2", 0, intI).Value = CType(dt.Rows(intRow)("URIAGESU_2"), Decimal)
                        .Cell("**返品数量2", 0, intI).Value = CType(dt.Rows(intRow)("HENHINSU_2"), Decimal)
                        .Cell("**純売上数量2", 0, intI).Value = CType(dt.Rows(intRow)("JUNURISU_2"), Decimal)
                        .Cell("**総売上額2", 0, intI).Value = CType(dt.Rows(intRow)("URIAGE_2"), Decimal)
                        .Cell("**返品値引額2", 0, intI).Value = CType(dt.Rows(intRow)("HENHIN_2"), Decimal) + CType(dt.Rows(intRow)("NEBIKI_2"), Decimal) + CType(dt.Rows(intRow)("KEIHI_2"), Decimal)
                        .Cell("**純売上額2", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_2"), Decimal)
                        ' Second-set margin rate, computed and formatted exactly like the first.
                        strArariRitu2 = Com06.ToEffectiveDigit_Zero(Str(CalcArariRitu(CType(dt.Rows(intRow)("JUNURI_2"), Decimal), CType(dt.Rows(intRow)("GENKA_2"), Decimal))), 1)
                        .Cell("**粗利率2", 0, intI).Value = strArariRitu2
                        .Cell("**粗利額2", 0, intI).Value = CType(dt.Rows(intRow)("JUNURI_2"), Decimal) - CType(dt.Rows(intRow)("GENKA_2"), Decimal)

                        '行の計に加算
                        Dim intRowIdx As Integer
                        ' Index 0 only for type 1; types 3, 5 and any other value reaching this
                        ' branch add into m_Kei(1).
                        If PrintType = 1 Then
                            intRowIdx = 0 '品目
                        Else
                            intRowIdx = 1 '請求先
                        End If

                        ' Quantities are totalled along with the same amount fields the amount
                        ' layout uses, so m_Kei holds every field in either layout.
                        m_Kei(intRowIdx).KeiUriagesu_1 += CType(dt.Rows(intRow)("URIAGESU_1"), Decimal)
                        m_Kei(intRowIdx).KeiHenhinsu_1 += CType(dt.Rows(intRow)("HENHINSU_1"), Decimal)
                        m_Kei(intRowIdx).KeiJunurisu_1 += CType(dt.Rows(intRow)("JUNURISU_1"), Decimal)
                        m_Kei(intRowIdx).KeiUriage_1 += CType(dt.Rows(intRow)("URIAGE_1"), Decimal)
                        m_Kei(intRowIdx).KeiNebiki_1 += CType(dt.Rows(intRow)("NEBIKI_1"), Decimal)
                        m_Kei(intRowIdx).KeiHenhin_1 += CType(dt.Rows(intRow)("HENHIN_1"), Decimal)
                        m_Kei(intRowIdx).KeiKeihi_1 += CType(dt.Rows(intRow)("KEIHI_1"), Decimal)
                        m_Kei(intRowIdx).KeiJunuri_1 += CType(dt.Rows(intRow)("JUNURI_1"), Decimal)
                        m_Kei(intRowIdx).KeiArari_1 += CType(dt.Rows(intRow)("JUNURI_1"), Decimal) - CType(dt.Rows(intRow)("GENKA_1"), Decimal)
                        m_Kei(intRowIdx).KeiGenka_1 += CType(dt.Rows(intRow)("GENKA_1"), Decimal)

                        m_Kei(intRowIdx).KeiUriagesu_2 += CType(dt.Rows(intRow)("URIAGESU_2"), Decimal)
                        m_Kei(intRowIdx).KeiHenhinsu_2 += CType(dt.Rows(intRow)("HENHINSU_2"), Decimal)
                        m_Kei(intRowIdx).KeiJunurisu_2 += CType(dt.Rows(intRow)("JUNURISU_2"), Decimal)
                        m_Kei(intRowIdx).KeiUriage_2 += CType(dt.Rows(intRow)("URIAGE_2"), Decimal)
                        m_Kei(intRowIdx).KeiNebiki_2 += CType(dt.Rows(intRow)("NEBIKI_2"), Decimal)
                        m_Kei(intRowIdx).KeiHenhin_2 += CType(dt.Rows(intRow)("HENHIN_2"), Decimal)
                        m_Kei(intRowIdx).KeiKeihi_2 += CType(dt.Rows(intRow)("KEIHI_2"), Decimal)
                        m_Kei(intRowIdx).KeiJunuri_2 += CType(dt.Rows(intRow)("JUNURI_2"), Decimal)
                        m_Kei(intRowIdx).KeiArari_2 += CType(dt.Rows(intRow)("JUNURI_2"), Decimal) - CType(dt.Rows(intRow)("GENKA_2"), Decimal)
                        m_Kei(intRowIdx).KeiGenka_2 += CType(dt.Rows(intRow)("GENKA_2"), Decimal)

                    End If

                    ' Remembers this row's key for the next iteration's group-break test and for
                    ' the subtotal name used when the group closes.
                    strOldSYUKEI_CD1 = CStr(dt.Rows(intRow)("SYUKEI_CD1"))
                    strOldSYUKEI_NM1 = CStr(dt.Rows(intRow)("SYUKEI_NM1"))
                    strOldSYUKEI_CD2 = CStr(dt.Rows(intRow)("SYUKEI_CD2"))
                    strOldSYUKEI_NM2 = CStr(dt.Rows(intRow)("SYUKEI_NM2"))

                    '明細行の罫線を引く
                    If PrintKeisen(False) < 0 Then
                        ' A negative PrintKeisen result abandons the report with r still -255;
                        ' ErrMsg is still empty here, so the Finally shows no message for this
                        ' case.
                        Exit Try
                    End If

                    '出力エリアカウントアップ
                    m_xlsOutRowCount += m_Design_Rows
                    ' One progress step per detail row; DoEvents lets the progress form handle a
                    ' click on its cancel button between rows.
                    Call m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then '中止ボタン押下時
                        ' Cancel leaves r at -255, so the caller sees a failure, and the message
                        ' below tells the user the run stopped.
                        ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                '前行が「日区分」の場合は罫線を引く
                If PrintType = 4 Or PrintType = 5 Or PrintType = 2 Or PrintType = 3 Then
                    '最終行に罫線を引きます。
                    Call KaiPage(strOldSYUKEI_CD1, strOldSYUKEI_NM1, PrintType, False, False)
                    ' Grouped layouts close their last group here, since no later row triggers its
                    ' break; types 2 and 3 first draw a bottom border under four key-name-1
                    ' columns at the current offset.
                    intI = m_xlsOutRowCount
                    If PrintType = 2 Or PrintType = 3 Then
                        .Cell("**KEY名称1", 0, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 1, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 2, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 3, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    End If
                    '計を書く
                    Call Tyohyo_Kei(PrintType, strOldSYUKEI_NM1)
                    ' Moves past the last subtotal so the grand total gets its own block; types 2
                    ' and 3 draw the bottom border again at the new offset.
                    m_xlsOutRowCount += m_Design_Rows
                    Call KaiPage(strOldSYUKEI_CD1, strOldSYUKEI_NM1, PrintType, False, False)
                    intI = m_xlsOutRowCount
                    If PrintType = 2 Or PrintType = 3 Then
                        .Cell("**KEY名称1", 0, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 1, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 2, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                        .Cell("**KEY名称1", 3, intI).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    End If
                    '総合計を書く
                    Call Tyohyo_Total(intI, PrintType)
                Else
                    '総合計を書く
                    Call KaiPage(strOldSYUKEI_CD1, strOldSYUKEI_NM1, PrintType, False, False)

                    intI = m_xlsOutRowCount

                    ' Layouts without groups write only the grand total, at the next free offset
                    ' after the last detail row.
                    Call Tyohyo_Total(intI, PrintType)

                End If

                'シートの名称を変更
                '条件によってシート名が異なる為
                'サンプルレイアウト通りにシート名を指定するように修正
                Select Case m_Joken.Tyohyo
                    ' Sheet name follows the report kind in m_Joken.Tyohyo; a kind not listed here
                    ' keeps the sheet name given to Page.Start.
                    Case MDL_LU43_001.TyohyoKind.Hin
                        .Page.Name = "商品別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.HinBnr
                        .Page.Name = "商品分類別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.HinBnrHin
                        .Page.Name = "商品分類別商品別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.Seqsk
                        .Page.Name = "請求先別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.TanHin
                        .Page.Name = "担当者別商品別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.TanHinBnr
                        .Page.Name = "担当者別商品分類別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.TanSeq
                        .Page.Name = "担当者別請求先別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.Tanto
                        .Page.Name = "担当者別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.TanToksk
                        .Page.Name = "担当者別得意先別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.Toksk
                        .Page.Name = "得意先別売上実績表"
                    Case MDL_LU43_001.TyohyoKind.TokHin
                        .Page.Name = "得意先別商品別売上実績表"
                End Select

                ' The extra progress step that SetBarValue allowed for; a cancel here still drops
                ' the report before Page.End is reached.
                Call m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then '中止ボタン押下時
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                ' Ends the page and the report; r becomes 0 only after both return.
                .Page.End()              'ページの印刷を終了させます。
                .Report.End()            'レポートの印刷を終了させます。

            End With

            r = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds this class and
            ' PrintData to the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name  'FUNCTION名、SUB名取得

        Finally
            Try
                ' Page.End and Report.End run here on every path, including after the normal ends
                ' above; any exception they throw is ignored, so the warning below is still shown.
                XlsxReport1.Page.End()               'ページの印刷を終了させます。

                XlsxReport1.Report.End()             'レポートの印刷を終了させます。
            Catch ex As Exception
            End Try
            If ErrMsg <> "" Then
                ' One box covers both a cancel and an exception, with the report name as its
                ' title.
                MessageBox.Show(ErrMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' 0 after a full run, -255 after an exception, a cancel or a PrintKeisen failure.
        Return r

    End Function


#End Region

End Class
