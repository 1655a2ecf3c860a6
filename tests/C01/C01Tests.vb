Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace C01

    ''' <summary>
    ''' 会社データ新規追加 (C01): the start with the menu's company 9999, the creation of a company
    ''' with copied masters through the screen, and the checks that refuse it.
    ''' </summary>
    <Collection("C01")>
    Public Class C01Tests
        Implements IDisposable

        ''' <summary>
        ''' Company code that the tests create; the constructor and Dispose both delete its rows, so
        ''' a run that fails halfway leaves nothing behind for the next test.
        ''' </summary>
        Private Const NewCd As String = "0777"
        ''' <summary>
        ''' Field initializers run before the constructor body, so the globals are saved before
        ''' SetStartValues changes them, and Dispose puts them back.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' Terminal TC01 and program C01 are the same values that DeleteNew uses to clear
            ' C14_ACTIVE_PG and C16_OPERATION_LOG.
            TestEnv.SetStartValues("TC01", "PCC01", "C01", TestEnv.BinDir, IO.Path.GetTempPath())
            ' Set before DeleteNew and before any screen is built, so both use the tests'
            ' database.
            FK01.gcnnMain = TestEnv.Db
            ' xUnit builds a new instance for each test, so leftover rows are cleared at the start
            ' of every test as well as in Dispose.
            DeleteNew()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs after each test, removing the new company's rows before the globals are
            ' restored.
            DeleteNew()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        Private Shared Sub DeleteNew()
            ' Each listed table is cleared only for company 0777; these are the tables that the
            ' creation test reads back.
            For Each t As String In New String() {"M02_KAISYA", "C02_HANB_NDO", "C15_UNYO", "M32_TOKSK", "M33_NOUNYUSAKI", "M52_HIN"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0", NewCd)
            Next
            ' The C01 operation log rows are removed for every company, because the creation test
            ' counts them under the source company, not under 0777.
            TestEnv.Exec("DELETE FROM C16_OPERATION_LOG WHERE PG_ID = 'C01'")
            ' Clearing terminal TC01 means the start test can only find a row written by the
            ' process it launches.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE TANID = 'TC01'")
        End Sub

        <Fact>
        Public Sub Start_WithTheMenusCompany9999_ShowsTheScreen()
            ' The menu starts "FkHb_C01.exe 9999 <InpMan> <Tanmatu> <TanmatuName>": no company yet.
            Dim exe As String = IO.Path.Combine(TestEnv.BinDir, "FkHb_C01.exe")
            ' The exe runs under mono with the menu's arguments: company 9999, the input person,
            ' terminal TC01 and its terminal name.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ 9999 " & TestEnv.InpMan & " TC01 PCC01")
            psi.UseShellExecute = False
            psi.WorkingDirectory = TestEnv.BinDir
            ' MONO_IOMAP=all makes mono resolve file paths without regard to case or slash
            ' direction.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 seconds, and stops early if the process
                    ' exits.
                    Do While Not shown AndAlso sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' A row with a nonzero HWND for company 9999, terminal TC01 and program
                        ' C01 counts as proof that the screen was shown.
                        shown = TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = '9999' AND TANID = 'TC01' AND PG_ID = 'C01' AND HWND <> 0").Rows.Count > 0
                        Threading.Thread.Sleep(200)
                    Loop
                    ' The failure message includes the exit code when the process ended before
                    ' showing its screen.
                    Assert.True(shown, "FkHb_C01.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed if it is still running and then given up to 10 seconds
                    ' to exit, so no copy outlives the test.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Execute_CreatesTheCompanyAndCopiesTheChosenMasters()
            ' Row counts of the source company's customer and item masters, compared further down
            ' with the copies made under 0777.
            Dim srcToksk As Integer = TestEnv.Query("SELECT TOKSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count
            Dim srcHin As Integer = TestEnv.Query("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count
            ' With no items in the source, the item copy check would prove nothing.
            Assert.True(srcHin > 0)
            Ui.Run(Sub()
                       Using frm As New FRM_C01_001, drv As New ModalDriver
                           frm.Show()
                           ' Waits up to 10 seconds for the form to become visible before its
                           ' controls are filled in.
                           Ui.Pump(Function() frm.Visible, 10000)
                           Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = NewCd
                           Ui.Find(Of TextBox)(frm, "txtKaisyaNm").Text = "テスト新会社"
                           ' Closing month 12 produces the fiscal year checked below: settlement
                           ' 1231, start 0101, first monthly close 0131.
                           Ui.Find(Of ComboBox)(frm, "cboKessanMM").SelectedItem = "12"
                           ' This value is read back from C15_UNYO under the key TANKA_SYOSU_DISP.
                           Ui.Find(Of ComboBox)(frm, "cboTankaSyosu").SelectedItem = "3"
                           ' Selects the source company whose entry starts with TestEnv.KaiCd; if
                           ' none matches, FindIndex returns -1, which leaves nothing selected.
                           Ui.Find(Of ComboBox)(frm, "cboMotoKaisya").SelectedIndex = Ui.Find(Of ComboBox)(frm, "cboMotoKaisya").Items.Cast(Of String).ToList().FindIndex(Function(s) s.StartsWith(TestEnv.KaiCd))
                           ' Only the customer and item masters are ticked, so the check below
                           ' expects the delivery master M33 to stay empty.
                           Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").SetItemChecked(Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").Items.IndexOf("得意先マスタ"), True)
                           Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").SetItemChecked(Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").Items.IndexOf("商品マスタ"), True)
                           ' Answers are queued for F5 in this order: Yes to the confirmation,
                           ' then OK to the completion message.
                           drv.Answer(DialogResult.Yes, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           drv.Check()
                           Assert.Contains("会社データ[0777]を作成しました。", drv.AllMessages())
                       End Using
                   End Sub)
            ' Read after the UI run has finished, so these checks see what F5 committed to the
            ' database.
            Dim kai As DataTable = TestEnv.Query("SELECT KAISYA_NM, KAISYA_RYK FROM M02_KAISYA WHERE KAISYA_CD = @p0", NewCd)
            Assert.Equal("テスト新会社", CStr(kai.Rows(0)("KAISYA_NM")))
            Dim ndo As DataTable = TestEnv.Query("SELECT SETL_YMD, FROM_YMD, MON_SIMYMD_1 FROM C02_HANB_NDO WHERE KAISYA_CD = @p0", NewCd)
            Assert.Equal(1, ndo.Rows.Count)
            ' The settlement date ends in 1231 because the closing month chosen was 12.
            Assert.EndsWith("1231", CStr(ndo.Rows(0)("SETL_YMD")))
            Assert.EndsWith("0101", CStr(ndo.Rows(0)("FROM_YMD")))
            Assert.EndsWith("0131", CStr(ndo.Rows(0)("MON_SIMYMD_1")))
            ' Looks up the row with an empty PG_ID and TAN_CD; its value must equal the decimals
            ' chosen on the screen.
            Assert.Equal("3", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'TANKA_SYOSU_DISP'", NewCd).Rows(0)(0)))
            ' Only the existence of INP_MAX_YMD for the new company is checked, not its value.
            Assert.True(TestEnv.Query("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = @p0 AND UNYO_KEY = 'INP_MAX_YMD'", NewCd).Rows.Count > 0)
            ' The copied row counts must equal the source counts taken before the run.
            Assert.Equal(srcToksk, TestEnv.Query("SELECT TOKSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0", NewCd).Rows.Count)
            Assert.Equal(srcHin, TestEnv.Query("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", NewCd).Rows.Count)
            ' 納入先マスタ was not ticked, so company 0777 must have no rows in M33.
            Assert.Equal(0, TestEnv.Query("SELECT KAISYA_CD FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @p0", NewCd).Rows.Count)
            ' The 複写 log rows are filed under the source company and begin with the new code; two
            ' are expected, one for each of the two ticked masters.
            Assert.Equal(2, TestEnv.Query("SELECT NAIYOU FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND PG_ID = 'C01' AND SYORI = '複写'", TestEnv.KaiCd).Rows.Cast(Of DataRow)().Count(Function(r) CStr(r(0)).StartsWith("会社[0777]")))
        End Sub

        <Fact>
        Public Sub Checks_RefuseEmptyExistingCodeNoSourceAndAMissingParentMaster()
            Ui.Run(Sub()
                       Using frm As New FRM_C01_001
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000)
                           ' ErrCheck is called directly after each change; each message appears
                           ' only once the cause of the one before it has been fixed.
                           Assert.Equal("会社コードを入力して下さい。", frm.ErrCheck())
                           Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = TestEnv.KaiCd
                           ' The expected text contains 0001, so it matches only when
                           ' TestEnv.KaiCd is 0001.
                           Assert.Equal("会社コード[0001]は既に登録されています。", frm.ErrCheck())
                           Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = "9999"
                           ' Code 9999 is refused as well; only the start of the message is
                           ' asserted.
                           Assert.StartsWith("会社コードは", frm.ErrCheck())
                           Ui.Find(Of TextBox)(frm, "txtKaisyaCd").Text = NewCd
                           Assert.Equal("会社名を入力して下さい。", frm.ErrCheck())
                           Ui.Find(Of TextBox)(frm, "txtKaisyaNm").Text = "テスト新会社"
                           ' With a valid code and name and nothing ticked, ErrCheck returns an
                           ' empty string.
                           Assert.Equal("", frm.ErrCheck())
                           Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").SetItemChecked(Ui.Find(Of CheckedListBox)(frm, "lstCopyMst").Items.IndexOf("納入先マスタ"), True)
                           Assert.Equal("複写元の会社を選択して下さい。", frm.ErrCheck())
                           ' Any selected source passes the source check, which lets the
                           ' parent-master rule be reached.
                           Ui.Find(Of ComboBox)(frm, "cboMotoKaisya").SelectedIndex = 1
                           Assert.Equal("「納入先マスタ」を複写する場合は「得意先マスタ」も選択して下さい。", frm.ErrCheck())
                       End Using
                   End Sub)
            ' F5 was never pressed, so no company row may exist for 0777.
            Assert.Equal(0, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", NewCd).Rows.Count)
        End Sub

    End Class

End Namespace
