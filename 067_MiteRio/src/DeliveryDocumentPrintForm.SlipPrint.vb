''' <summary>
'''(仮)納品書（数量単価率法）
''' </summary>
''' <remarks>
''' ※ 本リストは数量単価率法のものです。
''' </remarks>
Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

    Private Const C_XLS_SHEET_NM_JURYO As String = "受領書"
    ''' <summary>
    ''' Each report page holds this many detail rows; with lineCnt stepping by 2 per row, they sit
    ''' at offsets 0, 2, …, 20 of the detail block.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 11 '1枚の帳票の明細行数

    'この関数内でプリントする帳票の名前を指定してください。

    '1ページごと、税率ごとの合計額を算出するための変数

#Region "アップロード向け"
    '2016/08/19 仕様追加

    ''' <summary>
    '''  帳票印刷処理 
    ''' </summary>
    ''' <param name="PI_DataNo">対象データの伝票番号</param>
    Private Function PrintDenpyo(ByVal PI_DataNo As Integer) As Integer
        Dim msg As String = ""
        ' Stays -255 unless the whole print completes; the Catch path leaves it unchanged.
        Dim ret As Integer = -255
        ' Offset of the current detail slot on the current page, not a row count: it moves in
        ' steps of 2 and is reset to 0 when MakeNewPage starts a page.
        Dim lineCnt As Integer      '行数カウント
        Dim pageCnt As Integer      'ページカウント

        ' Sum of ZEIOFF over all rows; it is the base for the pre-tax total and the gross-margin
        ' rate.
        Dim vTotalKin As Decimal = 0  '合計金額計算
        Dim vTotalZei As Decimal = 0  '内税の計算
        Dim vSyzTot As Decimal = 0  '売上合計
        Dim vGenTot As Decimal = 0  '原価合計

        ' If no row matches PI_DataNo, the reads of wRows(0) below throw; the Catch shows the
        ' message and the function returns -255.
        Try
            ' The per-tax-rate totals are rebuilt for each slip, so totals from an earlier slip
            ' must be cleared before AddToTotalByZeirit runs in the detail loop.
            m_TotalByZeirit.Clear()
            With XlsxReport1

                ' Rows for one slip in LINE_NO order; page breaks and the last-row tax checks
                ' below depend on this order.
                Dim wRows As System.Data.DataRow() = _
                m_dtMeisai.Select("DATA_NO =" & PI_DataNo, "LINE_NO ASC")


                ' 1-based count of detail rows written so far plus one; it drives the page-break
                ' test below.
                Dim idxMeisai As Integer = 1

                ' Upload values are reset first, so they stay 0 and empty when printKin is off and
                ' the totals block is skipped.
                m_WRUploadKin = 0
                m_WRUploadKaiNm = ""
                Dim mRow As System.Data.DataRow = Nothing

                ' First pass only accumulates totals, over every row, including rows at or above
                ' gunyTAX_LAST_LINE_NO that the second pass does not print as details.
                For idx As Integer = 0 To wRows.Length - 1
                    mRow = wRows(idx)

                    vSyzTot = vSyzTot + CType(mRow("KIN"), Decimal)
                    vTotalZei = vTotalZei + CType(mRow("IKKATUZEI"), Decimal)
                    vTotalKin = vTotalKin + CType(mRow("ZEIOFF"), Decimal)
                    vGenTot = vGenTot + CType(mRow("GEN_ZEIOFF"), Decimal)
                Next

                ' The header total must be known before any detail is written, which is why the
                ' totals pass runs first.
                pageCnt = 1
                MakeNewPage(pageCnt, wRows(0))

                If M_Joken.printKin = True Then
                    ' Unless the slip uses inner tax, KIN excludes tax, so the header adds the
                    ' bulk tax: KIN 1000 with IKKATUZEI 100 shows 1100; with inner tax it shows
                    ' 1000.
                    If CType(wRows(0)("TAX_PROC_FL"), Integer) <> genmTaxProcFl.DenUti Then
                        .Cell("**合計金額").Attr.Format = "\\#,##0"
                        .Cell("**合計金額").Value = vSyzTot + vTotalZei
                    Else
                        .Cell("**合計金額").Attr.Format = "\\#,##0"
                        .Cell("**合計金額").Value = vSyzTot
                    End If
                End If

                For idx As Integer = 0 To wRows.Length - 1
                    mRow = wRows(idx)

                    ' Only rows below gunyTAX_LAST_LINE_NO become detail lines; the rest
                    ' contribute to totals only.
                    If CType(mRow("LINE_NO"), Integer) < gunyTAX_LAST_LINE_NO Then
                        ' The first row goes to slot 0 of page 1, which MakeNewPage already
                        ' opened, so it neither moves lineCnt nor breaks the page.
                        If idx <> 0 Then
                            ' With 11 rows per page the break happens when idxMeisai reaches 12,
                            ' 23, 34 …; e.g. after 11 rows idxMeisai is 12 = 11*1+1, so the 12th
                            ' row opens page 2 at lineCnt 0.
                            If idxMeisai = C_DSN_MEISAI_CNT * pageCnt + 1 AndAlso _
                                CType(mRow("LINE_NO"), Integer) <> gunyTAX_LAST_LINE_NO Then
                                '複数枚になる時キリのいい10の時は改ページ
                                pageCnt = pageCnt + 1
                                MakeNewPage(pageCnt, mRow)
                                lineCnt = 0
                            Else
                                lineCnt = lineCnt + 2
                            End If

                        End If

                        If M_Joken.InjiHinCd = True Then
                            ' A customer-facing code (OUTHIN_CD) wins when not blank; otherwise
                            ' the internal HIN_CD is printed. The name and spec fields below
                            ' follow the same fallback.
                            If CType(mRow("OUTHIN_CD"), String).Trim = "" Then
                                .Cell("**明細_商品コード", 0, lineCnt).Value = CType(mRow("HIN_CD"), String)
                            Else
                                .Cell("**明細_商品コード", 0, lineCnt).Value = CType(mRow("OUTHIN_CD"), String)
                            End If
                        End If

                        If CType(mRow("OUTHIN_NM1"), String).Trim = "" Then
                            .Cell("**明細_品名１", 0, lineCnt).Value = CType(mRow("HIN_NM1"), String)
                        Else
                            .Cell("**明細_品名１", 0, lineCnt).Value = CType(mRow("OUTHIN_NM1"), String)
                        End If

                        If M_Joken.InjiHinNm2 = True Then
                            If CType(mRow("OUTHIN_NM2"), String).Trim = "" Then
                                .Cell("**明細_規格型番", 0, lineCnt).Value = CType(mRow("KIKAKU"), String)
                            Else
                                .Cell("**明細_規格型番", 0, lineCnt).Value = CType(mRow("OUTHIN_NM2"), String)
                            End If
                        End If

                        ' Only these six slip-type codes print their DENKU_RM label; any other
                        ' code leaves the cell empty.
                        If CType(mRow("DENKU_CD"), String) = "512" Or _
                                CType(mRow("DENKU_CD"), String) = "522" Or _
                                CType(mRow("DENKU_CD"), String) = "532" Or _
                                CType(mRow("DENKU_CD"), String) = "511" Or _
                                CType(mRow("DENKU_CD"), String) = "521" Or _
                                CType(mRow("DENKU_CD"), String) = "531" Then
                            .Cell("**伝区", 0, lineCnt).Value = CType(mRow("DENKU_RM"), String)
                        End If

                        ' Rows with code "590" print no unit, quantity, prices or amounts and are
                        ' not added to the per-rate totals, though the type, period, remarks and
                        ' tax label below still print.
                        If CType(mRow("DENKU_CD"), String) <> "590" Then
                            .Cell("**明細_単位名称", 0, lineCnt).Value = _
                                     CType(mRow("TANI_NM"), String)
                            ' A zero quantity leaves the cell blank rather than printing 0.
                            If CType(mRow("SUR"), Decimal) <> 0 Then
                                Select Case m_Joken.SurInjiDecZero
                                    Case enmInjiDecimalZero.Zero
                                        .Cell("**明細_売上数量", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                    Case enmInjiDecimalZero.Space
                                        .Cell("**明細_売上数量", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(mRow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                    ' Any other setting trims trailing zeros: "1.50" becomes
                                    ' "1.5", and "2.00" becomes "2." and then "2". When no
                                    ' decimals are shown the trim is skipped, so "10" keeps its
                                    ' zero.
                                    Case Else
                                        If gKetaSUR_SYOSU_DISP = 0 Then
                                            .Cell("**明細_売上数量", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("SUR").ToString, gKetaSUR_SYOSU_DISP))
                                        Else
                                            .Cell("**明細_売上数量", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("SUR").ToString, gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                        End If

                                End Select


                            End If
                            ' m_Joken and M_Joken name the same member, as Visual Basic ignores
                            ' case.
                            If m_Joken.printKin = True Then
                                If CType(mRow("TANKA"), Decimal) <> 0 Then
                                    Select Case m_Joken.TankaInjiDecZero
                                        Case enmInjiDecimalZero.Zero
                                            .Cell("**明細_売上単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case enmInjiDecimalZero.Space
                                            .Cell("**明細_売上単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(mRow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case Else
                                            If gKetaTANKA_SYOSU_DISP = 0 Then
                                                .Cell("**明細_売上単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("TANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                            Else
                                                .Cell("**明細_売上単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("TANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                            End If
                                    End Select
                                End If

                                If CType(mRow("KIN"), Decimal) <> 0 Then
                                    .Cell("**明細_入力金額", 0, lineCnt).Attr.Format = "#,##0"
                                    .Cell("**明細_入力金額", 0, lineCnt).Value = mRow("KIN")
                                End If

                                ' Rows with a blank tax code are left out of the per-rate
                                ' breakdown printed after the details, though they still count in
                                ' the slip totals.
                                If Trim(CType(mRow("KAZEI_CD"), String)) <> "" Then
                                    '税率別集計 に足し込む
                                    AddToTotalByZeirit(CType(mRow("KAZEI_CD"), String), CType(mRow("KAZEI_RM"), String), CType(mRow("ZEIRIT"), Integer), _
                                                       CType(mRow("KIN"), Decimal), CType(mRow("ZEIOFF"), Decimal), CType(mRow("ZEI"), Decimal), CType(mRow("IKKATUZEI"), Decimal))
                                End If
                                ' The cost unit price is printed only when the sales unit price is
                                ' nonzero, and the cost amount below only when KIN is nonzero.
                                If CType(mRow("TANKA"), Decimal) <> 0 Then
                                    Select Case M_Joken.TankaInjiDecZero
                                        Case enmInjiDecimalZero.Zero
                                            .Cell("**明細_原価単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("GENTANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case enmInjiDecimalZero.Space
                                            .Cell("**明細_原価単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(mRow("GENTANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                        Case Else
                                            If gKetaTANKA_SYOSU_DISP = 0 Then
                                                .Cell("**明細_原価単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("GENTANKA").ToString, gKetaTANKA_SYOSU_DISP))
                                            Else
                                                .Cell("**明細_原価単価", 0, lineCnt).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(mRow("GENTANKA").ToString, gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                            End If
                                    End Select
                                End If
                                If CType(mRow("KIN"), Decimal) <> 0 Then
                                    .Cell("**明細_原価", 0, lineCnt).Attr.Format = "#,##0"
                                    .Cell("**明細_原価", 0, lineCnt).Value = mRow("GENKA")
                                End If
                            End If
                        End If

                        .Cell("**明細_商品種別", 0, lineCnt).Value = mRow("HIN_SYU_RM")
                        .Cell("**明細_期間", 0, lineCnt).Value = mRow("BD_KIKAN")
                        .Cell("**明細_備考１", 0, lineCnt).Value = mRow("BIKOU")
                        .Cell("**明細_備考２", 0, lineCnt).Value = mRow("BIKOU2")

                        ' A zero rate prints only the tax label, e.g. "(label)"; otherwise the
                        ' rate is appended, e.g. "(label 10%)".
                        If CType(mRow("ZEIRIT"), Integer) <> 0 Then
                            '明細単位課税印字
                            .Cell("**明細_課税+税率", 0, lineCnt).Value = "(" & CType(mRow("KAZEI_RM"), String) & " " & _
                                                                          CType(mRow("ZEIRIT"), Integer) & "%)"
                        Else
                            .Cell("**明細_課税+税率", 0, lineCnt).Value = "(" & CType(mRow("KAZEI_RM"), String) & ")"
                        End If

                        ' Counts only rows actually written as details, so the page-break test
                        ' ignores rows skipped by the LINE_NO filter.
                        idxMeisai = idxMeisai + 1
                    End If
                Next

                If M_Joken.printKin = True Then
                    ' The per-rate breakdown is skipped for documents titled with any of these
                    ' three titles; the totals after it are still written.
                    If m_nowDocNm <> C_DOCUMENT_TITLE_JURYO AndAlso m_nowDocNm <> C_DOCUMENT_TITLE_NOUHIN_KARI AndAlso m_nowDocNm <> C_DOCUMENT_TITLE_JURYO_KARI Then
                        '内税算出 行があふれるときには改ページする
                        If M_Joken.injiKubunKisai = True Then
                            Dim nShowIkkatu As Integer = 0

                            ' mRow now holds the last row from the detail loop, so the breakdown
                            ' uses the last row's tax flag while the totals below use the first
                            ' row's.
                            Select Case CType(mRow("TAX_PROC_FL"), Integer)
                                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenUti, genmTaxProcFl.DenMeisaiSoto
                                    '伝票外税・伝票内税・明細外税の時は消費税の行も印字する
                                    nShowIkkatu = 1
                                Case Else
                                    '税処理区分が内税時は常に内税合計を印字
                                    nShowIkkatu = 0
                            End Select

                            '一括設定有り
                            If m_TotalByZeirit.Count > 0 Then
                                ' Advancing here and again before each breakdown line leaves one
                                ' empty slot between the last detail and the breakdown; at slot 20
                                ' (20+2 >= 22) a new page is started instead.
                                If lineCnt + 2 >= 22 Then
                                    '複数枚になる時キリのいい10の時は改ページ
                                    pageCnt = pageCnt + 1
                                    MakeNewPage(pageCnt, mRow)
                                    lineCnt = 0
                                Else
                                    lineCnt = lineCnt + 2
                                End If

                                For i As Integer = 0 To m_TotalByZeirit.Count - 1
                                    For idxIkkatuPrint As Integer = 0 To nShowIkkatu
                                        ' A zero-rate group gets no tax line, only its amount
                                        ' line.
                                        If idxIkkatuPrint = 1 AndAlso m_TotalByZeirit(i).ZEIRIT = 0 Then
                                            Continue For
                                        End If


                                        ' Same bound as the detail pages: slot 20 is the last
                                        ' usable one, so a line that would reach 22 goes to a new
                                        ' page.
                                        If lineCnt + 2 >= 22 Then
                                            '複数枚になる時キリのいい10の時は改ページ
                                            pageCnt = pageCnt + 1
                                            MakeNewPage(pageCnt, mRow)
                                            lineCnt = 0
                                        Else
                                            lineCnt = lineCnt + 2
                                        End If

                                        .Cell("**明細_入力金額", 0, lineCnt).Attr.Format = "#,##0"
                                        Dim sKAZEI_RM As String = ""

                                        If m_TotalByZeirit(i).ZEIRIT <> 0 Then
                                            sKAZEI_RM = m_TotalByZeirit(i).KAZEI_RM & " " & m_TotalByZeirit(i).ZEIRIT & "%"
                                        Else
                                            sKAZEI_RM = m_TotalByZeirit(i).KAZEI_RM
                                        End If

                                        ' Pass 0 writes the group's KIN, labelled as tax-included
                                        ' under inner tax and as tax-excluded otherwise.
                                        If idxIkkatuPrint = 0 Then
                                            Select Case CType(mRow("TAX_PROC_FL"), genmTaxProcFl)
                                                Case genmTaxProcFl.DenUti '内税
                                                    .Cell("**明細_規格型番", 0, lineCnt).Value = "税込金額 (" & sKAZEI_RM & ")"
                                                    .Cell("**明細_入力金額", 0, lineCnt).Value = m_TotalByZeirit(i).KIN
                                                Case Else
                                                    .Cell("**明細_規格型番", 0, lineCnt).Value = "税抜金額 (" & sKAZEI_RM & ")"
                                                    .Cell("**明細_入力金額", 0, lineCnt).Value = m_TotalByZeirit(i).KIN
                                            End Select
                                        Else
                                            ' Pass 1 writes the group's tax; labels differ for
                                            ' outer and inner tax, and any other flag writes
                                            ' nothing for that pass.
                                            Select Case CType(mRow("TAX_PROC_FL"), genmTaxProcFl)
                                                Case genmTaxProcFl.DenMeisaiSoto, genmTaxProcFl.DenSoto
                                                    .Cell("**明細_規格型番", 0, lineCnt).Value = "消費税   (" & sKAZEI_RM & ")"
                                                    .Cell("**明細_入力金額", 0, lineCnt).Value = m_TotalByZeirit(i).ZEI

                                                Case genmTaxProcFl.DenUti '内税
                                                    .Cell("**明細_規格型番", 0, lineCnt).Value = "内消費税 (" & sKAZEI_RM & ")"
                                                    .Cell("**明細_入力金額", 0, lineCnt).Value = m_TotalByZeirit(i).ZEI
                                                Case Else
                                                    Continue For
                                            End Select
                                        End If
                                    Next
                                Next
                            End If
                        End If
                    End If

                    ' Mirrors the header total: outer-tax slips add the bulk tax to KIN, inner-tax
                    ' slips use KIN alone. The same figure and the company name from the first row
                    ' go to the upload fields.
                    If CType(wRows(0)("TAX_PROC_FL"), Integer) <> genmTaxProcFl.DenUti Then
                        .Cell("**合計").Attr.Format = "\\#,##0"
                        .Cell("**合計").Value = vSyzTot + vTotalZei
                        m_WRUploadKin = vSyzTot + vTotalZei
                        m_WRUploadKaiNm = CType(wRows(0)("KAISYA_NM"), String).Trim
                    Else
                        .Cell("**合計").Attr.Format = "\\#,##0"
                        .Cell("**合計").Value = vSyzTot
                        m_WRUploadKin = vSyzTot
                        m_WRUploadKaiNm = CType(wRows(0)("KAISYA_NM"), String).Trim
                    End If

                    If CType(wRows(0)("TAX_PROC_FL"), Integer) <> genmTaxProcFl.DenUti Then
                        ' For outer tax the pre-tax total is the ZEIOFF sum and the tax is shown
                        ' plainly; for inner tax the KIN sum is shown and the tax in parentheses,
                        ' since it is already inside that amount.
                        .Cell("**税抜合計金額").Value = vTotalKin.ToString("\\#,##0")
                        .Cell("**消費税").Value = vTotalZei.ToString("\\#,##0")
                        .Cell("**消費税タイトル").Value = "消　 費 　税"
                    Else
                        .Cell("**税抜合計金額").Value = vSyzTot.ToString("\\#,##0")
                        .Cell("**消費税").Value = "(" & vTotalZei.ToString("\\#,##0") & ")"
                        .Cell("**消費税タイトル").Value = "内 消 費 税"
                    End If
                    .Cell("**原価計").Value = vGenTot.ToString("#,##0")
                    ' Gross profit is the ZEIOFF sum minus the cost sum, e.g. 1000 - 700 = 300.
                    .Cell("**粗利計").Value = (vTotalKin - vGenTot).ToString("#,##0")
                    ' Skipped for a zero pre-tax total to avoid dividing by zero; otherwise 300 /
                    ' 1000 * 100 rounds to 2 places and prints "30.00%".
                    If vTotalKin <> 0 Then
                        .Cell("**粗利率").Value = CType(Com07.COM07_RoundDecimal(((vTotalKin - vGenTot) / vTotalKin) * 100, 2, Com07.Com07_RoundKbn.UpDown, False), Decimal).ToString("#,##0.00") & "%"
                    End If
                End If
                ' Closes the page after every cell, including the totals, has been written.
                .Page.End()

            End With

            ret = 0

        Catch ex As Exception
            ' The trace is taken inside the Catch block, so frame 0 is this method; the message
            ' names this class and method rather than where the error was thrown.
            Dim trc As New System.Diagnostics.StackTrace()
            Dim currentStack As System.Diagnostics.StackFrame = trc.GetFrame(0)
            msg = ex.Message + vbNewLine + vbNewLine + _
                                currentStack.GetMethod.ReflectedType.ToString() & vbNewLine & currentStack.GetMethod.Name
        Finally
            '終了処理
            If msg <> "" Then
                ' Any error is reported here and not rethrown; callers see only the -255 return
                ' value.
                MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 means the slip was fully printed; -255 means an exception was caught and shown.
        PrintDenpyo = ret
    End Function

#End Region
End Class
