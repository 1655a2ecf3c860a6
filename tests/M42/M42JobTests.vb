Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M42

    ''' <summary>
    ''' 仕入先登録 (M42): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M42")>
    Public Class M42JobTests
        Implements IDisposable

        ''' <summary>
        ''' The program id as it stands when xUnit builds this class for a test; Dispose hands it
        ''' back through M42Env.Leave, which writes it into FK01.gstrPgID after the test's setup may
        ''' have changed it.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' Runs after every test in this class; Leave deletes the T42 suppliers only when
        ''' M42Env.Init has run in this process, and always restores the program id.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            M42Env.Leave(m_pgId)
        End Sub

        ''' <summary>
        ''' Starts the real exe in its own process, not the in-process screen, and treats a
        ''' C14_ACTIVE_PG row with a nonzero HWND for terminal T42 and program M42 as proof that the
        ''' screen came up.
        ''' </summary>
        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init is called before FK01.gstrExeDirNm is read and before the database is touched
            ' below.
            M42Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M42.exe")
            Assert.True(File.Exists(exe), exe)
            ' Clears any leftover active-program row for terminal T42, so the poll cannot be
            ' satisfied by a row from an earlier run.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T42'", TestEnv.KaiCd)
            ' The exe path is quoted because it may contain spaces; the arguments are the company,
            ' the login, terminal T42 and PCT42, a terminal id apart from TM42 that the in-process
            ' tests use.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T42 PCT42")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all lets Mono resolve paths that differ in case or use backslashes.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 seconds, and stops early if the process
                    ' exits, for example on a startup error.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T42' AND PG_ID = 'M42' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process has already ended, the failure message carries its exit
                    ' code.
                    Assert.True(shown, "FkHb_M42.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Runs whether or not the screen was seen: the process is killed, given up to
                    ' 10 seconds to exit, and its active-program row is removed so later runs
                    ' start clean.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T42'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Detail_EnterCode_ShowsTheSupplier()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           ' The mode label reads 修正 for a code that already exists, against 新規
                           ' for CdNew in the add test below.
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("テスト仕入先Ａ", s.Text("txtNm1"))
                           Assert.Equal("テストＡ", s.Text("txtRm"))
                           Assert.Equal("東京都港区4-2", s.Text("txtAdr1"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_ChangeAndF5_UpdatesTheSupplier()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           ' Type sets the text and marks the box as modified, so the save treats
                           ' these fields as changed.
                           s.Type("txtNm1", "テスト仕入先Ａ改")
                           s.Type("txtTelno", "03-4242-9999")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト仕入先Ａ改", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_NM1")))
                       Assert.Equal("03-4242-9999", CStr(M42Env.Saved(M42Env.CdA, "TELNO")))
                       ' Seed inserts CNTER as 0, so 1 shows that exactly one update was written.
                       Assert.Equal(1, CInt(M42Env.Saved(M42Env.CdA, "CNTER")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_NewCodeAndF5_AddsTheSupplier()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           ' CdNew is never seeded and Seed deletes every T42 code, so entering it
                           ' always opens a new supplier.
                           s.EnterCode(M42Env.CdNew)
                           Assert.Equal("新規", s.Mode)
                           s.Type("txtNm1", "新規仕入先")
                           s.Type("txtRm", "新規")
                           ' Staff and collection codes are typed because a new supplier starts
                           ' without them, while the seeded T42A carries 9999 and 01.
                           s.Type("txtEigTntCd", "9999")
                           s.Type("txtKaisyuCd1", "01")
                           s.Type("txtKaisyuCdTudo", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("新規仕入先", CStr(M42Env.Saved(M42Env.CdNew, "SIRSK_NM1")))
                       ' The new supplier becomes its own payee; Trim drops any padding the stored
                       ' code carries.
                       Assert.Equal(M42Env.CdNew, CStr(M42Env.Saved(M42Env.CdNew, "SIHSK_CD")).Trim())
                       Assert.Equal("9999", CStr(M42Env.Saved(M42Env.CdNew, "EIG_TNT_CD")).Trim())
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_F9Yes_DeletesTheSupplier()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           ' The answer is queued before F9, because the delete confirmation is
                           ' shown while the key is being handled.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の仕入先を削除してもよろしいですか？", s.Driver.AllMessages())
                       End Using
                       ' Saved returns Nothing when no row matches, so a null here means the row
                       ' is gone.
                       Assert.Null(M42Env.Saved(M42Env.CdA, "SIRSK_CD"))
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8AndSearchByCode_ShowsTheSuppliers()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           ' F8 switches to the list view; Seed deleted the ini file, so the
                           ' screen always opens in the detail view first.
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T42")
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           ' After Seed, T42A is the only code starting with T42, so the code
                           ' search yields exactly that row at index 0.
                           Assert.Equal("T42A", s.Sheet.Cells(0, FRM_M42_001.enmCol.Cd).Text)
                           Assert.Equal("テスト仕入先Ａ", s.Sheet.Cells(0, FRM_M42_001.enmCol.Nm1).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_EditCellAndF5_UpdatesTheSupplier()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T42")
                           ' TypeInCell opens the screen's own cell editor, marks it modified and
                           ' commits with Enter, the way a user's edit reaches the row.
                           s.TypeInCell(0, FRM_M42_001.enmCol.Rm, "一覧修正")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("一覧修正", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_RM")))
                   End Sub)
        End Sub

        ''' <summary>
        ''' Drives the editor by hand instead of through TypeInCell, because the hidden reading box
        ''' has to be set between typing the name and pressing Enter.
        ''' </summary>
        <Fact>
        Public Sub List_NameRetypedThroughTheIme_KanaIsTheNewReading()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T42")
                           s.Sheet.SetActiveCell(0, FRM_M42_001.enmCol.Nm1)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(FRM_M42_001.enmCol.Nm1))
                           Dim ed As Control = Ui.Member(Of Control)(s.Form, "m_curEditor")
                           ed.Text = "鈴木商事"
                           ' The reading that the IME leaves for the typed name (there is no IME here).
                           Ui.Member(Of Control)(s.Form, "txtItiranKm").Text = "ｽｽﾞｷｼｮｳｼﾞ"
                           ' Enter commits the editor; the test expects the kana from txtItiranKm
                           ' to reach SIRSK_KM along with the name.
                           Ui.PressKey(ed, Keys.Enter)
                           Ui.PumpFor(50)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("鈴木商事", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_NM1")))
                       Assert.Equal("ｽｽﾞｷｼｮｳｼﾞ", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_KM")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_F6Yes_DiscardsTheChange()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           s.Type("txtNm1", "破棄する名前")
                           ' Yes answers the discard confirmation asked by F6.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.Contains("表示内容を破棄してよろしいですか？", s.Driver.AllMessages())
                           ' After the discard the code box is empty and nothing was saved, which
                           ' the database check below confirms.
                           Assert.Equal("", s.Text("txtCd"))
                       End Using
                       Assert.Equal("テスト仕入先Ａ", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_TextOutput_WritesTheSuppliersOfTheRange()
            Ui.Run(Sub()
                       M42Env.Seed()
                       ' The output goes into the per-process work folder and any older file is
                       ' deleted first, so the checks read only what this run wrote.
                       Dim file As String = Path.Combine(M42Env.WorkDir, "m42_list.csv")
                       If IO.File.Exists(file) Then IO.File.Delete(file)
                       Using s As New M42Screen
                           ' The range dialog is filled with T42A as both ends before its text
                           ' button is clicked; the second action closes the dialog.
                           s.Driver.When(Of FRM_M42_002)(Sub(f)
                                                             Ui.Find(Of Control)(f, "txtCd1").Text = M42Env.CdA
                                                             Ui.Find(Of Control)(f, "txtCd2").Text = M42Env.CdA
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnText"))
                                                         End Sub,
                                                         Sub(f) f.Close())
                           ' The file-name dialog receives the path above, so the export lands
                           ' where the test reads it.
                           s.Driver.When(Of FRM_FK09_001)(Sub(f)
                                                              Ui.Find(Of TextBox)(f, "txtFileName").Text = file
                                                              Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                          End Sub)
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Contains("出力しました", s.Driver.AllMessages())
                       End Using
                       ' The export is read as Shift_JIS; with a one-code range it holds a header
                       ' line and one data line.
                       Dim lines As String() = IO.File.ReadAllLines(file, System.Text.Encoding.GetEncoding("shift_jis"))
                       Assert.Equal(2, lines.Length)
                       Assert.StartsWith("""仕入先コード"",""名称１""", lines(0))
                       Assert.StartsWith("""T42A"",""テスト仕入先Ａ""", lines(1))
                   End Sub)
        End Sub

        <Fact>
        Public Sub F11InDetail_CopiesToANewCode_AndF5AddsIt()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.EnterCode(M42Env.CdA)
                           ' The copy dialog takes the new code; Enter is pressed in the box
                           ' before OK so that the box's own Enter handling runs first.
                           s.Driver.When(Of FRM_M42_004)(Sub(f)
                                                             Dim box As Control = Ui.Find(Of Control)(f, "txtNewSirskCd")
                                                             box.Text = M42Env.CdNew
                                                             Ui.PressKey(box, Keys.Enter)
                                                             Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                         End Sub)
                           s.Key(Keys.F11)
                           ' After F11 the detail view shows the copy under the new code, which is
                           ' still only on screen until F5.
                           Assert.Equal(M42Env.CdNew, s.Text("txtCd"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト仕入先Ａ", CStr(M42Env.Saved(M42Env.CdNew, "SIRSK_NM1")))
                       ' The original keeps its name, so the copy added a row instead of renaming
                       ' T42A.
                       Assert.Equal("テスト仕入先Ａ", CStr(M42Env.Saved(M42Env.CdA, "SIRSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F11_CopiesTheRowIntoANewOne_AndF5AddsIt()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Using s As New M42Screen
                           s.Key(Keys.F8)
                           s.Search("radSearchCd", "T42")
                           ' The editor is opened on row 0 so that F11 has an active row to copy.
                           s.Sheet.SetActiveCell(0, FRM_M42_001.enmCol.Nm1)
                           Ui.CallPrivate(s.Form, "ShowEditor", 0, CInt(FRM_M42_001.enmCol.Nm1))
                           s.Key(Keys.F11)
                           ' The test reads the copy at RowCount - 2, one row above the sheet's
                           ' last row.
                           Dim row As Integer = s.Sheet.RowCount - 2
                           Assert.Equal("テスト仕入先Ａ", s.Sheet.Cells(row, FRM_M42_001.enmCol.Nm1).Text)
                           ' The copy needs its own code before F5 can add it.
                           s.TypeInCell(row, FRM_M42_001.enmCol.Cd, M42Env.CdNew)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                       End Using
                       Assert.Equal("テスト仕入先Ａ", CStr(M42Env.Saved(M42Env.CdNew, "SIRSK_NM1")))
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_DefaultSettings_ShowsTheNewSuppliersValues()
            Ui.Run(Sub()
                       M42Env.Seed()
                       Dim items As New List(Of String)
                       Using s As New M42Screen
                           ' The handler gathers each defaults entry as "name=value" and closes
                           ' the dialog so the menu click returns.
                           s.Driver.When(Of FRM_M42_005)(Sub(f)
                                                             For Each it As ListViewItem In Ui.Find(Of ListView)(f, "lstSyokiti").Items
                                                                 items.Add(it.Text & "=" & it.SubItems(1).Text)
                                                             Next
                                                             f.Close()
                                                         End Sub)
                           Dim menu As ToolStripMenuItem = Nothing
                           ' Searches every top-level title menu item's drop-down for the
                           ' 初期値設定(&D) entry; (&D) is its access-key marker.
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
                       ' Entries are compared as "name=value" strings, built the same way as in
                       ' the handler.
                       Assert.Contains("掛率=100", items)
                       Assert.Contains("単価種類=標準仕入単価", items)
                       Assert.Contains("単価種類（レンタル）=標準仕入単価", items)
                   End Sub)
        End Sub

    End Class

End Namespace
