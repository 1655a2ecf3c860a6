Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F34

    ''' <summary>
    ''' ハンディ連携処理 (F34): its start, then 処理実行 (F5) with inspections that the handheld
    ''' terminals left in the handheld database: shipping, return, receipt and stock-take
    ''' inspections go into the program's database, the masters and the lists go back.
    ''' </summary>
    <Collection("F34")>
    Public Class F34JobTests
        Implements IDisposable

        ''' <summary>
        ''' A snapshot of the globals taken before any test changes them. Dispose restores it last.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>The tests' sale (two rental lines, R0001 and the untracked LentHin) and their inventory slips.</summary>
        Friend Const DataNo As Integer = 934001
        ''' <summary>The tests' rental product without tracking numbers (taken away again on Dispose).</summary>
        Friend Const LentHin As String = "F34R"

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Handheld-side cleanup comes first. Then every table row the tests stored under
            ' DataNo is deleted.
            F34Screen.ClearHandy()
            F34Screen.ClearWritten()
            For Each t As String In New String() {"D11_URI_HD", "D12_URI_BD", "DR12_URI_BD_LOG", "R32_HIN_TUISEKI"}
                ' R32_HIN_TUISEKI refers to the sale through URI_DATA_NO and the other tables
                ' through DATA_NO, so the key column is chosen per table.
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND " & If(t = "R32_HIN_TUISEKI", "URI_DATA_NO", "DATA_NO") & " = @p1", TestEnv.KaiCd, DataNo)
            Next
            ' Uses the constant directly, because SeedSale and the stock-take test insert this
            ' product again.
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, F34JobTests.LentHin)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>A sale whose lines wait for the shipping inspection (MEI_SYUKKA_KENPIN_FL 1 未).</summary>
        Friend Shared Sub SeedSale()
            ' Calls Init itself, so a test can seed without any other setup.
            F34Screen.Init()
            ' Deleting before inserting lets a row left by a failed run be replaced without a key
            ' clash.
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, LentHin)
            ' TUISEKI_FL 0 means that LentHin is handled by quantity only, without tracking
            ' numbers.
            TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TUISEKI_FL, KAZEI_URICD, KAZEI_SIRCD, TANI_NM, SIYO_KBN, INPMAN) VALUES (@p0, @p1, N'ﾃｽﾄｺｰﾝ', N'テストコーン', N'テストコーン', '01', '0001', '001', 4, 1, 0, '110', '210', N'本', 1, '9999')", TestEnv.KaiCd, LentHin)
            ' Header SYUKKA_KENPIN_FL 1 marks the sale as waiting. After the inspection is posted,
            ' the tests expect 2.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, SYUKKA_KENPIN_FL, INPMAN) VALUES (@p0, @p1, @p1, '20261210', '20261210', '20261210', '20261220', '000001', N'山田建設株式会社', '9999', '01', 1, '9999')", TestEnv.KaiCd, DataNo)
            ' Two lines, both with DENKU_CD 510 and waiting (1): MEI_SEQ 1 is R0001 with quantity
            ' 1, and MEI_SEQ 2 is LentHin with quantity 3. The return test relies on these
            ' quantities.
            TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, MEI_SYUKKA_KENPIN_FL) VALUES (@p0, @p1, 1, 1, '510', 'R0001', N'電動ドリル', '001', '0001', 1, 1), (@p0, @p1, 2, 2, '510', @p2, N'テストコーン', '001', '0001', 3, 1)", TestEnv.KaiCd, DataNo, LentHin)
        End Sub

        Friend Shared Function RunOnce() As String
            Dim text As String = ""
            Ui.Run(Sub()
                       Using s As New F34Screen
                           ' Returns whatever text the screen holds after F5. NoErrors treats an
                           ' empty string as success.
                           text = s.Run()
                           s.Driver.Check()
                           ' Exactly one message, "実行しました", is allowed. Any other box, or extra
                           ' boxes, fail the run.
                           Assert.Equal("実行しました", s.Driver.AllMessages())
                       End Using
                   End Sub)
            Return text
        End Function

        ''' <summary>The run left no error on the screen.</summary>
        Friend Shared Sub NoErrors(ByVal PI_Text As String)
            ' The screen text is also the failure message, so a failing test shows the error that
            ' the run left.
            Assert.True(PI_Text = "", PI_Text)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            F34Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_F34.exe")
            ' Clears earlier T34 rows, so the poll below can only find a row written by this
            ' process.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T34'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T34 PCT34")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Ends on the first matching row through Exit Do, after 60 s, or when the
                    ' process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T34' AND PG_ID = 'F34' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_F34.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    ' Removes the row this start wrote, so it cannot affect a later start test.
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T34'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Run_CopiesTheMastersAndListsTheSalesToInspect()
            F34Screen.Init()
            ' ClearHandy empties the handheld tables, so the counts below come from this run
            ' alone.
            F34Screen.ClearHandy()
            SeedSale()
            NoErrors(RunOnce())
            ' The products of the company are copied (other tests may have added some).
            Assert.Equal(TestEnv.Query("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count, F34Screen.HQuery("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows.Count)
            ' On the handheld side, H01_SYUKKA holds one row per waiting line. Sorted by MEI_SEQ,
            ' R0001 comes first and LentHin second.
            Dim h01 As DataTable = F34Screen.HQuery("SELECT HIN_CD, SUR, KENPIN_SUMI_FL FROM H01_SYUKKA WHERE DATA_NO = @p0 ORDER BY MEI_SEQ", DataNo)
            Assert.Equal(2, h01.Rows.Count)
            Assert.Equal("R0001", CStr(h01.Rows(0)("HIN_CD")))
        End Sub

        <Fact>
        Public Sub Run_PostsTheShippingInspection()
            F34Screen.Init()
            F34Screen.ClearHandy()
            SeedSale()
            ' The first run lists the sale on the handheld. The inspection is then written as a
            ' terminal would.
            RunOnce()
            ' The terminal inspected both lines; the tracked product R0001 with its number.
            F34Screen.HExec("UPDATE H01_SYUKKA SET KENPIN_SUMI_FL = 1 WHERE DATA_NO = @p0", DataNo)
            ' SYORI_FL 0 leaves the tracking number still to be processed. MEI_SEQ 1 ties it to
            ' the R0001 line.
            F34Screen.HExec("INSERT INTO H03_TUISEKI (KAISYA_CD, SYORI_FL, DATA_NO, MEI_SEQ, TUISEKI_CD) VALUES (@p0, 0, @p1, 1, 'TR-0001')", TestEnv.KaiCd, DataNo)
            NoErrors(RunOnce())
            ' The header flag moves from 1 (waiting) to 2 once every line is inspected.
            Assert.Equal(2, CInt(TestEnv.Query("SELECT SYUKKA_KENPIN_FL FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, DataNo).Rows(0)(0)))
            Assert.Equal(2, TestEnv.Query("SELECT MEI_SEQ FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 AND MEI_SYUKKA_KENPIN_FL = 2", TestEnv.KaiCd, DataNo).Rows.Count)
            ' The number written on the handheld side is now in R32_HIN_TUISEKI under the sale's
            ' URI_DATA_NO.
            Assert.Equal("TR-0001", CStr(TestEnv.Query("SELECT TUISEKI_CD FROM R32_HIN_TUISEKI WHERE KAISYA_CD = @p0 AND URI_DATA_NO = @p1", TestEnv.KaiCd, DataNo).Rows(0)(0)))
            ' Once their inspection is posted, the lines leave the handheld's shipping list.
            Assert.Equal(0, F34Screen.HQuery("SELECT DATA_NO FROM H01_SYUKKA WHERE DATA_NO = @p0", DataNo).Rows.Count)
        End Sub

        <Fact>
        Public Sub Run_PostsTheStockTakeAsAnInventorySlip()
            F34Screen.Init()
            F34Screen.ClearHandy()
            ' Old slips for this date are deleted, so the row count of 1 below counts only this
            ' run's slip.
            TestEnv.Exec("DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND DEN_YMD = '20261211'", TestEnv.KaiCd)
            ' A count of 40 for A0002 in warehouse 0001. The date chooses which slip header the
            ' query below finds.
            F34Screen.HExec("INSERT INTO H05_TANA (KAISYA_CD, SOUKO_CD, KENPIN_YMD, HIN_CD, KENPIN_SUR, INPMAN) VALUES (@p0, '0001', '20261211', 'A0002', 40, '9999')", TestEnv.KaiCd)
            NoErrors(RunOnce())
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.DENKU_CD FROM D41_NYUSYU_HD H JOIN D42_NYUSYU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.DEN_YMD = '20261211'", TestEnv.KaiCd)
            Assert.Equal(1, bd.Rows.Count)
            Assert.Equal("A0002", CStr(bd.Rows(0)("HIN_CD")))
            ' Posted stock-take rows are deleted from H05_TANA.
            Assert.Equal(0, F34Screen.HQuery("SELECT AUTO_NO FROM H05_TANA").Rows.Count)
        End Sub

        <Fact>
        Public Sub Run_PostsTheStockTakeOfAProductWithoutStockAsStockMinusCount()
            F34Screen.Init()
            F34Screen.ClearHandy()
            TestEnv.Exec("DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND DEN_YMD = '20261212'", TestEnv.KaiCd)
            ' LentHin has no stock row at all, so the difference is 0 - 3.
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, LentHin)
            TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TUISEKI_FL, KAZEI_URICD, KAZEI_SIRCD, TANI_NM, SIYO_KBN, INPMAN) VALUES (@p0, @p1, N'ﾃｽﾄｺｰﾝ', N'テストコーン', N'テストコーン', '01', '0001', '001', 4, 1, 0, '110', '210', N'本', 1, '9999')", TestEnv.KaiCd, LentHin)
            ' The counted quantity of 3 is the only input to the difference.
            F34Screen.HExec("INSERT INTO H05_TANA (KAISYA_CD, SOUKO_CD, KENPIN_YMD, HIN_CD, KENPIN_SUR, INPMAN) VALUES (@p0, '0001', '20261212', @p1, 3, '9999')", TestEnv.KaiCd, LentHin)
            NoErrors(RunOnce())
            ' Filtering by HIN_CD isolates LentHin's line within that date's slip.
            Dim bd As DataTable = TestEnv.Query("SELECT B.SUR FROM D41_NYUSYU_HD H JOIN D42_NYUSYU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.DEN_YMD = '20261212' AND B.HIN_CD = @p1", TestEnv.KaiCd, LentHin)
            Assert.Equal(1, bd.Rows.Count)
            Assert.Equal(-3D, CDec(bd.Rows(0)("SUR")))
        End Sub

        <Fact>
        Public Sub Run_PostsTheReturnInspection()
            F34Screen.Init()
            F34Screen.ClearHandy()
            SeedSale()
            ' The first run fills H02_HENKYAK with the lent lines. Only the count and the date are
            ' then changed, as a terminal would.
            RunOnce()
            ' The untracked product (3 lent): 2 came back on 12/15.
            F34Screen.HExec("UPDATE H02_HENKYAK SET KENPIN_SUR = 2, KENPIN_YMD = '20261215' WHERE DATA_NO = @p0 AND HIN_CD = @p1", DataNo, LentHin)
            NoErrors(RunOnce())
            ' MEI_SEQ 2 is the LentHin line from SeedSale.
            Dim d13 As DataTable = TestEnv.Query("SELECT HENK_SUR, HENK_YMD FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 AND MEI_SEQ = 2", TestEnv.KaiCd, DataNo)
            Assert.Equal(1, d13.Rows.Count)
            Assert.Equal(2D, CDec(d13.Rows(0)("HENK_SUR")))
            Assert.Equal("20261215", CStr(d13.Rows(0)("HENK_YMD")))
            ' The line stays on the list with what is still out.
            Assert.Equal(1D, CDec(F34Screen.HQuery("SELECT ZAN_SUR FROM H02_HENKYAK WHERE DATA_NO = @p0 AND HIN_CD = @p1", DataNo, LentHin).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub Run_PostsTheReceiptAsAPurchaseSlip()
            F34Screen.Init()
            F34Screen.ClearHandy()
            ' SeedSupplier also deletes earlier purchase slips of F34S01, so the first body row by
            ' MEI_SEQ belongs to this receipt.
            SeedSupplier()
            ' A receipt of 5 units of A0002 from F34S01 into warehouse 0001, with HDATA_NO 0.
            F34Screen.HExec("INSERT INTO H04_NYUKA (KAISYA_CD, SOUKO_CD, HDATA_NO, SIRSK_CD, KENPIN_YMD, HIN_CD, KENPIN_SUR, INPMAN) VALUES (@p0, '0001', 0, 'F34S01', '20261212', 'A0002', 5, '9999')", TestEnv.KaiCd)
            NoErrors(RunOnce())
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.DENKU_CD FROM D31_SIR_HD H JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.SIRSK_CD = 'F34S01' ORDER BY B.MEI_SEQ", TestEnv.KaiCd)
            Assert.True(bd.Rows.Count >= 1)
            Assert.Equal("A0002", CStr(bd.Rows(0)("HIN_CD")))
            Assert.Equal(5D, CDec(bd.Rows(0)("SUR")))
            ' After posting, the receipt rows are deleted from H04_NYUKA.
            Assert.Equal(0, F34Screen.HQuery("SELECT AUTO_NO FROM H04_NYUKA").Rows.Count)
        End Sub

        ''' <summary>The tests' supplier F34S01 (and none of its purchase slips).</summary>
        Friend Shared Sub SeedSupplier()
            ' Bodies are deleted before headers because they are found through the headers'
            ' DATA_NO.
            TestEnv.Exec("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F34S01')", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F34S01'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F34S01'", TestEnv.KaiCd)
            ' The supplier pays itself (SIHSK_CD equal to SIRSK_CD) and has OYA_FL 1, so posting
            ' finds a complete supplier.
            TestEnv.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, OYA_FL, SIME_TYPE, SIME_YMD1, GENKAKE_FL, TAX_PROC_FL, EIG_TNT_CD, JIGYOU_CD, SIYO_KBN, INPMAN) VALUES (@p0, 'F34S01', N'ハンディ商事株式会社', N'ハンディ商事', 'F34S01', 1, 0, 31, 1, 1, '9999', '01', 1, '9999')", TestEnv.KaiCd)
        End Sub

    End Class

End Namespace
