Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D13

    ''' <summary>
    ''' 返却入力 (D13): the screen as the menu starts it, the search of rental sales lines, the return
    ''' of all lines saved with F5, and the checks of the conditions and of the returns.
    ''' </summary>
    <Collection("D13")>
    Public Class D13Tests
        Implements IDisposable

        ''' <summary>
        ''' Each test instance takes its own snapshot of the shared globals before the constructor
        ''' changes them. VB runs a field initializer before the constructor body, and xUnit builds
        ''' one instance per test. Dispose hands the snapshot back to TestEnv.RestoreGlobals.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>
        ''' Prepares the globals the screen reads as though the menu had started it for terminal
        ''' TD13. It then points the program's ini path and its main connection at the test
        ''' environment, and clears leftovers of sale 450001 before the test runs.
        ''' </summary>
        Public Sub New()
            ' The process id in the folder name gives each test process its own work folder.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D13." & Process.GetCurrentProcess().Id)
            TestEnv.SetStartValues("TD13", "PCD13", "D13", TestEnv.BinDir, work)
            ' Built from FK01.gstrMyRegDirNm as it stands at this point, so it takes the folder
            ' that SetStartValues has just set up.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_D13.ini")
            FK01.gcnnMain = TestEnv.Db
            ' Runs after gcnnMain is assigned, so the company is read through the test database
            ' connection.
            TestEnv.ReadCompany()
            ' Undo also runs here, not only in Dispose, so rows left by a run that stopped before
            ' its Dispose cannot change what this test sees.
            Undo()
        End Sub

        ''' <summary>
        ''' The test's data is undone first; only then are the saved globals put back.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The rental sale 450001 of db/data.sql back to not returned.</summary>
        Private Shared Sub Undo()
            ' The delete, the CNTER reset to 0 and the removal of TD13's active-program row must
            ' all run together. Together they return sale 450001 of the seeded data to the state
            ' the tests expect: no returns, and no recorded screen for terminal TD13.
            TestEnv.Exec("DELETE FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001", TestEnv.KaiCd)
            TestEnv.Exec("UPDATE D11_URI_HD SET CNTER = 0 WHERE KAISYA_CD = @p0 AND DATA_NO = 450001", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD13'", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Shows a new ReturnInputForm and pumps messages until it is visible and has a handle,
        ''' failing after 10 seconds. The extra 100 ms lets events queued by Show run before the
        ''' test acts. Each caller here calls it inside Ui.Run.
        ''' </summary>
        Private Shared Function Open() As ReturnInputForm
            Dim frm As New ReturnInputForm
            frm.Show()
            Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
            Return frm
        End Function

        ''' <summary>
        ''' Looks up grid spd1 by name on the form passed in, so the same helper serves any open
        ''' ReturnInputForm.
        ''' </summary>
        Private Shared Function Sheet(ByVal frm As ReturnInputForm) As SheetView
            Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
        End Function

        ''' <summary>
        ''' The nullable dates let a caller leave either end-date bound as Nothing. The slip number
        ''' is always set to 450001, the seeded rental sale. Any message box raised by the click
        ''' goes to the ModalDriver the caller holds open.
        ''' </summary>
        Private Shared Sub Search(ByVal frm As ReturnInputForm, ByVal PI_Fr As Date?, ByVal PI_To As Date?)
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_Fr").Value = PI_Fr
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_To").Value = PI_To
            Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo").Text = "450001"
            Ui.ClickControl(Ui.Find(Of Button)(frm, "btnSearch"))
        End Sub

        ''' <summary>
        ''' Runs the real program under mono, the way the menu starts it. It uses terminal SD13,
        ''' kept apart from the TD13 of the in-process tests. It deletes SD13's row first so that a
        ''' row from an earlier run cannot pass the check.
        ''' </summary>
        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            Dim exe As String = Path.Combine(TestEnv.BinDir, "FkHb_D13.exe")
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SD13'", TestEnv.KaiCd)
            ' The menu starts "FkHb_<PG_ID>.exe <KaiCd> <InpMan> <Tanmatu> <TanmatuName>".
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " SD13 PCSD13")
            ' UseShellExecute must be False for EnvironmentVariables to be applied to the started
            ' process.
            psi.UseShellExecute = False
            psi.WorkingDirectory = TestEnv.BinDir
            ' MONO_IOMAP=all makes Mono map Windows-style paths, with backslashes and differing
            ' letter case, onto the file system.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    ' Polls every 200 ms for up to 60 seconds and stops early once the row shows
                    ' up or the process ends. A row for D13 with a nonzero HWND is taken as proof
                    ' that the window was shown.
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While Not shown AndAlso sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        shown = TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SD13' AND PG_ID = 'D13' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0
                        Threading.Thread.Sleep(200)
                    Loop
                    ' The exit code is added to the message only when the process has already
                    ' ended, for example after a start that failed at once.
                    Assert.True(shown, "FkHb_D13.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Runs whether or not the assertion passed. It kills a process that is still
                    ' running, waits up to 10 seconds for it, and removes SD13's row so a later
                    ' run starts without it.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SD13'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub SearchAndReturnAll_SavesTheReturnOfTheLine()
            ' The screen work runs inside Ui.Run. The database is queried only afterwards, once
            ' Using has closed the form and the driver.
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           Search(frm, #12/25/2026#, #12/25/2026#)
                           drv.Check()
                           Assert.Equal(1, Sheet(frm).RowCount)
                           Assert.Equal("R0003", CStr(Sheet(frm).Cells(0, 3).Value))
                           Ui.Find(Of Ctl_GcColorDate)(frm, "txtHenYmdSet").Value = #12/20/2026#
                           Ui.ClickControl(Ui.Find(Of Button)(frm, "btnAllHenkyak"))
                           Assert.Equal(2D, CDec(Sheet(frm).Cells(0, 9).Value))
                           ' The answers are queued before F5 because the dialogs appear while the
                           ' key is being handled: Yes first, then OK twice, in the order they are
                           ' expected to show.
                           drv.Answer(DialogResult.Yes, DialogResult.OK, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           ' The form is disabled while the update runs, so pumping until it is
                           ' enabled again, for up to 60 seconds, waits out the update. The extra
                           ' 300 ms lets dialogs shown at the end be answered before Check.
                           Ui.Pump(Function() frm.Enabled, 60000, "the update to end")
                           Ui.PumpFor(300)
                           drv.Check()
                       End Using
                   End Sub)
            Dim henk As DataTable = TestEnv.Query("SELECT HENK_YMD, HENK_SUR FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001 AND MEI_SEQ = 1", TestEnv.KaiCd)
            Assert.Equal(1, henk.Rows.Count)
            Assert.Equal("20261220", CStr(henk.Rows(0)("HENK_YMD")))
            Assert.Equal(2D, CDec(henk.Rows(0)("HENK_SUR")))
        End Sub

        <Fact>
        Public Sub History_ListsThePastReturnsAndADeletedOneGoesWithTheUpdate()
            ' Inserted before the screen opens, so the search already counts it; Undo in Dispose
            ' removes it even if the test fails.
            TestEnv.Exec("INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES (@p0, 450901, 450001, 1, '20261210', 1, '9999')", TestEnv.KaiCd)
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           Search(frm, #12/25/2026#, #12/25/2026#)
                           Assert.Equal(1D, CDec(Sheet(frm).Cells(0, 7).Value))
                           Dim rows As Integer = -1, heads As String = ""
                           ' Registered before F8 because the history dialog appears while F8 is
                           ' handled. The row count and the column headers are captured into
                           ' locals and asserted once the dialog has closed.
                           drv.When(Of FRM_D13_002)(Sub(f)
                                                        Dim sht As SheetView = Ui.Find(Of FpSpread)(f, "spd1").ActiveSheet
                                                        rows = sht.RowCount
                                                        heads = sht.Columns(0).Label & "/" & sht.Columns(1).Label & "/" & sht.Columns(2).Label
                                                        ' Column 2 is the column whose header is asserted
                                                        ' below as 削除. Ticking it in row 0 marks the only
                                                        ' past return.
                                                        sht.Cells(0, 2).Value = True
                                                        Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                    End Sub)
                           Ui.PressKey(frm, Keys.F8)
                           drv.Check()
                           Assert.Equal(1, rows)
                           Assert.Equal("返却日/返却数/削除", heads)
                           ' The line has all of its quantity to return again.
                           Assert.Equal(2D, CDec(Sheet(frm).Cells(0, 7).Value))
                           ' A single answer is queued here, for the question asked before the
                           ' deletion is saved.
                           drv.Answer(DialogResult.Yes)
                           Ui.PressKey(frm, Keys.F5)
                           Ui.Pump(Function() frm.Enabled, 60000, "the update to end")
                           Ui.PumpFor(300)
                           drv.Check()
                       End Using
                   End Sub)
            Assert.Equal(0, TestEnv.Query("SELECT HENK_SUR FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001", TestEnv.KaiCd).Rows.Count)
        End Sub

        ''' <summary>
        ''' Seeds a rental set, R0002, with two components, R0001 and R0003. The search shows only
        ''' the set's line. Raising spd2's button click opens KouseiDetailForm, whose item codes
        ''' must read R0001 then R0003.
        ''' </summary>
        <Fact>
        Public Sub Components_ShowsTheSetsComponents()
            ' A rental set (R0002) with its two components (R0001, R0003), seeded here only.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN) VALUES (@p0, 450002, 450002, '20261201', '20261201', '20261201', '20261225', 'D13001', 'D13001', N'林工務店', '9999', '01', '9999')", TestEnv.KaiCd)
            ' Each array holds MEI_SEQ (also used as LINE_NO through @p1), the item, SET_OYAKO_FL
            ' (1 for the set, 2 for a component) and KOUSEI_SUR (0 for the set, 1 per component).
            ' SET_MEI_SEQ 1 ties every row to the set's line.
            For Each r As Object() In New Object()() {New Object() {1, "R0002", 1, 0D}, New Object() {2, "R0001", 2, 1D}, New Object() {3, "R0003", 2, 1D}}
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, SET_OYAKO_FL, SET_MEI_SEQ, KOUSEI_SUR, MEI_START_YMD, MEI_END_YMD) VALUES (@p0, 450002, @p1, @p1, '510', @p2, '001', '0001', 1, @p3, 1, @p4, '20261201', '20261225')", TestEnv.KaiCd, r(0), r(1), r(2), r(3))
            Next
            ' The seeded sale 450002 is deleted in Finally, because Undo only handles 450001.
            Try
                Ui.Run(Sub()
                           Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_Fr").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_To").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo").Text = "450002"
                               Ui.ClickControl(Ui.Find(Of Button)(frm, "btnSearch"))
                               Assert.Equal(1, Sheet(frm).RowCount)
                               Assert.Equal("R0002", CStr(Sheet(frm).Cells(0, 3).Value))
                               Dim hins As New List(Of String)
                               drv.When(Of KouseiDetailForm)(Sub(f)
                                                                 Dim sh As SheetView = Ui.Find(Of FpSpread)(f, "spd1").ActiveSheet
                                                                 For r As Integer = 0 To sh.RowCount - 1
                                                                     For c As Integer = 0 To sh.ColumnCount - 1
                                                                         Dim v As String = Convert.ToString(sh.Cells(r, c).Value)
                                                                         ' Every cell is scanned, so the test does not depend
                                                                         ' on which column holds the item code. The joined
                                                                         ' order follows rows first, then columns.
                                                                         If v.StartsWith("R000") Then hins.Add(v)
                                                                     Next
                                                                 Next
                                                                 f.Close()
                                                             End Sub)
                               ' Calls the form's private handler directly, with an event for row
                               ' 0, column 0 of spd2, in place of a real button click.
                               Ui.CallPrivate(frm, "spd2_ButtonClicked", Ui.Find(Of FpSpread)(frm, "spd2"), New EditorNotifyEventArgs(Nothing, Nothing, 0, 0))
                               drv.Check()
                               Assert.Equal("R0001 R0003", String.Join(" ", hins))
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Components_AReturnedComponentsTrackingCodeIsSavedUnderTheComponentsItem()
            ' The rental set of Components_ShowsTheSetsComponents; R0001 is a tracked item.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN) VALUES (@p0, 450002, 450002, '20261201', '20261201', '20261201', '20261225', 'D13001', 'D13001', N'林工務店', '9999', '01', '9999')", TestEnv.KaiCd)
            For Each r As Object() In New Object()() {New Object() {1, "R0002", 1, 0D}, New Object() {2, "R0001", 2, 1D}, New Object() {3, "R0003", 2, 1D}}
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, SET_OYAKO_FL, SET_MEI_SEQ, KOUSEI_SUR, MEI_START_YMD, MEI_END_YMD) VALUES (@p0, 450002, @p1, @p1, '510', @p2, '001', '0001', 1, @p3, 1, @p4, '20261201', '20261225')", TestEnv.KaiCd, r(0), r(1), r(2), r(3))
            Next
            Try
                Ui.Run(Sub()
                           Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_Fr").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_To").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo").Text = "450002"
                               Ui.ClickControl(Ui.Find(Of Button)(frm, "btnSearch"))
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtHenYmdSet").Value = #12/20/2026#
                               Ui.ClickControl(Ui.Find(Of Button)(frm, "btnAllHenkyak"))
                               drv.When(Of KouseiDetailForm)(Sub(f)
                                                                 Dim sh As SheetView = Ui.Find(Of FpSpread)(f, "spd1").ActiveSheet
                                                                 For r As Integer = 0 To sh.RowCount - 1
                                                                     ' In this dialog column 0 holds the item code and
                                                                     ' column 6 takes the tracking code.
                                                                     If CStr(sh.Cells(r, 0).Value) = "R0001" Then sh.Cells(r, 6).Value = "T1"
                                                                 Next
                                                                 Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                             End Sub)
                               Ui.CallPrivate(frm, "spd2_ButtonClicked", Ui.Find(Of FpSpread)(frm, "spd2"), New EditorNotifyEventArgs(Nothing, Nothing, 0, 0))
                               drv.Check()
                               drv.Answer(DialogResult.Yes, DialogResult.OK, DialogResult.OK)
                               Ui.PressKey(frm, Keys.F5)
                               Ui.Pump(Function() frm.Enabled, 60000, "the update to end")
                               Ui.PumpFor(300)
                               drv.Check()
                           End Using
                       End Sub)
                Dim r32 As DataTable = TestEnv.Query("SELECT HIN_CD FROM R32_HIN_TUISEKI WHERE KAISYA_CD = @p0 AND URI_DATA_NO = 450002 AND MEI_SEQ = 2 AND TUISEKI_CD = 'T1'", TestEnv.KaiCd)
                Assert.Equal(1, r32.Rows.Count)
                Assert.Equal("R0001", CStr(r32.Rows(0)("HIN_CD")))
            Finally
                ' Deletes every row the save wrote for sale 450002: tracking rows, stock rows of
                ' DENKU_CD 810, and the returns. The seeded lines and header follow.
                TestEnv.Exec("DELETE FROM R32_HIN_TUISEKI WHERE KAISYA_CD = @p0 AND URI_DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND URI_DATA_NO = 450002 AND DENKU_CD = '810'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
            End Try
        End Sub

        ''' <summary>
        ''' Each unit of the set is sold twice (SUR 2) and returned once (450911), together with its
        ''' components' returns 450912 and 450913. A second connection locks 450913 in an open
        ''' transaction. Deleting the set's return from the history must then fail as a whole, so
        ''' all three return rows remain.
        ''' </summary>
        <Fact>
        Public Sub History_ASetsReturnStaysWhenAComponentsReturnCannotBeDeleted()
            ' The rental set of Components_ShowsTheSetsComponents (2 sets), returned once (450911)
            ' with its components' returns (450912, 450913); another terminal holds 450913.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN) VALUES (@p0, 450002, 450002, '20261201', '20261201', '20261201', '20261225', 'D13001', 'D13001', N'林工務店', '9999', '01', '9999')", TestEnv.KaiCd)
            ' The two extra values are HENK_DATA_NO and OYA_HENK_DATA_NO. The set's return has 0
            ' as its parent, and each component's return points to 450911.
            For Each r As Object() In New Object()() {New Object() {1, "R0002", 1, 0D, 450911, 0}, New Object() {2, "R0001", 2, 1D, 450912, 450911}, New Object() {3, "R0003", 2, 1D, 450913, 450911}}
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, SET_OYAKO_FL, SET_MEI_SEQ, KOUSEI_SUR, MEI_START_YMD, MEI_END_YMD) VALUES (@p0, 450002, @p1, @p1, '510', @p2, '001', '0001', 2, @p3, 1, @p4, '20261201', '20261225')", TestEnv.KaiCd, r(0), r(1), r(2), r(3))
                ' @p3 is r(0), so each return sits on its own line's MEI_SEQ.
                TestEnv.Exec("INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, OYA_HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES (@p0, @p1, @p2, 450002, @p3, '20261210', 1, '9999')", TestEnv.KaiCd, r(4), r(5), r(0))
            Next
            Dim other As Com01 = TestEnv.Connect()
            Try
                ' BeginTrans must succeed; otherwise no lock would be held and the failure this
                ' test expects could not happen.
                Assert.Equal(Com01Def.Com01Err.Ok, other.BeginTrans())
                ' Sets HENK_SUR to itself, changing no data. The update still holds a lock on row
                ' 450913 until the transaction ends.
                Assert.Equal(Com01Def.Com01Err.Ok, other.RunSql("UPDATE D13_URI_HENKYAK SET HENK_SUR = HENK_SUR WHERE KAISYA_CD = @p0 AND HENK_DATA_NO = 450913", 0, TestEnv.KaiCd))
                Ui.Run(Sub()
                           Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_Fr").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorDate)(frm, "txtMeiEndYmd_To").Value = #12/25/2026#
                               Ui.Find(Of Ctl_GcColorText)(frm, "txtDenNo").Text = "450002"
                               Ui.ClickControl(Ui.Find(Of Button)(frm, "btnSearch"))
                               Assert.Equal("R0002", CStr(Sheet(frm).Cells(0, 3).Value))
                               drv.When(Of FRM_D13_002)(Sub(f)
                                                            Ui.Find(Of FpSpread)(f, "spd1").ActiveSheet.Cells(0, 2).Value = True
                                                            Ui.ClickControl(Ui.Find(Of Button)(f, "btnOk"))
                                                        End Sub)
                               Ui.PressKey(frm, Keys.F8)
                               drv.Check()
                               drv.Answer(DialogResult.Yes)
                               Ui.PressKey(frm, Keys.F5)
                               Ui.Pump(Function() frm.Enabled, 60000, "the update to end")
                               Ui.PumpFor(300)
                               drv.Check()
                               ' This is the message the screen shows when another terminal holds
                               ' rows it must update.
                               Assert.Contains("他で処理中のため、更新処理ができませんでした。", drv.AllMessages())
                           End Using
                       End Sub)
                ' Rolled back before the count, so the released lock cannot block the query.
                other.RollBack()
                ' Nothing of the failed update is kept: the set's return and both components' returns stay.
                Assert.Equal(3, TestEnv.Query("SELECT HENK_DATA_NO FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd).Rows.Count)
            Finally
                ' Runs even after a failed assertion, so the other connection's lock is released
                ' and the connection closed before the rows are deleted.
                other.RollBack()
                other.Close()
                TestEnv.Exec("DELETE FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 450002", TestEnv.KaiCd)
            End Try
        End Sub

        ''' <summary>
        ''' The big-font item in the Other menu raises the form's font size by one point. The new
        ''' size is stored as text in C15_UNYO under PG D13, this user and key FormFontSize; a size
        ''' of 9 would become 10, stored as "10".
        ''' </summary>
        <Fact>
        Public Sub TitleMenu_FontSizeBig_EnlargesTheScreenAndKeepsTheSize()
            Try
                Ui.Run(Sub()
                           Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                               Dim size As Single = frm.Font.Size
                               ' Single throws if the menu item is missing or appears more than
                               ' once, so a renamed menu fails here.
                               Dim other As ToolStripMenuItem = frm.titleMenu.Items.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "その他(&O)")
                               Ui.ClickItem(other.DropDownItems.OfType(Of ToolStripMenuItem)().Single(Function(m) m.Text = "フォントサイズ大(&B)"))
                               drv.Check()
                               Assert.Equal(size + 1, frm.Font.Size)
                               Assert.Equal(CStr(size + 1), CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D13' AND TAN_CD = @p1 AND UNYO_KEY = 'FormFontSize'", TestEnv.KaiCd, TestEnv.InpMan).Rows(0)(0)))
                           End Using
                       End Sub)
            Finally
                ' The saved font size is deleted in Finally, so later tests open the screen at its
                ' default size.
                TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D13' AND UNYO_KEY = 'FormFontSize'", TestEnv.KaiCd)
            End Try
        End Sub

        ''' <summary>
        ''' The line's remaining quantity is 2. Return-all fills it, and the test then overwrites
        ''' the quantity with 3. F5 must refuse the over-return with its message and save nothing
        ''' for sale 450001.
        ''' </summary>
        <Fact>
        Public Sub Update_RefusesAReturnOverTheRemainingQuantity()
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           Search(frm, #12/25/2026#, #12/25/2026#)
                           Ui.Find(Of Ctl_GcColorDate)(frm, "txtHenYmdSet").Value = #12/20/2026#
                           Ui.ClickControl(Ui.Find(Of Button)(frm, "btnAllHenkyak"))
                           Sheet(frm).Cells(0, 9).Value = 3D
                           Ui.PressKey(frm, Keys.F5)
                           ' The shorter 20-second limit allows for the check running before the
                           ' refusal.
                           Ui.Pump(Function() frm.Enabled, 20000, "the check to end")
                           drv.Check()
                           Assert.Contains("返却残数を超える返却（過返却）はできません。", drv.AllMessages())
                       End Using
                   End Sub)
            Assert.Equal(0, TestEnv.Query("SELECT HENK_SUR FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = 450001", TestEnv.KaiCd).Rows.Count)
        End Sub

        ''' <summary>
        ''' Double-clicking row 0 starts sales entry, D11, as its own process, and the form waits
        ''' for it. The new process is found through its active-program row for terminal TD13. Its
        ''' command line must carry slip 450001.
        ''' </summary>
        <Fact>
        Public Sub DoubleClick_OpensTheSalesSlipInSalesEntry()
            ' Declared outside the Try so that Finally can kill the process; it stays Nothing if
            ' the lookup was never reached.
            Dim d11 As Process = Nothing
            Try
                Ui.Run(Sub()
                           Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                               Search(frm, #12/25/2026#, #12/25/2026#)
                               ' Calls the private double-click handler for row 0, column 3, the
                               ' item column asserted in the search test.
                               Ui.CallPrivate(frm, "spd1_CellDoubleClick", Ui.Find(Of FpSpread)(frm, "spd1"), New CellClickEventArgs(Nothing, 0, 3, 0, 0, MouseButtons.Left, False, False))
                               ' Sales entry (D11) shows slip 450001 and records its window; the screen comes back.
                               Ui.Pump(Function() frm.Enabled, 90000, "sales entry to show")
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                           End Using
                       End Sub)
                ' The row is written by the started sales entry, so its PROCESS_ID leads to that
                ' process.
                Dim pg As DataTable = TestEnv.Query("SELECT PROCESS_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TD13' AND PG_ID = 'D11' AND HWND <> 0", TestEnv.KaiCd)
                Assert.Equal(1, pg.Rows.Count)
                d11 = Process.GetProcessById(CInt(pg.Rows(0)(0)))
                ' Linux's /proc/<pid>/cmdline separates arguments with NUL characters. Replacing
                ' them with spaces gives one string to search.
                Dim cmd As String = File.ReadAllText("/proc/" & d11.Id & "/cmdline").Replace(ChrW(0), " ")
                Assert.Contains("FkHb_D11.exe 0001 9999 TD13 PCD13 0 即時修正 450001", cmd)
            Finally
                ' Kills the sales entry process still open, so it does not outlive the test.
                If d11 IsNot Nothing AndAlso Not d11.HasExited Then d11.Kill()
            End Try
        End Sub

        ''' <summary>
        ''' The start of the range lies one day after its end. OK is queued before the search
        ''' because the refusal message appears while Search is clicked.
        ''' </summary>
        <Fact>
        Public Sub Search_RefusesAReversedEndDateRange()
            Ui.Run(Sub()
                       Using frm As ReturnInputForm = Open(), drv As New ModalDriver
                           drv.Answer(DialogResult.OK)
                           Search(frm, #12/26/2026#, #12/25/2026#)
                           drv.Check()
                           Assert.Contains("終了日の範囲指定が不正です。", drv.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
