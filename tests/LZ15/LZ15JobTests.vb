Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LZ15

    ''' <summary>
    ''' 商品履歴 (LZ15): one test per job of the screen, on the rows of db/data.sql (R0001: rental
    ''' slip 900002 of 山田建設 returned 12/05; R0003: repair 900001 at 修理センター).
    ''' </summary>
    <Collection("LG")>
    Public Class LZ15JobTests
        Implements IDisposable

        ''' <summary>
        ''' Captures FK01.gstrPgID when the instance is built for a test; Dispose restores it
        ''' afterwards, as in the other job test classes.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>The row whose slip number (DataNo column) is PI_DataNo and type PI_Type, or -1.</summary>
        Private Shared Function RowOf(ByVal s As LZ15Screen, ByVal PI_Type As String, ByVal PI_DataNo As String) As Integer
            ' Scans from the top and returns the first row whose column 13 and column 14 texts
            ' match exactly. Unlike LZ15Screen.Cells, these texts are not trimmed. A result of -1
            ' is why callers assert r >= 0 before they use the row.
            For r As Integer = 0 To s.Sheet.RowCount - 1
                If s.Sheet.Cells(r, 13).Text = PI_Type AndAlso s.Sheet.Cells(r, 14).Text = PI_DataNo Then Return r
            Next
            Return -1
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The program id and the second argument are handed to ListPrograms unchanged.
            ListPrograms.AssertStartsFromTheMenu("LZ15", "TZ15")
        End Sub

        <Fact>
        Public Sub Search_ListsRentalsSalesAndRepairs_WithTheUtilisation()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           ' With no period given, Search uses 202612..202612. Each field gets
                           ' focus before its text is set, so the screen's leave handling runs as
                           ' a user's typing would trigger it.
                           s.Search("R0001")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The product's name label is filled from the code typed in, which
                           ' shows the code was taken before the search ran.
                           Assert.Equal("電動ドリル", s.Ctl(Of Label)("lblHinRm").Text)
                           ' The rental of 1 lent 12/02 and returned 12/05: 4 working days.
                           Dim r As Integer = RowOf(s, "0R", "900002")
                           Assert.True(r >= 0)
                           ' Columns 0..8 of the rental row are joined with "|". The last value is
                           ' the days count: lent 12/02 and returned 12/05, counting both ends
                           ' gives 2, 3, 4 and 5, that is 4.
                           Assert.Equal("2026/12/02|貸出|山田建設|2026/12/05|済|900002|1|1|4", s.Cells(r, 0, 9))
                           ' The last row of the sheet is the totals row, marked in column 2.
                           Assert.Equal("＊　計　＊", s.Cells(s.Sheet.RowCount - 1, 2, 1))
                           ' Working days / stock days × 100 (stock 5 from 11/01), both shown.
                           Assert.EndsWith("%", s.Ctl(Of Label)("lblKadoRitu").Text)
                           Assert.EndsWith(" 日", s.Ctl(Of Label)("lblZaikoNissu").Text)
                           ' The working-days label must match the totals row's column 8 followed
                           ' by " 日", so the label and the grid cannot disagree.
                           Assert.Equal(s.Cells(s.Sheet.RowCount - 1, 8, 1) & " 日", s.Ctl(Of Label)("lblKadoNissu").Text)

                           ' A repair of R0003 (state 1) opens as a repair row.
                           s.Search("R0003")
                           ' Repairs are found by their own type code, "2S", rather than the
                           ' rental code "0R".
                           r = RowOf(s, "2S", "900001")
                           Assert.True(r >= 0)
                           Assert.Equal("2026/12/04|修理中|修理センター", s.Cells(r, 0, 3))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_WithoutTheRate_LeavesTheRateBlank()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           ' The check box is unticked before the search. The rental row is still
                           ' listed, but both the rate label and the stock-days label are left
                           ' empty.
                           s.Ctl(Of CheckBox)("chkCalKado").Checked = False
                           s.Search("R0001")
                           Assert.True(RowOf(s, "0R", "900002") >= 0)
                           Assert.Equal("", s.Ctl(Of Label)("lblKadoRitu").Text)
                           Assert.Equal("", s.Ctl(Of Label)("lblZaikoNissu").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           s.Search("R0001")
                           ' The preview's Excel output is expected at this fixed name in the temp
                           ' directory. Deleting it first means a file left by an earlier run
                           ' cannot make the test pass.
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "商品履歴.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           ' When the preview form appears, the script calls ExcelOutDirect on it.
                           ' The test then reads the workbook from the path above.
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' ScriptsDone is false if the preview never appeared to run its script.
                           ' The messages collected so far are given as the failure text.
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("R0001", ws.Cells("B2").Text)
                               Dim all As New List(Of String)
                               ' Dimension.Address spans the used range of the sheet. Collecting
                               ' every cell's text keeps the checks for the slip number and
                               ' customer independent of where the template places them.
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               Assert.Contains("900002", all)
                               Assert.Contains("山田建設", all)
                           End Using
                           ' Printing must leave an operation log row for LZ15 on terminal TLZ15
                           ' with SYORI equal to the parameter value 印刷.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LZ15' AND TANMATU = 'TLZ15' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           s.Search("R0001")
                           ' A GUID makes the name unique on every run, so File.Exists below can
                           ' only be true if this export wrote the file.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "LZ15_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ListPrograms.WithSaveDialog(outPath, Sub() s.Form.btnF11.PerformClick())
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim all As New List(Of String)
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               Assert.Contains("山田建設", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkKeepsThePrinterAndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           s.Search("R0001")
                           ' Emptying the grid here means the rental row can be found later only
                           ' if pressing OK in the settings dialog searched again.
                           s.Sheet.RowCount = 0
                           s.Driver.When(Of FRM_LZ15_002)(
                               Sub(d)
                                   ' The script adds a printer entry of its own and selects it as
                                   ' the last item. It then presses F5 in the dialog, which by
                                   ' this test's name stands for OK.
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Assert.True(RowOf(s, "0R", "900002") >= 0)
                           Dim prt As String = ""
                           ' The screen's start deleted the program's ini file. A
                           ' ZenkaiPrinterName of TestPrinter under the form's name can therefore
                           ' only come from this dialog's OK.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlip_OnlyWhenItsProgramIsNotShown()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           s.Search("R0001")
                           ' The row registers program D11 for this terminal and this process. The
                           ' screen should therefore see the slip's program as already shown and
                           ' refuse to open it, with the message checked below.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'D11', 1, @p2)",
                                        TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               ' The private handler is called directly with the rental row and
                               ' column 2. In the event arguments, the two False values say the
                               ' click is neither on the column header nor on the row header.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowOf(s, "0R", "900002"), 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal("売上入力は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' The totals row starts nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, s.Sheet.RowCount - 1, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               ' The count stays at 1: a double click on the totals row adds no
                               ' message and opens nothing.
                               Assert.Equal(1, s.Driver.Messages.Count)
                               ' Nor does the column header.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, True, False))
                               Ui.PumpFor(100)
                               Assert.Equal(1, s.Driver.Messages.Count)
                               Assert.True(s.Form.Enabled)
                           Finally
                               ' The active-program rows for this terminal are removed even when
                               ' an assertion fails, so D11 does not stay marked as shown for
                               ' later tests.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LZ15Screen
                           ' An empty product code gives the first message. The next search, with
                           ' the period running from 202612 back to 202601, gives the second.
                           s.Search("")
                           s.Search("R0001", "202612", "202601")
                           Assert.Equal("商品を指定してください / 期間の範囲指定が不正です", s.Driver.AllMessages())
                           ' Neither mistake may show the grid.
                           Assert.False(s.Ctl(Of Control)("spdMain").Visible)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
