Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace F34

    ''' <summary>
    ''' 中継ﾃﾞｰﾀ確認 (FRM_F34_002, from the title's context menu with a password): the handheld
    ''' data listed, marked inspected and deleted; and the rules of 処理実行 (F5) that refuse
    ''' inspections: dates outside the input range, an unknown tracking number, a return of a sale
    ''' that is gone.
    ''' </summary>
    <Collection("F34")>
    Public Class F34RelayTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so this snapshot of the shared globals is
        ''' taken before the test changes them through F34Screen.Init. Dispose restores it at the
        ''' end, so the start values do not carry into the next test of the collection.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>
        ''' Dispose runs after each test whether it passed or failed. It empties the handheld tables
        ''' and removes the slips written under the test PC name. It then deletes the seeded sale's
        ''' rows by data number and the item master row, and restores the globals last.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            F34Screen.ClearHandy()
            F34Screen.ClearWritten()
            ' R32_HIN_TUISEKI holds the sale under URI_DATA_NO, while the other four tables use
            ' DATA_NO, so the column is picked per table. For the tracking table the statement
            ' ends in "URI_DATA_NO = @p1", and for the rest it ends in "DATA_NO = @p1".
            For Each t As String In New String() {"D11_URI_HD", "D12_URI_BD", "D13_URI_HENKYAK", "DR12_URI_BD_LOG", "R32_HIN_TUISEKI"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND " & If(t = "R32_HIN_TUISEKI", "URI_DATA_NO", "DATA_NO") & " = @p1", TestEnv.KaiCd, F34JobTests.DataNo)
            Next
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, F34JobTests.LentHin)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The row of the shipping grid that holds the sale's line PI_MeiSeq.</summary>
        Private Shared Function SyukkaRow(ByVal PI_Sheet As SheetView, ByVal PI_MeiSeq As Integer) As Integer
            ' Matches column 12 against the sale's data number and column 16 against the line
            ' sequence, both compared as text, and returns the first row that matches. For
            ' PI_MeiSeq 2, that is the row whose column 16 reads "2".
            For r As Integer = 0 To PI_Sheet.RowCount - 1
                If PI_Sheet.Cells(r, 12).Text = CStr(F34JobTests.DataNo) AndAlso PI_Sheet.Cells(r, 16).Text = CStr(PI_MeiSeq) Then Return r
            Next
            ' Returns -1 when no row matches, which includes a grid that was never refreshed. The
            ' caller turns that into a failed assertion.
            Return -1
        End Function

        <Fact>
        Public Sub RelayData_ListsMarksInspectedAndDeletesTheShippingLines()
            ' The steps run in a fixed order: empty the handheld tables, seed the sale, then make
            ' one run of the job. Only then does H01_SYUKKA hold this sale's shipping lines for
            ' the refresh below.
            F34Screen.Init()
            F34Screen.ClearHandy()
            F34JobTests.SeedSale()
            F34JobTests.RunOnce()
            Ui.Run(Sub()
                       Using s As New F34Screen
                           ' The longer password opens the screen with the update buttons. The
                           ' view-only password is checked in the next test.
                           Dim f As FRM_F34_002 = s.OpenRelayData("@MAGIC@lornefen")
                           Assert.NotNull(f)
                           Try
                               Ui.Find(Of Button)(f, "btnRefresh_Syukka").PerformClick()
                               Dim sh As SheetView = Ui.Find(Of FpSpread)(f, "spd_Syukka").ActiveSheet
                               ' The grid is filled only by the refresh click, so the row search
                               ' has to come after it.
                               Dim r As Integer = SyukkaRow(sh, 2)
                               Assert.True(r >= 0, "line 2 of the sale is not listed")
                               ' 選択行を検品済に更新 on the untracked line 2.
                               sh.ClearSelection()
                               sh.AddSelection(r, 0, 1, 1)
                               ' The Yes answer is queued before the click because the
                               ' confirmation box appears while the click is still being handled.
                               s.Driver.Answer(DialogResult.Yes)
                               Ui.Find(Of Button)(f, "btnKenpinOn").PerformClick()
                               ' Pumping lets the update finish before the handheld database is
                               ' read.
                               Ui.PumpFor(100)
                               Assert.Equal(1, CInt(F34Screen.HQuery("SELECT KENPIN_SUMI_FL FROM H01_SYUKKA WHERE DATA_NO = @p0 AND MEI_SEQ = 2", F34JobTests.DataNo).Rows(0)(0)))
                               ' 選択行削除 on the line not inspected (R0001); an inspected line is kept.
                               Ui.Find(Of Button)(f, "btnRefresh_Syukka").PerformClick()
                               r = SyukkaRow(sh, 1)
                               sh.ClearSelection()
                               sh.AddSelection(r, 0, 1, 1)
                               s.Driver.Answer(DialogResult.Yes)
                               Ui.Find(Of Button)(f, "btnDelete_Syukka").PerformClick()
                               Ui.PumpFor(100)
                               Assert.Equal("2", String.Join(",", F34Screen.HQuery("SELECT MEI_SEQ FROM H01_SYUKKA WHERE DATA_NO = @p0", F34JobTests.DataNo).Rows.Cast(Of DataRow)().Select(Function(x) CStr(x(0)))))
                               s.Driver.Check()
                           Finally
                               ' Closing and disposing in Finally keeps a failed assertion from
                               ' leaving the relay screen open. Otherwise OpenRelayData in a later
                               ' test would find it among the open forms.
                               f.Close()
                               f.Dispose()
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub RelayData_TheViewPasswordHidesTheUpdatesAndAWrongOneOpensNothing()
            F34Screen.Init()
            Ui.Run(Sub()
                       Using s As New F34Screen
                           Dim f As FRM_F34_002 = s.OpenRelayData("@MAGIC@")
                           Assert.NotNull(f)
                           Try
                               ' With the shorter password the screen still opens, but only the
                               ' refresh button is visible.
                               Assert.True(Ui.OwnVisible(Ui.Find(Of Button)(f, "btnRefresh_Syukka")))
                               Assert.False(Ui.OwnVisible(Ui.Find(Of Button)(f, "btnKenpinOn")))
                               Assert.False(Ui.OwnVisible(Ui.Find(Of Button)(f, "btnDelete_Syukka")))
                           Finally
                               f.Close()
                               f.Dispose()
                           End Try
                           ' This call comes after the first screen is closed. OpenRelayData
                           ' searches the open forms for any FRM_F34_002, so a screen still open
                           ' would hide the refusal.
                           Assert.Null(s.OpenRelayData("guess"))
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Run_RefusesAStockTakeDatedBeforeTheInputRange()
            F34Screen.Init()
            F34Screen.ClearHandy()
            ' The stock-take inspection is for warehouse 0001, item A0002, quantity 40, with a
            ' date before the input range.
            F34Screen.HExec("INSERT INTO H05_TANA (KAISYA_CD, SOUKO_CD, KENPIN_YMD, HIN_CD, KENPIN_SUR, INPMAN) VALUES (@p0, '0001', '19991231', 'A0002', 40, '9999')", TestEnv.KaiCd)
            ' RunOnce returns the screen's error text, which the checks below search.
            Dim text As String = F34JobTests.RunOnce()
            Assert.Contains("棚卸検品", text)
            Assert.Contains("より前のため、棚卸伝票の登録はできません", text)
            ' The inspection stays for the next run.
            Assert.Equal(1, F34Screen.HQuery("SELECT AUTO_NO FROM H05_TANA").Rows.Count)
        End Sub

        <Fact>
        Public Sub Run_RefusesAReturnWithAnUnknownTrackingNumberOrOfASaleThatIsGone()
            F34Screen.Init()
            F34Screen.ClearHandy()
            F34JobTests.SeedSale()
            ' The first run moves the seeded sale into the handheld tables. The updates that
            ' follow depend on its H02_HENKYAK rows existing.
            F34JobTests.RunOnce()
            ' The tracked R0001 comes back under a number that was never shipped.
            F34Screen.HExec("UPDATE H02_HENKYAK SET KENPIN_SUR = 1, KENPIN_YMD = '20261215' WHERE DATA_NO = @p0 AND HIN_CD = 'R0001'", F34JobTests.DataNo)
            F34Screen.HExec("INSERT INTO H03_TUISEKI (KAISYA_CD, SYORI_FL, DATA_NO, MEI_SEQ, TUISEKI_CD) VALUES (@p0, 1, @p1, 1, 'TR-9999')", TestEnv.KaiCd, F34JobTests.DataNo)
            Dim text As String = F34JobTests.RunOnce()
            Assert.Contains("返却で指定された追跡番号は出荷時に指定されていないか、すでに返却済みです", text)
            ' The refusal writes no return row for the sale.
            Assert.Equal(0, TestEnv.Query("SELECT DATA_NO FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, F34JobTests.DataNo).Rows.Count)

            ' The sale is deleted before the run.
            F34Screen.HExec("DELETE FROM H03_TUISEKI")
            ' R0001's inspection is undone so that the second run handles only the return of
            ' LentHin.
            F34Screen.HExec("UPDATE H02_HENKYAK SET KENPIN_SUR = 0, KENPIN_YMD = '' WHERE DATA_NO = @p0 AND HIN_CD = 'R0001'", F34JobTests.DataNo)
            F34Screen.HExec("UPDATE H02_HENKYAK SET KENPIN_SUR = 1, KENPIN_YMD = '20261215' WHERE DATA_NO = @p0 AND HIN_CD = @p1", F34JobTests.DataNo, F34JobTests.LentHin)
            ' Both the body and the header of the sale are removed from the main database. The
            ' return then refers to a sale that is gone.
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, F34JobTests.DataNo)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, F34JobTests.DataNo)
            text = F34JobTests.RunOnce()
            ' The check starts at the closing bracket because the quoted part of the message in
            ' front of it varies.
            Assert.Contains("」が本DBに見つかりません。連携処理後に削除または全数返却済みに変更していないか確認してください", text)
        End Sub

    End Class

End Namespace
