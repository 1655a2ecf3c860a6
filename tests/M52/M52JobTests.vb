Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M52

    ''' <summary>
    ''' 商品登録 (M52): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M52")>
    Public Class M52JobTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Leave restores FK01.gstrPgID and deletes the products T52A, T52B, T52N, T52C and
            ' t52a and slips 952001 to 952003, so other tests that list every product do not see
            ' them.
            M52Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init is needed here for gstrExeDirNm and the database connection. This test does not
            ' call Seed.
            M52Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M52.exe")
            Assert.True(File.Exists(exe), exe)
            ' Rows for terminal T52 are cleared first, so a row found later can only come from
            ' this run.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T52'", TestEnv.KaiCd)
            ' The program runs under mono with company, login, terminal T52 and PCT52 as
            ' arguments. Terminal T52 is not the TM52 that M52Env.Init sets, so this run's row is
            ' kept apart from the in-process tests' rows.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T52 PCT52")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all makes Mono match file paths without regard to case or separator.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' The database is polled every 200 ms for up to 60 seconds. The loop stops
                    ' early if the process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' A row with a non-zero HWND for program M52 is taken as the sign that the
                        ' screen was shown.
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T52' AND PG_ID = 'M52' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process has exited, its exit code is added to the failure text.
                    Assert.True(shown, "FkHb_M52.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed if still running and its rows are deleted, so the next
                    ' run starts without them.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T52'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Detail_ShowAndUpdate_WritesTheProduct()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("T52A")
                           ' Messages.Count must be zero. AllMessages is the failure text, so an
                           ' unexpected message appears in the report.
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("テスト脚立", s.Text("txtNm1"))
                           s.SetText("txtNm1", "テスト脚立改")
                           ' 更新 must become enabled through the change alone, before F5 is
                           ' pressed.
                           Assert.True(s.Form.btnF5.Enabled, "a change enables 更新")
                           s.Key(Keys.F5)
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           s.Driver.Check()
                           ' HinValue reads the stored column, so this checks the database rather
                           ' than the screen.
                           Assert.Equal("テスト脚立改", CStr(M52Env.HinValue("T52A", "HIN_NM")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_NewProduct_IsRegistered()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           ' T52N is deleted in Seed and never inserted, so it opens as 新規.
                           s.Confirm("T52N")
                           Assert.Equal("新規", s.Mode)
                           s.SetText("txtNm1", "テスト新商品")
                           s.SetText("txtRm", "新商品")
                           s.SetText("txtHinBnrCd1", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("テスト新商品", CStr(M52Env.HinValue("T52N", "HIN_NM")))
                           Assert.Equal("新商品", CStr(M52Env.HinValue("T52N", "HIN_RM")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_Delete_F9_RemovesTheProduct()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("T52B")
                           ' Yes is queued before F9 so that the delete question is answered. The
                           ' Contains below confirms that this was the question asked.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の商品を削除してもよろしいですか？", s.Driver.AllMessages())
                           ' HinValue returns Nothing once the row is gone.
                           Assert.Null(M52Env.HinValue("T52B", "HIN_NM"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_Copy_F11_ToANewCode()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("T52A")
                           ' The dialog script enters the free code T52C and presses OK. Pump then
                           ' waits up to 20 seconds until the script has run.
                           s.Driver.When(Of NewProductDialog)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txtNewHinCd").Text = "T52C"
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.Key(Keys.F11)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the copy dialog")
                           Assert.Equal("新規", s.Mode)
                           Assert.Equal("T52C", s.Text("txtCd"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' The copy carries T52A's name, which shows the fields were taken from
                           ' the displayed product.
                           Assert.Equal("テスト脚立", CStr(M52Env.HinValue("T52C", "HIN_NM")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8_ShowsTheProducts()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Key(Keys.F8)
                           s.Ctl(Of RadioButton)("radSearchCd").Checked = True
                           s.SetText("txtJoken", "T52")
                           ' Here the search is clicked and waited on step by step rather than
                           ' through a helper.
                           s.Ctl(Of Button)("btnHyoji").PerformClick()
                           s.WaitIdle("the list")
                           s.Driver.Check()
                           Dim sh As FarPoint.Win.Spread.SheetView = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMaster").ActiveSheet
                           Dim codes As New List(Of String)
                           For r As Integer = 0 To sh.RowCount - 1
                               ' Each row's code is read from the Cd column. Contains allows other
                               ' products matching T52 to be listed too.
                               codes.Add(sh.Cells(r, ProductMasterForm.enmCol.Cd).Text)
                           Next
                           Assert.Contains("T52A", codes)
                           Assert.Contains("T52B", codes)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F5_UpdateKeepsTheOrderLotAndTakesTheNewReading()
            Ui.Run(Sub()
                       M52Env.Seed()
                       ' Order lot 12 is set before the screen loads, so the list reads it and the
                       ' assertion below can tell whether the update kept it.
                       TestEnv.Exec("UPDATE M52_HIN SET HATU_LOTTO = 12 WHERE KAISYA_CD = @p0 AND HIN_CD = 'T52A'", TestEnv.KaiCd)
                       Using s As New M52Screen
                           s.Key(Keys.F8)
                           s.Ctl(Of RadioButton)("radSearchCd").Checked = True
                           s.SetText("txtJoken", "T52A")
                           s.Ctl(Of Button)("btnHyoji").PerformClick()
                           s.WaitIdle("the list")
                           ' The name of T52A (row 0) edited in its cell, as the list's editor writes it back.
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(ProductMasterForm.enmCol.Nm1))
                           ' The cell editor is filled through txtItiranStr, and HideEditor then
                           ' returns that text to the row.
                           s.Ctl(Of Control)("txtItiranStr").Text = "テスト脚立改"
                           ' The reading that the IME leaves for the typed name (there is no IME here).
                           s.Ctl(Of Control)("txtItiranKm").Text = "ﾃｽﾄｷﾔﾀﾂｶｲ"
                           Ui.CallPrivate(s.Form, "HideEditor", True)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト脚立改", CStr(M52Env.HinValue("T52A", "HIN_NM")))
                       ' The new reading replaces the kana.
                       Assert.Equal("ﾃｽﾄｷﾔﾀﾂｶｲ", CStr(M52Env.HinValue("T52A", "HIN_KM")))
                       ' The list has no order lot column; the stored lot stays.
                       Assert.Equal(12.0, CDbl(M52Env.HinValue("T52A", "HATU_LOTTO")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Output_F10_TextExport_WritesTheProducts()
            Ui.Run(Sub()
                       M52Env.Seed()
                       ' The output goes to WorkDir, and any earlier file is removed so the line
                       ' count below comes from this run alone.
                       Dim outFile As String = Path.Combine(M52Env.WorkDir, "商品一覧.txt")
                       If File.Exists(outFile) Then File.Delete(outFile)
                       Using s As New M52Screen
                           s.Driver.When(Of ProductOptionsDialog)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txtCd1").Text = "T52A"
                                   Ui.Find(Of Control)(d, "txtCd2").Text = "T52B"
                                   ' The file dialog script is registered inside the options
                                   ' script, before btnText is pressed, so it is already in place
                                   ' when that button opens the file dialog.
                                   s.Driver.When(Of FRM_FK09_001)(
                                       Sub(f)
                                           Ui.Find(Of Button)(f, "btnAll").PerformClick()
                                           Ui.Find(Of TextBox)(f, "txtFileName").Text = outFile
                                           Ui.Find(Of Button)(f, "btnOk").PerformClick()
                                       End Sub)
                                   Ui.Find(Of Button)(d, "btnText").PerformClick()
                               End Sub,
                               Sub(d) d.Close())
                           s.Key(Keys.F10)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the output dialog")
                           s.Driver.Check()
                           Assert.Contains("出力しました", s.Driver.AllMessages())
                       End Using
                       ' The file is read as code page 932.
                       Dim lines() As String = File.ReadAllLines(outFile, Text.Encoding.GetEncoding(932))
                       ' Three lines: the title row and one row for each product in the range T52A
                       ' to T52B.
                       Assert.Equal(3, lines.Length)
                       ' The title row is joined with the chosen delimiter (a comma, the dialog's default), like the data rows.
                       Assert.StartsWith("商品コード,品名,カナ,", lines(0))
                       Assert.Contains("T52A", lines(1))
                       Assert.Contains("テスト台車", lines(2))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Output_F10_Print_FillsTheProductListTemplate()
            ' printed and msgs are filled inside Ui.Run and checked after it returns. A missing
            ' report then fails with the screen's messages as the reason.
            Dim printed() As String = Nothing
            Dim msgs As String = ""
            Ui.Run(Sub()
                       M52Env.Seed()
                       ' 777 appears in no other seeded column, so any cell that starts with it
                       ' comes from the stock price without tax.
                       TestEnv.Exec("UPDATE M52_HIN SET ZAIKO_TNK_NUKI = 777 WHERE KAISYA_CD = @p0 AND HIN_CD = 'T52A'", TestEnv.KaiCd)
                       Using s As New M52Screen
                           ' The xlsx files already present are listed first, so Except leaves
                           ' only the report from this run.
                           Dim before() As String = Directory.GetFiles(Path.GetTempPath(), "商品登録_*.xlsx")
                           s.Driver.When(Of ProductOptionsDialog)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txtCd1").Text = "T52A"
                                   Ui.Find(Of Control)(d, "txtCd2").Text = "T52B"
                                   Ui.Find(Of Button)(d, "btnPrint").PerformClick()
                               End Sub,
                               Sub(d) d.Close())
                           s.Key(Keys.F10)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the output dialog")
                           s.Driver.Check()
                           ' The print stand-in keeps the printed report in the temporary folder (the screen names no work folder).
                           printed = Directory.GetFiles(Path.GetTempPath(), "商品登録_*.xlsx").Except(before).ToArray()
                           msgs = s.Driver.AllMessages()
                       End Using
                   End Sub)
            Assert.True(printed.Length > 0, msgs)
            Using p As New OfficeOpenXml.ExcelPackage(New FileInfo(printed(0)))
                Dim ws As OfficeOpenXml.ExcelWorksheet = p.Workbook.Worksheets(1)
                Dim texts As New List(Of String)
                Dim zaikoCols As New List(Of Integer)
                For Each c As OfficeOpenXml.ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                    texts.Add(c.Text)
                    ' The column of every cell starting with 777 is kept, so a value written twice
                    ' or in the wrong place shows up as an extra or different column.
                    If c.Text.StartsWith("777") Then zaikoCols.Add(c.Start.Column)
                Next
                ' The stock price without tax stands in its own column (G, under 在庫単価税抜), not under 在庫単価税込 (N).
                Assert.Equal(New Integer() {7}, zaikoCols.ToArray())
                Assert.Contains("T52A", texts)
                Assert.Contains("テスト台車", texts)
                ' No cell text may begin with **.
                Assert.DoesNotContain(texts, Function(t) t.StartsWith("**"))
            End Using
        End Sub

        <Fact>
        Public Sub Turnover_CountsTheLoansByMonth()
            Ui.Run(Sub()
                       M52Env.Seed()
                       Using s As New M52Screen
                           s.Confirm("T52A")
                           Dim kaisu As String = Nothing
                           Dim months As New List(Of String)
                           ' The dialog is kept so it can be disposed here after the script has
                           ' run.
                           Dim dlg As Form = Nothing
                           s.Driver.When(Of TurnoverRateForm)(
                               Sub(d)
                                   dlg = d
                                   ' 表示 is pressed inside the script, and the count and month list
                                   ' are read before the dialog closes.
                                   Ui.Find(Of Button)(d, "btnHyoji").PerformClick()
                                   kaisu = Ui.Find(Of Label)(d, "lblKaisu").Text
                                   For Each it As Object In Ui.Find(Of ListBox)(d, "lstKasidasi").Items
                                       months.Add(CStr(it))
                                   Next
                                   d.Close()
                               End Sub)
                           s.Ctl(Of Button)("btnKaitenritu").PerformClick()
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the turnover dialog")
                           ' The screen never disposes the dialog; left to the finalizer, Mono's Form.Dispose fails there.
                           dlg.Dispose()
                           s.Driver.Check()
                           ' Three loans: the three slips that Seed writes for T52A.
                           Assert.Equal("3", kaisu)
                           ' Slips 952001 and 952002 fall in one month and 952003 in the next,
                           ' giving counts of 2 and 1 in date order.
                           Assert.Equal(New String() {"2026/04    2回", "2026/05    1回"}, months.ToArray())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
