Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D33

    ''' <summary>
    ''' 仕入返却入力 (D33): the search of rental purchase lines (Read_SirHenData) from the screen, a
    ''' return of this time written with F5 (UpdateDbFromList: D33 rows, the slip's counter, the stock
    ''' history), the return history dialog (FRM_D33_002: delete check, OK, cancel, no edit right),
    ''' the quick start of the stock list's command line, then the no-data and concurrent-change paths.
    ''' Purchases 53001..53003 of db/data.sql: not returned, partly returned (4 of 10), fully returned.
    ''' </summary>
    <Collection("D33")>
    Public Class D33Tests
        Implements IDisposable

        ''' <summary>
        ''' Each test gets a fresh instance, so the globals are captured per test and restored in
        ''' Dispose after Undo.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The settings folder name includes the test process id, so separate test processes
            ' never write the same ini file.
            TestEnv.SetStartValues("TD33", "PCD33", "D33", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D33." & Process.GetCurrentProcess().Id))
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_D33.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Only the terminal is passed, so the screen opens without a quick start. The
            ' quick-start test replaces this array before showing the form.
            FK01.gstrAddParam = New String() {"PCD33"}
            Undo()
            ' the rental purchase lines of other parts (e.g. LU51's 18201) count as returned while these tests run
            Dim zan As String = "D32.SUR - ISNULL((SELECT SUM(D33.HENK_SUR) FROM D33_SIR_HENKYAK AS D33 WHERE D33.KAISYA_CD = D32.KAISYA_CD AND D33.DATA_NO = D32.DATA_NO AND D33.MEI_SEQ = D32.MEI_SEQ), 0)"
            ' For each rental line (HIN_SYU_BNR 101) outside the three seeded purchases, this adds
            ' one return of whatever is still left. For example, SUR 10 with 4 returned gets a row
            ' of 6. Lines already at zero are skipped, and every row is tagged TD33 so Undo can
            ' remove it.
            TestEnv.Exec("INSERT INTO D33_SIR_HENKYAK (KAISYA_CD, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, MNT_PG_ID, INPMAN) SELECT D32.KAISYA_CD, D32.DATA_NO, D32.MEI_SEQ, '20000101', " & zan & ", 'TD33', '9999'" &
                         " FROM D32_SIR_BD AS D32 INNER JOIN M62_HIN_SYU AS M62 ON M62.KAISYA_CD = D32.KAISYA_CD AND M62.HIN_SYU_CD = D32.HIN_SYU_CD" &
                         " WHERE D32.KAISYA_CD = @p0 AND M62.HIN_SYU_BNR = 101 AND D32.DATA_NO NOT IN (53001, 53002, 53003) AND " & zan & " <> 0", TestEnv.KaiCd)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Undo runs again here, so the seeded returns, stock rows and counters are back for
            ' the next test whatever this one wrote.
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The returns of db/data.sql back as they were.</summary>
        Private Shared Sub Undo()
            ' Removes every row tagged TD33, including the rows the constructor added for other
            ' purchases.
            TestEnv.Exec("DELETE FROM D33_SIR_HENKYAK WHERE KAISYA_CD = @p0 AND MNT_PG_ID = 'TD33'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D33_SIR_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO IN (53001, 53002, 53003)", TestEnv.KaiCd)
            ' Rebuilds the seed state. 53002 gets one return of 4, and 53003 gets returns of 1 and
            ' 2, which uses up its quantity of 3; 53001 has none.
            TestEnv.Exec("INSERT INTO D33_SIR_HENKYAK (KAISYA_CD, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES (@p0, 53002, 1, '20261205', 4, '9999'), (@p0, 53003, 1, '20261210', 1, '9999'), (@p0, 53003, 1, '20261212', 2, '9999')", TestEnv.KaiCd)
            ' Removes the stock history (DEN_BNR_CD 8) the F5 test writes for these purchases.
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '8' AND DATA_NO IN (53001, 53002, 53003)", TestEnv.KaiCd)
            ' Counters go back to 0. The F5 test then expects 1, and the concurrency test forces
            ' 5.
            TestEnv.Exec("UPDATE D31_SIR_HD SET CNTER = 0 WHERE KAISYA_CD = @p0 AND DATA_NO IN (53001, 53002, 53003)", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Runs the body on the UI thread with a ModalDriver for dialogs. The form must be visible
        ''' with a handle within 20 s, then gets 200 ms more pumping so its load work settles. The
        ''' form is always closed and disposed, even when the body fails.
        ''' </summary>
        Private Shared Sub WithScreen(ByVal PI_Body As Action(Of Form, ModalDriver))
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim frm As New FRM_D33_001
                           Try
                               frm.Show()
                               Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 20000, "the screen to show")
                               Ui.PumpFor(200)
                               PI_Body(frm, drv)
                           Finally
                               frm.Close()
                               frm.Dispose()
                           End Try
                       End Using
                   End Sub)
        End Sub

        Private Shared Function Sheet(ByVal frm As Form) As SheetView
            Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
        End Function

        Private Shared Function Ctl(ByVal frm As Form, ByVal PI_Name As String) As Control
            Return Ui.Find(Of Control)(frm, PI_Name)
        End Function

        Private Shared Function Returns(ByVal PI_DataNo As Integer) As DataTable
            ' Sorted by return date, so row 0 is always the earliest return of the purchase.
            Return TestEnv.Query("SELECT HENK_YMD, HENK_SUR FROM D33_SIR_HENKYAK WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY HENK_YMD", TestEnv.KaiCd, PI_DataNo)
        End Function

        <Fact>
        Public Sub F11_ListsTheRentalLinesWithReturnsLeft_OrAllOfThem()
            WithScreen(Sub(frm, drv)
                           ' With the default remaining-only filter, 5303 is left out because its
                           ' returns cover its whole quantity. 5302 shows 4 returned in column 8
                           ' and 6 left (10 − 4) in column 9.
                           Ui.PressKey(frm, Keys.F11)
                           Assert.Equal(2, Sheet(frm).RowCount)
                           Assert.Equal("5301", Sheet(frm).Cells(0, 0).Text)
                           Assert.Equal("5302", Sheet(frm).Cells(1, 0).Text)
                           Assert.Equal(4D, CDec(Sheet(frm).Cells(1, 8).Value))
                           Assert.Equal(6D, CDec(Sheet(frm).Cells(1, 9).Value))
                           ' A search locks the condition panel. F6 reopens it so the filter can
                           ' be changed.
                           Assert.False(Ctl(frm, "pnlJoken").Enabled)
                           Ui.PressKey(frm, Keys.F6)
                           CType(Ctl(frm, "chkHenkZanOnly"), CheckBox).Checked = False
                           Ctl(frm, "txtDenNo").Text = "5303"
                           Ui.PressKey(frm, Keys.F11)
                           Assert.Equal(1, Sheet(frm).RowCount)
                           ' With the filter off, the fully returned 5303 is listed with nothing
                           ' left.
                           Assert.Equal(0D, CDec(Sheet(frm).Cells(0, 9).Value))
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub F5_WritesTheReturnOfThisTimeWithItsStockHistory()
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F11)
                           ' Column 10 is the return date and column 11 the quantity of this time,
                           ' entered on row 0 (5301).
                           Sheet(frm).Cells(0, 10).Value = New Date(2026, 12, 14)
                           Sheet(frm).Cells(0, 11).Value = 1D
                           Ui.PressKey(frm, Keys.F5)
                           Assert.Equal("", drv.AllMessages())
                           Assert.True(Ctl(frm, "pnlJoken").Enabled)
                           Dim r As DataTable = Returns(53001)
                           Assert.Equal(1, r.Rows.Count)
                           Assert.Equal("20261214", CStr(r.Rows(0)("HENK_YMD")))
                           Assert.Equal(1D, CDec(r.Rows(0)("HENK_SUR")))
                           ' The one return raises 5301's counter from 0 to 1. It also adds stock
                           ' history summing to -1, the returned quantity taken out of stock.
                           Assert.Equal(1, CInt(TestEnv.Query("SELECT CNTER FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 53001", TestEnv.KaiCd).Rows(0)(0)))
                           Assert.Equal(-1D, CDec(TestEnv.Query("SELECT SUM(SUR) FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '8' AND DATA_NO = 53001", TestEnv.KaiCd).Rows(0)(0)))
                           ' the line of 5302 without a quantity is left as it was
                           Assert.Equal(1, Returns(53002).Rows.Count)
                       End Sub)
        End Sub

        ''' <summary>
        ''' Uses 5303, listed with the filter off, whose returns are 1 and then 2.
        ''' </summary>
        <Fact>
        Public Sub History_DeleteCheckAndOk_RemovesThePastReturnOnF5_CancelKeepsIt()
            WithScreen(Sub(frm, drv)
                           CType(Ctl(frm, "chkHenkZanOnly"), CheckBox).Checked = False
                           Ctl(frm, "txtDenNo").Text = "5303"
                           Ui.PressKey(frm, Keys.F11)
                           ' cancel: nothing changes
                           drv.When(Of FRM_D33_002)(Sub(d) Ui.PressKey(d, Keys.Escape))
                           ' F8 opens the history dialog. Escape cancels it, so column 9 still
                           ' shows 0 left.
                           Ui.PressKey(frm, Keys.F8)
                           Assert.Equal(0D, CDec(Sheet(frm).Cells(0, 9).Value))
                           ' the first return (1 on 12/10) checked for deletion, OK
                           drv.When(Of FRM_D33_002)(Sub(d)
                                                        Dim sp As FpSpread = Ui.Find(Of FpSpread)(d, "spd1")
                                                        Assert.Equal(3, sp.ActiveSheet.RowCount)
                                                        sp.ActiveSheet.Cells(0, 2).Value = True
                                                        ' Setting the cell value raises no event, so the
                                                        ' button handler is called directly for row 0,
                                                        ' column 2 (the delete check). That handler is what
                                                        ' enables OK.
                                                        Ui.CallPrivate(d, "spd1_ButtonClicked", sp, New EditorNotifyEventArgs(Nothing, Nothing, 0, 2))
                                                        Assert.True(Ui.Find(Of Button)(d, "btnOk").Enabled)
                                                        Ui.PressKey(d, Keys.F5)
                                                    End Sub)
                           Ui.PressKey(frm, Keys.F8)
                           drv.Check()
                           ' With the earlier return of 1 marked, the main row shows 2 returned
                           ' and 1 left (3 − 2). Nothing is written until the main F5.
                           Assert.Equal(2D, CDec(Sheet(frm).Cells(0, 8).Value))
                           Assert.Equal(1D, CDec(Sheet(frm).Cells(0, 9).Value))
                           ' The main F5 deletes the marked return, leaving only the later one.
                           Ui.PressKey(frm, Keys.F5)
                           Dim r As DataTable = Returns(53003)
                           Assert.Equal(1, r.Rows.Count)
                           Assert.Equal("20261212", CStr(r.Rows(0)("HENK_YMD")))
                           Assert.Equal("", drv.AllMessages())
                           ' the dialog's place is kept in the program's settings
                           Assert.True(File.ReadAllText(FK01.gstrMyPgIniFullPath).Contains("GamenLeft"))
                       End Sub)
        End Sub

        <Fact>
        Public Sub History_DeleteCheckOnTheSecondRow_MarksThatRow()
            WithScreen(Sub(frm, drv)
                           CType(Ctl(frm, "chkHenkZanOnly"), CheckBox).Checked = False
                           Ctl(frm, "txtDenNo").Text = "5303"
                           Ui.PressKey(frm, Keys.F11)
                           Dim colors As New List(Of Drawing.Color)
                           drv.When(Of FRM_D33_002)(Sub(d)
                                                        Dim sp As FpSpread = Ui.Find(Of FpSpread)(d, "spd1")
                                                        sp.ActiveSheet.Cells(1, 2).Value = True
                                                        Ui.CallPrivate(d, "spd1_ButtonClicked", sp, New EditorNotifyEventArgs(Nothing, Nothing, 1, 2))
                                                        ' The colours are read inside the dialog script,
                                                        ' while the dialog is still open.
                                                        colors.Add(sp.ActiveSheet.Cells(0, 0).BackColor)
                                                        colors.Add(sp.ActiveSheet.Cells(1, 0).BackColor)
                                                        ' Escape discards the mark, so both returns of 5303
                                                        ' are still stored afterwards.
                                                        Ui.PressKey(d, Keys.Escape)
                                                    End Sub)
                           Ui.PressKey(frm, Keys.F8)
                           drv.Check()
                           ' Only the checked second row takes the delete colour; the first row
                           ' keeps its own.
                           Assert.NotEqual(SpdComm.spdDeathRowBackColor, colors(0))
                           Assert.Equal(SpdComm.spdDeathRowBackColor, colors(1))
                           Assert.Equal(2, Returns(53003).Rows.Count)
                       End Sub)
        End Sub

        <Fact>
        Public Sub History_WithoutTheRightToEdit_TheDeleteCheckStaysLocked()
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F11)
                           ' The dialog is built directly. Its first argument decides whether the
                           ' delete-check column is locked (False) or open (True).
                           Using d As New FRM_D33_002(False, 1)
                               d.Show()
                               Ui.PumpFor(100)
                               Dim sp As FpSpread = Ui.Find(Of FpSpread)(d, "spd1")
                               Assert.True(sp.ActiveSheet.Cells(0, 2).Locked)
                               d.Close()
                           End Using
                           Using d As New FRM_D33_002(True, 1)
                               d.Show()
                               Ui.PumpFor(100)
                               Assert.False(Ui.Find(Of FpSpread)(d, "spd1").ActiveSheet.Cells(0, 2).Locked)
                               d.Close()
                           End Using
                       End Sub)
        End Sub

        <Fact>
        Public Sub QuickStart_TheStockListsCommandLineListsThatLine()
            FK01.gstrAddParam = New String() {"PCD33", "0", "即時修正", "53003", "1"}
            WithScreen(Sub(frm, drv)
                           ' The fully returned 5303 is listed, although the default
                           ' remaining-only search would leave it out.
                           Assert.Equal(1, Sheet(frm).RowCount)
                           Assert.Equal("5303", Sheet(frm).Cells(0, 0).Text)
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub NoDataAndConcurrentChange_SayWhatToDo()
            WithScreen(Sub(frm, drv)
                           Ctl(frm, "txtHinCd").Text = "ZZZZ"
                           ' A product code with no data keeps the condition panel open. The
                           ' no-data message is collected by the driver.
                           Ui.PressKey(frm, Keys.F11)
                           Assert.True(Ctl(frm, "pnlJoken").Enabled)
                           Ctl(frm, "txtHinCd").Text = ""
                           Ui.PressKey(frm, Keys.F11)
                           ' The counter is changed behind the screen's back after the list was
                           ' read, so F5 must find the slip changed.
                           TestEnv.Exec("UPDATE D31_SIR_HD SET CNTER = 5 WHERE KAISYA_CD = @p0 AND DATA_NO = 53001", TestEnv.KaiCd)
                           Sheet(frm).Cells(0, 11).Value = 1D
                           Ui.PressKey(frm, Keys.F5)
                           ' The changed counter stops the write: no return is stored and the
                           ' panel stays locked.
                           Assert.Equal(0, Returns(53001).Rows.Count)
                           Assert.False(Ctl(frm, "pnlJoken").Enabled)
                           ' The driver joins messages with " / ", so the no-data message comes
                           ' first and the concurrent-change instruction last.
                           Assert.StartsWith("この条件に該当する仕入データはありません。 / ", drv.AllMessages())
                           Assert.EndsWith("取消ボタンを押して検索条件指定へ戻り、再度検索して下さい。", drv.AllMessages())
                       End Sub)
        End Sub

    End Class

End Namespace
