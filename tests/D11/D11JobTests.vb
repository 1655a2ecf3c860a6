Imports System.IO
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D11

    ''' <summary>
    ''' 売上入力 (D11): one test per job of the screen, driven as a user drives it (keys, header boxes,
    ''' the grid's editors, the questions answered) on the database stand-in.
    ''' </summary>
    <Collection("D11")>
    Public Class D11JobTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' Runs after every test, because xUnit builds one instance per test and disposes it. It
        ''' clears the test data first, then hands the program id captured at construction back to
        ''' the shared FK01 globals. It also resets the extra parameters to a single empty string,
        ''' so tests in other collections do not inherit D11's "PCD11" or a quick-edit argument
        ''' list.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            D11Data.Clear()
            D11Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init has to run before FK01.gstrExeDirNm is read below, because it sets the start
            ' values and folders the path is built from.
            D11Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_D11.exe")
            Assert.True(File.Exists(exe), exe)
            ' Clears any row that terminal T11 left in the running-program table. Otherwise the
            ' poll below could find an old HWND and pass without the screen ever showing. T11 is
            ' not the in-process terminal TD11, so this run cannot collide with rows the
            ' in-process tests write.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T11'", TestEnv.KaiCd)
            ' The menu starts "FkHb_<PG_ID>.exe <KaiCd> <InpMan> <Tanmatu> <TanmatuName>".
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T11 PCT11")
            ' UseShellExecute has to be False, or .NET refuses to start a process whose
            ' EnvironmentVariables have been changed.
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all makes Mono ignore case and separator differences in file paths. The
            ' program can then find its files under Windows-style names.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            ' The Using block disposes the Process handle. The Finally inside it makes sure the
            ' child is killed and its table rows are removed even when the assertion fails.
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Checks every 200 ms for up to 60 seconds. It stops early if the child exits,
                    ' so a crash fails fast instead of waiting out the full minute.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' The screen records its window in the running-program table when it shows.
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T11' AND PG_ID = 'D11' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process has already ended, its exit code is added to the failure
                    ' text. The code then tells apart a crash from a screen that never registered.
                    Assert.True(shown, "FkHb_D11.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The screen is killed rather than closed, then given up to 10 s to end.
                    ' Afterwards its row is deleted again, so the next run starts from an empty
                    ' table.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T11'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub NewSlip_SavesHeaderAndLines_ThenChecksTheStock()
            ' Every screen test runs its whole body inside the lambda passed here, including the
            ' seeding and the D11Screen's lifetime.
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' The screen starts in 新規 (F7) at the customer.
                           Assert.Equal("Add_1", s.Mode)
                           ' Entering a known customer moves the screen from Add_1 to Add_2 and
                           ' fills the customer's name from its master record.
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           Assert.Equal("Add_2", s.Mode)
                           Assert.Equal("佐藤工業株式会社", s.Txt("txtTokskNm1").Text)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           ' The product fills its name and its sales price.
                           Assert.Equal("ボールペン　黒", CStr(s.Cell(0, "HIN_NM1")))
                           ' The product brings a sales price of 100. Typing 3 into SUR then gives
                           ' KIN = 3 × 100 = 300.
                           Assert.Equal(100D, CDec(s.Cell(0, "TANKA")))
                           s.GoCell(0, "SUR")
                           s.TypeInCell(3D)
                           Assert.Equal(300D, CDec(s.Cell(0, "KIN")))
                           ' The handler is registered before F5 because the stock check opens as
                           ' part of the save. The handler closes the stock check so the save can
                           ' finish.
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' After the save the stock check of the slip's products opens.
                           Assert.True(s.Driver.ScriptsDone, "the stock check did not open")
                           Dim slips As DataTable = D11Data.Slips()
                           Assert.Equal(1, slips.Rows.Count)
                           ' The completion message carries DEN_NO, the slip number shown to the
                           ' user. DATA_NO, used just below, is the internal key the lines are
                           ' stored under.
                           Assert.Contains("伝票No[" & CStr(slips.Rows(0)("DEN_NO")) & "]で登録しました。", s.Driver.AllMessages())
                           Assert.Equal(Format(Today, "yyyyMMdd"), CStr(slips.Rows(0)("DEN_YMD")))
                           ' The header total is 300, the one line's amount with no tax in it,
                           ' even though the line holds a 10 % rate.
                           Assert.Equal(300D, CDec(slips.Rows(0)("TOTAL_KIN")))
                           Dim bd As DataTable = D11Data.Lines(CInt(slips.Rows(0)("DATA_NO")))
                           Assert.Equal(1, bd.Rows.Count)
                           Assert.Equal(D11Data.Hin, CStr(bd.Rows(0)("HIN_CD")))
                           Assert.Equal(3D, CDec(bd.Rows(0)("SUR")))
                           Assert.Equal(300D, CDec(bd.Rows(0)("KIN")))
                           ' Tax 110 is 10 % on the slip date.
                           Assert.Equal(10, CInt(bd.Rows(0)("ZEIRIT")))
                           ' The screen is ready for the next slip.
                           Assert.Equal("Add_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub NewSlip_FromTheSeedsOrder900001_SavesItsLineWithNamePriceTaxAndTheOrdersGenKake()
            ' Stays 0 until the saved slip is found. The Finally then deletes a slip only when one
            ' was really created.
            Dim dataNo As Integer = 0
            Try
                Ui.Run(Sub()
                           D11Data.Seed()
                           Using s As New D11Screen
                               ' Entering the order number fills the grid from the order, so the
                               ' first line arrives with the order's product without being typed.
                               s.Enter("txtJyuNo", "900001")
                               Assert.Equal("Add_2", s.Mode)
                               Assert.Equal("R0001", CStr(s.Cell(0, "HIN_CD")))
                               s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                               s.Key(Keys.F5)
                               s.Driver.Check()
                           End Using
                       End Sub)
                ' Joins the sales headers to their lines and keeps lines whose JDATA_NO points at
                ' order 900001. The H.DATA_NO <> 900001 filter leaves out a header numbered 900001
                ' itself, so only the slip just saved is counted.
                Dim r As DataTable = TestEnv.Query("SELECT H.DATA_NO, H.GENKAKE_FL, B.HIN_NM1, B.TANI_NM, B.SUR, B.TANKA, B.KIN, B.KAZEI_CD, B.ZEIRIT, B.SOUKO_CD FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND B.JDATA_NO = 900001 AND H.DATA_NO <> 900001", TestEnv.KaiCd)
                Assert.Equal(1, r.Rows.Count)
                dataNo = CInt(r.Rows(0)("DATA_NO"))
                Assert.Equal(1, CInt(r.Rows(0)("GENKAKE_FL")))
                ' The five values are joined into one string so a single failure shows all of
                ' them. The amount follows from 2 × 5000 = 10000.
                Assert.Equal("電動ドリル|台|2|5000|10000", String.Join("|", CStr(r.Rows(0)("HIN_NM1")).Trim(), CStr(r.Rows(0)("TANI_NM")).Trim(), CDec(r.Rows(0)("SUR")), CDec(r.Rows(0)("TANKA")), CDec(r.Rows(0)("KIN"))))
                Assert.Equal("110", CStr(r.Rows(0)("KAZEI_CD")).Trim())
                Assert.Equal(10D, CDec(r.Rows(0)("ZEIRIT")))
                Assert.Equal("0001", CStr(r.Rows(0)("SOUKO_CD")).Trim())
            Finally
                ' The seed order stays open for the other tests (Dispose takes the slip's stock rows away).
                If dataNo <> 0 Then D11Data.DeleteSlip(dataNo)
                ' Removes the shipment records the save wrote against order 900001 and clears the
                ' lines' shipped flag. The order then reads as unshipped again for tests that run
                ' later.
                TestEnv.Exec("DELETE FROM D08_JYU_SYUKKA WHERE KAISYA_CD = @p0 AND JDATA_NO = 900001", TestEnv.KaiCd)
                TestEnv.Exec("UPDATE D07_JYU_BD SET SYUKKA_FL = 0 WHERE KAISYA_CD = @p0 AND JDATA_NO = 900001", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub OrderLookUp_F4_ListsAsUnshippedTheOrdersWithAnOpenLine()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' Each entry is "JYU_NO:SYUKKA_NM", so the asserts check an order's
                           ' number and its shipping status together.
                           Dim listed As New List(Of String)
                           s.Driver.When(Of FRM_FK03_JYU)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   ' The search dates are typed into the dialog before Search is
                                   ' clicked, so the list is filled from that range.
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2025/01/01"
                                   Ui.Member(Of TextBox)(d, "txtDenYmdTo").Text = "2026/12/31"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   ' Waits until the search has put at least one row in the grid,
                                   ' so the loop below does not read an empty list.
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the order list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       listed.Add(CStr(r.Cells("JYU_NO").Value).Trim() & ":" & CStr(r.Cells("SYUKKA_NM").Value))
                                   Next
                                   ' The dialog is closed from inside the handler so the F4 press
                                   ' returns to the screen.
                                   d.Close()
                               End Sub)
                           Ui.PressKey(s.Txt("txtJyuNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' 5101's line 2 is still open; 5102 and 7901 were sold in full by the seed's slips.
                           Assert.Contains("5101:未出荷", listed)
                           ' DoesNotContain only rules out the 未出荷 status. Orders 5102 and 7901
                           ' may still be listed under another status.
                           Assert.DoesNotContain("5102:未出荷", listed)
                           Assert.DoesNotContain("7901:未出荷", listed)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F8_SavesTheChangedQuantity()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' Saves a slip of 3 × 100 = 300 through the screen first, so the F8
                           ' edit has a slip to open.
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 3D)
                           Dim slip As DataRow = D11Data.Slips().Rows(0)
                           s.OpenSlip(Keys.F8, CStr(slip("DEN_NO")))
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(3D, CDec(s.Cell(0, "SUR")))
                           s.GoCell(0, "SUR")
                           ' Changing 3 to 5 gives a line amount of 5 × 100 = 500. Because the
                           ' slip has only this line, the header total becomes 500 too.
                           s.TypeInCell(5D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Dim bd As DataTable = D11Data.Lines(CInt(slip("DATA_NO")))
                           Assert.Equal(5D, CDec(bd.Rows(0)("SUR")))
                           Assert.Equal(500D, CDec(bd.Rows(0)("KIN")))
                           Assert.Equal(500D, CDec(D11Data.Slips().Rows(0)("TOTAL_KIN")))
                           ' After saving an edit, the screen stays in edit mode (Edit_1), waiting
                           ' for the next slip number, instead of going back to Add_1.
                           Assert.Equal("Edit_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F8_OfTheSeedsSlip_SavesTheChangedQuantity()
            Ui.Run(Sub()
                       D11Data.Seed()
                       ' Slip 1101 of db/data.sql (paper, pens and a set part 591 of customer T1001), copied.
                       D11Data.CopySeedSlip(1101)
                       Using s As New D11Screen
                           ' The copy's number is used both as the slip number to open and,
                           ' further down, as the DATA_NO its lines and header are read by.
                           s.OpenSlip(Keys.F8, CStr(D11Data.SeedCopy))
                           Assert.Equal("Edit_2", s.Mode)
                           ' Each slip line takes two grid rows, so grid row 2 is the second line.
                           ' That line is bd.Rows(1) in the saved table.
                           s.GoCell(2, "SUR")
                           s.TypeInCell(45D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' An empty message log means the edit of the seed data saved without
                           ' any warning or error. It also means no completion notice was shown.
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("Edit_1", s.Mode)
                           Dim bd As DataTable = D11Data.Lines(D11Data.SeedCopy)
                           Assert.Equal(3, bd.Rows.Count)
                           Assert.Equal(45D, CDec(bd.Rows(1)("SUR")))
                           Assert.Equal(4500D, CDec(bd.Rows(1)("KIN")))
                           ' 45 × 100 = 4500 for the changed line. The header total of 10500 means
                           ' the other two seed lines still add up to 6000.
                           Assert.Equal(10500D, CDec(TestEnv.Query("SELECT TOTAL_KIN FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, D11Data.SeedCopy).Rows(0)(0)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeleteSlip_F9_RemovesItAfterTheQuestion()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 2D)
                           Dim slip As DataRow = D11Data.Slips().Rows(0)
                           s.OpenSlip(Keys.F9, CStr(slip("DEN_NO")))
                           Assert.Equal("Delete_2", s.Mode)
                           ' The Yes is queued before F5 so the delete confirmation that F5 raises
                           ' is answered. The assert below then checks that this question was
                           ' asked.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("この伝票を削除してもよろしいですか？", s.Driver.AllMessages())
                           Assert.Equal(0, D11Data.Slips().Rows.Count)
                           ' The lines are looked up by the DATA_NO read before the delete,
                           ' because the slip's header row no longer exists.
                           Assert.Equal(0, D11Data.Lines(CInt(slip("DATA_NO"))).Rows.Count)
                           Assert.Equal("Delete_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Cancel_F6_GoesBackToTheCustomerWithoutSaving()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           ' F6 asks whether to drop the entered data. Yes discards it without
                           ' saving, so there is still no slip afterwards.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.Equal("Add_1", s.Mode)
                           Assert.Equal(0, D11Data.Slips().Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CopySlip_F10_ToAnotherCustomer_SavesACopy()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' The source slip has quantity 4. The copy keeps the same quantity, so
                           ' either slip's lines show 4.
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 4D)
                           Dim slip As DataRow = D11Data.Slips().Rows(0)
                           s.OpenSlip(Keys.F8, CStr(slip("DEN_NO")))
                           s.Driver.When(Of FRM_D11_004)(Sub(f)
                                                               ' The copy dialog shows the source slip's customer
                                                               ' as the old customer. The test then clicks OK
                                                               ' without changing anything.
                                                               Assert.Equal(D11Data.Toksk, Ui.Find(Of Control)(f, "lblTokskCd_Old").Text)
                                                               Ui.Find(Of Button)(f, "btnOk").PerformClick()
                                                           End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           ' The copy opens as a new, unsaved slip (Add_2) with the source's lines
                           ' already filled.
                           Assert.Equal("Add_2", s.Mode)
                           Assert.Equal(4D, CDec(s.Cell(0, "SUR")))
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           ' The question whether to delete the original is answered No.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Dim slips As DataTable = D11Data.Slips()
                           Assert.Equal(2, slips.Rows.Count)
                           ' Both slips carry quantity 4, so the check holds whichever of the two
                           ' comes first in Slips().
                           Assert.Equal(4D, CDec(D11Data.Lines(CInt(slips.Rows(0)("DATA_NO"))).Rows(0)("SUR")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickEdit_FromTheCallersCommandLine_OpensTheSlip()
            Ui.Run(Sub()
                       D11Data.Seed()
                       ' Declared outside the first Using so the DATA_NO outlives the first screen
                       ' and can be passed to the second one.
                       Dim dataNo As Integer
                       Using s As New D11Screen
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 6D)
                           dataNo = CInt(D11Data.Slips().Rows(0)("DATA_NO"))
                       End Using
                       ' LG84 / LU81 / LZ15 start "FkHb_D11.exe <4 arguments> 0 即時修正 <DATA_NO>".
                       D11Env.Init()
                       ' Init sets gstrAddParam back to {"PCD11"}. It is overwritten after Init
                       ' with the four-item list a caller passes, ending in "即時修正" and the slip's
                       ' DATA_NO.
                       FK01.gstrAddParam = New String() {"PCD11", "0", "即時修正", CStr(dataNo)}
                       Using s As New D11Screen(False)
                           ' With those parameters the new screen opens straight into Edit_2 on
                           ' that slip, showing its customer and quantity.
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(D11Data.Toksk, s.Txt("txtTokskCd").Text)
                           Assert.Equal(6D, CDec(s.Cell(0, "SUR")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_CustomerCredit_ShowsTheReceivables()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' A saved slip of 3 × 100 = 300 plus 10 % tax 30 gives the customer a
                           ' receivable of 330 for the menu to show.
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 3D)
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           ' Stays Nothing if the credit form never opened, which the NotNull
                           ' below catches. Otherwise it holds every list row as "first
                           ' column=second column", joined by "|".
                           Dim shown As String = Nothing
                           s.Driver.When(Of FRM_FK20_URI)(Sub(f)
                                                                shown = String.Join("|", Ui.Find(Of ListView)(f, "lvwSaiken").Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "=" & i.SubItems(1).Text))
                                                                f.Close()
                                                            End Sub)
                           s.Menu("得意先債権情報を表示(&U)")
                           s.Driver.Check()
                           Assert.NotNull(shown)
                           ' The saved slip (300 + tax 30) is the customer's receivable.
                           Assert.Contains("売掛残=330", shown)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_SlipSettings_HidesTheCheckedOffItems()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           ' The memo button is visible by default, so hiding it afterwards shows
                           ' the effect of the setting.
                           Assert.True(Ui.OwnVisible(s.Txt("btnMemo")))
                           s.Driver.When(Of FRM_D11_005)(Sub(f)
                                                               ' メモ (item 14) off.
                                                               Ui.Find(Of CheckedListBox)(f, "clbHyoji").SetItemChecked(14, False)
                                                               Ui.Find(Of Button)(f, "btnOk").PerformClick()
                                                           End Sub)
                           s.Menu("伝票設定(&D)")
                           s.Driver.Check()
                           Assert.False(Ui.OwnVisible(s.Txt("btnMemo")))
                           ' The setting is kept per user for the next start.
                           Assert.Equal("0", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D11' AND UNYO_KEY = @p1", TestEnv.KaiCd, "メモ").Rows(0)(0)).Trim)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Memo_IsSavedWithTheSlip()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.Driver.When(Of FRM_D11_002)(Sub(f)
                                                               Ui.Find(Of Control)(f, "txtMemo").Text = "午前中に納品"
                                                               Ui.Find(Of Button)(f, "btnOk").PerformClick()
                                                           End Sub)
                           ' The memo dialog is answered by the handler registered above. The text
                           ' typed there is held by the screen until the slip is saved.
                           Ui.ClickControl(s.Txt("btnMemo"))
                           s.Driver.Check()
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           s.GoCell(0, "SUR")
                           s.TypeInCell(1D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' The memo is stored on the slip header's MEMO column. It is trimmed
                           ' because the column can come back padded.
                           Assert.Equal("午前中に納品", CStr(D11Data.Slips().Rows(0)("MEMO")).Trim)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub HeaderPanel_F11_HidesAndShowsIt()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           Assert.True(s.Txt("grpHd").Visible)
                           ' With the header shown, three slip lines (two rows each) fit whole above the scroll bar.
                           Dim spd As FpSpread = s.Ctl(Of FpSpread)("spd1")
                           ' Takes the screen rectangle of the first grid row in the SUR column.
                           ' Its height is one row and its Top is where the lines start.
                           Dim r As Rectangle = spd.GetCellRectangle(0, 0, 0, s.Fld("SUR").Retu)
                           ' The space from the first row down to the horizontal scroll bar must
                           ' hold six rows, that is three lines of two rows each. For example,
                           ' with 20-pixel rows at least 120 pixels are needed.
                           Assert.True(spd.ClientSize.Height - SystemInformation.HorizontalScrollBarHeight - r.Top >= 6 * r.Height, r.ToString() & " in " & spd.ClientSize.ToString())
                           ' F11 toggles the header group. Two presses check that it hides and
                           ' that it comes back.
                           s.Key(Keys.F11)
                           Assert.False(s.Txt("grpHd").Visible)
                           s.Key(Keys.F11)
                           Assert.True(s.Txt("grpHd").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PreviousAndNextSlip_TitleMenu_ShowTheNeighbouringSlips()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 1D)
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 2D)
                           Dim slips As DataTable = D11Data.Slips()
                           ' Slips().Rows(0) is the slip added last (quantity 2). 前伝票 therefore
                           ' goes to Rows(1), the one with quantity 1, and 後伝票 comes back.
                           s.OpenSlip(Keys.F8, CStr(slips.Rows(0)("DEN_NO")))
                           s.Menu("前伝票(&J)")
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(CStr(slips.Rows(1)("DEN_NO")), s.Txt("txtDenNo").Text.Trim)
                           Assert.Equal(1D, CDec(s.Cell(0, "SUR")))
                           s.Menu("後伝票(&K)")
                           Assert.Equal(CStr(slips.Rows(0)("DEN_NO")), s.Txt("txtDenNo").Text.Trim)
                           Assert.Equal(2D, CDec(s.Cell(0, "SUR")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TaxByRate_F4OnTheTaxTotal_SetsTheSlipsTax()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' D11002 adds the tax per slip: 300 yen at 10 % gives 30.
                           s.Enter("txtTokskCd", D11Data.TokskTudo)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           s.GoCell(0, "SUR")
                           s.TypeInCell(3D)
                           Dim zeiSum As GrapeCity.Win.Editors.GcNumber = CType(s.Txt("txtZeiSum"), GrapeCity.Win.Editors.GcNumber)
                           Assert.Equal(30D, zeiSum.Value.Value)
                           s.Driver.When(Of FRM_D11_006)(Sub(f)
                                                               Dim grd As DataGridView = Ui.Find(Of DataGridView)(f, "grdZei")
                                                               ' A single grid row means one tax rate on the slip.
                                                               ' Its 一括 tax is overwritten with 31, and OK writes
                                                               ' that value back to the header total.
                                                               Assert.Equal(1, grd.Rows.Count)
                                                               grd.Rows(0).Cells("IKKATUZEI").Value = 31D
                                                               Ui.Find(Of Button)(f, "btnOk").PerformClick()
                                                           End Sub)
                           ' The box gets focus before F4, so the key press reaches the tax-total
                           ' box and not the grid.
                           zeiSum.Focus()
                           Ui.PressKey(zeiSum, Keys.F4)
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, "the tax by rate did not open")
                           ' Value is a nullable decimal, so .Value.Value reads the number. 31
                           ' proves the dialog's figure replaced the computed 30.
                           Assert.Equal(31D, zeiSum.Value.Value)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TaxByRate_TheTaxTotalsButton_OpensItAsF4Does()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.TokskTudo)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           Dim zeiSum As Control = s.Txt("txtZeiSum")
                           ' The box's side button, beside it in its panel.
                           Dim btn As Control = zeiSum.Parent.Controls.Cast(Of Control).First(Function(c) c.GetType().Name = "DropDownArrow" AndAlso c.Bounds.IntersectsWith(zeiSum.Bounds))
                           s.Driver.When(Of FRM_D11_006)(Sub(f) f.Close())
                           ' OnMouseDown is a protected Control method, so it is called by
                           ' reflection. The event is a single left click at point (2, 2) inside
                           ' the button.
                           GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(btn, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, "the tax by rate did not open")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PriceReference_F3OnAnEmptiedPrice_WritesThePickedPrice()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' An earlier slip sold the product at 100 yen: the reference lists it.
                           s.AddSlip(D11Data.Toksk, D11Data.Hin, 3D)
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           s.GoCell(0, "SUR")
                           s.TypeInCell(3D)
                           s.GoCell(0, "TANKA")
                           s.TypeInCell(150D)
                           ' A typed price of 150 gives 3 × 150 = 450. The later 300 then shows
                           ' that the price was really replaced by the picked one.
                           Assert.Equal(450D, CDec(s.Cell(0, "KIN")))
                           ' The price editor emptied (Delete), then F3 and the listed sale taken with 選択.
                           s.GoCell(0, "TANKA")
                           Dim ed As GrapeCity.Win.Editors.GcNumber = CType(s.Editor, GrapeCity.Win.Editors.GcNumber)
                           ' The price editor is emptied (Value set to Nothing), which is the case
                           ' this test is named for, before F3 is pressed.
                           ed.Value = Nothing
                           Dim opened As Boolean = False
                           ' Messages that already exist are counted, so the check afterwards
                           ' looks only at messages raised by F3 and the pick.
                           Dim before As Integer = s.Driver.Messages.Count
                           ' The reference is a plain Form (found by its title), so it is answered here, not by When(Of T).
                           Dim pick As New Timer With {.Interval = 40}
                           AddHandler pick.Tick, Sub()
                                                     Dim ref As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.Text.StartsWith("売上単価参照"))
                                                     If ref Is Nothing Then Exit Sub
                                                     ' The timer is stopped before the click so the
                                                     ' handler acts only once. BeginInvoke queues the
                                                     ' click to run after the tick returns, inside the
                                                     ' form's loop.
                                                     pick.Stop()
                                                     opened = True
                                                     ref.BeginInvoke(New Action(Sub() Ui.Find(Of Button)(ref, "btnOk").PerformClick()))
                                                 End Sub
                           pick.Start()
                           ed.Focus()
                           Ui.PressKey(ed, Keys.F3)
                           Ui.PumpFor(200)
                           ' Stopped and disposed whether or not the form appeared, so no tick
                           ' fires once the test has moved on.
                           pick.Stop()
                           pick.Dispose()
                           s.Driver.Check()
                           Assert.True(opened, "the price reference did not open: " & s.Driver.AllMessages())
                           Assert.Equal("", String.Join(" / ", s.Driver.Messages.Skip(before)))
                           ' The picked earlier sale brings back 100 as the price, and the amount
                           ' becomes 3 × 100 = 300.
                           Assert.Equal(100D, CDec(s.Cell(0, "TANKA")))
                           Assert.Equal(300D, CDec(s.Cell(0, "KIN")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub GridMenu_MovesALineUpAndInsertsALine()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell(D11Data.Hin)
                           ' Grid row 2 starts the second line, because each line takes two grid
                           ' rows.
                           s.GoCell(2, "HIN_CD")
                           s.TypeInCell("A0002")
                           Dim rows As Integer = s.Sheet.RowCount
                           ' 行上移動 on the second line.
                           s.GoCell(2, "HIN_CD")
                           ' 行上移動 on the second line swaps it with the first. "A0002" therefore
                           ' ends up at row 0 and the first product at row 2.
                           Ui.ClickItem(Ui.Member(Of ToolStripMenuItem)(s.Form, "mnuRowUp"))
                           Ui.PumpFor(100)
                           Assert.Equal("A0002", CStr(s.Cell(0, "HIN_CD")))
                           Assert.Equal(D11Data.Hin, CStr(s.Cell(2, "HIN_CD")))
                           ' 行挿入 on the first line: an empty line comes before it.
                           s.GoCell(0, "HIN_CD")
                           Ui.ClickItem(Ui.Member(Of ToolStripMenuItem)(s.Form, "mnuRowIns"))
                           Ui.PumpFor(100)
                           ' Inserting one line adds two grid rows. An empty line takes row 0, and
                           ' the two lines move down to rows 2 and 4.
                           Assert.Equal(rows + 2, s.Sheet.RowCount)
                           ' A cell of the new empty line can hold Nothing, so it is read as ""
                           ' before the comparison.
                           Assert.Equal("", CStr(If(s.Cell(0, "HIN_CD"), "")))
                           Assert.Equal("A0002", CStr(s.Cell(2, "HIN_CD")))
                           Assert.Equal(D11Data.Hin, CStr(s.Cell(4, "HIN_CD")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_FontSize_IsChangedAndKeptForTheUser()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           Dim size As Single = s.Form.Font.Size
                           s.Menu("フォントサイズ大(&B)")
                           s.Driver.Check()
                           ' The 大 menu raises the form's font by one point. The new size is
                           ' stored per user (TAN_CD = the login) under the key 'FormFontSize'.
                           Assert.Equal(size + 1, s.Form.Font.Size)
                           Assert.Equal(CStr(size + 1), CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D11' AND TAN_CD = @p1 AND UNYO_KEY = 'FormFontSize'", TestEnv.KaiCd, TestEnv.InpMan).Rows(0)(0)).Trim)
                           s.Menu("フォントサイズ小(&S)")
                           ' 小 lowers the size by one point, back to where it was before.
                           Assert.Equal(size, s.Form.Font.Size)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ProductMaster_F3InTheProductCode_StartsTheProductRegistration()
            Ui.Run(Sub()
                       D11Data.Seed()
                       ' Clears rows this terminal has left for M52. The poll below can then only
                       ' be satisfied by the run started here.
                       TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = 'M52'", TestEnv.KaiCd, FK01.gstrTanmatu)
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.GoCell(0, "HIN_CD")
                           ' The code is written straight into the editor's text, not committed,
                           ' so F3 acts on the code that is being typed.
                           s.Editor.Text = D11Data.Hin
                           ' F3 in the product code: 商品登録 (FkHb_M52.exe) starts with the code, without waiting.
                           Ui.PressKey(s.Editor, Keys.F3)
                           Dim pid As Integer = 0
                           Try
                               ' Polls the running-program table until M52 records a window for
                               ' this terminal, and takes the PROCESS_ID from that row.
                               Ui.Pump(Function()
                                           Dim dt As DataTable = TestEnv.Query("SELECT PROCESS_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = 'M52' AND HWND <> 0", TestEnv.KaiCd, FK01.gstrTanmatu)
                                           If dt.Rows.Count > 0 Then pid = CInt(dt.Rows(0)(0))
                                           Return pid <> 0
                                       End Function, 60000, "FkHb_M52.exe to show its screen")
                               ' D11 watched for M52's window on its worker and is usable again, with nothing to report.
                               Ui.Pump(Function() s.Form.Enabled, 20000, "D11 to be enabled again")
                               Assert.Equal("", s.Driver.AllMessages())
                           Finally
                               If pid <> 0 Then
                                   Try
                                       ' GetProcessById throws ArgumentException when the process
                                       ' has already ended. That exception is ignored, so the
                                       ' cleanup continues.
                                       Process.GetProcessById(pid).Kill()
                                   Catch ex As ArgumentException
                                   End Try
                               End If
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = 'M52'", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                           ' The assertion comes after the cleanup, so even a run where M52 never
                           ' showed leaves no table rows behind.
                           Assert.NotEqual(0, pid)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ProductSchedule_F3InTheQuantity_StartsLG01AndWaitsForItsWindow()
            ' 商品予定表 (FkHb_LG01.exe) from the program folder, here one of the test's own.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_LG01.exe")
            Ui.Run(Sub()
                       D11Data.Seed()
                       ' The real program folder is kept so the Finally can put it back into
                       ' FK01.gstrExeDirNm.
                       Dim binDir As String = FK01.gstrExeDirNm
                       Using s As New D11Screen
                           Try
                               s.Enter("txtTokskCd", D11Data.Toksk)
                               s.GoCell(0, "HIN_CD")
                               s.TypeInCell(D11Data.Hin)
                               s.GoCell(0, "SUR")
                               ' The folder is switched only just before F3, so the earlier steps
                               ' run against the real folder and only the program start uses the
                               ' test's folder.
                               FK01.gstrExeDirNm = exeDir
                               Ui.PressKey(s.Editor, Keys.F3)
                               ' The first four arguments are the start values D11Env sets:
                               ' company, login, terminal and terminal name. They are followed by
                               ' 0 and the product code typed into the line.
                               Assert.StartsWith("0001 9999 TD11 PCD11 0 " & D11Data.Hin & " ", ListPrograms.SlipProgramArgs(exeDir))
                               ' The screen stays disabled until LG01 records its window for this terminal.
                               Ui.PumpFor(500)
                               ' Half a second later the screen is still disabled, because nothing
                               ' has yet recorded a window for LG01.
                               Assert.False(s.Form.Enabled)
                               ' The test writes HWND = 1 itself into LG01's row for this
                               ' terminal, in place of the window record LG01 would write.
                               TestEnv.Exec("UPDATE C14_ACTIVE_PG SET HWND = 1 WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = 'LG01'", TestEnv.KaiCd, FK01.gstrTanmatu)
                               Ui.Pump(Function() s.Form.Enabled, 20000, "D11 to be enabled again")
                               Assert.Equal("", s.Driver.AllMessages())
                           Finally
                               FK01.gstrExeDirNm = binDir
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub StockCheck_CountsAnIncomingTransferFromItsDay()
            ' A transfer slip (711) of 5 A0001 into warehouse 0001 today, its data No matching no purchase slip.
            Const xfer As Integer = 911103
            Dim kai As String = TestEnv.KaiCd
            ' The transfer is dated today, so its quantity enters the stock on every day the check
            ' lists.
            Dim today As String = Date.Today.ToString("yyyyMMdd")
            Try
                Ui.Run(Sub()
                           D11Data.Seed()
                           Dim dataNo As Integer
                           Using s As New D11Screen
                               s.AddSlip(D11Data.Toksk, D11Data.Hin, 1D)
                               dataNo = CInt(D11Data.Slips().Rows(0)("DATA_NO"))
                           End Using
                           Dim before As Decimal() = StockCheckDays(dataNo)
                           ' Header and line use the same DATA_NO. The 711 slip kind brings 5 of
                           ' the product into warehouse 0001.
                           TestEnv.Exec("INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, DENKU_CD, NYUSOUKO_CD, TAN_CD, JIGYOU_CD, LINE_CNT, INPMAN) VALUES (@p0, @p1, @p2, @p1, '711', '0001', '9999', '01', 1, '9999')", kai, xfer, today)
                           TestEnv.Exec("INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SOUKO_CD, SUR, INPMAN) VALUES (@p0, @p1, 1, 1, '711', @p2, '0001', 5, '9999')", kai, xfer, D11Data.Hin)
                           Dim after As Decimal() = StockCheckDays(dataNo)
                           Assert.Equal(before.Length, after.Length)
                           ' Every listed day must gain exactly 5. For example, an available
                           ' quantity of 12 before must read 17 afterwards.
                           For i As Integer = 0 To before.Length - 1
                               Assert.Equal(before(i) + 5D, after(i))
                           Next
                       End Sub)
            Finally
                ' The lines are deleted before their header, even when an assertion failed inside.
                TestEnv.Exec("DELETE FROM D42_NYUSYU_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", kai, xfer)
                TestEnv.Exec("DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", kai, xfer)
            End Try
        End Sub

        ''' <summary>The stock check (FRM_FK23) of a saved slip, a week from today: the available quantity of its A0001 line per day.</summary>
        Private Shared Function StockCheckDays(ByVal PI_DataNo As Integer) As Decimal()
            ' The stock check gets its own ModalDriver and is shown without being modal, so it can
            ' be read and closed here. Both are disposed at the end of the Using.
            Using d As New ModalDriver, f As New FRM_FK23("5", PI_DataNo, Date.Today.ToString("yyyy/MM/dd"), "")
                f.Show()
                Ui.PumpFor(100)
                d.Check()
                Assert.Equal("", d.AllMessages())
                ' Reads the form's per-line results from MDL_FK23's shared list. First throws if
                ' the slip has no A0001 line.
                Dim l As MDL_FK23.OneLine = MDL_FK23.m_meiRent.First(Function(r) r.HIN_CD = D11Data.Hin)
                f.Close()
                ' The form is closed first. The day quantities are then copied into an array.
                Return l.EIGYO_SUR.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' A new slip of D11001 from 開始日 (left at its default, today) to 終了日 PI_End, 返却日 set
        ''' the same, with one R0002 and one R0001, saved; its data No.
        ''' </summary>
        Private Shared Function RentalSlip(ByVal s As D11Screen, ByVal PI_End As Date) As Integer
            s.Enter("txtTokskCd", D11Data.Toksk)
            ' Answers Yes to the question the screen asks after the customer is entered, before
            ' the period end is set.
            s.Driver.Answer(DialogResult.Yes)
            s.Enter("txtKikanEndYmd", PI_End.ToString("yyyyMMdd"))
            ' Two lines go into grid rows 0 and 2, because each slip line takes two grid rows.
            ' Each has quantity 1.
            For Each l As Object() In {New Object() {0, "R0002"}, New Object() {2, "R0001"}}
                s.GoCell(CInt(l(0)), "HIN_CD")
                s.TypeInCell(l(1))
                s.GoCell(CInt(l(0)), "SUR")
                s.TypeInCell(1D)
            Next
            s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
            s.Key(Keys.F5)
            s.Driver.Check()
            ' Slips().Rows(0) is the slip saved last, so the function returns the DATA_NO of the
            ' slip it just created.
            Return CInt(D11Data.Slips().Rows(0)("DATA_NO"))
        End Function

        ''' <summary>The saved lines as "HIN_CD:TANKA:KIKAN:MEI_END_YMD", in line order.</summary>
        Private Shared Function RentalLines(ByVal PI_DataNo As Integer) As String
            ' "{1:0}" prints the price without decimals, for example 6000.000 becomes "6000".
            ' KIKAN is trimmed, and the lines come in LINE_NO order, separated by spaces.
            Return String.Join(" ", TestEnv.Query("SELECT HIN_CD, TANKA, KIKAN, MEI_END_YMD FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_DataNo).Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0}:{1:0}:{2}:{3}", r(0), CDec(r(1)), CStr(r(2)).Trim, r(3))))
        End Function

        <Fact>
        Public Sub FirstSlipAfterStart_RentalForAWeekFromTheDefaultStart_IsPricedForTheWeek()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           ' Today plus 6 days spans 7 calendar days, counted from today's default
                           ' start, which is the 1週間 period.
                           Dim endYmd As String = Today.AddDays(6).ToString("yyyyMMdd")
                           ' R0002 is 2,000 a day, times 3 for 1週間; R0001 has its own 1週間 price, 2,000.
                           Assert.Equal("R0002:6000:1週間:" & endYmd & " R0001:2000:1週間:" & endYmd, RentalLines(RentalSlip(s, Today.AddDays(6))))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_PeriodEndSetToTheStartDay_RedatesTheRentalLinesAndRepricesThemOnYes()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           Dim dataNo As Integer = RentalSlip(s, Today.AddDays(6))
                           Dim startYmd As String = Today.ToString("yyyyMMdd")
                           s.OpenSlip(Keys.F8, CStr(D11Data.Slips().Rows(0)("DEN_NO")))
                           ' 返却日 follows (Yes), the rental prices are kept (No): the lines take the new 返却日 only.
                           s.Driver.Answer(DialogResult.Yes, DialogResult.No)
                           s.Enter("txtKikanEndYmd", startYmd)
                           ' The line's own end date moves to today, while its price stays at the
                           ' week's 6000.
                           Assert.Equal(Today, CDate(s.Cell(0, "MEI_END_YMD")))
                           Assert.Equal(6000D, CDec(s.Cell(0, "TANKA")))
                           ' The same end again, the prices set again (Yes): their 1日 prices.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Enter("txtKikanEndYmd", startYmd)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("1日", s.Txt("txtKikan").Text)
                           Assert.Equal("R0002:2000:1日:" & startYmd & " R0001:1000:3日:" & startYmd, RentalLines(dataNo))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub RentalLine_ItsOwnEndDate_PricesItForItsPeriod()
            Ui.Run(Sub()
                       D11Data.Seed()
                       Using s As New D11Screen
                           s.Enter("txtTokskCd", D11Data.Toksk)
                           s.Driver.Answer(DialogResult.Yes)
                           s.Enter("txtKikanEndYmd", Today.AddDays(6).ToString("yyyyMMdd"))
                           s.GoCell(0, "HIN_CD")
                           s.TypeInCell("R0002")
                           s.GoCell(0, "SUR")
                           s.TypeInCell(1D)
                           Assert.Equal(6000D, CDec(s.Cell(0, "TANKA")))
                           ' The line's own 終了日 three weeks on: its 1か月, 2,000 a day times 6.
                           s.GoCell(0, "MEI_END_YMD")
                           ' Today plus 20 days gives the line a 21-day period, which is priced as
                           ' 1か月: 2000 × 6 = 12000.
                           s.TypeInCell(Today.AddDays(20).ToString("yyyyMMdd"))
                           s.Driver.Check()
                           Assert.Equal("1か月", CStr(s.Cell(0, "KIKAN")).Trim())
                           Assert.Equal(12000D, CDec(s.Cell(0, "TANKA")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub RentalLine_KindSetBackToRentalOnATaxInclusiveSlip_KeepsItsCost()
            Try
                Ui.Run(Sub()
                           D11Data.Seed()
                           ' D11001 on 伝票毎内税 for this test.
                           TestEnv.Exec("UPDATE M32_TOKSK SET TAX_PROC_FL = @p2 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk, CInt(FKDef.genmTaxProcFl.DenUti))
                           Using s As New D11Screen
                               ' The kind picked in its list, then the cell left (the grid takes the editor's value as it hides it).
                               Dim kind = Sub(PI_Kind As String)
                                              s.GoCell(0, "HIN_SYU_RM")
                                              Dim ed As GrapeCity.Win.Editors.GcComboBox = CType(s.Editor, GrapeCity.Win.Editors.GcComboBox)
                                              ' The combo's text is set and Modified is raised, so
                                              ' the change counts as an edit. The private
                                              ' HideEditor(True) then makes the grid take the
                                              ' value, as leaving the cell would.
                                              ed.Text = PI_Kind
                                              ed.Modified = True
                                              Ui.CallPrivate(s.Form, "HideEditor", True)
                                              Ui.PumpFor(100)
                                          End Sub
                               s.Enter("txtTokskCd", D11Data.Toksk)
                               s.GoCell(0, "HIN_CD")
                               s.TypeInCell("R0002")
                               s.GoCell(0, "SUR")
                               s.TypeInCell(1D)
                               ' The kind set to 販売, the cost typed, the kind back to 貸出 (a rental for the whole period).
                               kind("販売")
                               ' 販売 turns the line into a sale (Hanbai), which lets a cost be
                               ' typed into GENTANKA.
                               Assert.Equal(CInt(FKDef.genmHinSyuBnr.Hanbai), CInt(s.Cell(0, "HIN_SYU_BNR")))
                               s.GoCell(0, "GENTANKA")
                               s.TypeInCell(1500D)
                               kind("貸出")
                               s.Driver.Check()
                               ' Back on 貸出, the line becomes Rent_Ikkatu and the typed cost of
                               ' 1500 is not reset.
                               Assert.Equal(CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu), CInt(s.Cell(0, "HIN_SYU_BNR")))
                               Assert.Equal(1500D, CDec(s.Cell(0, "GENTANKA")))
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("UPDATE M32_TOKSK SET TAX_PROC_FL = 0 WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, D11Data.Toksk)
            End Try
        End Sub

    End Class

End Namespace
