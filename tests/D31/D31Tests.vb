Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D31

    ''' <summary>
    ''' 仕入入力 (D31): one test per job of the screen, driven as a user drives it (keys, key boxes,
    ''' grid cells, the questions answered) and started with the command lines of its callers.
    ''' </summary>
    <Collection("D31")>
    Public Class D31JobTests
        Implements IDisposable

        ''' <summary>
        ''' Each test gets its own class instance, so these globals are captured before every test
        ''' and put back in Dispose. Changes a test makes to the shared globals therefore do not
        ''' carry over into the next test of the collection.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs after every test, including failed ones, so each test starts from a cleared
            ' D31Screen and the globals as they were saved.
            D31Screen.Clear()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_RegistersTheScreen()
            ' Init runs first, so the exe directory global is read only after D31Screen's setup
            ' has run.
            D31Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_D31.exe")
            Assert.True(File.Exists(exe), exe)
            ' This removes any leftover registration for terminal T31 first. Otherwise a row left
            ' by an earlier run could satisfy the poll below before the new process has shown
            ' anything.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T31'", TestEnv.KaiCd)
            ' The real program runs under mono. Its command line is the quoted exe path (quoted in
            ' case it has spaces), then the company code, the input person, terminal T31 and
            ' PCT31.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T31 PCT31")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all makes Mono ignore file name case and accept backslash paths.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms, for at most 60 seconds. It waits for a row with a
                    ' non-zero HWND for PG_ID D31, and stops early if the process exits first.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T31' AND PG_ID = 'D31' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process ended before showing its screen, the failure text adds its
                    ' exit code.
                    Assert.True(shown, "FkHb_D31.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Whatever the outcome, the process is killed if still running and given up to
                    ' 10 s to exit. Its registration row is then removed so later tests see no T31
                    ' row.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T31'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub NewSlip_F5_SavesTheLine_ChecksTheStock_AndTellsTheSlipNo()
            ' The mode moves from Add_1 to Add_2 once the supplier is entered. Typing the product
            ' fills its name, and a quantity of 3 gives an amount of 3 × unit price (e.g. 120 →
            ' 360).
            Ui.Run(Sub()
                       Using s As New D31Screen
                           Assert.Equal("Add_1", s.Mode)
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           Assert.Equal("Add_2", s.Mode)
                           Assert.Contains("仕入入力商事株式会社", s.Ctl(Of Label)("lblSirskNm").Text)
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           Assert.Equal("ボールペン　黒", CStr(s.Cell(0, D31Screen.F_HINNM)))
                           s.TypeInCell(0, D31Screen.F_SUR, 3D)
                           Dim tanka As Decimal = CDec(s.Cell(0, D31Screen.F_TANKA))
                           Assert.Equal(tanka * 3, CDec(s.Cell(0, D31Screen.F_KIN)))
                           s.TypeInCell(0, D31Screen.F_MEI_END, New Date(2099, 12, 31))
                           ' The script is registered before F5 because FRM_FK23 opens modally
                           ' inside the F5 handling. ScriptsDone then proves the form really
                           ' opened and was closed by the script.
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, "the stock check did not open")
                           Dim slips As DataTable = D31Screen.Slips()
                           Assert.Equal(1, slips.Rows.Count)
                           ' The save announces the slip number it just gave, so the expected
                           ' message is built from the stored DEN_NO.
                           Assert.Contains("伝票No[" & CStr(slips.Rows(0)("DEN_NO")) & "]で登録しました。", s.Driver.AllMessages())
                           ' the closing date of the month-end supplier, its last day stored as 99 (Com06_DDto99)
                           Dim denYmd As String = CStr(slips.Rows(0)("DEN_YMD"))
                           ' DEN_YMD is stored as yyyyMMdd text. The expected closing date is that
                           ' slip's year and month followed by "99" instead of a day.
                           Dim d As Date = Date.ParseExact(denYmd, "yyyyMMdd", Nothing)
                           Assert.Equal(d.ToString("yyyyMM") & "99", CStr(slips.Rows(0)("SIME_YMD")))
                           Dim bd As DataTable = D31Screen.Lines(CInt(slips.Rows(0)("DATA_NO")))
                           Assert.Equal(1, bd.Rows.Count)
                           Assert.Equal(D31Screen.Hin, CStr(bd.Rows(0)("HIN_CD")))
                           Assert.Equal(3D, CDec(bd.Rows(0)("SUR")))
                           ' A line of the default kind is saved with DENKU_CD 110. Compare 111
                           ' for a return, and 120/121 once the slip is switched to cash.
                           Assert.Equal("110", CStr(bd.Rows(0)("DENKU_CD")))
                           ' the line's end date as the slip's dates (yyyyMMdd), and the login as 入力者
                           Assert.Equal("20991231", CStr(bd.Rows(0)("MEI_END_YMD")))
                           Assert.Equal(TestEnv.InpMan, CStr(slips.Rows(0)("INPMAN")))
                           Assert.Equal(TestEnv.InpMan, CStr(bd.Rows(0)("INPMAN")))
                           ' After a successful save the screen is back in Add_1, ready for the
                           ' next slip.
                           Assert.Equal("Add_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub NewSlip_AReturnLine_SavesItMinus_AndTheSlipCarriesItsStaffsSection()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           ' The kind is picked before the product and quantity, so the line is
                           ' built as a return from the start.
                           s.PickKind(0, "返品")
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(0, D31Screen.F_SUR, 3D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           Dim bd As DataRow = D31Screen.Lines(CInt(slip("DATA_NO"))).Rows(0)
                           Assert.Equal("111", CStr(bd("DENKU_CD")))
                           ' The typed quantity 3 is stored negated. The amount follows the sign,
                           ' e.g. unit price 100 gives KIN -300.
                           Assert.Equal(-3D, CDec(bd("SUR")))
                           Assert.Equal(-3D * CDec(bd("TANKA")), CDec(bd("KIN")))
                           ' 部課 of the slip's staff (the login 9999), as F21's purchase journal joins it
                           Assert.Equal("0001", CStr(TestEnv.Query("SELECT BUKA_CD FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, slip("DATA_NO")).Rows(0)(0)).Trim())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub GenkakeFl_ClickingCash_TurnsTheLinesKindsToCash_AndF5SavesTheSlipAsCash()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(0, D31Screen.F_SUR, 2D)
                           ' LineTop(1) gives the grid row where the second line starts, instead
                           ' of assuming that line sits on row 1.
                           s.PickKind(s.LineTop(1), "返品")
                           s.TypeInCell(s.LineTop(1), D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(s.LineTop(1), D31Screen.F_SUR, 1D)
                           ' The click goes through the control like a user's, so the radio
                           ' button's own handlers re-kind the lines already typed.
                           Ui.ClickControl(s.Ctl(Of Control)("radGenkakeFl_Cash"))
                           Assert.Equal("121 現金返品", CStr(s.Cell(s.LineTop(1), D31Screen.F_DENKU_RM)))
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           ' The header keeps the cash choice as GENKAKE_FL 2. The lines are
                           ' stored in typed order: the normal line becomes 120 and the return
                           ' becomes 121.
                           Assert.Equal(2, CInt(TestEnv.Query("SELECT GENKAKE_FL FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, slip("DATA_NO")).Rows(0)(0)))
                           Dim bd As DataTable = D31Screen.Lines(CInt(slip("DATA_NO")))
                           Assert.Equal("120", CStr(bd.Rows(0)("DENKU_CD")))
                           Assert.Equal("121", CStr(bd.Rows(1)("DENKU_CD")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F8_SavesTheChangedQuantity()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.AddSlip(3D)
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           ' F8 switches to edit. Entering the slip number loads it (Edit_2) with
                           ' the quantity saved by AddSlip.
                           s.Key(Keys.F8)
                           s.Enter("txtDenNo", CStr(slip("DEN_NO")))
                           Assert.Equal("Edit_2", s.Mode)
                           Assert.Equal(3D, CDec(s.Cell(0, D31Screen.F_SUR)))
                           s.TypeInCell(0, D31Screen.F_SUR, 7D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Dim bd As DataTable = D31Screen.Lines(CInt(slip("DATA_NO")))
                           Assert.Equal(7D, CDec(bd.Rows(0)("SUR")))
                           ' Saving an edit raises the slip's CNTER by exactly one (e.g. 0 → 1).
                           ' After the save the mode falls back to Edit_1, waiting for the next
                           ' slip number.
                           Assert.Equal(CInt(slip("CNTER")) + 1, CInt(D31Screen.Slips().Rows(0)("CNTER")))
                           Assert.Equal("Edit_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub NewSlip_TwoLines_OneTypedOneFromAnOrderLine_SavesBoth()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(0, D31Screen.F_SUR, 2D)
                           ' The second line comes from an order line through the lookup rather
                           ' than by typing, so it is saved with the order's data No.
                           s.PickOrderLine(s.LineTop(1))
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' Assert.True with the screen's messages is used so that a refused save
                           ' shows why it failed.
                           Assert.True(D31Screen.Slips().Rows.Count = 1, s.Driver.AllMessages())
                           Dim bd As DataTable = D31Screen.Lines(CInt(D31Screen.Slips().Rows(0)("DATA_NO")))
                           Assert.Equal(2, bd.Rows.Count)
                           Assert.Equal(2D, CDec(bd.Rows(0)("SUR")))
                           ' 310001 is the order data No that PickOrderLine and the order tests
                           ' below work with.
                           Assert.Equal(310001, CInt(bd.Rows(1)("HDATA_NO")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditSlip_F8_ALineAdded_SavesIt()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.AddSlip(3D)
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           s.Key(Keys.F8)
                           s.Enter("txtDenNo", CStr(slip("DEN_NO")))
                           ' The added line goes on the grid row after the loaded line. The
                           ' existing line must stay as saved, so two lines are expected
                           ' afterwards.
                           s.TypeInCell(s.LineTop(1), D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(s.LineTop(1), D31Screen.F_SUR, 5D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Dim bd As DataTable = D31Screen.Lines(CInt(slip("DATA_NO")))
                           Assert.True(bd.Rows.Count = 2, s.Driver.AllMessages())
                           Assert.Equal(5D, CDec(bd.Rows(1)("SUR")))
                           Assert.Equal("Edit_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeleteSlip_F9_RemovesIt()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.AddSlip(2D)
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           ' F9 switches to delete. The slip is removed by F5 without any FRM_FK23
                           ' script, since this path is expected not to open it.
                           s.Key(Keys.F9)
                           s.Enter("txtDenNo", CStr(slip("DEN_NO")))
                           Assert.Equal("Delete_2", s.Mode)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal(0, D31Screen.Slips().Rows.Count)
                           Assert.Equal("Delete_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FromAPurchaseOrder_TakesItsLinesAndMarksThemReceived()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           ' Entering an order number alone starts a new slip (Add_2) and copies
                           ' the order's line. That line has quantity 5 and amount 300, i.e. 5 ×
                           ' the unit price 60 seen in the lookup test.
                           s.Enter("txtHtuNo", "310001")
                           Assert.Equal("Add_2", s.Mode)
                           Assert.Equal(D31Screen.Hin, CStr(s.Cell(0, D31Screen.F_HIN)))
                           Assert.Equal(5D, CDec(s.Cell(0, D31Screen.F_SUR)))
                           Assert.Equal(300D, CDec(s.Cell(0, D31Screen.F_KIN)))
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(D31Screen.Slips().Rows.Count = 1, s.Driver.AllMessages())
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           ' Both the header and the line keep the order's data No. The line also
                           ' keeps the order line number (HMEI_SEQ 1), which links it back to the
                           ' order line marked below.
                           Assert.Equal(310001, CInt(slip("HDATA_NO")))
                           Dim bd As DataTable = D31Screen.Lines(CInt(slip("DATA_NO")))
                           Assert.Equal(310001, CInt(bd.Rows(0)("HDATA_NO")))
                           Assert.Equal(1, CInt(bd.Rows(0)("HMEI_SEQ")))
                           ' the order line is received in full (NYUUKA_FL 1) and the receipt recorded
                           Assert.Equal(1, CInt(TestEnv.Query("SELECT NYUUKA_FL FROM D22_HTU_BD WHERE KAISYA_CD = @p0 AND HDATA_NO = 310001", TestEnv.KaiCd).Rows(0)(0)))
                           Assert.Equal(1, TestEnv.Query("SELECT HDATA_NO FROM D23_HTU_NYUUKA WHERE KAISYA_CD = @p0 AND HDATA_NO = 310001", TestEnv.KaiCd).Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub OrderLineLookup_F4OnALinesOrderNo_FillsTheLineFromTheChosenOrderLine()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           ' F4 on the line's order No opens the order line lookup. The chosen
                           ' line's product, quantity 5 and unit price 60 are copied into grid row
                           ' 0.
                           s.PickOrderLine(0)
                           s.Driver.Check()
                           Assert.Equal(D31Screen.Hin, CStr(s.Cell(0, D31Screen.F_HIN)))
                           Assert.Equal(5D, CDec(s.Cell(0, D31Screen.F_SUR)))
                           Assert.Equal(60D, CDec(s.Cell(0, D31Screen.F_TANKA)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SimultaneousPurchase_FromTheSalesEntrysCommandLine_SavesAndCloses()
            Ui.Run(Sub()
                       ' D11 starts "FkHb_D31.exe <kai> <inpman> <tanmatu> <name> <hwnd> 売上同時仕入 <売上データNo> <仕入先>".
                       Using s As New D31Screen("0", "売上同時仕入", "310001", D31Screen.Sirsk)
                           ' The mode text and the messages are passed as the failure text, so a
                           ' wrong start mode shows what the screen reported.
                           Assert.True(s.Mode = "DoujiSir", s.Driver.AllMessages())
                           Assert.Equal(D31Screen.Hin, CStr(s.Cell(0, D31Screen.F_HIN)))
                           Assert.Equal(2D, CDec(s.Cell(0, D31Screen.F_SUR)))
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' In this mode the screen closes itself after the save. Pump waits up
                           ' to 10 s for the form to be hidden or disposed before the database is
                           ' checked.
                           Ui.Pump(Function() s.Form.IsDisposed OrElse Not s.Form.Visible, 10000, "the screen to close itself")
                           Dim slip As DataRow = D31Screen.Slips().Rows(0)
                           ' The sales line the command line named now points to the new purchase
                           ' through SIR_DATA_NO.
                           Assert.Equal(CInt(slip("DATA_NO")), CInt(TestEnv.Query("SELECT SIR_DATA_NO FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 310001", TestEnv.KaiCd).Rows(0)(0)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickEdit_FromACallersCommandLine_OpensTheSlipAndClosesAfterTheSave()
            Ui.Run(Sub()
                       Dim dataNo As Integer
                       Using s As New D31Screen
                           s.AddSlip(4D)
                           dataNo = CInt(D31Screen.Slips().Rows(0)("DATA_NO"))
                           ' The first screen is closed so only the quick-edit instance is open
                           ' when the caller's command line is simulated.
                           s.Form.Close()
                       End Using
                       Using s As New D31Screen(False, "0", "即時限定修正", CStr(dataNo))
                           Assert.True(s.Mode = "QuickEditWithAutoUnload", s.Driver.AllMessages())
                           Assert.Equal(4D, CDec(s.Cell(0, D31Screen.F_SUR)))
                           ' The quantity 4 saved above is changed to 6. The save must write 6
                           ' before the screen unloads itself.
                           s.TypeInCell(0, D31Screen.F_SUR, 6D)
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Ui.Pump(Function() s.Form.IsDisposed OrElse Not s.Form.Visible, 10000, "the screen to close itself")
                           Assert.Equal(6D, CDec(D31Screen.Lines(dataNo).Rows(0)("SUR")))
                       End Using
                   End Sub)
        End Sub

        ''' <summary>The lists (LS05, LZ12, LG02, LU51, LU54) send the slip's data No: the seed's 5301 has data No 53001.</summary>
        <Fact>
        Public Sub QuickEdit_FromAListsCommandLine_OpensTheSlipOfTheDataNo()
            Ui.Run(Sub()
                       Using s As New D31Screen("0", "即時修正", "53001")
                           ' On a different mode the failure text shows the mode reached and the
                           ' messages shown.
                           Assert.True(s.Mode = "Edit_2", s.Mode & " " & s.Driver.AllMessages())
                           Assert.Equal("5301", s.Ctl(Of Control)("txtDenNo").Text)
                           Assert.Equal("R0001", CStr(s.Cell(0, D31Screen.F_HIN)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ImmediateArrivalSlip_AskedAfterTheSave_NoStartsNothing()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           s.Enter("txtSirskCd", D31Screen.Sirsk)
                           s.TypeInCell(0, D31Screen.F_HIN, D31Screen.Hin)
                           s.TypeInCell(0, D31Screen.F_SUR, 1D)
                           s.Ctl(Of CheckBox)("chkSokuden_Nyu").Checked = True
                           s.Driver.When(Of FRM_FK23)(Sub(f) f.Close())
                           ' The answer is queued before F5 because the question appears as a
                           ' modal box during the save. No means no arrival slip is started.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Contains("入荷伝票を即時発行しますか？", s.Driver.AllMessages())
                           Assert.Equal(1, D31Screen.Slips().Rows.Count)
                           ' No DL31 registration appears in C14_ACTIVE_PG, which is how the test
                           ' sees that nothing was started.
                           Assert.Equal(0, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND PG_ID = 'DL31'", TestEnv.KaiCd).Rows.Count)
                           Assert.Equal("Add_1", s.Mode)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ReadPgHandle_FindsAStartedProgramsWindow()
            Ui.Run(Sub()
                       Using s As New D31Screen
                           Dim msg As String = ""
                           ' ReadPgHandle takes the message ByRef. The args array is reused across
                           ' calls so its second element receives the text the method writes back.
                           Dim args() As Object = {"LG01", msg}
                           Assert.Equal(15, CInt(Ui.CallPrivate(s.Form, "ReadPgHandle", args)))
                           ' The row is registered under FK01.gstrTanmatu so it matches the
                           ' terminal the screen runs as. After that, the same call returns 0
                           ' instead of 15.
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND) VALUES (@p0, @p1, 'LG01', 1234)", TestEnv.KaiCd, FK01.gstrTanmatu)
                           Assert.Equal(0, CInt(Ui.CallPrivate(s.Form, "ReadPgHandle", args)))
                           args(0) = ""
                           ' An empty program ID gives -255 and writes its message into the ByRef
                           ' argument.
                           Assert.Equal(-255, CInt(Ui.CallPrivate(s.Form, "ReadPgHandle", args)))
                           Assert.Equal("プログラムIDが指定されていません。", CStr(args(1)))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
