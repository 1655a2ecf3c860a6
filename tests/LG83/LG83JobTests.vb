Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG83

    ''' <summary>
    ''' 得意先貸出追跡表 (LG83): one test per job of the screen, driven as a user drives it, on the
    ''' rows of db/data.sql; then the mistakes that the screen checks for.
    ''' </summary>
    <Collection("LG83")>
    Public Class LG83JobTests

        ''' <summary>
        ''' The rows s.Rows() must give, rows split by ' / ' and cells by '|': the customer line,
        ''' then one row per tracking code, with slip and product shown only on the first code under
        ''' them; DR-001 is the only code with a date in its last cell.
        ''' </summary>
        Private Const AllRows As String = "T8301|追跡建設|||| / ||8301|R0001|DR-001|2026/12/10 / ||||DR-002| / |||R0002|HS-001|"

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Only the start values are set, with no LG83Screen made, before the program is opened
            ' as the menu would open it.
            LG83Screen.Init()
            ProgramStart.AssertShows("LG83", "TLG83")
        End Sub

        <Fact>
        Public Sub Search_ListsTheTrackingCodesPerCustomerSlipAndLine()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           ' Print is out of use until a search lists rows.
                           Assert.False(s.Form.btnF10.Enabled)
                           s.Search("2026/12/01", "2026/12/31")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           ' A customer line, then one row per code; slip and product only where they change.
                           Assert.Equal(AllRows, s.Rows())
                           ' Behind the text, row 1's cells hold typed values: the slip as a
                           ' number in column 0 and a decimal 2 in column 9.
                           Assert.Equal(8301, CInt(s.Sheet.Cells(1, 0).Value))
                           Assert.Equal(2D, CDec(s.Sheet.Cells(1, 9).Value))
                           Assert.True(s.Form.btnF10.Enabled)
                           Assert.True(s.Form.btnF11.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_Conditions_NotReturnedOnly_Product_Slip()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Ctl(Of CheckBox)("chkOnlyMihen").Checked = True
                           s.Search("2026/12/01", "2026/12/31")
                           ' Not-returned only drops DR-001, the code with a date, so DR-002 is
                           ' now first under R0001 and shows the slip and product itself.
                           Assert.Equal("T8301|追跡建設|||| / ||8301|R0001|DR-002| / |||R0002|HS-001|", s.Rows())
                           s.Ctl(Of CheckBox)("chkOnlyMihen").Checked = False
                           s.Ctl(Of Control)("txtHinCd").Text = "R0002"
                           s.Search("2026/12/01", "2026/12/31")
                           ' Product R0002 leaves HS-001 alone, now showing slip 8301 on its own
                           ' row.
                           Assert.Equal("T8301|追跡建設|||| / ||8301|R0002|HS-001|", s.Rows())
                           s.Ctl(Of Control)("txtHinCd").Text = ""
                           ' Slip 9999 matches nothing, which gives the zero-rows message.
                           s.Ctl(Of Control)("txtDenNo").Text = "9999"
                           s.Search("2026/12/01", "2026/12/31")
                           s.Driver.Check()
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_DateRange_NoRows()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           ' From after To is refused; the next range is valid but holds no slips.
                           s.Search("2026/12/31", "2026/12/01")
                           s.Search("2025/01/01", "2025/01/31")
                           s.Driver.Check()
                           Assert.Equal("納品日の範囲指定が不正です / 集計結果は０件でした。", s.Driver.AllMessages())
                           ' Nothing listed yet: print and Excel are out of use.
                           Assert.False(s.Form.btnF10.Enabled)
                           Assert.False(s.Form.btnF11.Enabled)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' The first search enables F10 and F11; the second lists nothing, and then both keys
        ''' answer with a message, one each, rather than output the earlier rows.
        ''' </summary>
        <Fact>
        Public Sub F10_F11_AfterASearchWithNoRows_SayThereIsNothingToOutput()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Search("2026/12/01", "2026/12/31")
                           s.Ctl(Of Control)("txtDenNo").Text = "9999"
                           s.Search("2026/12/01", "2026/12/31")
                           s.Key(Keys.F10)
                           s.Key(Keys.F11)
                           s.Driver.Check()
                           Assert.Equal("集計結果は０件でした。 / 出力するデータがありません / 出力するデータがありません", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_Print_PreviewShowsTheReport_OrPrintsDirect()
            ' Declared outside Ui.Run so the saved preview is read after the screen is disposed.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "LG83_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Search("2026/12/01", "2026/12/31")
                           s.Driver.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   Ui.Member(Of AdvanceSoftware.VBReport.ReportDocument)(pv, "m_document").SaveAs(outFile)
                                   pv.Close()
                               End Sub)
                           s.Key(Keys.F10)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the preview")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           ' Without preview the report goes straight to the printer (the stand-in keeps it as a file).
                           s.Ctl(Of CheckBox)("chkPreview").Checked = False
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.True(File.Exists(Ui.Member(Of AdvanceSoftware.VBReport8.CellReport)(s.Form, "XlsxReport1").GetDocument("得意先貸出追跡表").FilePath))
                       End Using
                   End Sub)
            ' The report follows the grid: the customer on row 9 and the three codes on rows 10 to
            ' 12, with the condition line in row 3; HS-001 has no date, so its column 11 is empty.
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                Assert.Equal("0001", ws.Cells(2, 1).Text)
                Assert.Contains("納品日:2026/12/01～2026/12/31", ws.Cells(3, 1).Text)
                Assert.Equal("T8301", ws.Cells(9, 1).Text)
                Assert.Equal("8301", ws.Cells(10, 3).Text)
                Assert.Equal("R0001", ws.Cells(10, 7).Text)
                Assert.Equal("DR-001", ws.Cells(10, 10).Text)
                Assert.Equal("2026/12/10", ws.Cells(10, 11).Text)
                Assert.Equal("HS-001", ws.Cells(12, 10).Text)
                Assert.Equal("", ws.Cells(12, 11).Text)
            End Using
        End Sub

        <Fact>
        Public Sub F11_Excel_SavesTheListWhereTheUserSays()
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "LG83_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Search("2026/12/01", "2026/12/31")
                           ' The driver is made before F11 so its timer is already ticking when
                           ' the save dialog opens modally inside the key press; Answered is read
                           ' once F11 returns.
                           Using dlg As New FileDialogDriver(outFile)
                               s.Key(Keys.F11)
                               Assert.True(dlg.Answered)
                           End Using
                           ' Then the saved file is opened; this machine has no program that opens .xlsx (a message says so).
                       End Using
                   End Sub)
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                ' The same layout as the printed report, with DR-002, the second code, on row 11.
                Assert.Equal("T8301", ws.Cells(9, 1).Text)
                Assert.Equal("DR-002", ws.Cells(11, 10).Text)
            End Using
        End Sub

        ''' <summary>
        ''' Esc in the detail settings dialog must not search; F5 there keeps the chosen printer in
        ''' the ini file and searches again on the dates already typed.
        ''' </summary>
        <Fact>
        Public Sub Syosai_OkKeepsThePrinterAndSearchesAgain_CancelDoesNot()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Ctl(Of Control)("txtHaitYmdFr").Text = "2026/12/01"
                           s.Ctl(Of Control)("txtHaitYmdTo").Text = "2026/12/31"
                           s.Driver.When(Of FRM_LG83_002)(Sub(d) Ui.PressKey(d, Keys.Escape))
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           ' The list stays hidden until a search, so hidden here means the cancel
                           ' did not search.
                           Assert.False(s.Ctl(Of Control)("spdBody").Visible)
                           s.Driver.When(Of FRM_LG83_002)(
                               Sub(d)
                                   Dim cbo As Object = Ui.Find(Of Control)(d, "cboPrinter")
                                   ' The last printer in the list is chosen; the ini check at the
                                   ' end expects its name.
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           s.Driver.Check()
                           Assert.Equal(AllRows, s.Rows())
                       End Using
                   End Sub)
            ' Read after the screen is gone.
            Dim v As String = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LG83_001", "ZenkaiPrinterName", v)
            Assert.Equal("MiteRioPrinter", v)
        End Sub

        <Fact>
        Public Sub DenNo_F4_PicksASalesSlip()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           ' Filled inside the script and checked after F4 returns.
                           Dim ymd As String = ""
                           s.Driver.When(Of FRM_FK03_URI)(
                               Sub(d)
                                   ' The list opens on the last month's slips.
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       ' Makes the row of slip 8301 current; if it were listed
                                       ' twice the last one would win.
                                       If CStr(r.Cells("DEN_NO").Value) = "8301" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   ymd = CStr(grd.CurrentRow.Cells("DEN_YMD").FormattedValue)
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Dim den As Control = s.Ctl(Of Control)("txtDenNo")
                           den.Focus()
                           Ui.PressKey(den, Keys.F4)
                           s.Driver.Check()
                           Assert.Equal("8301", den.Text)
                           Assert.Equal("2026/12/05", ymd)    ' the slip date as the other lists show dates
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlipInSalesEntry_OnlyOnceAndNotForTheCustomerLine()
            Ui.Run(Sub()
                       Using s As New LG83Screen
                           s.Search("2026/12/01", "2026/12/31")
                           Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdBody")
                           ' The double-click handler is private, so it is fetched by reflection
                           ' and invoked with made-up click arguments.
                           Dim dbl As Reflection.MethodInfo = GetType(FRM_LG83_001).GetMethod("spdBody_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                           ' The customer line has no slip.
                           dbl.Invoke(s.Form, New Object() {spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 1, 0, 0, MouseButtons.Left, False, False)})
                           Assert.Empty(s.Driver.Messages)
                           ' Sales entry already shown on this terminal.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, 'TLG83', 'D11', 1, @p1)", TestEnv.KaiCd, Process.GetCurrentProcess().Id)
                           ' Row 1 is the first code's row, the one showing slip 8301.
                           dbl.Invoke(s.Form, New Object() {spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, 3, 0, 0, MouseButtons.Left, False, False)})
                           s.Driver.Check()
                           Assert.Equal("売上入力画面は表示中です。先に売上入力画面を閉じてください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
