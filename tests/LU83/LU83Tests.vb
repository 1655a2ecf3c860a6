Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU83

    ''' <summary>未収売上確認表 (LU83): one test per job, driven as a user drives it, then the checks before a search.</summary>
    <Collection("LU83")>
    Public Class LU83Tests

        ''' <summary>
        ''' Subtotal and total rows have an empty slip column. Worked sums: 11,000 + 5,500 = 16,500,
        ''' 3,000 + 5,500 = 8,500, then with the second customer 16,500 + 2,200 = 18,700 and 8,000 +
        ''' 2,200 = 10,200. The double space before 計 survives Rows, which trims only the ends of
        ''' the name.
        ''' </summary>
        Private Const All3 As String = "2301/未収商事 本店/11,000/3,000/8,000 | 2302/未収商事 本店/5,500/5,500/0 | /未収商事 本店 計/16,500/8,500/8,000 | 2303/朝日物産/2,200/0/2,200 | /朝日物産  計/2,200/0/2,200 | /合 計/18,700/8,500/10,200"

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The screen must open when started with the menu's command line.
            ListPrograms.AssertStartsFromTheMenu("LU83", "ML83")
        End Sub

        <Fact>
        Public Sub Search_ListsTheCreditSlipsWithPaymentsAndTotals()
            Ui.Run(Sub()
                       Using s As New LU83Screen
                           s.Conditions("20250301", "20250331")
                           ' The cash sale 2304 is left out; each customer gets its subtotal, then the grand total.
                           Assert.Equal(All3, s.Search())
                           ' Row 1 is slip 2302, and its column 11 shows a deposit date written
                           ' with slashes.
                           Assert.Equal("2025/04/20", s.Sheet.Cells(1, 11).Text)
                           ' Row 3 is slip 2303, after the two slips of the first customer and
                           ' their subtotal, and column 6 shows its billing type.
                           Assert.Equal("都度", s.Sheet.Cells(3, 6).Text)
                           ' Only the slips with a balance left; sorted by the customers' kana.
                           s.Balances(True, False)
                           s.Ctl(Of RadioButton)("radSortKana").Checked = True
                           ' Slip 2302 drops out because its balance is 0, and the customers swap
                           ' places. The grand total becomes 11,000 + 2,200 = 13,200 sold, 3,000
                           ' paid and 8,000 + 2,200 = 10,200 left.
                           Assert.Equal("2303/朝日物産/2,200/0/2,200 | /朝日物産  計/2,200/0/2,200 | 2301/未収商事 本店/11,000/3,000/8,000 | /未収商事 本店 計/11,000/3,000/8,000 | /合 計/13,200/3,000/10,200", s.Search())
                           ' Only the slips paid in full.
                           s.Balances(False, True)
                           ' With only the paid-in-full rows, 2302 is the first line.
                           Assert.StartsWith("2302/未収商事 本店/5,500/5,500/0 | ", s.Search())
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheSalesSlipProgramByItsBuiltName()
            ' 売上入力 is started as FkHb_D11.exe from the program folder (gstrExeDirNm), here one of the test's own.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            Ui.Run(Sub()
                       ' Init runs before the screen is built with PI_Init False, and the program
                       ' folder is swapped before the screen exists, so the drill-down looks in
                       ' the test's folder.
                       LU83Screen.Init()
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU83Screen(False)
                               s.Conditions("20250301", "20250331")
                               s.Search()
                               ' Active-program rows of terminal TLU83 are cleared first, so the
                               ' first drill-down is not refused as already open.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU83'", TestEnv.KaiCd)
                               ' A subtotal row opens nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 2, 2, 0, 0, MouseButtons.Left, False, False))
                               Assert.False(File.Exists(Path.Combine(exeDir, "args.txt")))
                               ' Row 0 is slip 2301, a detail row, so this double-click must start
                               ' the slip program.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               ' The whole argument line is compared as received: company, user,
                               ' terminal and the other values, ending with the slip key.
                               Assert.Equal("0001 9999 TLU83 PCLU83 0 即時修正 23001", ListPrograms.SlipProgramArgs(exeDir))
                               ' Starting the program must register exactly one active row for D11
                               ' on this terminal.
                               Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU83' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                               ' 売上入力 already open on this terminal: said so, nothing started.
                               TestEnv.Exec("UPDATE C14_ACTIVE_PG SET HWND = 1 WHERE KAISYA_CD = @p0 AND TANID = 'TLU83' AND PG_ID = 'D11'", TestEnv.KaiCd)
                               ' args.txt is deleted, so the check below can tell whether anything
                               ' was started this time.
                               File.Delete(Path.Combine(exeDir, "args.txt"))
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               ' The refusal is told by a message rather than by starting a second
                               ' copy.
                               Assert.StartsWith("売上入力画面は表示中です", s.Driver.AllMessages())
                               Assert.False(File.Exists(Path.Combine(exeDir, "args.txt")))
                           End Using
                       Finally
                           ' The Finally block clears the active rows and restores the program
                           ' folder even on failure, since gstrExeDirNm is shared by every later
                           ' test.
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU83'", TestEnv.KaiCd)
                           FK01.gstrExeDirNm = binDir
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LU83Screen
                           s.Conditions("20250301", "20250331")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "未収売上確認表.xlsx")
                           ' An earlier print output is removed, so opening the file below proves
                           ' that this run wrote it.
                           If File.Exists(saved) Then File.Delete(saved)
                           ' The preview window's script writes the filled template straight to a
                           ' file instead of waiting for the user.
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' The sheet's rows follow All3 from row 5: rows 5 and 6 are the
                               ' first customer's slips, row 7 its subtotal, row 8 slip 2303, row
                               ' 9 its subtotal and row 10 the grand total.
                               Assert.Equal("LU8301", ws.Cells("B5").Text)
                               Assert.Equal("2301", ws.Cells("G5").Text)
                               ' Thousands separators are stripped, so the check holds whether the
                               ' cell is formatted or not.
                               Assert.Equal("8000", ws.Cells("N5").Text.Replace(",", ""))
                               Assert.Equal("合 計", ws.Cells("C10").Text)
                               Assert.Contains("請求締日: 2025/03/01～2025/03/31", ws.Cells("B2").Text)
                               ' The first page has the company as every later page has; subtotals and the total are bold.
                               Assert.Equal(TestEnv.KaiCd & "/" & FK01.gstrKaiRyk, ws.Cells("K1").Text & "/" & ws.Cells("L1").Text)
                               ' C7 and C10 are a subtotal row and the grand total row in the
                               ' layout above, and C5 is a detail row.
                               Assert.True(ws.Cells("C7").Style.Font.Bold AndAlso ws.Cells("C10").Style.Font.Bold, "total rows not bold")
                               Assert.False(ws.Cells("C5").Style.Font.Bold)
                           End Using
                           ' Printing must leave an operation-log row for LU83 on terminal TLU83
                           ' with the process name 印刷.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU83' AND TANMATU = 'TLU83' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LU83Screen
                           s.Conditions("20250301", "20250331")
                           s.Search()
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "未収_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' F11 is the export key; the save dialog is answered with the fresh
                           ' path.
                           ListPrograms.WithSaveDialog(outPath, Sub() Ui.PressKey(s.Form, Keys.F11))
                           s.Driver.Check()
                           ' The driver's messages become the failure text if no file was written.
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               ' Every cell text in the used range is collected, so the checks do
                               ' not depend on the export's column layout.
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       all.Add(ws.Cells(r, c).Text)
                                   Next
                               Next
                               Assert.Contains("朝日物産", all)
                               Assert.Contains("2303", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkKeepsThePrinterAndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LU83Screen
                           s.Conditions("20250301", "20250331")
                           ' No printer chosen: OK says so and the dialog stays; キャンセル leaves the list as it was.
                           s.Driver.When(Of FRM_LU83_002)(
                               Sub(d) Ui.Find(Of Button)(d, "btnOk").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           Assert.EndsWith("プリンタを選択してください", s.Driver.AllMessages())
                           ' Cancel starts no search, so the grid still lists nothing.
                           Assert.Equal("", s.Rows())
                           s.Driver.When(Of FRM_LU83_002)(
                               Sub(d)
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   ' A printer entry is added to the list and selected, so OK has
                                   ' a printer to keep.
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   ' F5 acts as OK: it must save the printer and search again with
                                   ' the typed conditions.
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' The full list appears without pressing 集計, so OK ran the search
                           ' itself.
                           Assert.Equal(All3, s.Rows())
                           Dim prt As String = ""
                           ' The chosen printer is read back from the ini file, in the section
                           ' named after the form, under the key ZenkaiPrinterName.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_RefusesReversedRangesAndNoBalance()
            Ui.Run(Sub()
                       Using s As New LU83Screen
                           ' The closing-date range is reversed first; each refused search returns
                           ' an empty list.
                           s.Conditions("20250331", "20250301")
                           Assert.Equal("", s.Search())
                           s.Conditions("20250301", "20250331", "LU8302", "LU8301")
                           Assert.Equal("", s.Search())
                           s.Conditions("20250301", "20250331")
                           ' With neither balance box checked, the third check refuses even though
                           ' both ranges are valid.
                           s.Balances(False, False)
                           Assert.Equal("", s.Search())
                           ' All three refusals are joined in the order they happened, and the
                           ' form stays usable after them.
                           Assert.Equal("納品日の範囲指定が不正です / 得意先の範囲指定が不正です / 差引残高は１つ以上チェックをしてください。", s.Driver.AllMessages())
                           Assert.True(s.Form.Enabled)
                           ' Nothing in the range: said so.
                           s.Balances(True, True)
                           ' A range in which nothing is closed gets to the query, which finds no
                           ' rows, and the screen says so instead of listing nothing silently.
                           s.Conditions("20200101", "20200131")
                           Assert.Equal("", s.Search())
                           Assert.EndsWith("対象データはありません", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
