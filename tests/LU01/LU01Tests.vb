Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU01

    ''' <summary>
    ''' 売上明細表/合計表 (LU01) through its screen on the sales slips of db/data.sql: a preset sets the
    ''' conditions, F5 shows the detail rows or the summary with its subtotals, F9 the export rows, F6/F7
    ''' save and read a named condition (C15_UNYO), and the return balance rebuilds WLU01_URI_HENK.
    ''' </summary>
    <Collection("LU01")>
    Public Class LU01Tests
        Implements IDisposable

        ''' <summary>
        ''' Initialised before the constructor body runs, so it captures the globals as they stood
        ''' before SetStartValues changes them; Dispose hands the captured values back to
        ''' TestEnv.RestoreGlobals.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The temporary folder's name carries the process id, so test processes running side
            ' by side each get their own folder.
            TestEnv.SetStartValues("TLU01", "PCLU01", "LU01", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LU01." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo runs before each test as well as after it, so rows left by an earlier run that
            ' stopped halfway do not reach this test.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Removes every row these tests can write: named conditions saved under LU01, the return
        ''' work table, active-program rows for terminal TLU01, and the copied slip 1199, whose body
        ''' lines are deleted before its header.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LU01'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM WLU01_URI_HENK WHERE KAISYA_CD = @p0", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU01'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 1199", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 1199", TestEnv.KaiCd)
        End Sub

        ''' <summary>Opens the screen, runs PI_Body on it with the modal driver, returns the messages.</summary>
        Private Shared Function OnScreen(ByVal PI_Body As Action(Of FRM_LU01_001)) As String
            ' Filled inside the UI-thread body and read after Ui.Run returns, so the messages
            ' reach the calling test thread.
            Dim msgs As String = ""
            Ui.Run(Sub()
                       ' The driver is created with the form and disposed with it, so any dialogs
                       ' the body opens are answered and collected for this screen alone.
                       Using frm As New FRM_LU01_001, drv As New ModalDriver
                           frm.Show()
                           ' Waits until the form reports Visible, with 10000 as the limit and
                           ' "the screen" as the name of what it waits for, so the body never acts
                           ' on a form that is not yet shown.
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           PI_Body(frm)
                           ' Lets messages queued by the body's last key press run before the
                           ' messages are read.
                           Ui.PumpFor(100)
                           msgs = drv.AllMessages()
                       End Using
                   End Sub)
            Return msgs
        End Function

        Private Shared Function Grid(ByVal PI_Frm As FRM_LU01_001) As DataTable
            ' Gives Nothing when the grid's DataSource is not a DataTable; callers then fail on
            ' NotNull or on first use.
            Return TryCast(Ui.Find(Of DataGridView)(PI_Frm, "grdList").DataSource, DataTable)
        End Function

        Private Shared Sub Preset(ByVal PI_Frm As FRM_LU01_001, ByVal PI_Name As String)
            Dim cbo As ComboBox = Ui.Find(Of ComboBox)(PI_Frm, "cboPreset")
            ' For a name not in the list, IndexOf returns -1, and setting SelectedIndex to -1
            ' clears the selection instead of throwing.
            cbo.SelectedIndex = cbo.Items.IndexOf(PI_Name)
        End Sub

        <Fact>
        Public Sub Detail_ShowsTheSalesLinesSortedByCustomer()
            Dim dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              ' Before any preset is chosen, the first key's Tag
                                              ' is expected to be 得意先.
                                              Assert.Equal("得意先", CStr(Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey1").SelectedItem.Tag))
                                              Ui.PressKey(f, Keys.F5)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            Assert.NotNull(dt)
            Assert.True(dt.Rows.Count > 0)
            Dim cds As List(Of String) = dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TOKSK_CD"))).ToList()
            ' OrderBy is stable, so the list equals its ordinal sort only when the grid's TOKSK_CD
            ' values never go down from one row to the next.
            Assert.Equal(cds.OrderBy(Function(c) c, StringComparer.Ordinal).ToList(), cds)
        End Sub

        <Fact>
        Public Sub Detail_DateRangeLimitsTheRows()
            ' none and noneTo start at -1 so that, if the body stops before assigning them,
            ' Assert.Equal(0, ...) fails instead of passing on a default 0.
            Dim all As Integer, none As Integer = -1, noneTo As Integer = -1, inside As Boolean
            OnScreen(Sub(f)
                         Ui.PressKey(f, Keys.F5)
                         all = Grid(f).Rows.Count
                         Ui.Find(Of TextBox)(f, "txtDenYmdFr").Text = "29991231"
                         Ui.PressKey(f, Keys.F5)
                         none = Grid(f).Rows.Count
                         ' The "to" box stands inside the window, where the user can reach it.
                         Dim txtTo As TextBox = Ui.Find(Of TextBox)(f, "txtDenYmdTo")
                         ' Maps the box's client rectangle to the screen and back into the form's
                         ' client space; its right edge must not pass the client width.
                         inside = f.RectangleToClient(txtTo.RectangleToScreen(txtTo.ClientRectangle)).Right <= f.ClientSize.Width
                         ' With the from date cleared, only the to date limits the rows, and
                         ' 19000101 must leave none.
                         Ui.Find(Of TextBox)(f, "txtDenYmdFr").Text = ""
                         txtTo.Text = "19000101"
                         Ui.PressKey(f, Keys.F5)
                         noneTo = Grid(f).Rows.Count
                     End Sub)
            Assert.True(all > 0)
            Assert.Equal(0, none)
            Assert.True(inside)
            Assert.Equal(0, noneTo)
        End Sub

        <Fact>
        Public Sub Gokei_TotalsPerCustomerAndProductWithSubtotals()
            Dim dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              Preset(f, "売上合計表")
                                              Ui.PressKey(f, Keys.F5)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            Dim rows = dt.Rows.Cast(Of DataRow)().ToList()
            Dim grand As DataRow = rows.Last()
            ' Take(Count - 1) drops the last row, the grand total, before picking the flag 0
            ' product rows; the flag 1 rows are taken from the whole table.
            Dim detail = rows.Take(rows.Count - 1).Where(Function(r) CInt(r("KEY_KEI_FL")) = 0).ToList()
            Dim kei = rows.Where(Function(r) CInt(r("KEY_KEI_FL")) = 1).ToList()
            ' The grand total row is known by its KEY1_CD ending in 計＊.
            Assert.EndsWith("計＊", CStr(grand("KEY1_CD")))
            Assert.NotEmpty(detail)
            ' One subtotal per customer; the subtotals and the product rows both add up to the grand total.
            Assert.Equal(detail.Select(Function(r) CStr(r("KEY1_CD"))).Distinct().Count(), kei.Count)
            Assert.Equal(CDec(grand("TARGET_KIN")), detail.Sum(Function(r) CDec(r("TARGET_KIN"))))
            Assert.Equal(CDec(grand("TARGET_KIN")), kei.Sum(Function(r) CDec(r("TARGET_KIN"))))
            Assert.True(dt.Columns.Contains("ARARI_RITU"))
            Assert.False(dt.Columns.Contains("TARGET_ZEI"))
        End Sub

        <Fact>
        Public Sub Gokei_AFractionalQuantityShowsAsSummed()
            ' Slip 1103 copied as 1199 with R0003 sold as 0.1 and 0.2 (FLOAT: their sum is 0.30000000000000004).
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, INPMAN, SIME_YMD, GENKAKE_FL, BUKA_CD, HAIT_KBN, HENK_KBN) " &
                         "SELECT KAISYA_CD, 1199, SETL_YMD, MON_SIMYMD, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, 1199, SEQSK_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, JIGYOU_CD, TAN_CD, INPMAN, SIME_YMD, GENKAKE_FL, BUKA_CD, HAIT_KBN, HENK_KBN FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 1103", TestEnv.KaiCd)
            ' q < 0.15 sends 0.1 to MEI_SEQ and LINE_NO 1 and 0.2 to 2, since @p1 fills both; @p2
            ' becomes SUR, and each body line of slip 1103 is copied with product R0003.
            For Each q As Double In {0.1, 0.2}
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, BIKOU, INPMAN) " &
                             "SELECT KAISYA_CD, 1199, @p1, @p1, DENKU_CD, SOUKO_CD, 'R0003', HIN_NM1, HIN_SYU_CD, KAZEI_CD, ZEIRIT, @p2, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, BIKOU, INPMAN FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 1103",
                             TestEnv.KaiCd, If(q < 0.15, 1, 2), q)
            Next
            Dim shown As String = ""
            OnScreen(Sub(f)
                         Preset(f, "売上合計表")
                         Ui.PressKey(f, Keys.F5)
                         Dim grd As DataGridView = Ui.Find(Of DataGridView)(f, "grdList")
                         ' Single makes the test fail unless exactly one row holds customer T1001
                         ' and product R0003; FormattedValue is the text the grid shows, not the
                         ' stored Double.
                         shown = grd.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CStr(r.Cells("KEY1_CD").Value) = "T1001" AndAlso CStr(r.Cells("KEY2_CD").Value) = "R0003").Single().Cells("SUR").FormattedValue.ToString()
                     End Sub)
            ' The 0.1 and 0.2 added above must show as 0.3, not with the float remainder.
            Assert.Equal("0.3", shown)
        End Sub

        <Fact>
        Public Sub GokeiZei_TotalsPerTaxKindWithTheTax()
            Dim dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              Preset(f, "売上合計表(消費税集計)")
                                              ' The tax preset must switch the first key to 税区分
                                              ' before F5.
                                              Assert.Equal("税区分", CStr(Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey1").SelectedItem.Tag))
                                              Ui.PressKey(f, Keys.F5)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            Assert.True(dt.Columns.Contains("TARGET_ZEI"))
            Assert.True(dt.Rows.Count > 0)
        End Sub

        <Fact>
        Public Sub HenkZan_RebuildsTheReturnWorkTableForThisTerminal()
            ' A stray row for this terminal with DATA_NO 999999 and HENK_SUR 5; it must be gone
            ' after F5, which proves the work table is rebuilt and not appended to.
            TestEnv.Exec("INSERT INTO WLU01_URI_HENK (TANID, KAISYA_CD, DATA_NO, MEI_SEQ, HENK_SUR) VALUES ('TLU01', @p0, 999999, 1, 5)", TestEnv.KaiCd)
            Dim dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              Preset(f, "返却残明細表")
                                              Ui.PressKey(f, Keys.F5)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            Dim wk As DataTable = TestEnv.Query("SELECT DATA_NO, HENK_SUR FROM WLU01_URI_HENK WHERE TANID = 'TLU01' AND KAISYA_CD = @p0", TestEnv.KaiCd)
            Assert.DoesNotContain(wk.Rows.Cast(Of DataRow), Function(r) CInt(r("DATA_NO")) = 999999)
            ' The rebuild must still leave rows for TLU01, so the assertion above cannot pass on
            ' an emptied table.
            Assert.NotEmpty(wk.Rows.Cast(Of DataRow))
            ' Only lines with a balance left are listed.
            Assert.All(dt.Rows.Cast(Of DataRow), Sub(r) Assert.True(CDec(r("ZAN_SUR")) > 0))
        End Sub

        <Fact>
        Public Sub Export_ReadsTheShownColumns()
            Dim dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              ' F9 is pressed without a search first, on the
                                              ' default detail conditions.
                                              Ui.PressKey(f, Keys.F9)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            Assert.True(dt.Columns.Contains("TOKSK_CD"))
            Assert.True(dt.Columns.Contains("DEN_NO"))
            Assert.True(dt.Rows.Count > 0)
        End Sub

        <Theory>
        <InlineData("売上合計表", "TOKSK_CD", "HIN_RM")>
        <InlineData("売上合計表(消費税集計)", "KAZEI_RM", "ZEIRIT")>
        Public Sub Export_OnASummaryReadsItsKeysAndAmounts(ByVal PI_Preset As String, ByVal PI_Key1Col As String, ByVal PI_Key2Col As String)
            Dim total As Decimal, dt As DataTable = Nothing
            Dim msgs As String = OnScreen(Sub(f)
                                              Preset(f, PI_Preset)
                                              Ui.PressKey(f, Keys.F5)
                                              ' The last row of the F5 summary is the grand total;
                                              ' its TARGET_KIN is kept for the sum of the F9
                                              ' lines' ZEIOFF.
                                              total = CDec(Grid(f).Rows.Cast(Of DataRow).Last()("TARGET_KIN"))
                                              Ui.PressKey(f, Keys.F9)
                                              dt = Grid(f)
                                          End Sub)
            Assert.Equal("", msgs)
            ' Each preset brings its own key columns, given by the InlineData, plus SUR.
            Assert.True(dt.Columns.Contains(PI_Key1Col) AndAlso dt.Columns.Contains(PI_Key2Col) AndAlso dt.Columns.Contains("SUR"))
            ' Its lines add up to the summary's grand total.
            Assert.Equal(total, dt.Rows.Cast(Of DataRow).Sum(Function(r) CDec(r("ZEIOFF"))))
        End Sub

        <Fact>
        Public Sub SaveAndRead_ANamedConditionComesBack()
            Dim key1 As String = "", key2 As String = "", cols As Boolean
            Dim msgs As String = OnScreen(Sub(f)
                                              Ui.Find(Of TextBox)(f, "txtJokenNm").Text = "テスト条件"
                                              ' Key1 at index 2 is expected back as 商品, and Key2
                                              ' at index 0 as the empty Tag.
                                              Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey1").SelectedIndex = 2
                                              Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey2").SelectedIndex = 0
                                              Ui.PressKey(f, Keys.F6)
                                              ' Choosing a preset between F6 and F7 changes the
                                              ' keys, so the values read below come from the saved
                                              ' condition and not from what was left on screen.
                                              Preset(f, "売上合計表")
                                              ' The name is typed again after the preset, since F7
                                              ' looks the condition up by this name.
                                              Ui.Find(Of TextBox)(f, "txtJokenNm").Text = "テスト条件"
                                              Ui.PressKey(f, Keys.F7)
                                              key1 = CStr(Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey1").SelectedItem.Tag)
                                              key2 = CStr(Ui.Find(Of Ctl_GcColorCombo)(f, "cboKey2").SelectedItem.Tag)
                                              ' The saved detail condition comes back with its display items.
                                              Ui.PressKey(f, Keys.F5)
                                              cols = Grid(f).Columns.Contains("DATA_NO") AndAlso Grid(f).Columns.Contains("HIN_CD")
                                          End Sub)
            Assert.Equal("", msgs)
            Assert.Equal("商品", key1)
            Assert.Equal("", key2)
            Assert.True(cols)
            ' The brackets make the underscore literal in the LIKE pattern; the row is saved with
            ' an empty TAN_CD.
            Assert.Equal("商品", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LU01' AND TAN_CD = '' AND UNYO_KEY LIKE 'Joken%[_]Key1'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub Read_AnUnknownNameGivesTheCodesMessage()
            Dim msgs As String = OnScreen(Sub(f)
                                              Ui.Find(Of TextBox)(f, "txtJokenNm").Text = "ない条件"
                                              Ui.PressKey(f, Keys.F7)
                                          End Sub)
            ' F7 with a name that was never saved must give this message.
            Assert.Contains("指定した条件は削除されています", msgs)
        End Sub

    End Class

End Namespace
