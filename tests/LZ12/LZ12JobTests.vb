Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LZ12

    ''' <summary>
    ''' 商品台帳 (LZ12): one test per job of the screen, on the rows of db/data.sql (A0001 in
    ''' warehouse 0001 本社倉庫: sold 10 on slip 8201 of 12/08; the book stock leaves the rental
    ''' products R0001..R0003 out) and an opening stock of A0001 that the tests put in (20 on 11/01).
    ''' </summary>
    <Collection("LG")>
    Public Class LZ12JobTests
        Implements IDisposable

        ''' <summary>
        ''' Runs each job of the LZ12 item-ledger screen through LZ12Screen against the seeded
        ''' database, plus one opening-stock row for A0001 that each test instance adds. The
        ''' constructor calls Undo before inserting that row, so a row left behind by an earlier
        ''' failed run is not doubled. Dispose calls Undo again and puts back the program id kept in
        ''' m_pgId. RowOf finds a slip's row by its number, and the tests compare cells, sheet
        ''' names, the saved printer and exported workbooks. A test that adds a C14_ACTIVE_PG row
        ''' deletes it in Finally.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub New()
            Undo()
            ' Zero data No, empty slip kind, warehouse 0001 and quantity 20 are the values Undo
            ' matches on when it deletes this row.
            TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN) VALUES (@p0, '0001', 'A0001', '20261101', '20261101', '', 0, '002', 20, '9999')", TestEnv.KaiCd)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            FK01.gstrPgID = m_pgId
        End Sub

        Private Shared Sub Undo()
            ' Matches only the inserted row's key values, so seeded rows of A0001 with another
            ' slip kind, data No or date are kept.
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND SOUKO_CD = '0001' AND HIN_CD = 'A0001' AND DEN_BNR_CD = '' AND DATA_NO = 0 AND DEN_YMD = '20261101'", TestEnv.KaiCd)
        End Sub

        ''' <summary>The row whose slip number (column 3) is PI_DenNo, or -1.</summary>
        Private Shared Function RowOf(ByVal s As LZ12Screen, ByVal PI_DenNo As String) As Integer
            For r As Integer = 0 To s.Sheet.RowCount - 1
                ' Compares the zero-based column 2 text exactly, and the first match wins.
                If s.Sheet.Cells(r, 2).Text = PI_DenNo Then Return r
            Next
            Return -1
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LZ12", "TZ12")
        End Sub

        <Fact>
        Public Sub Search_ListsTheCarryOverMovementsAndTotal()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("A0001", "A0001")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The sheet is named warehouse name, underscore, product name.
                           Assert.Equal("本社倉庫_ボールペン黒", s.Sheet.SheetName)
                           ' Row 0 is the carry-over row.
                           Assert.Equal("【繰越】", s.Cells(0, 1, 1))
                           Dim r As Integer = RowOf(s, "8201")
                           ' Greater than zero, because row 0 is the carry-over.
                           Assert.True(r > 0)
                           ' Date, customer and slip number from column 0.
                           Assert.Equal("2026/12/08|追跡建設|8201", s.Cells(r, 0, 3))
                           Dim last As Integer = s.Sheet.RowCount - 1
                           Assert.Equal("＊　ボールペン黒計　＊", s.Cells(last, 1, 1))
                           ' The balance: opening less the period's sales, plus its purchases and receipts (the
                           ' stock slip 4101 of 12/10), less its issues.
                           Dim total As Func(Of Integer, Decimal) = Function(c) CDec(s.Sheet.Cells(last, c).Value)
                           ' Row 0 column 12 is the carry-over balance and the last row holds the
                           ' period totals; a carry-over of 20 with 10 sold and nothing else would
                           ' end at 20 - 10 = 10.
                           Assert.Equal(CDec(s.Sheet.Cells(0, 12).Value) - total(7) + total(9) + total(10) - total(11), total(12))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_FromASlipsDeliveryDay_CarriesTheSlipOver()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("A0001", "A0001")
                           ' The ending balance over the full period, which a later start date
                           ' must not change.
                           Dim closing As Decimal = CDec(s.Sheet.Cells(s.Sheet.RowCount - 1, 12).Value)
                           ' Slip 1101 of 12/01 (delivered 12/02) is before a period from 12/02: in its carry-over.
                           s.Search("A0001", "A0001", "2026/12/02", "2026/12/31")
                           ' Slip 1101 is no longer a row, and the unchanged ending balance below
                           ' shows it moved into the carry-over rather than being dropped.
                           Assert.Equal(-1, RowOf(s, "1101"))
                           Assert.Equal(closing, CDec(s.Sheet.Cells(s.Sheet.RowCount - 1, 12).Value))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("A0001", "A0001")
                           ' Deleting the fixed output file first ensures that the workbook opened
                           ' below was written by this F10.
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "商品台帳.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' B3 is the product code in page 1's header.
                               Assert.Equal("A0001", ws.Cells("B3").Text)
                               Dim all As New List(Of String)
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               Assert.Contains("【繰越】", all)
                               Assert.Contains("追跡建設", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("A0001", "A0001")
                           ' A fresh GUID in the name keeps a repeated run from finding an older
                           ' export.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "LZ12_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ListPrograms.WithSaveDialog(outPath, Sub() s.Form.btnF11.PerformClick())
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim all As New List(Of String)
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               Assert.Contains("追跡建設", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkSetsTheConditionsAndPrinter_AndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("R0001", "R0003")
                           ' The sheet count is taken before the dialog; the book stock leaves the
                           ' three rental products out, so leaving out products without movement
                           ' must remove sheets.
                           Dim sheets As Integer = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain").Sheets.Count
                           s.Driver.When(Of FRM_LZ12_002)(
                               Sub(d)
                                   ' Products without movement in the period are left out.
                                   Ui.Find(Of CheckBox)(d, "chkJogai_Hassei0").Checked = True
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' The dialog's OK searches again, so the sheets change without clicking
                           ' 集計.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Assert.True(s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain").Sheets.Count < sheets)
                           Dim prt As String = ""
                           ' The printer saved by OK under the form's name.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_EndZeroLeftOut_KeepsAProductThatHoldsItsOpeningStock()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           ' R0003: the opening stock of 2 (F02's row) and, in the book stock, no movement.
                           s.Search("R0003", "R0003")
                           s.Driver.When(Of FRM_LZ12_002)(
                               Sub(d)
                                   ' Leaves out products whose ending balance is zero; R0003 ends
                                   ' at its opening 2, so it must stay.
                                   Ui.Find(Of CheckBox)(d, "chkJogai_EndZan0").Checked = True
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Assert.Equal("本社倉庫_発電機2kVA", s.Sheet.SheetName)
                           ' Column 12 of the last row is the ending balance, which is the opening
                           ' 2 because there is no movement.
                           Assert.Equal(2D, CDec(s.Sheet.Cells(s.Sheet.RowCount - 1, 12).Value))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlip_OnlyWhenItsProgramIsNotShown()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           s.Search("A0001", "A0001")
                           ' Marks D11 as shown on this terminal; the double-click on sale slip
                           ' 8201 must then be refused with the message asserted below.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'D11', 1, @p2)",
                                        TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowOf(s, "8201"), 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal("売上入力は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' The carry-over row starts nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               ' Still one message, so the carry-over double-click added none.
                               Assert.Equal(1, s.Driver.Messages.Count)
                               Assert.True(s.Form.Enabled)
                           Finally
                               ' Deleted in Finally so that a failed assertion does not leave D11
                               ' marked as shown for later tests.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           ' Three bad searches: an empty period start, a reversed period and a
                           ' reversed product range, each raising one message in that order.
                           s.Search("R0001", "R0001", "", "2026/12/31")
                           s.Search("R0001", "R0001", "2026/12/31", "2026/12/01")
                           s.Search("R0003", "R0001")
                           Assert.Equal("期間を指定してください / 期間の範囲指定が不正です / 商品の範囲指定が不正です", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_WithTheFirstProductLeftOut_StartsOnPageOne()
            Ui.Run(Sub()
                       Using s As New LZ12Screen
                           ' On 11/12 only A0002 moves (slip 18102): A0001, the first product, has no movement.
                           s.Search("A0001", "A0002", "2026/11/12", "2026/11/12")
                           s.Driver.When(Of FRM_LZ12_002)(
                               Sub(d)
                                   ' Products without movement in the period are left out.
                                   Ui.Find(Of CheckBox)(d, "chkJogai_Hassei0").Checked = True
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' OK searches again with products without movement left out, so only
                           ' A0002 remains to be printed.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "商品台帳.xlsx")
                           ' The stale preview file is deleted after the new search and before F10
                           ' writes it.
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               ' B3 on page 1 must show A0002, the first product printed, not
                               ' A0001, which was left out.
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' Page 1 has the first printed product, with its header.
                               Assert.Equal("A0002", ws.Cells("B3").Text)
                           End Using
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
