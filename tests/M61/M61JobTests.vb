Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M61

    ''' <summary>
    ''' 商品別期間単価登録 (M61): one test per job of the screen, driven as a user drives it (keys,
    ''' buttons, the questions answered) on the database stand-in.
    ''' </summary>
    <Collection("M61")>
    Public Class M61JobTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit creates the class for a test, so Dispose can hand the id back.
        ''' M61Env.Leave also puts back the rows that M61Data.Seed replaced.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' This runs after every test, failing ones included, so the next test finds the program id
        ''' and the set without a product code as they were.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            M61Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init sets FK01.gstrExeDirNm, which is the folder the executable is looked for in and
            ' started from.
            M61Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M61.exe")
            Assert.True(File.Exists(exe), exe)
            ' Rows of terminal T61 are cleared first, so a row left by an earlier run cannot count
            ' as the screen having shown. The in-process tests use terminal TM61, so they do not
            ' touch these rows.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T61'", TestEnv.KaiCd)
            ' The menu starts "FkHb_<PG_ID>.exe <KaiCd> <InpMan> <Tanmatu> <TanmatuName>".
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T61 PCT61")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' The loop polls every 200 ms for at most 60 seconds and stops early if the
                    ' process exits, so a crash fails the test fast instead of waiting out the
                    ' minute.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' The screen records its window in the running-program table when it shows.
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T61' AND PG_ID = 'M61' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' If the process had already exited, its exit code is added to the failure
                    ' text.
                    Assert.True(shown, "FkHb_M61.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed even when the assertion failed, then given up to 10
                    ' seconds to end. The row it recorded is removed so the next run starts clean.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T61'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub PickProduct_LoadsItsPeriodPrices()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           ' Before a product is confirmed the screen is not in input.
                           Assert.False(s.InInput)
                           s.Confirm(M61Data.HinTnk)
                           s.Driver.Check()
                           Assert.True(s.InInput)
                           Assert.Equal("テスト投光器", s.Ctl(Of Label)("lblHinNm").Text)
                           Assert.True(s.HinCd.ReadOnly)
                           ' Periods lists each row as months/days/name in grid order. These are
                           ' the four rows Seed writes for T61A, in LINE_NO order.
                           Assert.Equal("0/3/3日 0/7/1週間 1/0/1か月 999/999/上限", s.Periods())
                           ' A set of prices: the price columns show, the rate column not.
                           Assert.True(s.RadTnk.Checked)
                           Assert.False(s.Sheet.Columns(M61Screen.ColRit).Visible)
                           Assert.True(s.Sheet.Columns(M61Screen.ColNuki).Visible)
                           ' 1100 is the gross price of T61A's first row in Seed: 1000 net at 10
                           ' %.
                           Assert.Equal(1100D, CDec(s.CellValue(0, M61Screen.ColKomi)))
                           Assert.True(s.Form.btnF5.Enabled)
                           Assert.True(s.Form.btnF9.Enabled)
                           ' The editor stands on the first row's months.
                           Assert.NotNull(s.Editor)
                           Assert.Equal("txtItiranNum", s.Editor.Name)

                           ' A product without prices starts with the upper-limit row only.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Confirm(M61Data.HinNone)
                           ' T61C has no rows in M61_KIKAN_TNK, so the screen builds a single
                           ' 999/999 row with an empty name and starts in rate mode.
                           Assert.Equal("999/999/", s.Periods())
                           Assert.True(s.RadRit.Checked)
                           ' The months cell of that upper-limit row is locked.
                           Assert.True(s.Sheet.Cells(0, M61Screen.ColMon).Locked)
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PickProduct_ThroughTheLookup()
            ' F4 in the product box (or No to the blank-code question) opens the product lookup; the
            ' chosen product loads at once.
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           ' The first script starts the lookup's search. The second waits until
                           ' the list has rows, makes the cell holding T61B active, and confirms
                           ' with OK.
                           s.Driver.When(Of FRM_FK02_001)(
                               Sub(d) Ui.Find(Of Button)(d, "btnSearchF4").PerformClick(),
                               Sub(d)
                                   Dim spd As FarPoint.Win.Spread.FpSpread = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(d, "spdMain")
                                   Ui.Pump(Function() spd.ActiveSheet.RowCount > 0, 10000, "the lookup's list")
                                   Ui.PumpFor(200)
                                   For r As Integer = 0 To spd.ActiveSheet.RowCount - 1
                                       For c As Integer = 0 To spd.ActiveSheet.ColumnCount - 1
                                           ' Every cell is scanned, not one known column. If T61B
                                           ' appears more than once, the last match is the one
                                           ' left active.
                                           If spd.ActiveSheet.Cells(r, c).Text.Trim() = M61Data.HinRit Then spd.ActiveSheet.SetActiveCell(r, c)
                                       Next
                                   Next
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.HinCd.Focus()
                           s.HinCd.Text = ""
                           ' The No answer is set before Enter, because the blank code asks a
                           ' question; No leads to the lookup instead of loading the rows stored
                           ' without a product code.
                           s.Driver.Answer(DialogResult.No)
                           Ui.PressKey(s.HinCd, Keys.Enter)
                           s.WaitIdle()
                           s.Driver.Check()
                           ' ScriptsDone shows that both lookup scripts actually ran, not only
                           ' that the right product ended up in the box.
                           Assert.True(s.Driver.ScriptsDone)
                           Assert.Equal(M61Data.HinRit, s.HinCd.Text)
                           Assert.Equal("テスト足場", s.Ctl(Of Label)("lblHinNm").Text)
                           Assert.True(s.InInput)
                           ' These are T61B's four seeded rows.
                           Assert.Equal("0/1/1日 0/7/1週間 1/0/1か月 999/999/上限", s.Periods())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub BlankCode_LoadsTheSetForAllProducts()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Driver.Answer(DialogResult.Yes)
                           ' A blank code with Yes loads the rows stored under HIN_CD '': in Seed
                           ' these are 0/1 1日 and the 上限 row.
                           s.Confirm("")
                           s.Driver.Check()
                           Assert.Contains("商品コード無しで登録しますか？", s.Driver.AllMessages())
                           Assert.True(s.InInput)
                           Assert.Equal("0/1/1日 999/999/上限", s.Periods())
                           ' Only rates for all products; no delete-all.
                           Assert.False(s.RadTnk.Visible)
                           Assert.True(s.RadRit.Checked)
                           ' F9 is disabled for the set without a product code.
                           Assert.False(s.Form.btnF9.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditGrid_AddsDeletesMovesRows_InRateOrPriceMode()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinNone)
                           ' Entering the grid puts the editor on the upper-limit row's name.
                           s.Grid.Focus()
                           Ui.PumpFor(100)
                           Assert.NotNull(s.Editor)
                           ' The upper-limit row's months and days are locked. Each Enter
                           ' therefore moves from the name straight to the rate, and this row gets
                           ' 上限 and 50.
                           s.TypeInCell("上限")
                           s.TypeInCell(50D)

                           ' Each click appends a row at the bottom with 0 months, 0 days and an
                           ' empty name.
                           s.Click("btnAddRow")
                           s.Click("btnAddRow")
                           Assert.Equal("999/999/上限 0/0/ 0/0/", s.Periods())
                           ' New rows open every cell but the labels.
                           Assert.False(s.Sheet.Cells(1, M61Screen.ColMon).Locked)
                           Assert.True(s.Sheet.Cells(1, M61Screen.ColMon + 1).Locked)

                           ' Row 1 keeps the 0 months it was added with. Its days, name and rate
                           ' are typed in that order, each Enter moving to the next open cell.
                           GoToCell(s, 1, M61Screen.ColDay)
                           s.TypeInCell(1D)
                           s.TypeInCell("1日")
                           s.TypeInCell(10D)
                           ' Enter on the row's last cell goes on to the next row.
                           Assert.Equal(2, Ui.Member(Of Integer)(s.Form, "m_curRow"))
                           ' On row 2 all four open cells are typed: months 0, days 7, name 1週間,
                           ' rate 30.
                           s.TypeInCell(0D)
                           s.TypeInCell(7D)
                           s.TypeInCell("1週間")
                           s.TypeInCell(30D)
                           Assert.Equal("999/999/上限 0/1/1日 0/7/1週間", s.Periods())
                           Assert.Equal(30D, CDec(s.CellValue(2, M61Screen.ColRit)))

                           ' ▼ twice takes the upper-limit row to the bottom (its lock goes with it).
                           s.SelectCell(0, M61Screen.ColNm)
                           s.Click("btnDown")
                           s.SelectCell(1, M61Screen.ColNm)
                           s.Click("btnDown")
                           Assert.Equal("0/1/1日 0/7/1週間 999/999/上限", s.Periods())
                           Assert.True(s.Sheet.Cells(2, M61Screen.ColMon).Locked)
                           ' ▲ moves a row up again.
                           s.SelectCell(1, M61Screen.ColNm)
                           s.Click("btnUp")
                           Assert.Equal("0/7/1週間 0/1/1日 999/999/上限", s.Periods())
                           s.SelectCell(0, M61Screen.ColNm)
                           s.Click("btnDown")

                           ' 行削除 marks the row (locked, coloured); the upper-limit row is refused.
                           s.SelectCell(1, M61Screen.ColNm)
                           s.Click("btnDelRow")
                           ' The x before row 1 is how Periods shows a row marked as deleted. The
                           ' row stays in the grid and keeps its position.
                           Assert.Equal("0/1/1日 x0/7/1週間 999/999/上限", s.Periods())
                           Assert.True(s.Sheet.Cells(1, M61Screen.ColNm).Locked)
                           s.SelectCell(2, M61Screen.ColNm)
                           ' Deleting the upper-limit row shows a message and leaves every row as
                           ' it was.
                           s.Click("btnDelRow")
                           Assert.Contains("この行は削除できません", s.Driver.AllMessages())
                           Assert.Equal("0/1/1日 x0/7/1週間 999/999/上限", s.Periods())

                           ' Price mode: the rate column hides, the net and gross prices show; a net
                           ' price typed in gives the gross price at the product's tax rate (10 %).
                           s.RadTnk.Checked = True
                           Ui.PumpFor(50)
                           Assert.False(s.Sheet.Columns(M61Screen.ColRit).Visible)
                           Assert.True(s.Sheet.Columns(M61Screen.ColNuki).Visible)
                           ' Worked example: 1500 net × 1.10 (tax kind 110 at 10 % from Seed) =
                           ' 1650 gross, written into the gross column as soon as the net price is
                           ' committed.
                           GoToCell(s, 0, M61Screen.ColNuki)
                           Assert.Equal("txtItiranTnk", s.Editor.Name)
                           s.TypeInCell(1500D)
                           Assert.Equal(1500D, CDec(s.CellValue(0, M61Screen.ColNuki)))
                           Assert.Equal(1650D, CDec(s.CellValue(0, M61Screen.ColKomi)))
                           ' Back to rates: the columns switch back.
                           s.RadRit.Checked = True
                           Ui.PumpFor(50)
                           Assert.True(s.Sheet.Columns(M61Screen.ColRit).Visible)
                           ' In rate mode the gross price column is hidden again.
                           Assert.False(s.Sheet.Columns(M61Screen.ColKomi).Visible)
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F5_SavesTheGrid()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinTnk)
                           ' Row 0 gets 1500 net, which gives 1650 gross at 10 %.
                           GoToCell(s, 0, M61Screen.ColNuki)
                           s.TypeInCell(1500D)
                           ' The added row becomes row 4, below T61A's four seeded rows (0 to 3).
                           ' It keeps 0 months and gets 14 days, 2週間 and 3000 net.
                           s.Click("btnAddRow")
                           GoToCell(s, 4, M61Screen.ColDay)
                           s.TypeInCell(14D)
                           s.TypeInCell("2週間")
                           s.TypeInCell(3000D)
                           ' ▲ twice moves the new row from 4 to 3 (above 上限) and then from 3 to 2
                           ' (above 1か月), so it sits between 1週間 and 1か月.
                           s.SelectCell(4, M61Screen.ColNm)
                           s.Click("btnUp")
                           s.SelectCell(3, M61Screen.ColNm)
                           s.Click("btnUp")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' Saved: the screen is back at the product.
                           Assert.False(s.InInput)
                           Assert.False(s.HinCd.ReadOnly)
                       End Using
                       ' The check runs after the screen is closed. LINE_NO is numbered 1 to 5 in
                       ' the grid's order on saving, not in the order rows were added.
                       Assert.Equal("1:3日:0/3 2:1週間:0/7 3:2週間:0/14 4:1か月:1/0 5:上限:999/999", M61Data.Saved(M61Data.HinTnk))
                       Dim rows As DataTable = M61Data.SavedRows(M61Data.HinTnk)
                       Assert.Equal(1500D, CDec(rows.Rows(0)("TNK_NUKI")))
                       ' The gross prices are saved as the screen computed them: 1500 gives 1650
                       ' and 3000 gives 3300 at 10 %.
                       Assert.Equal(1650D, CDec(rows.Rows(0)("TNK_KOMI")))
                       Assert.Equal(3000D, CDec(rows.Rows(2)("TNK_NUKI")))
                       Assert.Equal(3300D, CDec(rows.Rows(2)("TNK_KOMI")))
                       ' Every saved row of a price set carries flag 1, rate 0 and the login as
                       ' INPMAN, the new row included.
                       For Each dr As DataRow In rows.Rows
                           Assert.Equal(1, CInt(dr("KIKAN_TNK_FL")))
                           Assert.Equal(0D, CDec(dr("KAKERIT")))
                           Assert.Equal(TestEnv.InpMan, CStr(dr("INPMAN")))
                       Next
                   End Sub)
        End Sub

        <Fact>
        Public Sub F6_DiscardsTheInput()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinRit)
                           ' After loading, the editor stands on row 0's months, so this changes
                           ' that row's months from 0 to 2.
                           s.TypeInCell(2D)
                           ' No: the input stays.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F6)
                           Assert.Contains("表示内容を破棄してよろしいですか？", s.Driver.AllMessages())
                           Assert.True(s.InInput)
                           Assert.Equal("2", s.CellText(0, M61Screen.ColMon))
                           ' Yes: back at the product, nothing saved.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.False(s.InInput)
                           Assert.False(s.HinCd.ReadOnly)
                       End Using
                       ' Nothing reached the database: T61B still has its four seeded rows.
                       Assert.Equal("1:1日:0/1 2:1週間:0/7 3:1か月:1/0 4:上限:999/999", M61Data.Saved(M61Data.HinRit))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F9_DeletesAllPeriodsOfTheProduct()
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinRit)
                           ' With No, the question is asked but all four saved rows remain and the
                           ' screen stays in input.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F9)
                           Assert.Contains("この商品の期間単価データをすべて削除してもよろしいですか？", s.Driver.AllMessages())
                           Assert.True(s.InInput)
                           Assert.Equal(4, M61Data.SavedRows(M61Data.HinRit).Rows.Count)
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.False(s.InInput)
                       End Using
                       Assert.Equal("", M61Data.Saved(M61Data.HinRit))
                       ' Other products keep theirs.
                       Assert.Equal(4, M61Data.SavedRows(M61Data.HinTnk).Rows.Count)
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_OutputsTheProductsPeriods_Excel_Text_Print_Preview()
            ' Each run gets a new output folder, so the Single() calls below find only this test's
            ' Excel and text files.
            Dim outDir As String = Path.Combine(M61Env.WorkDir, "Out" & Guid.NewGuid().ToString("N"))
            ' These are filled inside Ui.Run and checked after it, once the screen is closed.
            Dim dlgHinCd As String = Nothing
            Dim previewed As Boolean = False
            Dim printed() As String = Nothing
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinTnk)
                           ' The files already present are noted so that Except leaves only the
                           ' report this test prints.
                           Dim before() As String = Directory.GetFiles(FK01.gstrMyTmpDirNm, "商品別期間単価一覧_*.xlsx")
                           ' The first script reads the product code the dialog starts with and
                           ' points the output folder at outDir. Each later script presses one
                           ' button: Excel, text, print, preview, then close.
                           s.Driver.When(Of FRM_M61_002)(
                               Sub(d)
                                   dlgHinCd = Ui.Find(Of Ctl_GcCdBox)(d, "txtHinCd").Text
                                   Ui.Find(Of TextBox)(d, "txtOutDir").Text = outDir
                               End Sub,
                               Sub(d) Ui.Find(Of Button)(d, "btnExcel").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnText").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnPrint").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnPreview").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnClose").PerformClick())
                           ' The preview window only has to appear; it is recorded and closed at
                           ' once.
                           s.Driver.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   previewed = True
                                   pv.Close()
                               End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone)
                           ' After the dialog closes, F10 is enabled again.
                           Assert.True(s.Form.btnF10.Enabled)
                           ' The print stand-in keeps the printed report in the terminal's work folder.
                           printed = Directory.GetFiles(FK01.gstrMyTmpDirNm, "商品別期間単価一覧_*.xlsx").Except(before).ToArray()
                       End Using
                   End Sub)
            Assert.Equal(M61Data.HinTnk, dlgHinCd)
            Assert.True(previewed)
            Assert.NotEmpty(printed)
            Dim xlsx As String = Directory.GetFiles(outDir, "*.xlsx").Single()
            Using p As New ExcelPackage(New FileInfo(xlsx))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                Assert.Equal("期間単価一覧", ws.Name)
                ' The header is on row 4 and the data starts on row 5. T61A's four periods fill
                ' rows 5 to 8 (3日 to 上限), and row 9 is empty, so no other product's rows were
                ' output.
                Assert.Equal("商品コード", ws.Cells(4, 1).Text)
                Assert.Equal(M61Data.HinTnk, ws.Cells(5, 1).Text)
                Assert.Equal("テスト投光器 LED 50W", ws.Cells(5, 2).Text)
                Assert.Equal("期間単価", ws.Cells(5, 3).Text)
                Assert.Equal("3日", ws.Cells(5, 5).Text)
                ' Columns 9 and 10 hold the first period's net and gross prices, 1000 and 1100.
                Assert.Equal(1000D, Convert.ToDecimal(ws.Cells(5, 9).Value))
                Assert.Equal(1100D, Convert.ToDecimal(ws.Cells(5, 10).Value))
                Assert.Equal("上限", ws.Cells(8, 5).Text)
                Assert.Null(ws.Cells(9, 1).Value)
            End Using
            Dim txt As String = Directory.GetFiles(outDir, "*.txt").Single()
            Dim lines() As String = File.ReadAllLines(txt, Text.Encoding.GetEncoding("shift_jis"))
            ' Five lines: one header line and one line for each of T61A's four periods.
            Assert.Equal(5, lines.Length)
            Assert.StartsWith("商品コード" & vbTab & "商品名", lines(0))
            Assert.Equal(M61Data.HinTnk & vbTab & "テスト投光器" & vbTab & "LED 50W" & vbTab & "期間単価" & vbTab & "1" & vbTab & "3日" & vbTab & "0" & vbTab & "3" & vbTab & "0.00" & vbTab & "1000.00" & vbTab & "1100.00", lines(1))
        End Sub

        <Fact>
        Public Sub F11_CopiesThePeriodsToANewProductCode()
            ' This is set by the second script and checked after the dialog closes.
            Dim okEnabled As Boolean
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinTnk)
                           s.Driver.When(Of FRM_M61_003)(
                               Sub(d)
                                   ' The target is T61C, which exists in M52_HIN but has no
                                   ' periods, so the dialog accepts it.
                                   Dim box As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                   box.Text = M61Data.HinNone
                                   Ui.PressKey(box, Keys.Enter)
                               End Sub,
                               Sub(d)
                                   ' The OK state is recorded before the click, so the assert
                                   ' shows it was enabled for an accepted code.
                                   okEnabled = Ui.Find(Of Button)(d, "btnOk").Enabled
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.Key(Keys.F11)
                           s.Driver.Check()
                           Assert.True(okEnabled)
                           ' The rows stay on the screen under the new code; F5 saves them there.
                           Assert.Equal(M61Data.HinNone, s.HinCd.Text)
                           Assert.Equal("テスト発電機", s.Ctl(Of Label)("lblHinNm").Text)
                           Assert.True(s.InInput)
                           Assert.Equal("0/3/3日 0/7/1週間 1/0/1か月 999/999/上限", s.Periods())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.False(s.InInput)
                       End Using
                       ' After F5, T61C's saved periods match T61A's line for line.
                       Assert.Equal(M61Data.Saved(M61Data.HinTnk), M61Data.Saved(M61Data.HinNone))
                       Assert.Equal(8800D, CDec(M61Data.SavedRows(M61Data.HinNone).Rows(3)("TNK_KOMI")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Close_AsksFirstAndKeepsTheWindowState()
            Ui.Run(Sub()
                       M61Data.Seed()
                       ' The settings file is deleted first, so the values read below can only
                       ' come from this close.
                       If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
                       Dim s As New M61Screen
                       Try
                           s.Confirm(M61Data.HinTnk)
                           ' With No, the question is asked and the screen stays open.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F12)
                           Assert.Contains("終了してよろしいですか？", s.Driver.AllMessages())
                           Assert.True(s.Form.Visible)
                           ' The size is changed while the screen is open, so the close must store
                           ' the current size, not the one it started with.
                           s.Form.Width = 900
                           s.Form.Height = 700
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F12)
                           s.Driver.Check()
                           ' After Yes, the form is either disposed or hidden.
                           Assert.True(s.Form.IsDisposed OrElse Not s.Form.Visible)
                       Finally
                           ' s.Dispose runs even when an assert failed, so the next test does not
                           ' find this screen open.
                           s.Dispose()
                       End Try
                       Dim v As String = ""
                       ' Only the first read's return value is checked (it must be 0). The later
                       ' reads reuse v.
                       Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_M61_001", "WindowState", v))
                       Assert.Equal("0", v)
                       Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_M61_001", "GamenWidth", v)
                       Assert.Equal("900", v)
                       Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_M61_001", "GamenHeight", v)
                       Assert.Equal("700", v)
                       ' The next start comes back in that size.
                       Using s2 As New M61Screen
                           Assert.Equal(900, s2.Form.Width)
                           Assert.Equal(700, s2.Form.Height)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub End_InAnEditor_GoesToTheLastShownColumn()
            ' These are filled inside Ui.Run and checked after the screen is closed.
            Dim col As Integer
            Dim ed As Control = Nothing
            Ui.Run(Sub()
                       M61Data.Seed()
                       Using s As New M61Screen
                           s.Confirm(M61Data.HinRit)
                           ' The editor is placed on the name column of row 0 before End is
                           ' pressed in it.
                           GoToCell(s, 0, M61Screen.ColNm)
                           s.MoveInGrid(Keys.End)
                           col = Ui.Member(Of Integer)(s.Form, "m_curCol")
                           ed = s.Editor
                       End Using
                   End Sub)
            ' Rates: 掛率 is the last column shown; the counter column is hidden.
            Assert.Equal(M61Screen.ColRit, col)
            Assert.NotNull(ed)
        End Sub

        ''' <summary>
        ''' Moves the editor to a cell with the arrow keys, pressed on the editor (or on the grid where
        ''' a cell has no editor), as a user does.
        ''' </summary>
        Friend Shared Sub GoToCell(ByVal s As M61Screen, ByVal PI_Row As Integer, ByVal PI_Col As Integer)
            ' There are at most 40 key presses; each one moves a single step toward the target.
            For i As Integer = 1 To 40
                ' The form's private current row and column are read. The target counts as reached
                ' only when an editor also shows there.
                Dim r As Integer = Ui.Member(Of Integer)(s.Form, "m_curRow")
                Dim c As Integer = Ui.Member(Of Integer)(s.Form, "m_curCol")
                If r = PI_Row AndAlso c = PI_Col AndAlso s.Editor IsNot Nothing Then Exit Sub
                Dim k As Keys
                ' Rows are matched before columns. For example, from row 0's name to row 1's days,
                ' Down comes first, then Left or Right.
                If r < PI_Row Then
                    k = Keys.Down
                ElseIf r > PI_Row Then
                    k = Keys.Up
                ElseIf c < PI_Col Then
                    k = Keys.Right
                ElseIf c > PI_Col Then
                    k = Keys.Left
                Else
                    ' The right cell is reached but no editor shows, so the method fails at once
                    ' instead of pressing keys to no effect.
                    Throw New InvalidOperationException("cell " & PI_Row & "," & PI_Col & " has no editor")
                End If
                ' With an editor open, the key goes to the editor through MoveInGrid. Otherwise it
                ' goes to the grid, followed by a 50 ms pump.
                If s.Editor IsNot Nothing Then
                    s.MoveInGrid(k)
                Else
                    Ui.PressKey(s.Grid, k)
                    Ui.PumpFor(50)
                End If
            Next
            ' After 40 moves without reaching the cell, the method fails rather than looping on.
            Throw New InvalidOperationException("could not reach cell " & PI_Row & "," & PI_Col)
        End Sub

    End Class

End Namespace
