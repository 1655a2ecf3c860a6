Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports MiteRio.Tests.LG83
Imports OfficeOpenXml
Imports Xunit

Namespace LG84

    ''' <summary>
    ''' 商品追跡表 (LG84): one test per job of the screen, driven as a user drives it, on the rows of
    ''' db/data.sql; then the mistakes that the screen checks for.
    ''' </summary>
    <Collection("LG84")>
    Public Class LG84JobTests

        ''' <summary>
        ''' The expected Rows() of a search over the whole month, in LG84Screen's column order: each
        ''' product heads a row with only its code and name filled, followed by one row per tracking
        ''' code with its delivery date, customer, return date (filled only for DR-001) and slip.
        ''' </summary>
        Private Const AllRows As String = "R0001|電動ドリル||||| / ||DR-001|2026/12/05|T8301|2026/12/10|8301 / ||DR-002|2026/12/05|T8301||8301 / R0002|高所作業台||||| / ||HS-001|2026/12/05|T8301||8301"

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init puts the LG84 start values and connection in place and clears the terminal's
            ' rows before AssertShows starts the built exe as a separate process.
            LG84Screen.Init()
            ProgramStart.AssertShows("LG84", "TLG84")
        End Sub

        <Fact>
        Public Sub Search_ListsTheTrackingCodesPerProduct()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           ' Print is off before any search; the asserts after the search expect
                           ' both print and Excel on.
                           Assert.False(s.Form.btnF10.Enabled)
                           s.Search("2026/12/01", "2026/12/31")
                           ' A successful search must leave the driver with no message at all.
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal(AllRows, s.Rows())
                           ' Column 0 is not part of Rows(); on row 1, the first code row under
                           ' the R0001 heading, it holds 8301 as a number.
                           Assert.Equal(8301, CInt(s.Sheet.Cells(1, 0).Value))
                           Assert.True(s.Form.btnF10.Enabled)
                           Assert.True(s.Form.btnF11.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_Conditions_PeriodAfterTheReturn_NotReturnedOnly_Code_Slip()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           ' DR-001 came back on 2026/12/10: it is not lent any more after that.
                           s.Search("2026/12/11", "2026/12/31")
                           ' R0001's heading stays because DR-002 is still listed under it.
                           Assert.Equal("R0001|電動ドリル||||| / ||DR-002|2026/12/05|T8301||8301 / R0002|高所作業台||||| / ||HS-001|2026/12/05|T8301||8301", s.Rows())
                           ' Both boxes keep their values for the next search; with the code set
                           ' to HS-001, only that code and its product heading remain.
                           s.Ctl(Of CheckBox)("chkOnlyMihen").Checked = True
                           s.Ctl(Of Control)("txtTuisekiCd").Text = "HS-001"
                           s.Search("2026/12/01", "2026/12/31")
                           Assert.Equal("R0002|高所作業台||||| / ||HS-001|2026/12/05|T8301||8301", s.Rows())
                           ' The code box is emptied but the not-returned box stays checked; slip
                           ' 9999 matches none of the rows, so the search ends in a message
                           ' instead of a list.
                           s.Ctl(Of Control)("txtTuisekiCd").Text = ""
                           s.Ctl(Of Control)("txtDenNo").Text = "9999"
                           s.Search("2026/12/01", "2026/12/31")
                           s.Driver.Check()
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ThenASearchWithNoRows_ClearsTheListAndDisablesPrintAndExcel()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           ' A full list comes first, so the test can show that an empty search
                           ' replaces it.
                           s.Search("2026/12/01", "2026/12/31")
                           Assert.True(s.Form.btnF10.Enabled)
                           s.Ctl(Of Control)("txtDenNo").Text = "9999"
                           s.Search("2026/12/01", "2026/12/31")
                           s.Driver.Check()
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                           ' After the empty search, the grid has zero rows and print and Excel
                           ' are off again, so nothing stale can be output.
                           Assert.Equal(0, s.Sheet.RowCount)
                           Assert.False(s.Form.btnF10.Enabled)
                           Assert.False(s.Form.btnF11.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistake_ReversedPeriod_IsRefused()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           ' From is later than To; the screen refuses it with a message, and
                           ' print stays off because no list was made.
                           s.Search("2026/12/31", "2026/12/01")
                           s.Driver.Check()
                           Assert.Equal("貸出中期間の範囲指定が不正です", s.Driver.AllMessages())
                           Assert.False(s.Form.btnF10.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_Print_PreviewShowsTheReport()
            ' A unique file name in the temp folder keeps this test from reading a report from
            ' another run.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "LG84_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           s.Search("2026/12/01", "2026/12/31")
                           ' The handler saves the preview's report document, which is read from
                           ' its private m_document field, to outFile, and then closes the preview
                           ' so the test can continue.
                           s.Driver.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   Ui.Member(Of AdvanceSoftware.VBReport.ReportDocument)(pv, "m_document").SaveAs(outFile)
                                   pv.Close()
                               End Sub)
                           s.Key(Keys.F10)
                           ' Waits up to 20 seconds until the driver has run the script, that is,
                           ' until the report has been saved and the preview closed.
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the preview")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                       End Using
                   End Sub)
            ' The file is read after the screen is disposed; the report keeps the grid's order:
            ' R0001 on row 9, DR-001 with its return date on row 10, and HS-001 on row 13.
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                Assert.Equal("0001", ws.Cells(2, 1).Text)
                Assert.Equal("R0001", ws.Cells(9, 1).Text)
                Assert.Equal("DR-001", ws.Cells(10, 3).Text)
                Assert.Equal("2026/12/10", ws.Cells(10, 5).Text)
                Assert.Equal("HS-001", ws.Cells(13, 3).Text)
            End Using
        End Sub

        <Fact>
        Public Sub F11_Excel_SavesTheListWhereTheUserSays()
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "LG84_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           s.Search("2026/12/01", "2026/12/31")
                           ' The driver answers the save dialog with outFile; Answered proves that
                           ' F11 really opened the dialog.
                           Using dlg As New FileDialogDriver(outFile)
                               s.Key(Keys.F11)
                               Assert.True(dlg.Answered)
                           End Using
                       End Using
                   End Sub)
            ' The saved sheet uses the report's layout: R0001 on row 9, and its second code,
            ' DR-002, on row 11.
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                Assert.Equal("R0001", ws.Cells(9, 1).Text)
                Assert.Equal("DR-002", ws.Cells(11, 3).Text)
            End Using
        End Sub

        <Fact>
        Public Sub Syosai_OkKeepsThePrinterAndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           ' Only the period is set, with no search: the AllRows check below shows
                           ' that OK on the detail dialog starts the search itself.
                           s.Ctl(Of Control)("txtKikanYmdFr").Text = "2026/12/01"
                           s.Ctl(Of Control)("txtKikanYmdTo").Text = "2026/12/31"
                           ' The handler chooses the last printer of FRM_LG84_002's combo box and
                           ' presses F5 to confirm.
                           s.Driver.When(Of FRM_LG84_002)(
                               Sub(d)
                                   Dim cbo As Object = Ui.Find(Of Control)(d, "cboPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           s.Driver.Check()
                           Assert.Equal(AllRows, s.Rows())
                       End Using
                   End Sub)
            ' Read after the screen is closed: the chosen printer must be written to the program's
            ' ini file, under ZenkaiPrinterName in section FRM_LG84_001.
            Dim v As String = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LG84_001", "ZenkaiPrinterName", v)
            Assert.Equal("MiteRioPrinter", v)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlipInSalesEntry_NotForTheProductLine()
            Ui.Run(Sub()
                       Using s As New LG84Screen
                           s.Search("2026/12/01", "2026/12/31")
                           Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdBody")
                           ' The handler is private, so it is invoked through reflection with
                           ' hand-made click arguments: first row 0 (a product heading), then row
                           ' 1, column 3 (a code row).
                           Dim dbl As Reflection.MethodInfo = GetType(FRM_LG84_001).GetMethod("spdBody_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                           dbl.Invoke(s.Form, New Object() {spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 1, 0, 0, MouseButtons.Left, False, False)})
                           ' A double-click on a product heading does nothing, so the driver has
                           ' no message.
                           Assert.Empty(s.Driver.Messages)
                           ' A D11 row with a nonzero HWND for this terminal makes the screen see
                           ' sales entry as already open, so the double-click on the code row is
                           ' refused with a message.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, 'TLG84', 'D11', 1, @p1)", TestEnv.KaiCd, Process.GetCurrentProcess().Id)
                           dbl.Invoke(s.Form, New Object() {spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, 3, 0, 0, MouseButtons.Left, False, False)})
                           s.Driver.Check()
                           Assert.Equal("売上入力画面は表示中です。先に売上入力画面を閉じてください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
