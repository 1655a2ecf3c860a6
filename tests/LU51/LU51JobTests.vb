Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU51

    ''' <summary>
    ''' 受注No別原価表 (LU51): one test per job of the screen, driven as a user drives it, on the rows of
    ''' db/data.sql: order 5101 (line 1 10,000 sold and bought in for 6,000; line 2 1,000 still open)
    ''' and order 5102 (500, sold in full on 2026/11/12).
    ''' </summary>
    <Collection("LU51")>
    Public Class LU51JobTests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Starts LU51 the way the menu's command line does, with ML51 passed as the menu's
            ' entry.
            ListPrograms.AssertStartsFromTheMenu("LU51", "ML51")
        End Sub

        <Fact>
        Public Sub Search_TheFourReportTypes()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           ' Per order, the columns are sales, cost and their difference. 5101
                           ' sells 10,000 + 1,000 = 11,000 against 6,000 of cost, giving 5,000,
                           ' and 5102 gives 500/0/500.
                           Dim r As String = s.Search("radJyuNoGokei")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.StartsWith("5101/11,000/6,000/5,000 | 5102/500/0/500", r)
                           Assert.StartsWith("5101-001/10,000/6,000/4,000 | 5101-002/1,000/0/1,000 | 5102-001/500/0/500", s.Search("radJyuLineNoGokei"))
                           Dim mei As String = s.Search("radJyuNoMeisai")
                           Assert.Contains("電動ドリル", mei)
                           Assert.Contains("東京レンタル", mei)
                           Assert.Contains("6,000", mei)
                           Dim lineMei As String = s.Search("radJyuLineNoMeisai")
                           Assert.Contains("5101-002", lineMei)
                           ' No message may have been raised across all four searches.
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailConditions_SalesInsteadOfOrders_AndDeliveryStatus()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           ' Search runs first so the detail dialog acts on a listed grid.
                           s.Search()
                           ' 売上：仕入, 売上済み and 完納 (every line sold): order 5102 only, with its sales amount.
                           s.Driver.When(Of FRM_LU51_002)(
                               Sub(d)
                                   ' The choices are made inside the dialog's script. F5 closes it
                                   ' with them.
                                   Ui.Find(Of RadioButton)(d, "radTaihiUri").Checked = True
                                   Ui.Find(Of RadioButton)(d, "radNouhinSumi").Checked = True
                                   Ui.Find(Of CheckBox)(d, "chkKanno").Checked = True
                                   ' The dialog has a printer list of its own, so TestPrinter is
                                   ' added and picked there.
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' When was registered before this click because the dialog opens while
                           ' PerformClick is running.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' LU51Screen.Joken is called with Nothing to read back UriTiahi, which
                           ' must be True after the dialog closed with F5.
                           Assert.True(CBool(LU51Screen.Joken("UriTiahi", Nothing)))
                           ' Only 5102 is fully sold. 5101's second line is still open, so under
                           ' 完納 the order drops out.
                           Assert.StartsWith("5102/500/0/500", s.Rows())
                           Assert.DoesNotContain("5101/", s.Rows())
                           ' The printer is kept where F10 reads it.
                           Dim prt As String = ""
                           ' Reads ZenkaiPrinterName from the form's section of the program's ini
                           ' file, where the chosen printer must be kept.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheOrderProgram()
            ' 見積受注入力 is started from the program folder (gstrExeDirNm), here one of the test's own.
            Dim exeDir As String = ListPrograms.SlipProgram("SeldaFen_D06.exe")
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           s.Search()
                           Dim binDir As String = FK01.gstrExeDirNm
                           FK01.gstrExeDirNm = exeDir
                           Try
                               ' The terminal's C14_ACTIVE_PG rows are cleared before the click
                               ' and again in Finally, so each start begins and ends with none for
                               ' TLU51.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU51'", TestEnv.KaiCd)
                               ' The private double-click handler is called with row 0, column 1,
                               ' as a user's double-click on the first order would call it.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 1, 0, 0, MouseButtons.Left, False, False))
                               Dim args As String = ListPrograms.SlipProgramArgs(exeDir)
                               ' The arguments begin with company 0001, login 9999, terminal TLU51
                               ' and PCLU51, and must contain 18001.
                               Assert.StartsWith("0001 9999 TLU51 PCLU51", args)
                               Assert.Contains("18001", args)
                           Finally
                               FK01.gstrExeDirNm = binDir
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU51'", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_InTheSalesDetail_StartsSalesOrPurchaseEntryByTheColumn()
            ' 売上入力 and 仕入入力 are started by the names that the build gives them, from the program folder.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            ' SlipProgram's return is not kept here; both programs' arguments are read from
            ' exeDir.
            ListPrograms.SlipProgram("FkHb_D31.exe")
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           ' UriTiahi is switched on before the search and put back to False in
                           ' Finally, so other tests see the stored default.
                           LU51Screen.Joken("UriTiahi", True)
                           s.Search("radJyuLineNoMeisai")
                           Dim binDir As String = FK01.gstrExeDirNm
                           FK01.gstrExeDirNm = exeDir
                           Try
                               ' Row 1 is line 5101-001: its sale 18101 (columns 0..7) and its purchase 18201 (8 on).
                               For Each c As Integer In New Integer() {0, 8}
                                   ' Cleared for each column, so the PG_ID read below can only
                                   ' come from this click's start.
                                   TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU51'", TestEnv.KaiCd)
                                   ' The earlier column's args.txt is removed, so a stale file
                                   ' cannot pass the check below.
                                   File.Delete(Path.Combine(exeDir, "args.txt"))
                                   Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, c, 0, 0, MouseButtons.Left, False, False))
                                   ' Column 0 opens the sale 18101 and column 8 opens the purchase
                                   ' 18201. The rest of the argument line, "0 即時修正", is the same
                                   ' for both.
                                   Assert.Equal("0001 9999 TLU51 PCLU51 0 即時修正 " & If(c = 0, "18101", "18201"), ListPrograms.SlipProgramArgs(exeDir))
                                   ' The active-program row names D11 for the sale and D31 for the
                                   ' purchase, matching the program started.
                                   Assert.Equal(If(c = 0, "D11", "D31"), CStr(TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU51'", TestEnv.KaiCd).Rows(0)(0)))
                               Next
                           Finally
                               FK01.gstrExeDirNm = binDir
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU51'", TestEnv.KaiCd)
                               LU51Screen.Joken("UriTiahi", False)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "受注No別原価表.xlsx")
                           ' Every book in the temp folder is deleted, so exactly one is found
                           ' after the print.
                           For Each f As String In Directory.GetFiles(FK01.gstrMyTmpDirNm, "*.xlsx")
                               File.Delete(f)
                           Next
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           ' F10 is clicked on the button itself, not sent as a key press.
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Dim files() As String = Directory.GetFiles(FK01.gstrMyTmpDirNm, "*.xlsx")
                           ' A count of one shows the print wrote a single book.
                           Assert.Equal(1, files.Length)
                           Using pkg As New ExcelPackage(New FileInfo(files(0)))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' The orders start on row 8, one row each: 5101 with its customer
                               ' in C8, then 5102.
                               Assert.Equal("5101", ws.Cells("B8").Text.Trim())
                               Assert.Equal("相模原設備", ws.Cells("C8").Text)
                               Assert.Equal("5102", ws.Cells("B9").Text.Trim())
                           End Using
                           ' Printing must leave an operation log row for LU51 on terminal TLU51
                           ' with SYORI 印刷.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU51' AND TANMATU = 'TLU51' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_TheTwoDetailKinds_WriteEachLineInItsCells()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           ' Both detail kinds go through search, print and the checks in one
                           ' screen session.
                           For Each kind As String In New String() {"radJyuLineNoMeisai", "radJyuNoMeisai"}
                               s.Search(kind)
                               ' Cleared for each kind, so the single book found is the one this
                               ' kind printed.
                               For Each f As String In Directory.GetFiles(FK01.gstrMyTmpDirNm, "*.xlsx")
                                   File.Delete(f)
                               Next
                               s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                               s.Form.btnF10.PerformClick()
                               Ui.PumpFor(100)
                               s.Driver.Check()
                               Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                               Dim files() As String = Directory.GetFiles(FK01.gstrMyTmpDirNm, "*.xlsx")
                               Assert.Equal(1, files.Length)
                               Using pkg As New ExcelPackage(New FileInfo(files(0)))
                                   Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                                   ' 5101 (its first line sold and bought in, a second line open), then 5102 below it.
                                   Dim lineNo As Boolean = (kind = "radJyuLineNoMeisai")
                                   ' Row 9 is the first data row: 5101-001 for the line kind, 5101
                                   ' for the order kind.
                                   Assert.Equal(If(lineNo, "5101-001", "5101"), ws.Cells("B9").Text.Trim())
                                   ' I9 holds the sale amount, J9 the purchase date, K9 the
                                   ' purchase name and O9 the cost of 5101's first line, identical
                                   ' in both kinds.
                                   Assert.Equal("10,000|2026/11/06|東京レンタル|6,000", ws.Cells("I9").Text & "|" & ws.Cells("J9").Text & "|" & ws.Cells("K9").Text & "|" & ws.Cells("O9").Text)
                                   ' TrimStart removes only ASCII spaces, so the full-width space
                                   ' in front of ボールペン stays in the expected text. The open line
                                   ' lands three rows below in the line kind (B12) and on the next
                                   ' row in the order kind (F10).
                                   Assert.Equal(If(lineNo, "5101-002", "　ボールペン　黒"), ws.Cells(If(lineNo, "B12", "F10")).Text.TrimStart(" "c))
                                   ' 5102 starts on B15 in the line kind and on B13 in the order
                                   ' kind.
                                   Assert.Equal(If(lineNo, "5102-001", "5102"), ws.Cells(If(lineNo, "B15", "B13")).Text.Trim())
                                   ' The purchase side is set off by the medium rule at 伝票No's column.
                                   Assert.Equal(Style.ExcelBorderStyle.Medium, ws.Cells("J9").Style.Border.Left.Style)
                               End Using
                           Next
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheGridAsShown()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5101", "5102")
                           ' The per-line total kind is listed, so the line number 5101-002
                           ' appears in the grid.
                           s.Search("radJyuLineNoGokei")
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "原価_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' btnF11 is clicked while the save dialog is answered with outPath.
                           ListPrograms.WithSaveDialog(outPath, Sub() s.Form.btnF11.PerformClick())
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       ' Every cell up to Dimension.End is collected, trimmed, so
                                       ' Contains below needs an exact cell text.
                                       all.Add(ws.Cells(r, c).Text.Trim())
                                   Next
                               Next
                               ' The line number and the customer name must both appear, as the
                               ' grid showed them.
                               Assert.Contains("5101-002", all)
                               Assert.Contains("相模原設備", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
