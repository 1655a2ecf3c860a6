Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG02

    ''' <summary>
    ''' 入出荷予定表 (LG02): one test per job of the screen, on the slips of LG02Data (dates from
    ''' today on). Grid columns as DeliveryListForm.enmCol: 3 data No, 4 out/in, 6 slip kind, 7 出入,
    ''' 9 slip, 11 delivery date, 12 No, 13 order, 14 time, 15/16 driver, 17/18 memos, 22 name, 23 address.
    ''' </summary>
    <Collection("LG")>
    Public Class LG02JobTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so this holds the program id from before the
        ''' test, which Dispose restores.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>Puts the program id back as the test found it and takes the test's slips away.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
            ' Removes the seeded slips, any saved plans and the terminal's C14_ACTIVE_PG rows, so
            ' no test depends on another's leftovers.
            LG02Data.Clear()
        End Sub

        ''' <summary>
        ''' Memo column 1 in the grid, per DeliveryListForm.enmCol.
        ''' </summary>
        Private Const ColMemo1 As Integer = 17

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LG.LgEnv.Init("LG02")
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG02", "T02"), "FkHb_LG02.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Search_ListsTheDeliveriesAndPickupsPerDay()
            Ui.Run(Sub()
                       ' The seed runs inside Ui.Run, before the screen opens, so the first search
                       ' already finds the slips.
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           ' Days 1 to 10 cover every seeded event: the order out on day 1, the
                           ' sale on day 2 and the pick-up on day 5.
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Per day a heading, then its slips: out on day 1 (order), day 2 (sale), in on day 5.
                           Assert.Equal(LG02Data.Day(1) & " - [配達・引取] No.1", s.Cells(0, 5, 1))
                           ' Columns 3 to 13 of the order's row: data No 900201, out/in 0, slip
                           ' kind 4, 出, 配達, 受注, slip 900201, day 1, then No 1 and order 1.
                           Assert.Equal("900201|0||4|出|配達|受注|900201|" & LG02Data.Day(1) & "|1|1", s.Cells(1, 3, 11))
                           Assert.Equal("LG配送現場A|東京都千代田区丸の内1-1", s.Cells(1, 22, 2))
                           Assert.Equal("売上|900201|" & LG02Data.Day(2), s.Cells(3, 9, 3))
                           Assert.Equal("入|回収|受注|900201|" & LG02Data.Day(5), s.Cells(5, 7, 5))
                           ' Three day headings (days 1, 2 and 5) plus three slip rows make six.
                           Assert.Equal(6, s.Sheet.RowCount)

                           ' Only the pick-ups (入・引).
                           s.Ctl(Of CheckBox)("chkGetOut").Checked = False
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           ' With out unchecked, only day 5 is left: its heading and the pick-up
                           ' row.
                           Assert.Equal(2, s.Sheet.RowCount)
                           Assert.Equal("入", s.Cells(1, 7, 1))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditThePlan_F5SavesIt()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           ' F5 stays disabled until a cell is changed.
                           Assert.False(s.Form.btnF5.Enabled)
                           TypeInCell(s, 1, ColMemo1, "午前中に搬入")
                           Assert.Equal("午前中に搬入", s.Cells(1, ColMemo1, 1))
                           Assert.True(s.Form.btnF5.Enabled)
                           Ui.PressKey(s.Form, Keys.F5)
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           ' The plan is saved as one D91_HAISO row for the order.
                           Dim dt As DataTable = TestEnv.Query("SELECT DEN_BNR_CD, OUT_IN_KBN, HAISO_YMD, HAISO_NO, HAISO_MEMO1 FROM D91_HAISO WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, LG02Data.JyuNo)
                           Assert.Equal(1, dt.Rows.Count)
                           ' The saved row matches the grid. Slip kind 4 and out/in 0 come from
                           ' columns 6 and 4, the day comes as yyyyMMdd, and delivery No is 1.
                           Assert.Equal("4|0|" & LG02Data.Day(1).Replace("/", "") & "|1|午前中に搬入", String.Join("|", dt.Rows(0).ItemArray))
                           ' Searched again: the saved plan shows, and a second change updates the row.
                           Assert.False(s.Form.btnF5.Enabled)
                           ' After the save the screen searches again. Column 2 then shows 0 and
                           ' the memo comes from the saved plan.
                           Assert.Equal("0|午前中に搬入", s.Cells(1, 2, 1) & "|" & s.Cells(1, ColMemo1, 1))
                           TypeInCell(s, 1, ColMemo1, "午後")
                           Ui.PressKey(s.Form, Keys.F5)
                           Ui.PumpFor(200)
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("午後", CStr(TestEnv.Query("SELECT HAISO_MEMO1 FROM D91_HAISO WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, LG02Data.JyuNo).Rows(0)(0)))
                           ' One D91_HAISO row for the company after the second save: the change
                           ' updated the order's row, and the unedited sale got no row.
                           Assert.Equal(1, TestEnv.Query("SELECT 1 FROM D91_HAISO WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_SetTheListsToPrint()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           ' This machine has no printer: the dialog says so (once per list), OK asks for one;
                           ' with one chosen the choice is kept.
                           s.Driver.When(Of FRM_LG02_002)(
                               Sub(d)
                                   Assert.True(Ui.Find(Of CheckBox)(d, "chkHaiso").Checked)
                                   Assert.False(Ui.Find(Of CheckBox)(d, "chkSyaryo").Checked)
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub,
                               Sub(d)
                                   For Each nm As String In New String() {"cboPrinter_Haiso", "cboPrinter_Syaryo"}
                                       Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, nm)
                                       cbo.AddList("TESTPRN", "TESTPRN")
                                       cbo.SelectedIndex = 0
                                   Next
                                   Ui.Find(Of CheckBox)(d, "chkSyaryo").Checked = True
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.Equal("プリンタードライバがインストールされていません / プリンタードライバがインストールされていません / プリンタを選択してください", s.Driver.AllMessages())
                           ' ScriptsDone confirms that both showings happened.
                           Assert.True(s.Driver.ScriptsDone)
                           ' Reads the choice from the shared m_Joken field of MDL_LG02_Main
                           ' through reflection, since the screen does not expose it.
                           Dim joken As Object = GetType(DeliveryListForm).Assembly.GetType("MiteRio.MDL_LG02_Main").GetField("m_Joken").GetValue(Nothing)
                           Assert.True(CBool(joken.GetType().GetField("chkSyaryo").GetValue(joken)))
                           Dim v As String = ""
                           ' The chosen printer is kept in the ini under the form's name as
                           ' ZenkaiPrinterName1.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName1", v)
                           Assert.Equal("TESTPRN", v)
                           ' OK searches again.
                           Assert.Equal(6, s.Sheet.RowCount)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_PrintsTheDeliveryList_AfterSavingAChange()
            ' The saved sheet is read after Ui.Run ends, once the screen is closed.
            Dim saved As String = Path.Combine(LG.LgEnv.WorkDir, "lg02_print.xlsx")
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           TypeInCell(s, 1, ColMemo1, "午前中に搬入")
                           IO.File.Delete(saved)
                           ' The preview is answered by saving its report document to the xlsx and
                           ' closing it.
                           s.Driver.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   Ui.Member(Of AdvanceSoftware.VBReport.ReportDocument)(pv, "m_document").SaveAs(saved)
                                   pv.Close()
                               End Sub)
                           ' Unsaved: the question, Yes saves first.
                           s.Driver.Answer(DialogResult.Yes)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone)
                           Assert.Equal("データが保存されていません。保存後に印刷されますがよろしいですか？", s.Driver.AllMessages())
                           Assert.Equal(1, TestEnv.Query("SELECT 1 FROM D91_HAISO WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count)
                       End Using
                   End Sub)
            Using pkg As New ExcelPackage(New FileInfo(saved))
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                Assert.Equal("配送・引取リスト", ws.Name)
                ' One page (57 rows) per day and delivery No after the template's first page.
                Assert.Equal("配送日： " & Today.AddDays(1).ToString("yyyy年MM月dd日"), CStr(ws.Cells("B60").Value))
                ' Row 68 is the first slip line on day 1's page. Columns C, F, M, O and R hold
                ' out/in, the name, memo 1, the slip kind and the product.
                Assert.Equal("出|LG配送現場A|午前中に搬入|受注|高所作業台", String.Join("|", New String() {"C68", "F68", "M68", "O68", "R68"}.Select(Function(a) CStr(ws.Cells(a).Value).Trim())))
                ' Day 2's page starts 57 rows after day 1's: 60 + 57 = 117.
                Assert.Equal("配送日： " & Today.AddDays(2).ToString("yyyy年MM月dd日"), CStr(ws.Cells("B117").Value))
                Assert.Equal("売上", CStr(ws.Cells("O125").Value))
            End Using
        End Sub

        <Fact>
        Public Sub F11_SavesTheDeliveryListAsExcel()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg02_out.xlsx")
                           IO.File.Delete(file)
                           LG.LgEnv.SaveAs(file)
                           ' F11 stays out of use on the screen (every mode); its job runs as the code holds it.
                           Assert.False(s.Form.btnF11.Enabled)
                           ' The button is disabled, so the private job method is called through
                           ' reflection. The file is then awaited as with F10.
                           Ui.CallPrivate(s.Form, "SubF11Syori")
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           Ui.PumpFor(300)
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("LG配送現場A", CStr(ws.Cells("F68").Value).Trim())
                               Assert.Equal("900201-1", CStr(ws.Cells("P68").Value))
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SlipButton_OpensTheSlipsProgram_OnlyWhenNotShownAlready()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           ' Marks D06 and D11 as shown for this terminal, so both ways of opening
                           ' a slip must answer with a message.
                           For Each pg As String In New String() {"D06", "D11"}
                               TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, @p2, 1, @p3)",
                                            TestEnv.KaiCd, FK01.gstrTanmatu, pg, Process.GetCurrentProcess().Id)
                           Next
                           ' 情報 on the order's row, a double-click on the sale's row.
                           Ui.CallPrivate(s.Form, "btnMeisai_Click", 1)
                           Ui.PumpFor(100)
                           ' Grid row 3 is the sale's row, and column 9 is its slip column.
                           Ui.CallPrivate(s.Form, "spdSub_CellDoubleClick", s.Grid, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 3, 9, 0, 0, MouseButtons.Left, False, False))
                           Ui.PumpFor(100)
                           Assert.Equal("受注入力画面は表示中です。先に受注入力画面を閉じてください / 売上入力画面は表示中です。先に売上入力画面を閉じてください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SlipDoubleClick_StartsSalesEntryOnTheSlip()
            ' 売上入力 is started by the name that the build gives it, from the program folder (here the test's own).
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           Dim binDir As String = FK01.gstrExeDirNm
                           FK01.gstrExeDirNm = exeDir
                           Try
                               Ui.CallPrivate(s.Form, "spdSub_CellDoubleClick", s.Grid, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 3, 9, 0, 0, MouseButtons.Left, False, False))
                               ' The sale is opened with company, 9999, terminal, terminal name,
                               ' 0, 即時修正 and the sale number 900201 as its arguments.
                               Assert.Equal("0001 9999 " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 即時修正 " & LG02Data.UriNo, ListPrograms.SlipProgramArgs(exeDir))
                           Finally
                               ' Restored in Finally so later tests start programs from the real
                               ' folder.
                               FK01.gstrExeDirNm = binDir
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SlipDoubleClick_OnAPurchase_StartsPurchaseEntryThoughSalesEntryIsShown()
            ' 仕入入力 is checked as itself: 売上入力 being shown does not stop it.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D31.exe")
            Ui.Run(Sub()
                       LG02Data.Seed()
                       ' Registers only D11 as shown. The purchase must still open, because the
                       ' check is made against the purchase program alone.
                       TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'D11', 1, @p2)",
                                    TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                       Using s As New LG02Screen
                           ' The seed's purchase 18201 (伝票分類 1): its rental line's return has no date, so it is listed with 配送日なしも表示.
                           s.Ctl(Of Control)("txtKikanFr").Text = "2026/12/14"
                           s.Ctl(Of Control)("txtKikanTo").Text = "2026/12/14"
                           s.Ctl(Of Button)("btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           ' Finds the purchase's row by data No 18201 in column 3 and slip kind 1
                           ' in column 6, rather than relying on a fixed row.
                           Dim row As Integer = Enumerable.Range(0, s.Sheet.RowCount).First(Function(r) s.Cells(r, 3, 1) = "18201" AndAlso s.Cells(r, 6, 1) = "1")
                           Dim binDir As String = FK01.gstrExeDirNm
                           FK01.gstrExeDirNm = exeDir
                           Try
                               Ui.CallPrivate(s.Form, "spdSub_CellDoubleClick", s.Grid, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, row, 3, 0, 0, MouseButtons.Left, False, False))
                               Assert.Equal("", s.Driver.AllMessages())
                               Assert.EndsWith(" 0 即時修正 18201", ListPrograms.SlipProgramArgs(exeDir))
                           Finally
                               FK01.gstrExeDirNm = binDir
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Map_ShowsTheRowsAddress()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           ' A heading row has neither address nor name.
                           s.Sheet.SetActiveCell(0, 9)
                           s.Ctl(Of Button)("btnTizu").PerformClick()
                           Assert.Equal("現在選択されている行は配送/引取先住所、配送/引取先名が空白のため表示できません", s.Driver.AllMessages())
                           ' The order's row: the map of its address (the browser start is logged).
                           s.Sheet.SetActiveCell(1, 9)
                           s.Ctl(Of Button)("btnTizu").PerformClick()
                           Ui.PumpFor(100)
                           ' The map's start is checked through its operation log row: 地図表示 with
                           ' the address in NAIYOU.
                           Assert.Equal(1, TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND TANMATU = @p1 AND SYORI = N'地図表示' AND NAIYOU = N'現場: 東京都千代田区丸の内1-1'",
                                                         TestEnv.KaiCd, FK01.gstrTanmatu).Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       LG02Data.Seed()
                       Using s As New LG02Screen
                           ' Three searches fail in turn: no end date, day 5 to day 2 (end before
                           ' start), then both out and in unchecked.
                           s.Search(LG02Data.Day(1), "")
                           s.Search(LG02Data.Day(5), LG02Data.Day(2))
                           s.Ctl(Of CheckBox)("chkGetOut").Checked = False
                           s.Ctl(Of CheckBox)("chkGetIn").Checked = False
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           Assert.Equal("期間の終了日を入力してください / 期間の範囲指定が不正です / [出・返]と[入・引]はどちらか１つ以上チェックを付けてください", s.Driver.AllMessages())

                           ' F10 without the template.
                           s.Ctl(Of CheckBox)("chkGetOut").Checked = True
                           s.Search(LG02Data.Day(1), LG02Data.Day(10))
                           s.Driver.Messages.Clear()
                           s.Form.m_ExcelTemplateNm = "FkHb_ListFmtLG02_none.xlsx"
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           ' StartsWith is used because the message may carry more text after
                           ' this.
                           Assert.StartsWith("デザインファイルがありません", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        ''' <summary>Shows the editor over a cell, types PI_Text and presses Enter there, as a user does.</summary>
        Private Shared Sub TypeInCell(ByVal s As LG02Screen, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Text As String)
            ' The private ShowEditor places m_curEditor over the cell. Setting its text and
            ' pressing Enter commits the value, as a user's typing would, which is what enables
            ' F5.
            Ui.CallPrivate(s.Form, "ShowEditor", PI_Row, PI_Col)
            Ui.PumpFor(50)
            Dim ed As Control = Ui.Member(Of Control)(s.Form, "m_curEditor")
            ed.Text = PI_Text
            Ui.PressKey(ed, Keys.Enter)
            Ui.PumpFor(50)
        End Sub

    End Class

End Namespace
