Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG01

    ''' <summary>
    ''' 商品予定表 (LG01): one test per job of the screen, on the rental slips and opening stock of
    ''' LgData (LG001: 5 in stock, 売上 910002 returned 12/05, 受注 910001 for 12/03..12/10).
    ''' </summary>
    <Collection("LG")>
    Public Class LG01JobTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance of this class for each test, so this field holds the program
        ''' id that was in force before that test. The "LG" collection keeps these classes from
        ''' running in parallel while they share the FK01 globals and database rows.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>Puts the program id back as the test found it and takes the test's rows away.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
            ' Removes the seeded slips and stock so the next test starts from its own seed.
            LG.LgData.Clear()
        End Sub

        ''' <summary>
        ''' Runs FkHb_LG01.exe as the menu would, with terminal T01, and only checks that its screen
        ''' appears.
        ''' </summary>
        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LG.LgEnv.Init("LG01")
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG01", "T01"), "FkHb_LG01.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Start_WithTheCommandLineOfLG04_ShowsThatProduct()
            ' 日別在庫照会 starts it with: 0 HinCd SoukoCd KikanFr 0 HtuData HenYmd period KikanTo.
            LG.LgEnv.Init("LG01")
            ' The argument string follows LG04's layout: product R0001, warehouse ZZZZZ and start
            ' 20261201. Only the start is checked here.
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG01", "T01", "0  R0001 ZZZZZ 20261201 0  1 1 1 2027/01/15"), "FkHb_LG01.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Search_ShowsTheProductsSlipsAndExpectedStock()
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           ' Default search: product LG001, one-week period from 12/01, so grid
                           ' columns 8 to 14 are 12/01 to 12/07.
                           s.Search("2026/12/01")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("LG試験ドリル", s.Ctl(Of Label)("lblHinRm").Text)
                           ' Cells(row, 1, 7) joins columns 1 to 7. Row 0 is the returned sale
                           ' slip and row 1 is the open order.
                           Assert.Equal("返済|売No.910002|LG0001|LG試験建設|2026/12/02|2026/12/05|本社倉庫", s.Cells(0, 1, 7))
                           Assert.Equal("受残|受No.910001|LG0001|LG試験建設|2026/12/03|2026/12/10|本社倉庫", s.Cells(1, 1, 7))
                           ' Days 12/01..12/07 from column 8: lent, returned on 12/05, ordered from 12/03.
                           Assert.Equal("|1|1|1|1||", s.Cells(0, 8, 7))
                           Assert.Equal("||2|2|2|2|2", s.Cells(1, 8, 7))
                           Assert.Equal("貸出", s.Cells(2, 4, 1))
                           ' Row 2 totals rows 0 and 1 per day. For example, 12/03 is 1 + 2 = 3,
                           ' 12/06 is 0 + 2 = 2, and 12/01 is empty because nothing is lent that
                           ' day.
                           Assert.Equal("|1|3|3|3|2|2", s.Cells(2, 8, 7))
                           Assert.Equal("(開始数 5)|予定在庫", s.Cells(6, 3, 2))
                           ' Expected stock is the opening 5 minus row 2's total. For example,
                           ' 12/02 is 5 - 1 = 4 and 12/03 is 5 - 3 = 2.
                           Assert.Equal("5|4|2|2|2|3|3", s.Cells(6, 8, 7))

                           ' Without the return dates ahead, the order line stays lent to the period's end.
                           s.Ctl(Of CheckBox)("chkHenYmd").Checked = False
                           ' The one-month choice gives 8 fixed columns plus one per December day:
                           ' 8 + 31 = 39.
                           s.Search("2026/12/01", "radKikan1Month")
                           Assert.Equal(8 + 31, s.Sheet.ColumnCount)
                           ' Column 8 + 30 is 12/31, past the order's 12/10 end. The order still
                           ' counts 2 there because return dates are ignored.
                           Assert.Equal("2", s.Sheet.Cells(1, 8 + 30).Text.Trim())
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' A cell's text counts as cut when its measured width, with no padding, reaches the column
        ''' width. When the cell has no font of its own, the spread's font is used.
        ''' </summary>
        <Fact>
        Public Sub Search_DayCellsShowTheirQuantitiesWhole()
            ' R0002 of db/data.sql over December (13 lent on some days): every day cell's text fits its column.
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           s.Search("2026/12/01", "radKikan1Month", PI_HinCd:="R0002")
                           Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                           Dim texts As New List(Of String), cut As New List(Of String)
                           For r As Integer = 0 To s.Sheet.RowCount - 1
                               For c As Integer = 8 To s.Sheet.ColumnCount - 1
                                   Dim t As String = s.Sheet.Cells(r, c).Text
                                   texts.Add(t)
                                   If TextRenderer.MeasureText(t, If(s.Sheet.Cells(r, c).Font, spd.Font), System.Drawing.Size.Empty, TextFormatFlags.NoPadding).Width >= s.Sheet.Columns(c).Width Then cut.Add(t)
                               Next
                           Next
                           ' Requiring "13" makes sure a two-digit quantity is among the texts
                           ' measured.
                           Assert.Contains("13", texts)
                           Assert.Empty(cut)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlipsProgram_OnlyWhenNotShownAlready()
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           s.Search("2026/12/01")
                           For Each pg As String In New String() {"D06", "D11", "D61"}
                               ' A C14_ACTIVE_PG row for this terminal and process marks D06, D11
                               ' and D61 as already shown. The double-click must then answer with
                               ' a message instead of starting the program.
                               TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, @p2, 1, @p3)",
                                            TestEnv.KaiCd, FK01.gstrTanmatu, pg, Process.GetCurrentProcess().Id)
                           Next
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               For Each r As Integer In New Integer() {0, 1, 2}
                                   ' Calls the private double-click handler through reflection for
                                   ' rows 0, 1 and 2, all at column 2.
                                   Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, r, 2, 0, 0, MouseButtons.Left, False, False))
                                   Ui.PumpFor(100)
                               Next
                               ' 返済 → 売上入力, 受残 → 見積受注入力; the total row (no slip) starts nothing.
                               Assert.Equal("売上入力は表示中です。先に閉じてください / 見積受注入力は表示中です。先に閉じてください", s.Driver.AllMessages())
                           Finally
                               ' Deleting in Finally keeps later tests from seeing these programs
                               ' as shown.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_SavesTheScheduleAsExcel()
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           s.Search("2026/12/01")
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg01_out.xlsx")
                           ' The old file is deleted first so the wait below ends only when F10
                           ' has written a new one. SaveAs sets up the save dialog's answer.
                           IO.File.Delete(file)
                           LG.LgEnv.SaveAs(file)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           ' The extra pumping lets the screen finish after the file first
                           ' appears, before the file is opened.
                           Ui.PumpFor(300)
                           s.Driver.Check()
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("期間：2026/12/01～2026/12/08", CStr(ws.Cells("B2").Value))
                               Assert.Equal("返済", CStr(ws.Cells("B10").Value))
                               Assert.Equal("売No.910002", CStr(ws.Cells("C10").Value))
                               Assert.Equal("受残", CStr(ws.Cells("B11").Value))
                               ' Sheet row 10 is grid row 0, row 11 is grid row 1, and row 16 is
                               ' grid row 6. Column J is 12/02, so J10 = 1, K11 = 2 (12/03) and
                               ' J16 = 4 match the grid.
                               Assert.Equal(1D, CDec(ws.Cells("J10").Value))
                               Assert.Equal(2D, CDec(ws.Cells("K11").Value))
                               Assert.Equal("予定在庫", CStr(ws.Cells("E16").Value))
                               Assert.Equal(4D, CDec(ws.Cells("J16").Value))
                           End Using
                           Dim v As String = ""
                           ' The chosen path is kept in the program's ini under the form's name,
                           ' key XlsPath.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "XlsPath", v)
                           Assert.Equal(file, v)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           ' Four searches, each failing one check in turn: no start date, a fixed
                           ' period with no end, an end before the start, and no product.
                           ' AllMessages joins the messages with " / ".
                           s.Search("")
                           s.Search("2026/12/10", "radKikanSitei", "")
                           s.Search("2026/12/10", "radKikanSitei", "2026/12/01")
                           s.Search("2026/12/01", "radKikan1Week", Nothing, "")
                           Assert.Equal("期間の開始日を入力してください / 期間の終了日を入力してください / 期間の終了日は開始日以降を指定してください / 商品を指定してください", s.Driver.AllMessages())

                           s.Search("2026/12/01")
                           ' Clearing the messages leaves only F10's message to check. The
                           ' template name points at a file that is not there.
                           s.Driver.Messages.Clear()
                           s.Form.m_ExcelTemplateNm = "FkHb_ListFmtLG01_none.xlsx"
                           LG.LgEnv.SaveAs(Path.Combine(LG.LgEnv.WorkDir, "lg01_none.xlsx"))
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() s.Driver.Messages.Count > 0, 20000, "the message")
                           Assert.StartsWith("デザインファイルがありません", s.Driver.Messages(0))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ColourLabel_PeriodChoice_AndClose_KeepTheOptions()
            Ui.Run(Sub()
                       Using s As New LG01Screen
                           ' Only the fixed-period choice makes the end date editable. The
                           ' one-week choice computes the end and locks the box.
                           s.Ctl(Of RadioButton)("radKikanSitei").Checked = True
                           Assert.False(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           s.Ctl(Of RadioButton)("radKikan1Week").Checked = True
                           Assert.True(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)

                           ' 返却済's label: the chosen colour becomes the colour of the returned slip's row.
                           LG.LgEnv.PickColour(System.Drawing.Color.Green)
                           ' Clicking the label opens the colour dialog, which PickColour answers
                           ' with green.
                           Ui.ClickControl(s.Ctl(Of Label)("lblColorUriHen"))
                           s.Search("2026/12/01")
                           ' Colours are compared by ToArgb because Color equality also compares
                           ' how the colour was named.
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Sheet.Cells(0, 1).ForeColor.ToArgb())
                           ' Unchecked before closing, so the reopened screen can show whether
                           ' closing kept it.
                           s.Ctl(Of CheckBox)("chkHtuData").Checked = False
                       End Using
                       ' PI_Fresh False keeps the ini and the data, so the options saved at close
                       ' are read back.
                       Using s As New LG01Screen(False)
                           Assert.False(s.Ctl(Of CheckBox)("chkHtuData").Checked)
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Ctl(Of Label)("lblColorUriHen").BackColor.ToArgb())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
