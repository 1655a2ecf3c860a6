' Builds the detail sheet of the order-number cost report as an Excel workbook, and holds the
' handlers for the order-number and date range inputs on the form. PrintData_Meisai walks every
' row of the active spread sheet and writes it into a VBReport template. Before each row it calls
' KaiPage, which starts a new page when the row would pass the page length. PrintKeisen draws the
' borders for a block of rows. All three share the output row counter m_xlsOutRowCount, and
' KaiPage resets it to 0 whenever it starts a page. Each method shows its own exception text in a
' message box and reports failure through its return value rather than rethrowing.
Imports FarPoint.Win.Spread

Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001

    '---------------------------------------------------------------
    '   コントロール
    '---------------------------------------------------------------

    '---------------------------------------------------------------
    '   クラス定数宣言
    '---------------------------------------------------------------


    '---------------------------------------------------------------
    '   クラス変数宣言
    '---------------------------------------------------------------

    Public Structure KeiStruct
        ''' <summary>
        ''' Running totals of the order amount and the purchase amount; Initialize zeroes both so
        ''' one instance can be reset between groups.
        ''' </summary>
        Dim JyuKin As Decimal   '受注金額
        Dim SirKin As Decimal   '仕入金額
        Public Sub Initialize()
            JyuKin = 0
            SirKin = 0
        End Sub
    End Structure


    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Column indices of a ten-column grid; because numbering starts at 0, ListEnd (10) equals the
    ''' column count.
    ''' </summary>
    Private Enum enmCol_G
        DataNo = 0
        JyuNo
        HinNm
        JyuYmd
        TokskRm
        TanRm
        JyuKin
        SirKin
        Arari
        ArariRitu
        ListEnd
    End Enum

    ''' <summary>
    ''' Column meaning of an order header row; ListEnd is 14, the same as enmCol_M2, so both enums
    ''' describe the same 14 spread columns read two ways depending on the row kind.
    ''' PrintData_Meisai reads columns 3, 4, 6 and 7 of header rows, matching JyuNo, TokskRm, JyuYmd
    ''' and TanRm here.
    ''' </summary>
    Private Enum enmCol_M1
        DataNoJyu = 0   '非表示
        DataNoSir       '非表示
        GoukeiFl        '非表示
        JyuNo
        TokskRm
        Blank_1
        JyuYmd
        TanRm
        Blank_2
        Blank_3
        Blank_4 '2016.03.08No.10
        Blank_5 '2016.03.08No.10
        Blank_6 '2016.03.08No.10
        Blank_7 '2016.03.08No.10
        ListEnd
    End Enum

    ''' <summary>
    ''' Column meaning of a detail or total row; PrintData_Meisai tests index 2 (GoukeiFl) to spot
    ''' total rows and copies indices 4 to 13 into the detail cells by literal number.
    ''' </summary>
    Private Enum enmCol_M2
        DataNoJyu = 0   '非表示
        DataNoSir       '非表示
        GoukeiFl        '非表示
        Blank1
        JyuHinNm
        JyuSur
        JyuTnk
        JyuKin
        SirYmd
        SirskRm
        SirHinNm
        SirSur
        SirTnk
        SirKin
        ListEnd
    End Enum

    'シート定数
    Private Enum enmSht
        ''' <summary>
        ''' Sheet indices: 0 is the total sheet and 1 is the detail sheet.
        ''' </summary>
        Gokei = 0   '合計表         XXXXXXX01
        Meisai = 1  '明細表         XXXXXXX02
    End Enum

    '------------------------------------------------------------------------------
    '   明細表出力
    '   in    PI_ForExcel
    '   ret   ERR時：0以外、         OK時：0
    '------------------------------------------------------------------------------
    Private Function PrintData_Meisai(ByVal PI_ForExcel As Boolean) As Integer
        ' Returns 0 only when every spread row has been written and the report has been ended. A
        ' cancel, an exception or a failed PrintKeisen leaves the return value at -255, and the
        ' Finally block still closes the page and the report.
        Dim msgText As String = ""
        Dim firstPrnRow As Integer = 0
        Dim row As Integer
        ' Stays at -255 unless the loop runs to the end, so a cancel also reports as an error to
        ' the caller.
        Dim ret As Integer = -255

        Try
            Dim rpt As AdvanceSoftware.VBReport.CellReport = XlsxReport1
            Dim sht As SheetView = spdMain.ActiveSheet

            ' Sets the progress maximum to the spread row count; the loop calls CountUp once per
            ' row, so the bar fills exactly when the last row is written.
            MDL_LU51_Main.m_frmSyori.SetBarValue(sht.RowCount, 0, 0)

            rpt.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' Opens the template from the configured Excel folder in speed mode. The first page
            ' repeats template rows 1 to m_Design_PageRow, which is the block KaiPage compares
            ' against.
            rpt.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "受注No別原価表")
            rpt.Report.File()
            rpt.Page.Start(m_Design_ShtNm, "1")
            rpt.Page.Repeat(1, m_Design_PageRow)

            ' The title depends on both the report kind and UriTiahi: the line-number detail kind
            ' gets the line-number title, and every other kind falls to the order-number detail
            ' title.
            Select Case MDL_LU51_Main.m_Joken.Tyohyo
                Case MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai
                    If MDL_LU51_Main.m_Joken.UriTiahi Then
                        rpt.Cell("**タイトル", 0, 0).Value = "受注行No別売上・原価表（明細表）"
                    Else
                        rpt.Cell("**タイトル", 0, 0).Value = "受注行No別原価表（明細表）"
                    End If
                Case Else
                    If MDL_LU51_Main.m_Joken.UriTiahi Then
                        rpt.Cell("**タイトル", 0, 0).Value = "受注No別売上・原価表（明細表）"
                    Else
                        rpt.Cell("**タイトル", 0, 0).Value = "受注No別原価表（明細表）"
                    End If
            End Select
            rpt.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            rpt.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            rpt.Cell("**条件", 0, 0).Value = m_prtJoken
            ' The invariant culture keeps the slash separators in the creation date whatever the
            ' user's regional settings are.
            rpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                rpt.Cell("**受注Noタイトル", 0, 0).Value = "受注No-行No"
            Else
                rpt.Cell("**受注Noタイトル", 0, 0).Value = "受注No"
            End If
            ' UriTiahi switches the four column captions from order wording to sales wording;
            ' KaiPage repeats the same choice on every later page.
            If MDL_LU51_Main.m_Joken.UriTiahi Then
                rpt.Cell("**受注日タイトル", 0, 0).Value = "売上日"
                rpt.Cell("**受注数量タイトル", 0, 0).Value = "売上数量"
                rpt.Cell("**受注単価タイトル", 0, 0).Value = "売上単価"
                rpt.Cell("**受注金額タイトル", 0, 0).Value = "売上金額"
            Else
                rpt.Cell("**受注日タイトル", 0, 0).Value = "受注日"
                rpt.Cell("**受注数量タイトル", 0, 0).Value = "受注数量"
                rpt.Cell("**受注単価タイトル", 0, 0).Value = "受注単価"
                rpt.Cell("**受注金額タイトル", 0, 0).Value = "受注金額"
            End If

            ' m_xlsOutRowCount is the row offset within the current page. Marker cells are
            ' addressed relative to it, and KaiPage lowers it by one before a page break and then
            ' resets it to 0.
            m_xlsOutRowCount = 0
            For rowIdx As Integer = 0 To sht.RowCount - 1
                ' Runs before the row is written so that a page break happens first and the row
                ' lands on the new page at offset 0.
                Call KaiPage(False, PI_ForExcel, firstPrnRow)

                ' Classifies the spread row: a non-blank column 2 marks a total row, otherwise a
                ' non-blank column 3 marks an order header row, and anything else is a detail
                ' line.
                If sht.Cells(rowIdx, 2).Text <> "" Then
                    '合計行
                    row = m_xlsOutRowCount - 1
                    ' Total rows write at counter minus one. After a header at offset n the
                    ' counter is n+1, so the lines that follow reuse that offset relative to their
                    ' own markers.
                    rpt.Cell("**受注金額", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**受注金額", 0, row).Attr.Format = "#,##0"
                    rpt.Cell("**仕入金額", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**仕入金額", 0, row).Attr.Format = "#,##0"
                    ' The total label goes one column left of the item-name marker, and column 4's
                    ' text goes into the marker cell itself.
                    rpt.Cell("**受注品名", -1, row).Value = sht.Cells(rowIdx, 3).Text
                    rpt.Cell("**受注品名", 0, row).Value = sht.Cells(rowIdx, 4).Text
                    rpt.Cell("**受注金額", 0, row).Value = sht.Cells(rowIdx, 7).Text
                    rpt.Cell("**仕入金額", 0, row).Value = sht.Cells(rowIdx, 13).Text
                    ' Turns the whole template row bold across all m_Design_Cols columns. For
                    ' example, with StartRow 5 and the counter at 3, sheet row 7 is made bold.
                    Dim prnRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                    rpt.Pos(1, prnRow, m_Design_Cols, prnRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    ' Flag "2" passes the current counter as the first row, so PrintKeisen boxes
                    ' only the total row itself. Other totals box everything from the current
                    ' order's header down to the total.
                    If sht.Cells(rowIdx, 2).Text = "2" Then
                        If PrintKeisen(m_xlsOutRowCount, True) < 0 Then Exit Try
                    Else
                        If PrintKeisen(firstPrnRow, True) < 0 Then Exit Try
                    End If
                ElseIf sht.Cells(rowIdx, 3).Text <> "" Then
                    '受注ヘッダ行
                    row = m_xlsOutRowCount
                    ' Remembers where the current order starts so a later total or page break can
                    ' draw its box from here.
                    firstPrnRow = m_xlsOutRowCount
                    rpt.Cell("**受注No", 0, row).Value = sht.Cells(rowIdx, 3).Text
                    rpt.Cell("**得意先略名", 0, row).Value = sht.Cells(rowIdx, 4).Text
                    rpt.Cell("**受注日", 0, row).Value = sht.Cells(rowIdx, 6).Text
                    rpt.Cell("**担当略名", 0, row).Value = sht.Cells(rowIdx, 7).Text
                    ' firstPrnRow equals the counter here, so the range is a single row. With
                    ' StartRow 5 and counter 3, only row 7 gets a thin top line separating it from
                    ' the previous order.
                    rpt.Pos(1, m_Design_StartRow + firstPrnRow - 1, m_Design_Cols, m_Design_StartRow + (m_xlsOutRowCount - 1)).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                Else
                    '明細行
                    row = m_xlsOutRowCount - 1
                    ' Detail lines use the same counter-minus-one offset as total rows; quantities
                    ' and unit prices take the shared decimal formats, and amounts are shown as
                    ' whole numbers with thousands separators.
                    rpt.Cell("**受注数量", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**受注数量", 0, row).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    rpt.Cell("**受注単価", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**受注単価", 0, row).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    rpt.Cell("**受注金額", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**受注金額", 0, row).Attr.Format = "#,##0"
                    rpt.Cell("**仕入数量", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**仕入数量", 0, row).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    rpt.Cell("**仕入単価", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**仕入単価", 0, row).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                    rpt.Cell("**仕入金額", 0, row).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                    rpt.Cell("**仕入金額", 0, row).Attr.Format = "#,##0"
                    ' Copies spread columns 4 to 13 in the order of enmCol_M2: order item,
                    ' quantity, unit price and amount, then purchase date, supplier, item,
                    ' quantity, unit price and amount.
                    rpt.Cell("**受注品名", 0, row).Value = sht.Cells(rowIdx, 4).Text
                    rpt.Cell("**受注数量", 0, row).Value = sht.Cells(rowIdx, 5).Text
                    rpt.Cell("**受注単価", 0, row).Value = sht.Cells(rowIdx, 6).Text
                    rpt.Cell("**受注金額", 0, row).Value = sht.Cells(rowIdx, 7).Text
                    rpt.Cell("**仕入日", 0, row).Value = sht.Cells(rowIdx, 8).Text
                    rpt.Cell("**仕入先略名", 0, row).Value = sht.Cells(rowIdx, 9).Text
                    rpt.Cell("**仕入品名", 0, row).Value = sht.Cells(rowIdx, 10).Text
                    rpt.Cell("**仕入数量", 0, row).Value = sht.Cells(rowIdx, 11).Text
                    rpt.Cell("**仕入単価", 0, row).Value = sht.Cells(rowIdx, 12).Text
                    rpt.Cell("**仕入金額", 0, row).Value = sht.Cells(rowIdx, 13).Text
                End If

                ' Advances even after a total row, so the next header starts one offset further
                ' down the page.
                m_xlsOutRowCount += 1

                MDL_LU51_Main.m_frmSyori.CountUp(0)
                ' Lets the progress form process its clicks so CancelClicked can turn true during
                ' a long export.
                Application.DoEvents()
                If MDL_LU51_Main.m_frmSyori.CancelClicked Then
                    msgText = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Ends the page and report on the success path; Finally ends them again inside a Try
            ' whose exceptions are dropped.
            rpt.Page.End()
            rpt.Report.End()
            rpt = Nothing

            ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            Try
                ' Closes the report on every exit path, including cancel and failure; any
                ' exception here is ignored so the original message is still shown.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch exEnd As Exception
            End Try
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '------------------------------------------------------------------------------
    '   改ページ
    '   in    PI_MustKaiPage, PI_ForExcel
    '   out   PO_firstPrnRow
    '   ret   改ページ時：True
    '------------------------------------------------------------------------------
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ForExcel As Boolean, ByRef PO_firstPrnRow As Integer) As Boolean
        ' Returns True only when a new page was started. PO_firstPrnRow is reset to 0 so the
        ' caller's block start points at the top of the new page.
        Dim msgText As String = ""
        Dim ret As Boolean = False

        Try
            ' curRow is the sheet row the next line would use. For example, with StartRow 5 and
            ' PageRow 40, a break happens once the counter reaches 35.
            Dim curRow As Integer = m_xlsOutRowCount + m_Design_StartRow
            Dim rpt As AdvanceSoftware.VBReport.CellReport = XlsxReport1

            If PI_MustKaiPage Or curRow >= m_Design_PageRow Then
                ' Steps back to the last written row before drawing borders. In the example above
                ' the counter becomes 34, and PrintKeisen closes the box at row 5 + 33 = 38.
                m_xlsOutRowCount -= 1
                If PrintKeisen(PO_firstPrnRow, PI_ForExcel) < 0 Then Exit Try

                ' Starts the next sheet page and repeats the same template block, which brings
                ' back empty marker cells that are then refilled with the header texts.
                rpt.Page.Next(True)
                rpt.Page.Repeat(1, m_Design_PageRow)

                ' Unlike the first page in PrintData_Meisai, the title choice here covers all four
                ' report kinds, both total and detail.
                Select Case MDL_LU51_Main.m_Joken.Tyohyo
                    Case MDL_LU51_001.TyohyoSyu.JyuLineNoGokei
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            rpt.Cell("**タイトル", 0, 0).Value = "受注行No別売上・原価表（合計表）"
                        Else
                            rpt.Cell("**タイトル", 0, 0).Value = "受注行No別原価表（合計表）"
                        End If
                    Case MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            rpt.Cell("**タイトル", 0, 0).Value = "受注行No別売上・原価表（明細表）"
                        Else
                            rpt.Cell("**タイトル", 0, 0).Value = "受注行No別原価表（明細表）"
                        End If
                    Case MDL_LU51_001.TyohyoSyu.JyuNoGokei
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            rpt.Cell("**タイトル", 0, 0).Value = "受注No別売上・原価表（合計表）"
                        Else
                            rpt.Cell("**タイトル", 0, 0).Value = "受注No別原価表（合計表）"
                        End If
                    Case Else
                        If MDL_LU51_Main.m_Joken.UriTiahi Then
                            rpt.Cell("**タイトル", 0, 0).Value = "受注No別売上・原価表（明細表）"
                        Else
                            rpt.Cell("**タイトル", 0, 0).Value = "受注No別原価表（明細表）"
                        End If
                End Select
                rpt.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                rpt.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                rpt.Cell("**条件", 0, 0).Value = m_prtJoken
                rpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    rpt.Cell("**受注Noタイトル", 0, 0).Value = "受注No-行No"
                Else
                    rpt.Cell("**受注Noタイトル", 0, 0).Value = "受注No"
                End If
                If MDL_LU51_Main.m_Joken.UriTiahi Then
                    rpt.Cell("**受注日タイトル", 0, 0).Value = "売上日"
                    rpt.Cell("**受注数量タイトル", 0, 0).Value = "売上数量"
                    rpt.Cell("**受注単価タイトル", 0, 0).Value = "売上単価"
                    rpt.Cell("**受注金額タイトル", 0, 0).Value = "売上金額"
                Else
                    rpt.Cell("**受注日タイトル", 0, 0).Value = "受注日"
                    rpt.Cell("**受注数量タイトル", 0, 0).Value = "受注数量"
                    rpt.Cell("**受注単価タイトル", 0, 0).Value = "受注単価"
                    rpt.Cell("**受注金額タイトル", 0, 0).Value = "受注金額"
                End If

                ' Both offsets restart at 0 so that row addressing on the new page begins at the
                ' template's first data row.
                m_xlsOutRowCount = 0
                PO_firstPrnRow = 0
                ret = True
            End If

            rpt = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '------------------------------------------------------------------------------
    '   罫線出力
    '   in    PI_firstPrnRow, PI_ForExcel
    '   ret   ERR時：0以外、         OK時：0
    '------------------------------------------------------------------------------
    Private Function PrintKeisen(ByVal PI_firstPrnRow As Integer, ByVal PI_ForExcel As Boolean) As Integer
        ' Draws thin borders around a block of rows and returns 0, or -255 after an exception. The
        ' block runs from PI_firstPrnRow to the row before the current counter, both as offsets
        ' from m_Design_StartRow.
        Dim msgText As String = ""
        Dim ret As Integer = -255

        Try
            Dim rpt As AdvanceSoftware.VBReport.CellReport = XlsxReport1
            Dim lineThin As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
            Dim lineMedium As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Medium
            Dim col1 As Integer, row1 As Integer, col2 As Integer, row2 As Integer

            ' Total report kinds box only the last written row and ignore PI_firstPrnRow.
            If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoGokei Or MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                col1 = 1
                row1 = m_Design_StartRow + m_xlsOutRowCount - 1
                col2 = col1 + m_Design_Cols - 1
                row2 = row1
            Else
                ' Detail kinds box from the block start to the last written row. For example,
                ' StartRow 5, first row 2 and counter 6 give sheet rows 6 to 10.
                col1 = 1
                row1 = m_Design_StartRow + PI_firstPrnRow - 1
                col2 = col1 + m_Design_Cols - 1
                row2 = m_Design_StartRow + (m_xlsOutRowCount - 1)
            End If

            ' Draws right lines over every column of the block, giving the vertical separators
            ' inside the box.
            rpt.Pos(col1, row1, col2, row2).Attr.LineRight(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
            ' Printing, and every total kind, always closes the block with top and bottom lines;
            ' only detail kinds exported to Excel use the conditions below.
            If Not PI_ForExcel Or MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoGokei Or MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                rpt.Pos(col1, row1, col2, row1).Attr.LineTop(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
                rpt.Pos(col1, row2, col2, row2).Attr.LineBottom(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
            Else
                ' A block that starts at offset 0 is at the top of a page, so no top line is drawn
                ' there.
                If PI_firstPrnRow <> 0 Then
                    rpt.Pos(col1, row1, col2, row1).Attr.LineTop(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
                End If
                ' Skips the bottom line when the block ends on the row just before the page's last
                ' row. With PageRow 40 and row2 38, 39 equals 39, so no bottom line is drawn.
                If m_Design_PageRow - 1 <> row2 + 1 Then
                    rpt.Pos(col1, row2, col2, row2).Attr.LineBottom(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
                End If
            End If
            ' Outer left and right edges for the full height of the block.
            rpt.Pos(col1, row1, col1, row2).Attr.LineLeft(lineThin, AdvanceSoftware.VBReport.xlColor.Black)
            rpt.Pos(col2, row1, col2, row2).Attr.LineRight(lineThin, AdvanceSoftware.VBReport.xlColor.Black)

            ' Detail kinds also get a medium left line at the slip-number marker column, from
            ' offset -1 to counter minus 2.
            If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoMeisai Or MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                For row As Integer = -1 To m_xlsOutRowCount - 2
                    rpt.Cell("**伝票No", 0, row).Attr.LineLeft(lineMedium, AdvanceSoftware.VBReport.xlColor.Black)
                Next
            End If

            rpt = Nothing

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Report errors raised by the VBReport component are passed to the shared judgement routine in
    ''' Com02.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '---------------------------------------------------------------
    '   受注No検索
    '---------------------------------------------------------------
    Private Sub txtJyuNo_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening, txtJyuNoTo.DropDownOpening
        ' Cancels the normal drop-down and runs the F4 path instead, so clicking the side button
        ' opens the order lookup.
        e.Cancel = True
        Call txtJyuNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.F4))
    End Sub
    Private Sub txtJyuNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJyuNoFr.KeyDown, txtJyuNoTo.KeyDown
        ' Handles both the from and the to order-number boxes. Space or F4 opens the order lookup,
        ' and a successful selection writes the first chosen order number into the box that raised
        ' the event.
        Const ThisMethodName As String = "txtJyuNo_KeyDown"
        Dim msgText As String = ""
        Try

            Dim ctl As Ctl_GcColorText = sender
            ' Read-only boxes ignore the keys, so the lookup cannot change a locked value.
            If ctl.ReadOnly Then Exit Sub
            Dim lstData As New List(Of FK03Jyu.gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    e.Handled = True
                    ' Closes any lookup already open before a new one is shown.
                    FK03Jyu.EndSansyo()

                    ' A non-zero result from ShowSansyo (for example, the lookup being closed
                    ' without a choice) leaves the box unchanged.
                    If FK03Jyu.ShowSansyo(Me, lstData,
                        FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) <> 0 Then Exit Select
                    ctl.Text = lstData(0).JYU_NO
            End Select

            ' Leaves before the catch; the Finally block still runs but shows nothing because
            ' msgText is empty.
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtJyuYmdFr_Validated(sender As Object, e As System.EventArgs) Handles txtJyuYmdFr.Validated
        ' Compares trimmed texts as strings, not as dates, so it relies on both boxes using the
        ' same fixed layout. If the to date sorts before the from date, it is raised to match.
        Dim ctlFr As Ctl_GcColorDate = txtJyuYmdFr
        Dim ctlTo As Ctl_GcColorDate = txtJyuYmdTo
        If Trim(ctlTo.Text) < Trim(ctlFr.Text) Then
            ctlTo.Text = ctlFr.Text
        End If
    End Sub

    Private Sub txtJyuNoFr_Validated(sender As Object, e As System.EventArgs) Handles txtJyuNoFr.Validated
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        ' A positive alignment in the composite format left-pads with spaces to
        ' GC_DATA_NO_KETA_MAX characters. With a width of 8, "123" becomes five spaces and then
        ' "123"; longer text is not cut.
        txtJyuNoFr.Text = String.Format("{0, " & FKDef.GC_DATA_NO_KETA_MAX & "}", txtJyuNoFr.Text)

        ' Padding makes the string comparison follow numeric order for numbers up to that width. A
        ' to value lower than the from value is replaced by the from value.
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As System.EventArgs) Handles txtJyuNoTo.Validated
        ' Pads the to value the same way so its comparison against the from box stays consistent;
        ' no cross-check is done here.
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        txtJyuNoTo.Text = String.Format("{0, " & FKDef.GC_DATA_NO_KETA_MAX & "}", txtJyuNoTo.Text)
    End Sub

    '------------------------------------------------------------------------------
    '   INIファイル読込
    '   in    なし
    '   ret   ERR時：0以外、         OK時：0
    '------------------------------------------------------------------------------
    Private Function ReadIni() As Integer
        ' The Try body only sets success and leaves, so this always returns 0.
        Const ThisFncName As String = "ReadIni"
        Dim msgText As String = ""
        Dim ret As Integer = -255

        Try

            ret = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    '------------------------------------------------------------------------------
    '   INIファイル書込
    '   in    なし
    '   ret   ERR時：0以外、         OK時：0
    '------------------------------------------------------------------------------
    Private Function WriteIni() As Integer
        ' Like ReadIni, the body only sets success, so this always returns 0 and writes nothing.
        Const ThisFncName As String = "WriteIni"
        Dim msgText As String = ""
        Dim ret As Integer = -255

        Try

            ret = 0
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msgText &= ex.Message & vbCrLf
            msgText &= vbCrLf
            msgText &= sf.GetMethod().ReflectedType.ToString & vbCrLf
            msgText &= sf.GetMethod().Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function


    Private Sub radJyuNoGokei_CheckedChanged(sender As Object, e As System.EventArgs) Handles radJyuLineNoMeisai.CheckedChanged, radJyuLineNoGokei.CheckedChanged, radJyuNoMeisai.CheckedChanged, radJyuNoGokei.CheckedChanged
        ' Only the two line-number report kinds accept an item code. Switching to an order-number
        ' kind locks the box, removes it from the tab order, and clears both the code and its name
        ' label.
        If radJyuLineNoGokei.Checked Or radJyuLineNoMeisai.Checked Then
            txtHinCd.ReadOnly = False
            txtHinCd.TabStop = True
        Else
            txtHinCd.ReadOnly = True
            txtHinCd.TabStop = False
            txtHinCd.Text = ""
            lblHinRm.Text = ""
        End If
    End Sub

    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Walks the given containers recursively and turns on AllowDrop for the drop-down of every
        ' Ctl_GcColorText whose first side button is shown.
        Dim idx As Integer
        For idx = 0 To PI_Container.Length - 1
            For Each Child As Control In PI_Container(idx).Controls
                Select Case True
                    Case TypeOf Child Is Ctl_GcColorText
                        ' Boxes without side buttons are skipped, and only the first side button
                        ' decides whether the box is included.
                        If CType(Child, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(Child, Ctl_GcColorText).SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                'Nop
                            Else
                                CType(Child, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    ' Only Panel and GroupBox children are searched further; other nested
                    ' containers are left as they are.
                    Case TypeOf Child Is Panel, TypeOf Child Is GroupBox
                        If Child.HasChildren Then
                            Call InitChildCtrlAllowDrop(Child)
                        End If
                End Select
            Next
        Next
    End Sub
End Class
