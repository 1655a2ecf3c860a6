Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace D61

    ''' <summary>
    ''' 修理入力 (D61): one test per job of the screen, driven as a user drives it (keys, boxes, the
    ''' state radios, the questions answered) on the database stand-in.
    ''' </summary>
    <Collection("D61")>
    Public Class D61JobTests
        Implements IDisposable

        ''' <summary>
        ''' Kept so that Dispose can hand the value from before the test back to D61Env.Leave.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' Runs after each test. Clear is called before Leave, so the data set up for the test is
        ''' dropped before the saved value is handed back.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            D61Env.Clear()
            D61Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            D61Env.Init()
            ' Checking that the executable exists first gives a failure that names the path,
            ' instead of a failed process start.
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_D61.exe")
            Assert.True(File.Exists(exe), exe)
            ' The menu starts "FkHb_<PG_ID>.exe <KaiCd> <InpMan> <Tanmatu> <TanmatuName>".
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " TD61 PCD61")
            ' UseShellExecute must be False for EnvironmentVariables to be used on the started
            ' process.
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP set to "all" makes mono ignore case and path separator differences in the
            ' file paths the program opens.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls for up to 60 seconds but stops as soon as the process exits, so a
                    ' program that ends early fails at once with its exit code.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' The screen records its window in the running-program table when it loads.
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD61' AND PG_ID = 'D61' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_D61.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Kills the process only if it is still running, waits up to 10 seconds for it
                    ' to end, and then deletes the TD61 rows so that a row from this run cannot
                    ' satisfy the poll of a later run.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD61'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub NewSlip_InRepair_SavesTheSlipAndTakesTheItemOutOfStock()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' The screen starts in 新規 at the sales slip No.
                           Assert.Equal("Add_1", s.Mode)
                           s.AddSlip("radRepair", "修理工房テスト")
                           s.Driver.Check()
                           Dim dt As DataTable = D61Env.Slips()
                           Dim added As DataRow = dt.Rows(0)
                           ' Numbers below 900000 keep the slip made here apart from seeded slips
                           ' such as 900002, which the queries in these tests also filter out with
                           ' DATA_NO < 900000.
                           Assert.True(CInt(added("DATA_NO")) < 900000)
                           ' State 1 goes with the radRepair choice. The finished state
                           ' radRepMaint_End saves 10.
                           Assert.Equal(1, CInt(added("SYURI_STATE")))
                           Assert.Equal(D61Env.Hin, CStr(added("HIN_CD")))
                           Assert.Equal("修理工房テスト", CStr(added("SYRSK_NM1")))
                           Assert.Equal("A10", CStr(added("DENKU_CD")))
                           ' With no slip date typed, the saved slip date is today, formatted as
                           ' yyyyMMdd.
                           Assert.Equal(Format(Today, "yyyyMMdd"), CStr(added("DEN_YMD")))
                           ' 修理中: one item out of the warehouse (A12) on the start date.
                           Assert.Equal("A12:-1", D61Env.Moves(CInt(added("DATA_NO"))))
                           ' The screen is ready for the next slip, its number proposed.
                           Assert.Equal("Add_1", s.Mode)
                           ' The proposed number is the saved DEN_NO plus 1. For example, saving
                           ' slip 5 leaves 6 in the box.
                           Assert.Equal(CStr(CInt(added("DEN_NO")) + 1), s.Txt("txtDenNo").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F8_Finished_BringsTheItemBackOnTheEndDate()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' F8 is the edit job. The seeded slip is opened by its number, which
                           ' goes to Edit_2 and loads the slip's fields.
                           s.OpenSlip(Keys.F8, CStr(D61Env.SeedDataNo))
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(D61Env.Hin, s.Txt("txtHinCd").Text)
                           Assert.Equal("東京修理工房", s.Txt("txtRepNm1").Text)
                           Assert.True(Ui.Find(Of RadioButton)(s.Form, "radRepair").Checked)
                           s.State("radRepMaint_End")
                           s.Txt("txtRepairResult").Text = "交換済"
                           ' The Yes answer is set before F5, so the question that the save raises
                           ' is answered without stopping the test.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Dim row As DataRow = D61Env.Slip(D61Env.SeedDataNo)
                           Assert.Equal(10, CInt(row("SYURI_STATE")))
                           Assert.Equal("交換済", CStr(row("KEKKA")))
                           ' 修理・メンテ済: out on the start date (A12), back in on the end date (A11).
                           Assert.Equal("A12:-1|A11:1", D61Env.Moves(D61Env.SeedDataNo))
                           Assert.Equal("Edit_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeleteSlip_F9_RemovesItAndItsStockMovesAfterTheQuestion()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.AddSlip("radRepair", "削除テスト")
                           Dim added As DataRow = D61Env.Slips().Rows(0)
                           Dim dataNo As Integer = CInt(added("DATA_NO"))
                           Assert.Equal("A12:-1", D61Env.Moves(dataNo))
                           ' The delete job F9 opens the slip just added by its DEN_NO, not its
                           ' DATA_NO.
                           s.OpenSlip(Keys.F9, CStr(added("DEN_NO")))
                           Assert.Equal("Delete_2", s.Mode)
                           s.Driver.Answer(DialogResult.Yes)
                           ' After the delete the slip search opens again (automatic call box): closed.
                           s.Driver.When(Of FRM_FK03_SYU)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("この伝票を削除してもよろしいですか？", s.Driver.AllMessages())
                           ' The slip row and all its moves are gone, so an empty Moves string is
                           ' expected.
                           Assert.Null(D61Env.Slip(dataNo))
                           Assert.Equal("", D61Env.Moves(dataNo))
                           Assert.Equal("Delete_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Cancel_F6_GoesBackToTheSlipNoWithoutSaving()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.OpenSlip(Keys.F8, CStr(D61Env.SeedDataNo))
                           ' A change is typed so that F6 has input to throw away. The Yes answer
                           ' accepts discarding it.
                           s.Type("txtRepNm1", "変更")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.Contains("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", s.Driver.AllMessages())
                           Assert.Equal("Edit_1", s.Mode)
                           ' The saved repair place is unchanged, so F6 wrote nothing.
                           Assert.Equal("東京修理工房", CStr(D61Env.Slip(D61Env.SeedDataNo)("SYRSK_NM1")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_F10_FillsTheRepairSlipSheet()
            Ui.Run(Sub()
                       ' Use is paired with Release in the Finally, so it is released even when
                       ' the screen or an assertion throws.
                       PrinterStandin.Use()
                       Try
                           Using s As New D61Screen
                               s.OpenSlip(Keys.F8, CStr(D61Env.SeedDataNo))
                               s.Driver.When(Of FRM_COM01_Preview)(Sub(pv)
                                                                       ' The preview writes the workbook directly. A return
                                                                       ' of 0 means the write succeeded, and closing the
                                                                       ' preview lets F10's call return.
                                                                       Assert.Equal(0, pv.ExcelOutDirect())
                                                                       pv.Close()
                                                                   End Sub)
                               s.Key(Keys.F10)
                               s.Driver.Check()
                               ' ScriptsDone confirms the preview actually opened, since an empty
                               ' message list alone would also hold if it never showed.
                               Assert.True(s.Driver.ScriptsDone, "the preview did not open")
                               Assert.Equal("", s.Driver.AllMessages())
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Without a sales slip the sheet 修理伝票_貸出情報無し is the one filled.
            Dim texts As List(Of String) = TestEnv.BookTexts(Path.Combine(FK01.gstrMyTmpDirNm, "修理入力.xlsx"))
            Dim all As String = String.Join("|", texts)
            ' The "|" on both sides requires a cell whose whole text is the slip number, not a
            ' longer value that only contains it.
            Assert.Contains("|" & CStr(D61Env.SeedDataNo) & "|", all)
            Assert.Contains("修理中", all)
            Assert.Contains("高所作業台", all)
            Assert.Contains("東京修理工房", all)
            ' The repair period is printed as "from ～ to" in yyyy/MM/dd.
            Assert.Contains("2026/12/10 ～ 2026/12/20", all)
            Assert.DoesNotContain("**", all)
        End Sub

        <Fact>
        Public Sub SlipSearch_F4_F5PicksTheSlipOfTheActiveRow()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' F8 enters the edit job at the slip number step, where F4 on the slip
                           ' number box opens the slip search.
                           s.Key(Keys.F8)
                           ' F5 picks the slip of the active row: it opens for editing.
                           Dim listed As Integer = 0
                           s.Driver.When(Of FRM_FK03_SYU)(Sub(f)
                                                               Dim sheet As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.FpSpread)(f, "spd1").ActiveSheet
                                                               ' The list is read by a worker: F5 waits until the form takes keys again.
                                                               Ui.Pump(Function() f.Enabled AndAlso sheet.RowCount > 0, 20000, "the repair slip list")
                                                               listed = sheet.RowCount
                                                               ' Every cell is scanned for the seeded number and
                                                               ' made active. If more than one cell matches, the
                                                               ' last match stays active.
                                                               For r As Integer = 0 To sheet.RowCount - 1
                                                                   For c As Integer = 0 To sheet.ColumnCount - 1
                                                                       If CStr(sheet.Cells(r, c).Value) = CStr(D61Env.SeedDataNo) Then sheet.SetActiveCell(r, c)
                                                                   Next
                                                               Next
                                                               Ui.PressKey(f, Keys.F5)
                                                           End Sub)
                           s.Enter("txtDenNo", "", Keys.F4)
                           s.Driver.Check()
                           Assert.True(listed > 0, "no slip listed")
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(CStr(D61Env.SeedDataNo), s.Txt("txtDenNo").Text)
                           ' The main form is enabled again once the search box has closed and the
                           ' slip is open.
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickEdit_FromTheCallersCommandLine_OpensTheSlip()
            Ui.Run(Sub()
                       ' LZ15 / LG03 start "FkHb_D61.exe <4 arguments> 0 即時修正 <DATA_NO>".
                       D61Env.Init()
                       FK01.gstrAddParam = New String() {"PCD61", "0", "即時修正", CStr(D61Env.SeedDataNo)}
                       Using s As New D61Screen(False)
                           ' A quick edit skips the slip number step and opens at Edit_2 with the
                           ' slip loaded.
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(CStr(D61Env.SeedDataNo), s.Txt("txtDenNo").Text)
                           Assert.Equal("東京修理工房", s.Txt("txtRepNm1").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickEdit_OfARepairFromASalesSlip_ShowsTheSalesSlip()
            Ui.Run(Sub()
                       ' A new repair of R0001 made from sales slip 4801 (data No 48001, LU0501, lent until 2026/12/10).
                       Using s As New D61Screen
                           ' F7 starts a new slip here. Entering sales slip 4801 fills the lending
                           ' details, then the product and place are given before saving.
                           s.Key(Keys.F7)
                           s.Enter("txtUriDenNo", "4801")
                           s.Type("txtHinCd", "R0001")
                           s.Txt("txtRepNm1").Text = "東京修理工房"
                           s.Key(Keys.F5)
                       End Using
                       Dim added As DataRow = TestEnv.Query("SELECT DATA_NO, URI_DATA_NO, URI_DEN_NO FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO < 900000", TestEnv.KaiCd).Rows(0)
                       ' The saved link holds both the sales data No and the sales slip No: 48001
                       ' and 4801.
                       Assert.Equal("48001/4801", CStr(added("URI_DATA_NO")) & "/" & CStr(added("URI_DEN_NO")))
                       ' LG01 starts "FkHb_D61.exe <4 arguments> 0 即時修正 <DATA_NO>".
                       FK01.gstrAddParam = New String() {"PCD61", "0", "即時修正", CStr(added("DATA_NO"))}
                       Using s As New D61Screen(False)
                           Assert.Equal("4801", s.Txt("txtUriDenNo").Text)
                           Assert.Equal("LU0501", s.Txt("txtTokskCd").Text)
                           ' An empty from box joined with the to box gives "~" followed by the
                           ' lending end, so only the end of the lending is expected.
                           Assert.Equal("~20261210", s.Txt("txtRenYmdFr").Text & "~" & s.Txt("txtRenYmdTo").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub RepairPlace_Reference_FillsThePlaceOfAnEarlierSlip()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.Key(Keys.F7)
                           ' An empty sales slip No moves on without a sales link.
                           s.Enter("txtUriDenNo", "")
                           s.Type("txtHinCd", D61Env.Hin)
                           ' 参照: F1 searches the earlier repair slips of the product, F5 takes the first.
                           s.Driver.When(Of FRM_D61_002)(Sub(f) Ui.PressKey(f, Keys.F1),
                                                         Sub(f) Ui.Pump(Function() f.Enabled, 20000, "the search"),
                                                         Sub(f) Ui.PressKey(f, Keys.F5))
                           Ui.ClickControl(s.Txt("btnSansyo"))
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, "the repair place search did not open")
                           ' The screen takes input again (ShowDialog disabled it), its next field has the keys, and it saves the picked place.
                           Assert.True(s.Form.Enabled, "D61 stays disabled after the 参照")
                           Assert.True(s.Txt("txtRepNm1").ContainsFocus, "the field after 参照 did not get the keys back")
                           Assert.Equal("東京修理工房", s.Txt("txtRepNm1").Text)
                           Assert.Equal("東京都品川区1-2-3", s.Txt("txtAdr1_Rep").Text)
                           Assert.Equal("03-0000-0002", s.Txt("txtTelNo_Rep").Text)
                           ' The warehouse is filled because a save without it is refused, as the
                           ' rule tests show.
                           s.Type("txtSoukoCd", D61Env.Souko)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("東京修理工房", CStr(D61Env.Slips().Rows(0)("SYRSK_NM1")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_OfAProductGoneFromTheMaster_OpensTheSlip()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' The repair slip's product has no product master row (any more).
                           TestEnv.Exec("UPDATE D61_SYURI SET HIN_CD = 'R0099' WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, D61Env.SeedDataNo)
                           s.OpenSlip(Keys.F8, CStr(D61Env.SeedDataNo))
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal("R0099", s.Txt("txtHinCd").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F5_KeepsTheRegistrationTime()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' A fixed registration time is set first, so that a save which rewrote
                           ' it would show a different value.
                           TestEnv.Exec("UPDATE D61_SYURI SET TRK_YMD = '2026-12-10 09:00:00' WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, D61Env.SeedDataNo)
                           s.OpenSlip(Keys.F8, CStr(D61Env.SeedDataNo))
                           s.Type("txtRepairResult", "部品待ち")
                           ' R0002 stands below its minimum stock in db/data.sql: the question is answered Yes.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("部品待ち", CStr(D61Env.Slip(D61Env.SeedDataNo)("KEKKA")))
                       End Using
                   End Sub)
            ' Queried after Ui.Run has returned and the screen has been disposed. The comparison
            ' is formatted to the second.
            Dim row As DataRow = TestEnv.Query("SELECT TRK_YMD FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, D61Env.SeedDataNo).Rows(0)
            Assert.Equal("2026/12/10 09:00:00", CDate(row("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss"))
        End Sub

    End Class

End Namespace
