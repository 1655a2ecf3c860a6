Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG04

    ''' <summary>
    ''' 日別在庫照会 (LG04): one test per job of the screen, on the rental slips and opening stock of
    ''' LgData (LG001: 5 in stock, 1 lent 12/02..12/05, 2 ordered for 12/03..12/10).
    ''' </summary>
    <Collection("LG")>
    Public Class LG04JobTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit creates the instance for a test, before LgEnv.Init sets the start values
        ''' of LG04, so Dispose can put back the id the test found.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>Puts the program id back as the test found it and takes the test's rows away.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
            ' Removes the seeded rows after every test, including tests where an assertion failed
            ' inside the screen.
            LG.LgData.Clear()
        End Sub

        ''' <summary>
        ''' LG001 sorts first and each product takes two rows, so LG002 starts at row 2 and LG003 at
        ''' row 4.
        ''' </summary>
        Private Const RowLG001 As Integer = 0

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init sets the company and connection that the C14_ACTIVE_PG queries of
            ' StartsFromCommandLine use.
            LG.LgEnv.Init("LG04")
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG04", "T04"), "FkHb_LG04.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Search_ShowsLentAndExpectedStockPerDay()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           ' The default radio radKikan1Week gives seven day columns,
                           ' 12/01..12/07.
                           s.Search("2026/12/01")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Two rows per product: its code, names and stock, then the lent quantity
                           ' and (second row) the expected stock of each day 12/01..12/07.
                           Assert.Equal(6, s.Sheet.RowCount)
                           Assert.Equal("LG001|LG試験ドリル|充電式", s.Cells(RowLG001, 2, 3))
                           ' Column 6 is the stock and columns 7..13 the lent units per day. 12/01
                           ' has none and 12/02 the 1 of slip 910002. 12/03..12/05 have that 1
                           ' plus the ordered 2 = 3, since the return day still counts. 12/06 and
                           ' 12/07 have only the order's 2.
                           Assert.Equal("5|0|1|3|3|3|2|2", s.Cells(RowLG001, 6, 8))
                           ' Each expected figure is the stock less that day's lent units: 5-0,
                           ' 5-1, 5-3, 5-3, 5-3, 5-2, 5-2.
                           Assert.Equal("5|4|2|2|2|3|3", s.Cells(RowLG001 + 1, 7, 7))
                           ' On loan 12/01..12/15: the stock of LG002 is 3 - 1 every day.
                           Assert.Equal("2|2|2|2|2|2|2", s.Cells(RowLG001 + 3, 7, 7))

                           ' Without the order balance and the return dates ahead, and for one product.
                           s.Ctl(Of CheckBox)("chkHtuData").Checked = False
                           ' The name filter typed by Search stays, so only LG001 is left among
                           ' the seeded products.
                           s.Ctl(Of Control)("txtHinCd").Text = "LG001"
                           s.Search("2026/12/01")
                           ' One product gives two rows.
                           Assert.Equal(2, s.Sheet.RowCount)
                           Assert.Equal("LG001", s.Cells(0, 2, 1))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_CountsAnEarlierMovementWithoutSlipClassInTheOpeningStock()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           ' LG003 (2 in stock) received 4 more on 11/15 by a movement with data number but no slip class.
                           TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN)" &
                                        " VALUES (@p0, '0001', 'LG003', '20261115', '20261115', '', 920001, '001', 4, @p1)", TestEnv.KaiCd, TestEnv.InpMan)
                           ' Same week from 12/01; the extra movement is dated 11/15, before the
                           ' period.
                           s.Search("2026/12/01")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("LG003", s.Cells(RowLG001 + 4, 2, 1))
                           ' Stock 6 is the opening 2 plus the 4 received. The lent 1 from 12/04
                           ' on is repair slip 910001 (12/04..12/08).
                           Assert.Equal("6|0|0|0|1|1|1|1", s.Cells(RowLG001 + 4, 6, 8))
                           ' Expected stock is 6 less the repair unit: 6 until 12/03, 5 from
                           ' 12/04.
                           Assert.Equal("6|6|6|5|5|5|5", s.Cells(RowLG001 + 5, 7, 7))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_LeavesOutAProductWhoseStockTakeIsOnThePeriodStart()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           ' LG001's stock was taken on 12/01 at warehouse 0001: from 12/01 its figures are not calculated.
                           TestEnv.Exec("INSERT INTO M53_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, ST_KAZN_YMD, INPMAN) VALUES (@p0, '0001', 'LG001', '20261201', @p1)", TestEnv.KaiCd, TestEnv.InpMan)
                           ' Clear does not touch M53_SOUKO_HIN, so the stock-take row is removed
                           ' here even when an assertion fails.
                           Try
                               s.Search("2026/12/01")
                               s.Driver.Check()
                               ' The first two columns of LG001 read 1 and 0, where LG002's read 0
                               ' and 0 (next assertion); this marks the product whose figures are
                               ' left out.
                               Assert.Equal("1|0|LG001", s.Cells(RowLG001, 0, 3))
                               ' Stock and all seven days show 0, instead of 5 and the lent
                               ' figures of the first test.
                               Assert.Equal("0|0|0|0|0|0|0|0", s.Cells(RowLG001, 6, 8))
                               Assert.Equal("0|0|LG002", s.Cells(RowLG001 + 2, 0, 3))
                           Finally
                               TestEnv.Exec("DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'LG001'", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_DayCellsShowTheirQuantitiesWhole()
            ' R0001 of db/data.sql from 12/01 (-12 expected on some days): every day cell's text fits its column.
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           ' R0001 is not a seeded product and txtHinmei stays empty. The screen
                           ' is driven directly rather than through Search, which would add the
                           ' LgData name filter.
                           s.Ctl(Of Control)("txtHinCd").Text = "R0001"
                           s.Ctl(Of RadioButton)("radKikan1Week").Checked = True
                           s.Ctl(Of Control)("txtKikanFr").Text = "2026/12/01"
                           s.Ctl(Of Button)("btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                           Dim texts As New List(Of String), cut As New List(Of String)
                           For r As Integer = 0 To s.Sheet.RowCount - 1
                               For c As Integer = 7 To s.Sheet.ColumnCount - 1
                                   Dim t As String = s.Sheet.Cells(r, c).Text
                                   texts.Add(t)
                                   ' The cell's own font is used when it has one, else the
                                   ' spread's. A text as wide as its column or wider counts as
                                   ' cut.
                                   If TextRenderer.MeasureText(t, If(s.Sheet.Cells(r, c).Font, spd.Font), System.Drawing.Size.Empty, TextFormatFlags.NoPadding).Width >= s.Sheet.Columns(c).Width Then cut.Add(t)
                               Next
                           Next
                           ' Makes sure the check saw the negative day figure, not only short
                           ' texts.
                           Assert.Contains("-12", texts)
                           Assert.Empty(cut)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheProductSchedule_OnlyWhenNotShownAlready()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Search("2026/12/01")
                           ' HWND 1 and this process id register LG01 as already shown on this
                           ' terminal, which the screen checks before starting the schedule.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'LG01', 1, @p2)",
                                        TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               ' Calls the private handler directly with row 0, column 2 (LG001's
                               ' code cell), as a double-click there would.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowLG001, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal("商品予定表は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' The second row of a product (no code) starts nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowLG001 + 1, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               ' Still only the one message from before: the handler neither warns
                               ' nor starts anything on the second row.
                               Assert.Equal(1, s.Driver.Messages.Count)
                           Finally
                               ' Removes this registration even when an assertion fails, before
                               ' the screen closes.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_StartsTheProductScheduleOfThatProduct()
            ' The programs start each other by their exe names, from the program folder (the menu's).
            Dim cwd As String = Environment.CurrentDirectory
            ' Zero means no LG01 process was found, so Finally kills nothing.
            Dim pid As Integer = 0
            Try
                Environment.CurrentDirectory = TestEnv.BinDir
                Ui.Run(Sub()
                           Using s As New LG04Screen
                               s.Search("2026/12/01")
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain"), New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowLG001, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               s.Driver.Check()
                               Assert.Equal("", s.Driver.AllMessages())
                           End Using
                       End Sub)
                ' FkHb_LG01.exe shows its screen (for LG001, searched) and registers it on this terminal.
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim dt As DataTable
                Do
                    ' The terminal TLG04 is "T" & "LG04" as set by LgEnv.Init; polls every 200 ms
                    ' for up to 60 seconds.
                    dt = TestEnv.Query("SELECT PROCESS_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLG04' AND PG_ID = 'LG01' AND HWND <> 0", TestEnv.KaiCd)
                    If dt.Rows.Count > 0 OrElse sw.Elapsed.TotalSeconds > 60 Then Exit Do
                    Threading.Thread.Sleep(200)
                Loop
                Assert.Equal(1, dt.Rows.Count)
                ' The registered process id is kept so Finally can end LG01.
                pid = CInt(dt.Rows(0)(0))
                ' One 検索 log row shows that LG01 ran its search on start.
                Assert.Equal(1, TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND TANMATU = 'TLG04' AND PG_ID = 'LG01' AND SYORI = N'検索'", TestEnv.KaiCd).Rows.Count)
            Finally
                Environment.CurrentDirectory = cwd
                If pid <> 0 Then
                    Try
                        ' GetProcessById throws ArgumentException when the process has already
                        ' exited; that case needs nothing more.
                        Process.GetProcessById(pid).Kill()
                    Catch ex As ArgumentException
                    End Try
                End If
                ' Clears LG01's registration for terminal TLG04 whether or not it was found.
                TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLG04'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub F10_SavesTheStockAsExcel()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Ctl(Of Control)("txtHinCd").Text = "LG001"
                           s.Search("2026/12/01")
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg04_out.xlsx")
                           ' Deleting first keeps the wait below from seeing a file of an earlier
                           ' run.
                           IO.File.Delete(file)
                           ' Arms the dialog answer before F10, since its timer only acts on a
                           ' dialog that is open while it ticks.
                           LG.LgEnv.SaveAs(file)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           ' The file can exist before the screen has finished; the extra pump
                           ' lets it finish and show any message for Check.
                           Ui.PumpFor(300)
                           s.Driver.Check()
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' B2 holds the period text.
                               Assert.Equal("期間：2026/12/01～2026/12/08", CStr(ws.Cells("B2").Value))
                               ' Data starts at row 9. Column F is the stock, G is 12/01 and H is
                               ' 12/02, and the product's second row is row 10.
                               Assert.Equal("LG001", CStr(ws.Cells("B9").Value))
                               Assert.Equal("LG試験ドリル", CStr(ws.Cells("C9").Value))
                               Assert.Equal("5", CStr(ws.Cells("F9").Value))
                               ' 12/02: 1 lent, 4 expected in stock.
                               Assert.Equal("1", CStr(ws.Cells("H9").Value))
                               Assert.Equal("4", CStr(ws.Cells("H10").Value))
                           End Using
                           Dim v As String = ""
                           ' The saved path is remembered in the program's ini file, under the
                           ' form's name.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "XlsPath", v)
                           Assert.Equal(file, v)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           ' An empty start date, then no end date for a given period, then an end
                           ' before the start: one message each, in this order.
                           s.Search("")
                           s.Search("2026/12/10", "radKikanSitei", "")
                           s.Search("2026/12/10", "radKikanSitei", "2026/12/01")
                           Assert.Equal("期間の開始日を入力してください / 期間の終了日を入力してください / 期間の終了日は開始日以降を指定してください", s.Driver.AllMessages())

                           s.Search("2026/12/01")
                           ' Cleared so that Messages(0) below is the template message.
                           s.Driver.Messages.Clear()
                           ' A template name with no file behind it.
                           s.Form.m_ExcelTemplateNm = "FkHb_ListFmtLG04_none.xlsx"
                           ' Answers the save dialog in case it comes before the template check.
                           LG.LgEnv.SaveAs(Path.Combine(LG.LgEnv.WorkDir, "lg04_none.xlsx"))
                           Ui.PressKey(s.Form, Keys.F10)
                           ' Waits up to 20 seconds for the message.
                           Ui.Pump(Function() s.Driver.Messages.Count > 0, 20000, "the message")
                           Assert.StartsWith("デザインファイルがありません", s.Driver.Messages(0))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PeriodChoice_AndClose_KeepTheOptions()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Ctl(Of RadioButton)("radKikanSitei").Checked = True
                           ' A given period makes the end date editable; a fixed length locks the
                           ' box.
                           Assert.False(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           s.Ctl(Of RadioButton)("radKikan1Month").Checked = True
                           Assert.True(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           ' Unchecked before closing, so the close stores the choice.
                           s.Ctl(Of CheckBox)("chkHtuData").Checked = False
                       End Using
                       ' False keeps the ini file and skips seeding, so the screen reads the
                       ' settings the first screen stored.
                       Using s As New LG04Screen(False)
                           Assert.False(s.Ctl(Of CheckBox)("chkHtuData").Checked)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
