Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU81

    ''' <summary>
    ''' 売上一覧表 (LU81): one test per job of the screen, driven as a user drives it, on the rows of
    ''' db/data.sql: customer LU8101's posted November 2026 slips 7001 (credit 2,200), 7002 (cash 5,500,
    ''' the customer's name on the slip), 7003 (credit 33,000) and 7004 (credit 110).
    ''' </summary>
    <Collection("LU81")>
    Public Class LU81JobTests

        ''' <summary>
        ''' One part per slip as "No/name/credit/cash". 7002 is the cash slip, so its 5,500 sits in
        ''' the last field and its name is the one typed on the slip.
        ''' </summary>
        Private Const List3 As String = "7001/川崎工務店/2,200/0 | 7002/川崎工務店　現場事務所/0/5,500 | 7003/川崎工務店/33,000/0 | 7004/川崎工務店/110/0"

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LU81", "ML81")
        End Sub

        <Fact>
        Public Sub Search_ListsThePostedSlipsWithTotals()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           Dim rows As String = s.Search()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The slips by date, then the total rows that AddSpread_Gokei adds.
                           Assert.StartsWith(List3, rows)
                           ' The credit total is 2,200 + 33,000 + 110 = 35,310, and the cash total
                           ' is 5,500 from 7002 alone.
                           Assert.EndsWith("35,310/5,500", rows)
                           ' The date range narrows the list.
                           s.Conditions("20261111", "20261115")
                           ' The narrower date range starts the list at 7002.
                           Assert.StartsWith("7002/", s.Search())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheSalesSlipProgram()
            ' 売上入力 is started from the program folder (gstrExeDirNm), here one of the test's own.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            Ui.Run(Sub()
                       ' Setup runs before gstrExeDirNm is redirected. The screen is built with
                       ' False after the redirect, so setup does not run again.
                       LU81Screen.Init()
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU81Screen(False)
                               s.Conditions("20261101", "20261130")
                               s.Search()
                               ' Removes any earlier D11 registration for this terminal, so the
                               ' count at 399 reflects only this click.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                               ' Double-clicks row 0, column 2 (slip 7001, the first listed). The
                               ' two False arguments mean neither a column header nor a row header
                               ' was clicked.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               ' Registered for this terminal and started on the slip for correction.
                               Assert.Equal("0001 9999 TLU81 PCLU81 0 即時修正 7001", ListPrograms.SlipProgramArgs(exeDir))
                               Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                               ' Removes the registration so that later drill-downs on this
                               ' terminal are not reported as already open.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                           End Using
                       Finally
                           ' In Finally, so the shared program folder is restored even if an
                           ' assertion fails.
                           FK01.gstrExeDirNm = binDir
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_OnTheColumnHeader_StartsNothing()
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            Ui.Run(Sub()
                       LU81Screen.Init()
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU81Screen(False)
                               s.Conditions("20261101", "20261130")
                               s.Search()
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                               ' The same cell as the drill-down test, but the True argument marks
                               ' the click as landing on the column header.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, True, False))
                               ' Pumps messages for a while, so anything the click queued has had
                               ' its chance to run before the checks.
                               Ui.PumpFor(200)
                               Assert.Equal(0, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                               ' No args.txt means FkHb_D11.exe was never started.
                               Assert.False(File.Exists(Path.Combine(exeDir, "args.txt")))
                           End Using
                       Finally
                           FK01.gstrExeDirNm = binDir
                           ' Clears any registration that a failed run may have left behind.
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "売上一覧表.xlsx")
                           ' Deletes the previous output, so the workbook read below can only have
                           ' come from this print.
                           If File.Exists(saved) Then File.Delete(saved)
                           ' Scripts the preview window to write its workbook straight to the temp
                           ' folder as soon as the window appears.
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' ScriptsDone shows that the preview actually opened and ran the
                           ' script.
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               ' The first slip lands in C7, the next slip's name (7002's, as
                               ' typed on the slip) in E8, and the date range in the header at B3.
                               Assert.Equal("7001", ws.Cells("C7").Text)
                               Assert.Equal("川崎工務店　現場事務所", ws.Cells("E8").Text)
                               Assert.Contains("2026/11/01", ws.Cells("B3").Text)
                           End Using
                           ' Printing leaves a 印刷 entry in the operation log under this program
                           ' and terminal.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU81' AND TANMATU = 'TLU81' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           s.Search()
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "一覧_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' Unlike LU54, the export here is started by clicking the F11 button,
                           ' not by pressing the key.
                           ListPrograms.WithSaveDialog(outPath, Sub() s.Form.btnF11.PerformClick())
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       all.Add(ws.Cells(r, c).Text)
                                   Next
                               Next
                               ' Both 7002's own customer name and slip 7003 reach the sheet.
                               Assert.Contains("川崎工務店　現場事務所", all)
                               Assert.Contains("7003", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkKeepsThePrinterThatPrintUses()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           ' When the settings dialog opens, the script adds a printer, selects it
                           ' and presses F5 to accept.
                           s.Driver.When(Of PrinterSettingsForm)(
                               Sub(d)
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' No search has run yet. The dialog's OK starts the search whose rows
                           ' are checked below.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' OK searches again; the printer is kept where F10 reads it.
                           Assert.StartsWith(List3, s.Rows())
                           Dim prt As String = ""
                           ' Reads ZenkaiPrinterName from the program's ini file, in the section
                           ' named after the form. This is where the chosen printer is kept for
                           ' F10.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
