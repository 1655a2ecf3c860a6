Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' 得意先登録 (M32): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M32")>
    Public Class M32JobTests
        Implements IDisposable

        ''' <summary>
        ''' Captures the program id as it stands when xUnit builds this instance, before M32Env.Init
        ''' sets up program M32, so that Dispose can hand the same id back to whatever runs next in
        ''' the collection.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit builds and disposes one instance per fact, so this runs after every test. Leave
        ''' deletes every T32 customer and T32 collection, but only once Init has completed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init fills the FK01 values read below, the exe folder and the company code among
            ' them; this test never calls Seed.
            M32Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M32.exe")
            Assert.True(File.Exists(exe), exe)
            ' The wait loop below takes any row for terminal T32 with a nonzero HWND as proof that
            ' the screen was shown. A row left by an earlier run would pass the test without the
            ' exe showing anything, so it is deleted first.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32'", TestEnv.KaiCd)
            ' Arguments follow the menu's order: company, login, terminal, PC name. The terminal
            ' is T32 rather than the in-process TM32, and the queries here look up its row by that
            ' id.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T32 PCT32")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' Lets Mono resolve the program's file paths regardless of case and separator style.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 seconds. It stops early if the process
                    ' exits, which the message below then reports together with its exit code.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32' AND PG_ID = 'M32' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_M32.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Runs whether or not the assertion held. It kills the exe if it is still
                    ' running, waits up to 10 seconds for it to end, and drops the row it
                    ' registered, so the next run starts clean.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Detail_EnterCode_ShowsTheCustomer()
            Ui.Run(Sub()
                       ' Every UI test calls Seed first. Seed restores T32A exactly as inserted
                       ' and deletes the ini file, so the screen opens in the detail view.
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Driver.Check()
                           ' Assert.True with AllMessages as its text means a failure prints every
                           ' dialog the screen raised.
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           ' T32A exists after Seed, so entering its code puts the screen into the
                           ' mode for changing a registered customer.
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("テスト得意先Ａ", s.Text("txtNm1"))
                           Assert.Equal("テストＡ", s.Text("txtRm"))
                           Assert.Equal("東京都千代田区1-1", s.Text("txtAdr1"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_ChangeAndF5_UpdatesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Type("txtNm1", "テスト得意先Ａ改")
                           s.Type("txtTelno", "03-3232-9999")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("テスト得意先Ａ改", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                           Assert.Equal("03-3232-9999", CStr(M32Env.Saved(M32Env.CdA, "TELNO")))
                           ' Seed inserts CNTER as 0, so one save through F5 is expected to leave
                           ' it at 1.
                           Assert.Equal(1, CInt(M32Env.Saved(M32Env.CdA, "CNTER")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_NewCodeAndF5_AddsTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           ' Seed never inserts T32N, so entering it opens the mode for a new
                           ' customer.
                           s.EnterCode(M32Env.CdNew)
                           Assert.Equal("新規", s.Mode)
                           ' These five fields are what a new customer needs to pass the checks
                           ' that M32RuleTests exercises: name, short name, sales staff and both
                           ' collection codes.
                           s.Type("txtNm1", "新規得意先")
                           s.Type("txtRm", "新規")
                           s.Type("txtEigTntCd", "9999")
                           s.Type("txtKaisyuCd1", "01")
                           s.Type("txtKaisyuCdTudo", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("新規得意先", CStr(M32Env.Saved(M32Env.CdNew, "TOKSK_NM1")))
                           ' No billing code is typed, yet the customer is expected to be saved as
                           ' its own billing customer. Trim allows for padding in the stored
                           ' value.
                           Assert.Equal(M32Env.CdNew, CStr(M32Env.Saved(M32Env.CdNew, "SEQSK_CD")).Trim())
                           Assert.Equal("9999", CStr(M32Env.Saved(M32Env.CdNew, "EIG_TNT_CD")).Trim())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_F9Yes_DeletesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           ' The answer is queued before F9 so that the delete confirmation gets
                           ' Yes when it appears.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の得意先を削除してもよろしいですか？", s.Driver.AllMessages())
                           ' Saved returns Nothing when the row is missing, which proves the
                           ' delete ran.
                           Assert.Null(M32Env.Saved(M32Env.CdA, "TOKSK_CD"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8AndSearchByCode_ShowsTheCustomers()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           ' F8 switches to the list view. The search by code on T32 should find
                           ' T32A only, because Seed leaves it as the sole T32 customer, so it is
                           ' expected in row 0.
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("T32A", s.Sheet.Cells(0, CustomerMasterForm.enmCol.Cd).Text)
                           Assert.Equal("テスト得意先Ａ", s.Sheet.Cells(0, CustomerMasterForm.enmCol.Nm1).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_EditCellAndF5_UpdatesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           ' TypeInCell edits the short-name column of T32A's row. F5 then saves
                           ' from the list rather than from the detail view.
                           s.TypeInCell(0, CustomerMasterForm.enmCol.Rm, "一覧修正")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("一覧修正", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_RM")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_NameRetypedThroughTheIme_KanaIsTheNewReading()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Sheet.SetActiveCell(0, CustomerMasterForm.enmCol.Nm1)
                           ' ShowEditor is private. It is called directly to open the cell editor
                           ' on the name column as a click would, and m_curEditor is then read to
                           ' reach that editor.
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(CustomerMasterForm.enmCol.Nm1))
                           Dim ed As Control = Ui.Member(Of Control)(s.Form, "m_curEditor")
                           ed.Text = "鈴木商事"
                           ' The reading that the IME leaves for the typed name (there is no IME here).
                           Ui.Member(Of Control)(s.Form, "txtItiranKm").Text = "ｽｽﾞｷｼｮｳｼﾞ"
                           ' Enter commits the editor. PumpFor(50) lets the messages it queued run
                           ' before F5 saves.
                           Ui.PressKey(ed, Keys.Enter)
                           Ui.PumpFor(50)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       ' These checks run after the screen is disposed. The kana column must take
                       ' the reading placed in txtItiranKm, not the seeded kana.
                       Assert.Equal("鈴木商事", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                       Assert.Equal("ｽｽﾞｷｼｮｳｼﾞ", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_KM")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_TextOutput_WritesTheCustomersOfTheRange()
            Ui.Run(Sub()
                       M32Env.Seed()
                       ' The output file is deleted first so that a file left by an earlier run
                       ' cannot satisfy the checks below.
                       Dim file As String = Path.Combine(M32Env.WorkDir, "m32_list.csv")
                       If IO.File.Exists(file) Then IO.File.Delete(file)
                       Using s As New M32Screen
                           ' The range dialog limits output to T32A through T32A and picks text
                           ' output. A second action is given that closes the form.
                           s.Driver.When(Of FRM_M32_002)(Sub(f)
                                                             Ui.Find(Of Control)(f, "txtCd1").Text = M32Env.CdA
                                                             Ui.Find(Of Control)(f, "txtCd2").Text = M32Env.CdA
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnText"))
                                                         End Sub,
                                                         Sub(f) f.Close())
                           ' The file-name dialog receives the path in the work folder and is
                           ' confirmed.
                           s.Driver.When(Of FRM_FK09_001)(Sub(f)
                                                              Ui.Find(Of TextBox)(f, "txtFileName").Text = file
                                                              Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                          End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Contains("出力しました", s.Driver.AllMessages())
                       End Using
                       ' The file is read as Shift_JIS. Two lines are expected: the header and the
                       ' single customer in the range.
                       Dim lines As String() = IO.File.ReadAllLines(file, System.Text.Encoding.GetEncoding("shift_jis"))
                       Assert.Equal(2, lines.Length)
                       ' Values are written in double quotes, header first, starting with the code
                       ' and then the name.
                       Assert.StartsWith("""得意先コード"",""名称１""", lines(0))
                       Assert.StartsWith("""T32A"",""テスト得意先Ａ""", lines(1))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F11InDetail_CopiesToANewCode_AndF5AddsIt()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           ' Enter on the new-code box runs the copy dialog's check before OK.
                           ' F11InDetail's counterpart in M32RuleTests shows that this check sets
                           ' lblSetumei and btnOk.
                           s.Driver.When(Of FRM_M32_004)(Sub(f)
                                                             Dim box As Control = Ui.Find(Of Control)(f, "txtNewTokskCd")
                                                             box.Text = M32Env.CdNew
                                                             Ui.PressKey(box, Keys.Enter)
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                         End Sub)
                           s.Key(Keys.F11)
                           ' After the copy, the detail view holds T32N together with T32A's
                           ' fields, so F5 adds it as a new customer.
                           Assert.Equal(M32Env.CdNew, s.Text("txtCd"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト得意先Ａ", CStr(M32Env.Saved(M32Env.CdNew, "TOKSK_NM1")))
                       ' The original must still carry its name, so copying leaves the source row
                       ' untouched.
                       Assert.Equal("テスト得意先Ａ", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_ClosingSubScreen_ChangesTheClosingDay()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           ' The closing editor opens on the active cell, so the cell is made
                           ' active before ShowEditor. ShowSimeTypeSubGamen then brings up
                           ' FRM_M32_003, and the handler registered just before answers it.
                           s.Sheet.SetActiveCell(0, CustomerMasterForm.enmCol.SimeTypeNm)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(CustomerMasterForm.enmCol.SimeTypeNm))
                           s.Driver.When(Of FRM_M32_003)(Sub(f)
                                                             Ui.Find(Of Control)(f, "cboSimeYmd1").Text = "25"
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                         End Sub)
                           Ui.CallPrivate(s.Form, "ShowSimeTypeSubGamen")
                           ' Column 30 of the sheet holds the closing day. It must change from
                           ' Seed's 20 to 25 before anything is saved.
                           Assert.Equal("25", s.Sheet.Cells(0, 30).Text)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       ' SIME_YMD1 is seeded as 20, so a stored 25 shows the sub-screen's day
                       ' reached the database through F5.
                       Assert.Equal(25, CInt(M32Env.Saved(M32Env.CdA, "SIME_YMD1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub YoteiKakunin_ShowsTheBillingCustomersCollections()
            Ui.Run(Sub()
                       M32Env.Seed()
                       ' Adds one collection for T32A as billing customer with an amount of 55000.
                       ' YoteiKakunin looks collections up by the billing code.
                       TestEnv.Exec("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, SEIQ_ZAN, INPMAN)" &
                                    " VALUES (@p0, @p1, 1, '20991120', '20991231', 1, 55000, 55000, '9999')", TestEnv.KaiCd, M32Env.CdA)
                       ' Starting at -1 makes the count assertion fail if FRM_FK17 never appeared.
                       Dim rows As Integer = -1
                       Dim kin As String = ""
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Driver.When(Of FRM_FK17)(Sub(f)
                                                          Dim g As DataGridView = Ui.Find(Of DataGridView)(f, "grdYotei")
                                                          rows = g.Rows.Count
                                                          ' The fourth grid column is read as shown text, so
                                                          ' the expected "55,000" checks both the amount and
                                                          ' its thousands separators.
                                                          kin = CStr(g.Rows(0).Cells(3).Value)
                                                          f.Close()
                                                      End Sub)
                           Ui.ClickControl(s.Ctl(Of Button)("btnYoteiKakunin"))
                           ' The click opens FRM_FK17 through the message loop. Pumping gives the
                           ' handler a chance to run before Check.
                           Ui.PumpFor(100)
                           s.Driver.Check()
                       End Using
                       Assert.Equal(1, rows)
                       Assert.Equal("55,000", kin)
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_DefaultSettings_ShowsTheNewCustomersValues()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Dim items As New List(Of String)
                       Using s As New M32Screen
                           s.Driver.When(Of DefaultSettingsForm)(Sub(f)
                                                                     For Each it As ListViewItem In Ui.Find(Of ListView)(f, "lstSyokiti").Items
                                                                         items.Add(it.Text & "=" & it.SubItems(1).Text)
                                                                     Next
                                                                     f.Close()
                                                                 End Sub)
                           Dim menu As ToolStripMenuItem = Nothing
                           ' The default-settings entry sits two levels down in the title menu and
                           ' is found by its text. The & marks its access key.
                           For Each top As ToolStripItem In s.Form.titleMenu.Items
                               If TypeOf top Is ToolStripMenuItem Then
                                   For Each sub1 As ToolStripItem In DirectCast(top, ToolStripMenuItem).DropDownItems
                                       If sub1.Text = "初期値設定(&D)" Then menu = DirectCast(sub1, ToolStripMenuItem)
                                   Next
                               End If
                           Next
                           Assert.NotNull(menu)
                           Ui.ClickItem(menu)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                       End Using
                       ' Each list row was collected as name=value, so an entry 掛率 with the value
                       ' 100 must be present.
                       Assert.Contains("掛率=100", items)
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_F6Yes_DiscardsTheChange()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.EnterCode(M32Env.CdA)
                           s.Type("txtNm1", "破棄する名前")
                           ' Yes is queued so that F6's discard question is confirmed.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.Contains("表示内容を破棄してよろしいですか？", s.Driver.AllMessages())
                           ' After a discard the code box is empty and F5 is disabled, meaning
                           ' nothing is left to save.
                           Assert.Equal("", s.Text("txtCd"))
                           Assert.False(s.Form.btnF5.Enabled)
                       End Using
                       ' The typed name must never have reached the database.
                       Assert.Equal("テスト得意先Ａ", CStr(M32Env.Saved(M32Env.CdA, "TOKSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8OnARow_ShowsThatCustomerInTheDetailView()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Sheet.SetActiveCell(0, CustomerMasterForm.enmCol.Nm1)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(CustomerMasterForm.enmCol.Nm1))
                           ' With a row's cell active in the list, F8 switches back to the detail
                           ' view and loads that row's customer.
                           s.Key(Keys.F8)
                           s.Driver.Check()
                           Assert.Equal(M32Env.CdA, s.Text("txtCd"))
                           Assert.Equal("テスト得意先Ａ", s.Text("txtNm1"))
                           Assert.Equal("修正", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F11_CopiesTheRowIntoANewOne_AndF5AddsIt()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T32")
                           s.Sheet.SetActiveCell(0, CustomerMasterForm.enmCol.Nm1)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(CustomerMasterForm.enmCol.Nm1))
                           ' F11 in the list copies the active row.
                           s.Key(Keys.F11)
                           ' The copy lands above the trailing blank entry row, which is RowCount
                           ' - 1, as M32RuleTests uses it.
                           Dim row As Integer = s.Sheet.RowCount - 2
                           Assert.Equal("テスト得意先Ａ", s.Sheet.Cells(row, CustomerMasterForm.enmCol.Nm1).Text)
                           ' The copied row still holds T32A's code, so it is given the new code
                           ' before F5 adds it.
                           s.TypeInCell(row, CustomerMasterForm.enmCol.Cd, M32Env.CdNew)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト得意先Ａ", CStr(M32Env.Saved(M32Env.CdNew, "TOKSK_NM1")))
                       Assert.Equal(M32Env.CdNew, CStr(M32Env.Saved(M32Env.CdNew, "SEQSK_CD")).Trim())
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_ExcelOutput_WritesTheSheet()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Dim file As String = Path.Combine(M32Env.WorkDir, "m32_list.xlsx")
                       If IO.File.Exists(file) Then IO.File.Delete(file)
                       Using s As New M32Screen
                           s.Driver.When(Of FRM_M32_002)(Sub(f)
                                                             Ui.Find(Of Control)(f, "txtCd1").Text = M32Env.CdA
                                                             Ui.Find(Of Control)(f, "txtCd2").Text = M32Env.CdA
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnExcel"))
                                                         End Sub,
                                                         Sub(f) f.Close())
                           s.Driver.When(Of FRM_FK09_001)(Sub(f)
                                                              Ui.Find(Of TextBox)(f, "txtFileName").Text = file
                                                              Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                          End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Contains("出力しました", s.Driver.AllMessages())
                       End Using
                       ' EPPlus opens the saved workbook. Its worksheet and cell indexes are
                       ' 1-based, so row 1 is the header and row 2 is T32A.
                       Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(file))
                           Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets(1)
                           Assert.Equal("得意先コード", CStr(ws.Cells(1, 1).Value))
                           Assert.Equal("T32A", CStr(ws.Cells(2, 1).Value))
                           Assert.Equal("テスト得意先Ａ", CStr(ws.Cells(2, 2).Value))
                           ' An empty third row proves that only the one customer in the range was
                           ' written.
                           Assert.Null(ws.Cells(3, 1).Value)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
