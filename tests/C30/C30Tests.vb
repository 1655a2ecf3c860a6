Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace C30

    ''' <summary>
    ''' データ削除処理 (C30): the screen as the menu starts it, the purge of the slips up to a chosen
    ''' past closing date (F5, the confirmation FRM_C30_002 and the question answered), the balances
    ''' carried into M63_SEQSK_ZAN / M64_SIHSK_ZAN before the slips go, and the cancels and the
    ''' missing year that leave everything as it was. On the past fiscal year 2023/03/31 of db/data.sql; its own rows: customer
    ''' T30A billed up to 2023/03/31, payee T30S paid up to 2023/03/31, their slips 930001 (old),
    ''' 930002 (kept), 930003 (old, not billed: kept), 930004 (計上 off), 930011 (old payment).
    ''' </summary>
    <Collection("C30")>
    Public Class C30Tests
        Implements IDisposable

        ''' <summary>
        ''' Field initializers run before the constructor body, so this snapshot holds the global
        ''' fields as they were before the test changed them; Dispose puts them back, so paths, the
        ''' connection and values such as gunyZAIKO_KAISI_YMD do not carry into other tests.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The last argument is a folder under the temp path that includes the process id, so
            ' two test processes do not share it.
            TestEnv.SetStartValues("TC30", "PCC30", "C30", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.C30." & Process.GetCurrentProcess().Id))
            ' Built from gstrMyRegDirNm, which SetStartValues has just set, so this line has to
            ' come after it.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_C30.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' The closing date is worked out from the server's clock. It needs gcnnMain, which is
            ' set two lines above.
            FK01.FK01_CalcKessanYmd(FK01.gcnnMain.GetSvrTime(True), FK01.gstrSetlYmd)
            ' Clears rows that a run which stopped before Dispose may have left, so the inserts
            ' below with fixed keys do not collide.
            Undo()
            Dim kai As String = TestEnv.KaiCd
            ' T30A is its own billing customer (SEQSK_CD = TOKSK_CD, OYA_FL 1) and is billed up to
            ' 20230331, the end of the year being purged.
            TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, SEIQ_SIM_YMD, INPMAN) VALUES (@p0, 'T30A', N'削除得意先', N'削除', 'T30A', 1, '20230331', '9999')", kai)
            ' The payee mirrors the customer: it is its own 支払先 and is paid up to 20230331.
            TestEnv.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, OYA_FL, SHA_SIM_YMD, INPMAN) VALUES (@p0, 'T30S', N'削除仕入先', N'削除', 'T30S', 1, '20230331', '9999')", kai)
            ' data No, date, closing date, amount, tax (請求時外税: its R11 row carries it in ZEI and IKKATUZEI), 計上
            For Each s As String() In {New String() {"930001", "20230310", "20230331", "10000", "1000", "1"}, New String() {"930002", "20260410", "20260430", "5000", "500", "1"},
                                       New String() {"930003", "20230320", "20230430", "3000", "300", "1"}, New String() {"930004", "20260420", "20260430", "2000", "200", "0"}}
                ' The slip date is written to both DEN_YMD and HAIT_YMD. KEIJO_FL comes from the
                ' last field, so 930004 goes in as 0.
                TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, HAIT_YMD, SIME_YMD, SEQSK_CD, TOKSK_CD, KEIJO_FL) VALUES (@p0, @p1, @p2, @p2, @p3, 'T30A', 'T30A', @p4)", kai, CInt(s(0)), s(1), s(2), CInt(s(5)))
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_SYU_CD, SUR) VALUES (@p0, @p1, 1, '002', 1)", kai, CInt(s(0)))
                ' One sales row per slip, with the amount in ZEIOFF and the tax in both ZEI and
                ' IKKATUZEI. For example, 930001 gives 10,000 and 1,000.
                TestEnv.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, SEQSK_CD, TOKSK_CD, DEN_YMD, DEN_BNR_CD, DATA_NO, ZEIOFF, ZEI, IKKATUZEI, KEIJO_FL) VALUES (@p0, 'T30A', 'T30A', @p1, '5', @p2, @p3, @p4, @p4, @p5)", kai, s(1), CInt(s(0)), CDec(s(3)), CDec(s(4)), CInt(s(5)))
                ' Only slips closing on 20230331 get a bill row, holding amount plus tax: 930001
                ' gives 11,000. 930003 closes 20230430, so it stays unbilled and is kept by the
                ' purge.
                If s(2) = "20230331" Then TestEnv.Exec("INSERT INTO R12_SEIQ (KAISYA_CD, SEQSK_CD, TOKSK_CD, SEIQ_YMD, DEN_BNR_CD, DATA_NO, ZEIOFF) VALUES (@p0, 'T30A', 'T30A', @p1, '5', @p2, @p3)", kai, s(2), CInt(s(0)), CDec(s(3)) + CDec(s(4)))
            Next
            ' The only payment row: 3,300 closed on 20230331. It is the amount expected later in
            ' M64_SIHSK_ZAN.
            TestEnv.Exec("INSERT INTO R22_SIHA (KAISYA_CD, SIHSK_CD, SIRSK_CD, SIH_SIMYMD, DEN_BNR_CD, DATA_NO, ZEIOFF) VALUES (@p0, 'T30S', 'T30S', '20230331', '1', 930011, 3300)", kai)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Undo runs before the globals are restored because it reads TestEnv.KaiCd.
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        Private Shared Sub Undo()
            Dim kai As String = TestEnv.KaiCd
            For Each t As String In {"D11_URI_HD", "D12_URI_BD", "R11_URINYUKN", "R12_SEIQ", "R22_SIHA"}
                ' Every fixed data No is deleted from every table. A number a table never received
                ' simply matches nothing. The stock row 930021 is left to the stock tests' own
                ' Finally blocks.
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (930001, 930002, 930003, 930004, 930011)", kai)
            Next
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T30A'", kai)
            TestEnv.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'T30S'", kai)
            ' The carried balances are written by the purge, not by the constructor, so they have
            ' to be removed here too.
            TestEnv.Exec("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD = 'T30A'", kai)
            TestEnv.Exec("DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @p0 AND SIHSK_CD = 'T30S'", kai)
            ' The running-program row that the start test waits for. Removing it stops a leftover
            ' row from making that test pass.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TC30'", kai)
        End Sub

        Private Shared Function Count(ByVal PI_Sql As String) As Integer
            ' The first cell of the first row, with the company code as @p0. A COUNT(*) query
            ' always returns that one row.
            Return CInt(TestEnv.Query(PI_Sql, TestEnv.KaiCd).Rows(0)(0))
        End Function

        ''' <summary>Opens the screen, picks PI_Nend, presses F5, answers the confirmation (OK or cancel) and the question; returns the messages.</summary>
        Private Shared Function RunF5(ByVal PI_Nend As String, ByVal PI_Confirm As Boolean, ByVal PI_Answer As DialogResult) As String
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using drv As New ModalDriver, frm As New FRM_C30_001
                           frm.Show()
                           ' Waits up to 10 s for the screen to show before any control is
                           ' touched.
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           ' The year is set through the combo's text. An empty string leaves no
                           ' year chosen, which F5_NoYear relies on.
                           Ui.Find(Of Ctl_GcColorCombo)(frm, "cboDelNend").Text = PI_Nend
                           ' The confirmation is modal and opens during the F5 key press, so its
                           ' handler has to be registered before the key is sent.
                           drv.When(Of FRM_C30_002)(Sub(f) Ui.ClickControl(Ui.Find(Of Button)(f, If(PI_Confirm, "btnOk", "btnCancel"))))
                           ' Like the handler above, the answer to the question is queued before
                           ' F5, because the question comes up while the key is being handled.
                           drv.Answer(PI_Answer, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           ' The wait ends when the form is enabled again, allowing up to 60 s for
                           ' the purge.
                           Ui.Pump(Function() frm.Enabled, 60000, "the purge")
                           drv.Check()
                           ' Collected before the form closes, so that callers can assert on the
                           ' completion or error messages.
                           msgs = drv.AllMessages()
                           frm.Close()
                       End Using
                   End Sub)
            Return msgs
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_C30.exe")
            Assert.True(File.Exists(exe), exe)
            ' Starts the built exe under mono with company, input user, terminal TC30 and PC name
            ' PCTC30 as arguments, the way the menu would.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " TC30 PCTC30")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all lets Mono match file paths without regard to case.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 s and stops early if the process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' A C14_ACTIVE_PG row for TC30/C30 with a non-zero HWND is taken as the
                        ' sign that the screen's window was shown.
                        If Count("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TC30' AND PG_ID = 'C30' AND HWND <> 0") > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process has already exited, its exit code is added to the failure
                    ' message.
                    Assert.True(shown, "FkHb_C30.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The exe is killed whatever the outcome, so it does not linger and hold the
                    ' active-program row.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                End Try
            End Using
        End Sub

        ''' <summary>T30A's 売掛残 as D11's 債権情報 counts it (FK20) at the end of 2026.</summary>
        Private Shared Function UrikkZan() As Decimal
            ' Only SeqskCd is filled in before the call.
            Dim saiken As New FK20.typFK20Saiken With {.SeqskCd = "T30A"}
            Dim msg As String = ""
            ' The date 20261231 lies after every seeded slip (the latest is in 2026/04), so all of
            ' them fall inside the count. A non-zero return fails the test here.
            Assert.Equal(0, FK20.CalcTokskSaiken("20261231", saiken, msg))
            Return saiken.UrikkZan
        End Function

        <Fact>
        Public Sub F5_PastYear_CarriesTheBalancesAndDeletesTheOldSlips()
            ' The 計上 rows, each slip with its tax once: 11,000 + 5,500 + 3,300 (930004 is not 計上).
            Assert.Equal(19800D, UrikkZan())
            ' Confirms with OK, then answers Yes to the question.
            Dim msgs As String = RunF5("2023/03/31", True, DialogResult.Yes)
            Assert.Contains("データを削除しました。", msgs)
            ' The old slip 930001 is gone, and so is its bill row.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 930001"))
            Assert.Equal(0, Count("SELECT COUNT(*) FROM R12_SEIQ WHERE KAISYA_CD = @p0 AND DATA_NO = 930001"))
            ' 930002 is after the year. 930003 is old but billed only on 2023/04/30, after T30A's
            ' billed-up-to date, so both stay.
            Assert.Equal(2, Count("SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO IN (930002, 930003)"))
            ' The carry holds 930001 and the kept 930003, which then count only in it.
            Assert.Equal(19800D, UrikkZan())
            Dim zan As DataTable = TestEnv.Query("SELECT ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD = 'T30A'", TestEnv.KaiCd)
            ' ST_URZN_KIN 14,300 = 930001's 11,000 + 930003's 3,300, both dated up to 2023/03/31.
            ' ST_SEZN_KIN 11,000 is 930001's bill alone. Adding 930002's 5,500 to 14,300 gives the
            ' unchanged 19,800.
            Assert.Equal("20230331 14300 20230331 11000", CStr(zan.Rows(0)(0)) & " " & CDec(zan.Rows(0)(1)).ToString("0") & " " & CStr(zan.Rows(0)(2)) & " " & CDec(zan.Rows(0)(3)).ToString("0"))
            Dim sih As DataTable = TestEnv.Query("SELECT ST_SHZN_YMD, ST_SHZN_KIN FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @p0 AND SIHSK_CD = 'T30S'", TestEnv.KaiCd)
            ' The payee's carried balance is the single payment 930011.
            Assert.Equal("20230331 3300", CStr(sih.Rows(0)(0)) & " " & CDec(sih.Rows(0)(1)).ToString("0"))
        End Sub

        <Fact>
        Public Sub F5_ConfirmationCancelledOrAnsweredNo_DeletesNothing()
            ' The first run cancels the confirmation. The second confirms it but answers No to the
            ' question.
            RunF5("2023/03/31", False, DialogResult.Yes)
            RunF5("2023/03/31", True, DialogResult.No)
            Assert.Equal(1, Count("SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 930001"))
            ' No carry row was written, so the balances are not written when the purge does not go
            ' ahead.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD = 'T30A'"))
        End Sub

        <Fact>
        Public Sub F5_AfterTheStockStart_RebuildsTheOpeningStockAtTheClosingDate()
            Dim kai As String = TestEnv.KaiCd
            ' The current opening-stock rows (DATA_NO 0) are saved, because the purge rebuilds
            ' them. The Finally block puts them back.
            Dim opening As DataTable = TestEnv.Query("SELECT SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO = 0", kai)
            Try
                ' The stock start is set before the purged year. The global is reset by m_saved.
                FK01.gunyZAIKO_KAISI_YMD = "20220401"
                ' One stock movement of 5 units of A0001 into warehouse 01 on 2023/03/01, inside
                ' the year.
                TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF)" &
                             " VALUES (@p0, '01', 'A0001', '20230301', '20230301', '7', 930021, '71', '002', 5, 5000)", kai)
                Assert.Contains("データを削除しました。", RunF5("2023/03/31", True, DialogResult.Yes))
                Dim r As DataTable = TestEnv.Query("SELECT DEN_YMD, SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO = 0 AND SOUKO_CD = '01' AND HIN_CD = 'A0001'", kai)
                ' Exactly one opening row for 01/A0001, dated at the closing date and holding the
                ' 5 units of the movement.
                Assert.Equal(1, r.Rows.Count)
                Assert.Equal("20230331", CStr(r.Rows(0)(0)))
                Assert.Equal(5D, CDec(r.Rows(0)(1)))
                ' The stock start stored in C15_UNYO has moved to the closing date.
                Assert.Equal("20230331", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND UNYO_KEY = 'ZAIKO_KAISI_YMD'", kai).Rows(0)(0)).Trim())
            Finally
                ' Restores the C15_UNYO value and the opening rows. The rows are deleted before
                ' the saved ones are inserted again with DATA_NO 0, so no duplicates remain.
                TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '20250301' WHERE KAISYA_CD = @p0 AND UNYO_KEY = 'ZAIKO_KAISI_YMD'", kai)
                TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO IN (0, 930021)", kai)
                For Each o As DataRow In opening.Rows
                    TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF)" &
                                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, @p6, @p7, @p8, @p9)", kai, o(0), o(1), o(2), o(3), o(4), o(5), o(6), o(7), o(8))
                Next
            End Try
        End Sub

        <Fact>
        Public Sub F5_MovementsOnTheStockStart_AreNotCountedTwice()
            Dim kai As String = TestEnv.KaiCd
            Dim opening As DataTable = TestEnv.Query("SELECT SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO = 0", kai)
            Try
                ' The last closing was 2023/03/01: its opening row already holds the 5 that came in that day.
                FK01.gunyZAIKO_KAISI_YMD = "20230301"
                ' The existing opening row: DATA_NO 0 with empty codes, already holding the 5
                ' units dated on the start day.
                TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF)" &
                             " VALUES (@p0, '01', 'A0001', '20230301', '20230301', '', 0, '', '', 5, 5000)", kai)
                TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF)" &
                             " VALUES (@p0, '01', 'A0001', '20230301', '20230301', '7', 930021, '71', '002', 5, 5000)", kai)
                Assert.Contains("データを削除しました。", RunF5("2023/03/31", True, DialogResult.Yes))
                Dim r As DataTable = TestEnv.Query("SELECT DEN_YMD, SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO = 0 AND SOUKO_CD = '01' AND HIN_CD = 'A0001'", kai)
                Assert.Equal(1, r.Rows.Count)
                ' The movement on the start day is not added again: 5, not 5 + 5 = 10.
                Assert.Equal(5D, CDec(r.Rows(0)(1)))
            Finally
                ' The same restore as in the previous test.
                TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '20250301' WHERE KAISYA_CD = @p0 AND UNYO_KEY = 'ZAIKO_KAISI_YMD'", kai)
                TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DATA_NO IN (0, 930021)", kai)
                For Each o As DataRow In opening.Rows
                    TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, HIN_SYU_CD, SUR, ZEIOFF)" &
                                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0, @p6, @p7, @p8, @p9)", kai, o(0), o(1), o(2), o(3), o(4), o(5), o(6), o(7), o(8))
                Next
            End Try
        End Sub

        <Fact>
        Public Sub F5_NoYear_AsksForTheClosingDate()
            ' Removing the 2023/03/31 fiscal-year row leaves no year to pick, and RunF5 is given
            ' an empty year.
            TestEnv.Exec("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 AND SETL_YMD = '20230331'", TestEnv.KaiCd)
            Try
                Assert.Contains("決算年月日を指定してください", RunF5("", True, DialogResult.Yes))
            Finally
                ' The year row is put back before the slip check, so its dates do not depend on
                ' the assertion above passing.
                TestEnv.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) VALUES (@p0, '20230331', '20220401', '20230331')", TestEnv.KaiCd)
            End Try
            ' The slip 930001 is still there, so nothing was purged without a closing date.
            Assert.Equal(1, Count("SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 930001"))
        End Sub

    End Class

End Namespace
