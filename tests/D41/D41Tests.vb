Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D41

    ''' <summary>
    ''' 入出庫入力 (D41): the screen as its start opens it; a new slip entered in the key fields and
    ''' the grid and saved with F5, a slip changed, deleted and copied, the quick edit of a caller's
    ''' command line, the way back to the key, then the checks of the key and of the save, the stock
    ''' warning, the grid's row keys and a concurrent change.
    ''' </summary>
    <Collection("D41")>
    Public Class D41Tests
        Implements IDisposable

        ''' <summary>
        ''' Terminal name that the screen writes into MNT_PC_NM. Clear and NewSlips pick out this
        ''' test's rows by it, so slips written under other terminal names are left alone.
        ''' </summary>
        Private Const C_PC As String = "PCD41"
        ''' <summary>
        ''' DATA_NO and DEN_NO of the seeded slip. NewSlips leaves it out, so its counts see only
        ''' slips saved through the screen.
        ''' </summary>
        Private Const C_SLIP As Integer = 4191
        ''' <summary>
        ''' The field initializer runs before the constructor body sets the start values, so the
        ''' captured globals are the ones from before this test; Dispose hands them back to
        ''' RestoreGlobals.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()
        ''' <summary>
        ''' Numbering rows for DEN_BNR '7' as found before the test. Saves draw slip numbers from
        ''' this numbering, and Dispose rewrites the rows from this snapshot.
        ''' </summary>
        Private ReadOnly m_saiban As DataTable
        ''' <summary>
        ''' Stock settings of A0001 and A0002 in warehouse 0001 as found before the constructor
        ''' replaces them; Dispose reinserts them row by row.
        ''' </summary>
        Private ReadOnly m_stock As DataTable

        Public Sub New()
            ' The temp directory name ends with the process id, so each test process gets its own
            ' directory.
            TestEnv.SetStartValues("TD41", C_PC, "D41", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D41." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' The first command-line argument is the terminal name. The quick-edit test replaces
            ' this array with a longer one before it opens the screen.
            FK01.gstrAddParam = New String() {C_PC}
            ' Read before Clear and before any save, so the snapshot holds the numbering as it was
            ' before this test.
            m_saiban = TestEnv.Query("SELECT KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = '7'", TestEnv.KaiCd)
            ' Taken before the DELETE below; a snapshot taken afterwards would hold the test's own
            ' seed rows instead.
            m_stock = TestEnv.Query("SELECT HIN_CD, SAITEI_ZAI, TEKISEI_ZAI, SAIDAI_ZAI, ST_KAZN_YMD, ST_KAZN_SUR FROM M53_SOUKO_HIN WHERE KAISYA_CD = @p0 AND SOUKO_CD = '0001' AND HIN_CD IN ('A0001', 'A0002')", TestEnv.KaiCd)
            ' Removes slips that an earlier run left on this terminal, so NewSlips starts from
            ' zero rows and the seeded DATA_NO is free.
            Clear()
            ' A0001 and A0002 in 0001: 10 counted today, no minimum (other parts' slips move them before today)
            TestEnv.Exec("DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @p0 AND SOUKO_CD = '0001' AND HIN_CD IN ('A0001', 'A0002')", TestEnv.KaiCd)
            ' Both rows have SAITEI_ZAI 0 and a count of 10 dated today; the stock-warning test
            ' issues far more than that to fall below the minimum.
            TestEnv.Exec("INSERT INTO M53_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, SAITEI_ZAI, ST_KAZN_YMD, ST_KAZN_SUR, INPMAN) VALUES (@p0, '0001', 'A0001', 0, @p1, 10, '9999'), (@p0, '0001', 'A0002', 0, @p1, 10, '9999')", TestEnv.KaiCd, Today.ToString("yyyyMMdd"))
            ' a slip of this test: 入庫 into 0001, A0001 x 3 and A0002 x 1
            TestEnv.Exec("INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, DENKU_CD, NYUSOUKO_CD, TAN_CD, BUKA_CD, JIGYOU_CD, TEKI_NM1, LINE_CNT, MNT_PG_ID, MNT_PC_NM, INPMAN) VALUES (@p0, @p1, '20270331', '20261231', '20261214', @p1, '711', '0001', '9999', '0001', '01', N'テスト入庫', 2, 'D41', @p2, '9999')", TestEnv.KaiCd, C_SLIP, C_PC)
            ' Two lines, 3 of A0001 and 1 of A0002. The edit tests expect them to load as 3 grid
            ' rows, the two lines plus one empty row, and the concurrency test checks that the 3
            ' is still stored.
            TestEnv.Exec("INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KIKAKU, SOUKO_CD, SUR, TANI_NM, MNT_PG_ID, MNT_PC_NM, INPMAN) VALUES (@p0, @p1, 1, 1, '711', 'A0001', N'ボールペン　黒', '0.7mm', '0001', 3, N'本', 'D41', @p2, '9999'), (@p0, @p1, 2, 2, '711', 'A0002', N'コピー用紙　Ａ４', N'500枚入', '0001', 1, N'箱', 'D41', @p2, '9999')", TestEnv.KaiCd, C_SLIP, C_PC)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Clear runs first, so this terminal's slips, their history and their stock movements
            ' are gone before the shared tables are reset.
            Clear()
            ' Deleting and reinserting returns every numbering row to the snapshot, whatever a
            ' save changed in it. CNTER is written as 0, not as the value it had before.
            TestEnv.Exec("DELETE FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = '7'", TestEnv.KaiCd)
            For Each r As DataRow In m_saiban.Rows
                TestEnv.Exec("INSERT INTO C03_SAIBAN (KAISYA_CD, DEN_BNR, KIKAN, SAIBANHOU, MIN_NO, MAX_NO, DATA_NO, DEN_NO, INPMAN, CNTER) VALUES (@p0, '7', @p1, @p2, @p3, @p4, @p5, @p6, '9999', 0)",
                             TestEnv.KaiCd, r("KIKAN"), r("SAIBANHOU"), r("MIN_NO"), r("MAX_NO"), r("DATA_NO"), r("DEN_NO"))
            Next
            ' Writes a fixed early value rather than a snapshot. SaveChecks raises this minimum
            ' input date partway through, and this resets it even when an assertion there fails
            ' first.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '20000101' WHERE KAISYA_CD = @p0 AND PG_ID = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd)
            ' The seeded rows are replaced by the snapshot. If the snapshot was empty, neither
            ' item keeps a row in warehouse 0001.
            TestEnv.Exec("DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @p0 AND SOUKO_CD = '0001' AND HIN_CD IN ('A0001', 'A0002')", TestEnv.KaiCd)
            For Each r As DataRow In m_stock.Rows
                ' TEKISEI_ZAI and SAIDAI_ZAI come back from the snapshot as well, although the
                ' constructor's seed left them unset.
                TestEnv.Exec("INSERT INTO M53_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, SAITEI_ZAI, TEKISEI_ZAI, SAIDAI_ZAI, ST_KAZN_YMD, ST_KAZN_SUR, INPMAN) VALUES (@p0, '0001', @p1, @p2, @p3, @p4, @p5, @p6, '9999')",
                             TestEnv.KaiCd, r("HIN_CD"), r("SAITEI_ZAI"), r("TEKISEI_ZAI"), r("SAIDAI_ZAI"), r("ST_KAZN_YMD"), r("ST_KAZN_SUR"))
            Next
            ' Each field value captured in m_saved is written back, which undoes the constructor's
            ' assignments such as gstrAddParam.
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The slips that this test's terminal wrote (and their history and stock rows).</summary>
        Private Shared Sub Clear()
            ' The UNION with the history table also finds slips that a delete removed from
            ' D41_NYUSYU_HD but whose log rows remain. UNION also drops a DATA_NO that appears in
            ' both tables.
            Dim nos As String = "SELECT DATA_NO FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND MNT_PC_NM = @p1 UNION SELECT DATA_NO FROM DR41_NYUSYU_HD_LOG WHERE KAISYA_CD = @p0 AND MNT_PC_NM = @p1"
            ' The numbers are collected in full before any row is deleted.
            Dim lst As New List(Of Integer)
            For Each r As DataRow In TestEnv.Query(nos, TestEnv.KaiCd, C_PC).Rows
                lst.Add(CInt(r(0)))
            Next
            For Each no As Integer In lst
                ' Lines are deleted before headers, and history after them. All four tables are
                ' keyed by KAISYA_CD and DATA_NO.
                For Each t As String In New String() {"D42_NYUSYU_BD", "D41_NYUSYU_HD", "DR42_NYUSYU_BD_LOG", "DR41_NYUSYU_HD_LOG"}
                    TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, no)
                Next
                ' Stock movements of slip kind '7' carry the slip's DATA_NO. Removing them undoes
                ' a save's stock effect, for example the +5 from the new-slip test.
                TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '7' AND DATA_NO = @p1", TestEnv.KaiCd, no)
            Next
        End Sub

        ''' <summary>
        ''' Runs PI_Body inside Ui.Run with a fresh screen and a ModalDriver for its dialogs. Input
        ''' starts only once the form is visible and has a handle, waiting at most 20 s, followed by
        ''' another 200 ms of pumping.
        ''' </summary>
        Private Shared Sub WithScreen(ByVal PI_Body As Action(Of FRM_D41_001, ModalDriver))
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim frm As New FRM_D41_001
                           Try
                               frm.Show()
                               Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 20000, "the screen to show")
                               Ui.PumpFor(200)
                               PI_Body(frm, drv)
                           Finally
                               ' Close and Dispose sit in Finally, so a failed assertion does not
                               ' leave a screen open for the next test in the collection.
                               frm.Close()
                               frm.Dispose()
                               ' the look-up that the screen keeps ends with the program
                               FK03Nsk.EndSansyo()
                           End Try
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' Looks a control up by its name on the form.
        ''' </summary>
        Private Shared Function Ctl(ByVal frm As Form, ByVal PI_Name As String) As Control
            Return Ui.Find(Of Control)(frm, PI_Name)
        End Function

        ''' <summary>
        ''' Reads the private m_Mode through reflection. The tests compare its text: Add_1 and
        ''' Edit_1 at the slip key, Add_2 and Edit_2 during input, Delete_1 and Delete_2 when
        ''' deleting.
        ''' </summary>
        Private Shared Function Mode(ByVal frm As FRM_D41_001) As String
            Return Ui.Member(Of Object)(frm, "m_Mode").ToString()
        End Function

        ''' <summary>
        ''' The lines live on the active sheet of spd1. As the tests use it, column 0 is the delete
        ''' tick, 1 the kind, 2 the item code, 3 the item name and 7 the quantity.
        ''' </summary>
        Private Shared Function Sheet(ByVal frm As Form) As SheetView
            Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
        End Function

        ''' <summary>Types into a key field and presses Enter, as a user does.</summary>
        Private Shared Sub TypeEnter(ByVal frm As Form, ByVal PI_Name As String, ByVal PI_Text As String)
            Dim c As Control = Ctl(frm, PI_Name)
            ' Focus comes first, so the Enter below arrives at the field the way a typed key
            ' would.
            c.Focus()
            c.Text = PI_Text
            ' Setting Text from code clears TextBox.Modified, so the flag is raised again to make
            ' the value count as typed. The cast throws if the control is not a TextBox.
            CType(c, TextBox).Modified = True
            Ui.PressKey(c, Keys.Return)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>Enters a value in a grid cell through its floating editor.</summary>
        Private Shared Sub SetCell(ByVal frm As FRM_D41_001, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
            ' Opens the screen's floating editor over the cell. The editor type depends on the
            ' column: GcNumber for the quantity, CheckBox for the delete tick, otherwise a text
            ' editor.
            Ui.CallPrivate(frm, "ShowEditor", PI_Row, PI_Col, True, False)
            Dim ed As Control = Ui.Member(Of Control)(frm, "m_curEditor")
            ' The test fails here if no editor opened for that cell.
            Assert.NotNull(ed)
            If TypeOf ed Is GrapeCity.Win.Editors.GcNumber Then
                CType(ed, GrapeCity.Win.Editors.GcNumber).Value = CDec(PI_Value)
            ElseIf TypeOf ed Is CheckBox Then
                CType(ed, CheckBox).Checked = CBool(PI_Value)
            Else
                ed.Text = CStr(PI_Value)
            End If
            ' Hiding the editor commits the value. The tests assert the looked-up name and kind
            ' straight after, so the screen has filled them by the time this returns.
            Ui.CallPrivate(frm, "HideEditor", False)
        End Sub

        Private Shared Sub Save(ByVal frm As FRM_D41_001)
            ' F5 starts the save on the bgwKousin worker.
            Ui.PressKey(frm, Keys.F5)
            Dim bgw As System.ComponentModel.BackgroundWorker = Ui.Member(Of System.ComponentModel.BackgroundWorker)(frm, "bgwKousin")
            ' Waits up to 30 s until the worker is idle and the form is enabled again; checking
            ' only IsBusy could end the wait while the form is still disabled.
            Ui.Pump(Function() Not bgw.IsBusy AndAlso frm.Enabled, 30000, "the save")
            Ui.PumpFor(200)
        End Sub

        ''' <summary>New slip: 入庫処理 into 0001, the key's Enter opens the input.</summary>
        Private Shared Sub NewSlip(ByVal frm As FRM_D41_001, ByVal PI_SyoriIdx As Integer, ByVal PI_Field As String, ByVal PI_Souko As String)
            ' The index picks the kind of slip. The tests use 1 for 入庫処理 with 入庫倉庫, 2 for an issue
            ' with 出庫倉庫 and 3 for a move that needs both warehouses.
            CType(Ctl(frm, "cboSyoriKbn"), GrapeCity.Win.Editors.GcComboBox).SelectedIndex = PI_SyoriIdx
            ' The key checks call this with an empty or unknown warehouse code to get the screen's
            ' refusals.
            TypeEnter(frm, PI_Field, PI_Souko)
        End Sub

        Private Shared Function Lines(ByVal PI_DataNo As Integer) As DataTable
            ' Ordered by LINE_NO, so row 0 is the first grid line.
            Return TestEnv.Query("SELECT HIN_CD, SUR, SOUKO_CD, DENKU_CD, INPMAN FROM D42_NYUSYU_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_DataNo)
        End Function

        Private Shared Function NewSlips() As DataTable
            ' Only headers from this terminal other than the seeded slip, in DATA_NO order, so
            ' Rows(0) is the earliest slip saved by the test.
            Return TestEnv.Query("SELECT DATA_NO, DEN_NO, DENKU_CD, NYUSOUKO_CD, SYUSOUKO_CD, TAN_CD, INPMAN FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND MNT_PC_NM = @p1 AND DATA_NO <> @p2 ORDER BY DATA_NO", TestEnv.KaiCd, C_PC, C_SLIP)
        End Function

        <Fact>
        Public Sub NewSlip_KeyGridAndF5_RegisterTheSlipAndItsStock()
            ' The screen opens in Add_1 with a slip number already drawn. Warehouse 0001 opens the
            ' grid, and A0001 fills in its name and the kind 入庫. A quantity of 5 leaves 2 grid
            ' rows. F5 writes one header, one line and a stock total of +5, then draws the next
            ' number.
            WithScreen(Sub(frm, drv)
                           Assert.Equal("Add_1", Mode(frm))
                           Dim denNo As String = Ctl(frm, "txtDenNo").Text
                           Assert.NotEqual("", denNo)
                           NewSlip(frm, 1, "txtNyuSoukoCd", "0001")
                           Assert.Equal("Add_2", Mode(frm))
                           Assert.Equal("本社倉庫", Ctl(frm, "lblNyuSoukoRm").Text.Trim())
                           SetCell(frm, 0, 2, "A0001")
                           Assert.Equal("ボールペン　黒", Sheet(frm).Cells(0, 3).Text.Trim())
                           Assert.Equal("入庫", Sheet(frm).Cells(0, 1).Text)
                           SetCell(frm, 0, 7, 5D)
                           ' The grid keeps one empty row after the last line, which is why the
                           ' count is 2 with a single line entered.
                           Assert.Equal(2, Sheet(frm).RowCount)
                           Save(frm)
                           ' A new slip's save reports its number, which is the number the key
                           ' field showed before the save.
                           Assert.Equal("伝票No[" & denNo & "]で登録しました。", drv.AllMessages())
                           Assert.Equal("Add_1", Mode(frm))
                           Dim hd As DataTable = NewSlips()
                           Assert.Equal(1, hd.Rows.Count)
                           Assert.Equal(CInt(denNo), CInt(hd.Rows(0)("DEN_NO")))
                           Assert.Equal("711", CStr(hd.Rows(0)("DENKU_CD")))
                           Assert.Equal("0001", CStr(hd.Rows(0)("NYUSOUKO_CD")))
                           Assert.Equal("9999", CStr(hd.Rows(0)("TAN_CD")).Trim())
                           Assert.Equal(TestEnv.InpMan, CStr(hd.Rows(0)("INPMAN")).Trim())
                           Dim bd As DataTable = Lines(CInt(hd.Rows(0)("DATA_NO")))
                           ' Only the filled row is saved, so 2 grid rows give 1 line.
                           Assert.Equal(1, bd.Rows.Count)
                           Assert.Equal(5D, CDec(bd.Rows(0)("SUR")))
                           Assert.Equal(TestEnv.InpMan, CStr(bd.Rows(0)("INPMAN")).Trim())
                           ' Sums every movement of the new slip. A single 入庫 line of 5 gives 5.
                           Assert.Equal(5D, CDec(TestEnv.Query("SELECT SUM(SUR) FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '7' AND DATA_NO = @p1", TestEnv.KaiCd, hd.Rows(0)("DATA_NO")).Rows(0)(0)))
                           ' the next new slip is drawn
                           Assert.Equal(CStr(CInt(denNo) + 1), Ctl(frm, "txtDenNo").Text)
                       End Sub)
        End Sub

        <Fact>
        Public Sub Move_BetweenWarehouses_TakesTheStockOutOfOneIntoTheOther_AndItsEditRewritesIt()
            ' A move from 0001 to 0002 is saved as DENKU_CD 710 with two movements per line. In
            ' the edit, one line is ticked off and its two movements disappear.
            WithScreen(Sub(frm, drv)
                           CType(Ctl(frm, "cboSyoriKbn"), GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 3
                           TypeEnter(frm, "txtNyuSoukoCd", "0002")
                           TypeEnter(frm, "txtSyuSoukoCd", "0001")
                           Assert.Equal("Add_2", Mode(frm))
                           SetCell(frm, 0, 2, "A0001")
                           SetCell(frm, 0, 7, 4D)
                           SetCell(frm, 1, 2, "A0002")
                           SetCell(frm, 1, 7, 6D)
                           Save(frm)
                           Dim hd As DataRow = NewSlips().Rows(0)
                           Assert.Equal("710", CStr(hd("DENKU_CD")))
                           Dim moves As String = "SELECT SOUKO_CD, DENKU_CD, HIN_CD, SUR FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '7' AND DATA_NO = @p1 ORDER BY SOUKO_CD, HIN_CD"
                           ' Writes each movement as "warehouse kind item quantity" and joins them
                           ' with |. They are ordered by warehouse, then item, so the expected
                           ' text is fixed.
                           Dim Rows As Func(Of String) = Function() String.Join("|", TestEnv.Query(moves, TestEnv.KaiCd, hd("DATA_NO")).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", CStr(r(0)), CStr(r(1)), CStr(r(2)).Trim(), CDec(r(3)).ToString("0"))))
                           ' Each line gives kind 712 out of 0001 with a negative quantity and
                           ' kind 711 into 0002 with a positive one. A0001 x 4 gives -4 and 4,
                           ' A0002 x 6 gives -6 and 6.
                           Assert.Equal("0001 712 A0001 -4|0001 712 A0002 -6|0002 711 A0001 4|0002 711 A0002 6", Rows())
                           ' 修正: the rows follow the changed line
                           Ui.PressKey(frm, Keys.F8)
                           TypeEnter(frm, "txtDenNo", CStr(hd("DEN_NO")))
                           Assert.Equal("Edit_2", Mode(frm))
                           ' Ticking column 0 of the second line deletes it on save, so A0002's -6
                           ' and 6 go and only A0001's pair remains.
                           SetCell(frm, 1, 0, True)
                           Save(frm)
                           Assert.Equal("0001 712 A0001 -4|0002 711 A0001 4", Rows())
                       End Sub)
        End Sub

        <Fact>
        Public Sub EditAndDelete_ChangeTheLinesThenRemoveTheSlip()
            ' F8 opens the seeded slip for edit. The first quantity becomes 7 and the second line
            ' is ticked, which leaves one line of 7. F9 then deletes the whole slip.
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F8)
                           TypeEnter(frm, "txtDenNo", CStr(C_SLIP))
                           Assert.Equal("Edit_2", Mode(frm))
                           Assert.Equal("入庫処理", Ctl(frm, "cboSyoriKbn").Text)
                           Assert.Equal("0001", Ctl(frm, "txtNyuSoukoCd").Text)
                           ' The two seeded lines plus the empty row.
                           Assert.Equal(3, Sheet(frm).RowCount)
                           SetCell(frm, 0, 7, 7D)
                           SetCell(frm, 1, 0, True)
                           Save(frm)
                           ' Unlike a new slip, an edit's save shows no message.
                           Assert.Equal("", drv.AllMessages())
                           Assert.Equal("Edit_1", Mode(frm))
                           Dim bd As DataTable = Lines(C_SLIP)
                           Assert.Equal(1, bd.Rows.Count)
                           Assert.Equal(7D, CDec(bd.Rows(0)("SUR")))

                           Ui.PressKey(frm, Keys.F9)
                           TypeEnter(frm, "txtDenNo", CStr(C_SLIP))
                           Assert.Equal("Delete_2", Mode(frm))
                           ' In Delete_2 the header panel is disabled, so F5 deletes the slip as
                           ' loaded.
                           Assert.False(Ctl(frm, "pnlHd").Enabled)
                           Save(frm)
                           Assert.Equal("Delete_1", Mode(frm))
                           Assert.Equal(0, TestEnv.Query("SELECT DATA_NO FROM D41_NYUSYU_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_SLIP).Rows.Count)
                       End Sub)
        End Sub

        <Fact>
        Public Sub Delete_F4PicksTheSlip_AndF6ReopensTheLookUp_WhoseCancelLoadsNothing()
            ' F4 on the slip number opens FRM_FK03_NSK, and a script picks the seeded slip from
            ' it. F6 in Delete_2 reopens the look-up, and a second script cancels it with Escape;
            ' the screen then returns to Delete_1 with an empty grid.
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F9)
                           ' When registers a script that runs once a FRM_FK03_NSK dialog shows,
                           ' so it is registered before F4 opens one.
                           drv.When(Of FRM_FK03_NSK)(Sub(d)
                                                         ' The from date is set no later than the seeded
                                                         ' slip's date, so the search lists that slip.
                                                         Ui.Member(Of Ctl_GcColorDate)(d, "txtNshYmd_Fr").Value = New Date(2026, 12, 1)
                                                         Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                                         Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                                         For Each r As DataGridViewRow In grd.Rows
                                                             ' Selects the row whose DEN_NO is the seeded slip.
                                                             ' If no row matches, the current cell stays where
                                                             ' the search left it.
                                                             If CStr(r.Cells("DEN_NO").Value) = CStr(C_SLIP) Then grd.CurrentCell = r.Cells(0)
                                                         Next
                                                         ' Calls ProcessCmdKey with F5 and an empty Message,
                                                         ' as the look-up's key to confirm the selected row.
                                                         Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.F5)
                                                     End Sub)
                           Ui.PressKey(Ctl(frm, "txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           Assert.Equal("Delete_2", Mode(frm))
                           ' In delete mode no empty row follows the lines, so the seeded slip
                           ' shows 2 rows rather than 3.
                           Assert.Equal(2, Sheet(frm).RowCount)
                           drv.When(Of FRM_FK03_NSK)(Sub(d) Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.Escape))
                           Ui.PressKey(frm, Keys.F6)
                           Ui.PumpFor(100)
                           ' Check and ScriptsDone make sure both scripts ran, the one that picks
                           ' on F4 and the one that cancels on F6.
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           Assert.Equal("Delete_1", Mode(frm))
                           Assert.Equal(0, Sheet(frm).RowCount)
                       End Sub)
        End Sub

        <Fact>
        Public Sub CopyAdd_F10_MakesANewSlipWithTheLinesOfTheShownOne()
            ' F10 in Edit_2 turns the shown slip into a new one in Add_2, with a fresh number and
            ' the same lines. Saving gives one new header with both lines in their order, and the
            ' source slip keeps its own 2 lines.
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F8)
                           TypeEnter(frm, "txtDenNo", CStr(C_SLIP))
                           Ui.PressKey(frm, Keys.F10)
                           Ui.PumpFor(100)
                           Assert.Equal("Add_2", Mode(frm))
                           Assert.NotEqual(CStr(C_SLIP), Ctl(frm, "txtDenNo").Text)
                           Assert.Equal(3, Sheet(frm).RowCount)
                           Save(frm)
                           Dim hd As DataTable = NewSlips()
                           Assert.Equal(1, hd.Rows.Count)
                           Dim bd As DataTable = Lines(CInt(hd.Rows(0)("DATA_NO")))
                           Assert.Equal(2, bd.Rows.Count)
                           Assert.Equal("A0002", CStr(bd.Rows(1)("HIN_CD")).Trim())
                           ' the slip copied from stays
                           Assert.Equal(2, Lines(C_SLIP).Rows.Count)
                       End Sub)
        End Sub

        <Fact>
        Public Sub QuickEdit_TheCallersCommandLineOpensTheSlip_AndF6AsksBeforeGoingBack()
            ' Set before WithScreen, because the screen reads the arguments when it starts. The
            ' third argument is 即時修正 and the fourth is the slip number, and the screen opens
            ' straight in Edit_2.
            FK01.gstrAddParam = New String() {C_PC, "0", "即時修正", CStr(C_SLIP)}
            WithScreen(Sub(frm, drv)
                           Assert.Equal("Edit_2", Mode(frm))
                           Assert.Equal(CStr(C_SLIP), Ctl(frm, "txtDenNo").Text)
                           Assert.Equal("テスト入庫", Ctl(frm, "txtTekiNm1").Text)
                           ' Answer sets the reply for the next confirmation. No keeps the input,
                           ' and Yes discards it and goes back to the key.
                           drv.Answer(DialogResult.No)
                           Ui.PressKey(frm, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.Equal("Edit_2", Mode(frm))
                           drv.Answer(DialogResult.Yes)
                           Ui.PressKey(frm, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.Equal("Edit_1", Mode(frm))
                           ' The confirmation text shows twice, once for each F6, joined by " / ".
                           Assert.Equal("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？ / 入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub KeyChecks_WarehouseAndSlipNo()
            ' Empty 入庫倉庫, unknown code 9999, empty 出庫倉庫 and a slip number 987654 that no slip has
            ' are each refused. The key mode stays as it was, and the messages appear in that
            ' order.
            WithScreen(Sub(frm, drv)
                           NewSlip(frm, 1, "txtNyuSoukoCd", "")
                           NewSlip(frm, 1, "txtNyuSoukoCd", "9999")
                           NewSlip(frm, 2, "txtSyuSoukoCd", "")
                           Assert.Equal("Add_1", Mode(frm))
                           Ui.PressKey(frm, Keys.F8)
                           TypeEnter(frm, "txtDenNo", "987654")
                           Assert.Equal("Edit_1", Mode(frm))
                           Assert.Equal("入庫倉庫を入力して下さい。 / 入力された入庫倉庫コードは存在しません。 / 出庫倉庫を入力して下さい。 / 入力された伝票Noは存在しません。", drv.AllMessages())
                       End Sub)
        End Sub

        ''' <summary>
        ''' The save checks run one after another: no lines, then no staff, then an item not kept in
        ''' stock, then a date before the minimum input date. The screen stays in Add_2 and writes
        ''' nothing. After that, an issue with an order number that no order has is refused.
        ''' </summary>
        <Fact>
        Public Sub SaveChecks_LinesStaffStockKindDateAndOrderNo()
            WithScreen(Sub(frm, drv)
                           NewSlip(frm, 1, "txtNyuSoukoCd", "0001")
                           ' F5 with no lines gives the first message.
                           Save(frm)
                           ' With the staff code empty and one line filled, the second message
                           ' follows.
                           Ctl(frm, "txtTanCd").Text = ""
                           SetCell(frm, 0, 2, "A0001")
                           SetCell(frm, 0, 7, 1D)
                           Save(frm)
                           Ctl(frm, "txtTanCd").Text = "9999"
                           ' E0001 on the second line gives the 在庫管理不要 message.
                           SetCell(frm, 1, 2, "E0001")
                           SetCell(frm, 1, 7, 1D)
                           Save(frm)
                           ' The E0001 line is ticked for deletion, so when the minimum input date
                           ' is raised past the slip's date, only the date check is left to fail.
                           SetCell(frm, 1, 0, True)
                           TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '20270101' WHERE KAISYA_CD = @p0 AND PG_ID = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd)
                           Save(frm)
                           ' Lowered again before the asserts; Dispose writes the same value.
                           TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '20000101' WHERE KAISYA_CD = @p0 AND PG_ID = '' AND UNYO_KEY = 'INP_MIN_YMD'", TestEnv.KaiCd)
                           Assert.Equal("Add_2", Mode(frm))
                           Assert.Equal(0, NewSlips().Rows.Count)
                           Assert.Equal("明細を1行以上入力して下さい。 / 担当者を入力して下さい。 / この商品は在庫管理不要の商品です。 / 入出庫日には、入力可能年月日自(2027/01/01)以降の日付のみ入力可能です。", drv.AllMessages())

                           ' 出庫: an order No that no order has
                           drv.Messages.Clear()
                           ' F6 answered Yes discards the refused input and returns to the key,
                           ' ready for the issue slip.
                           drv.Answer(DialogResult.Yes)
                           Ui.PressKey(frm, Keys.F6)
                           Ui.PumpFor(100)
                           NewSlip(frm, 2, "txtSyuSoukoCd", "0001")
                           ' The order number field is visible for the issue kind, index 2.
                           Assert.True(Ctl(frm, "txtJyuNo").Visible)
                           Dim jyu As TextBox = CType(Ctl(frm, "txtJyuNo"), TextBox)
                           jyu.Focus()
                           jyu.Text = "987654"
                           jyu.Modified = True
                           ' Focus moves to the staff field, so the order number field is left as
                           ' a user would leave it.
                           Ctl(frm, "txtTanCd").Focus()
                           ' No quantity is entered; the assertion only needs the order-number
                           ' message to be among those shown.
                           SetCell(frm, 0, 2, "A0002")
                           Save(frm)
                           Assert.Contains("入力された受注Noは存在しません。", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub OrderNo_IsSavedOnTheLines_TheLookUpFindsTheSlipByIt_AndRemovingItClearsThem()
            ' An issue saved with order number 900001 stores 900001 in JDATA_NO of its line. In
            ' edit mode, F4 finds the slip through the look-up's 受注No condition. Clearing the
            ' field and saving sets JDATA_NO to 0 and JYU_NO to blank.
            WithScreen(Sub(frm, drv)
                           NewSlip(frm, 2, "txtSyuSoukoCd", "0001")
                           Dim jyu As TextBox = CType(Ctl(frm, "txtJyuNo"), TextBox)
                           jyu.Focus()
                           jyu.Text = "900001"
                           jyu.Modified = True
                           Ctl(frm, "txtTanCd").Focus()
                           SetCell(frm, 0, 2, "A0002")
                           SetCell(frm, 0, 7, 1D)
                           Save(frm)
                           Dim no As Object = NewSlips().Rows(0)("DATA_NO")
                           Dim sql As String = "SELECT JDATA_NO, JYU_NO FROM D42_NYUSYU_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1"
                           Assert.Equal(900001, CInt(TestEnv.Query(sql, TestEnv.KaiCd, no).Rows(0)("JDATA_NO")))
                           ' 修正: F4 with the look-up's 受注No condition picks the slip, then the order No is removed
                           Ui.PressKey(frm, Keys.F8)
                           drv.When(Of FRM_FK03_NSK)(Sub(d)
                                                         Ui.Member(Of Control)(d, "txtJyuNo").Text = "900001"
                                                         Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                                         Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                                         ' Takes the first search result, so the search for
                                                         ' 900001 must list this slip first.
                                                         grd.CurrentCell = grd.Rows(0).Cells(0)
                                                         Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.F5)
                                                     End Sub)
                           Ui.PressKey(Ctl(frm, "txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("Edit_2", Mode(frm))
                           jyu.Focus()
                           jyu.Text = ""
                           jyu.Modified = True
                           Ctl(frm, "txtTanCd").Focus()
                           Save(frm)
                           Assert.Equal("Edit_1", Mode(frm))
                           Dim bd As DataRow = TestEnv.Query(sql, TestEnv.KaiCd, no).Rows(0)
                           ' Saving with an empty order number clears both columns instead of
                           ' keeping the old order.
                           Assert.Equal(0, CInt(bd("JDATA_NO")))
                           Assert.Equal("", CStr(bd("JYU_NO")).Trim())
                       End Sub)
        End Sub

        <Fact>
        Public Sub StockWarning_AnIssueBelowTheMinimumAsksAndNoKeepsTheInput()
            ' The seed sets SAITEI_ZAI to 0. Issuing 100000 from 0001 takes stock far below that,
            ' whatever earlier slips moved. Answering No keeps Add_2 and saves nothing, and
            ' answering Yes saves the issue.
            WithScreen(Sub(frm, drv)
                           NewSlip(frm, 2, "txtSyuSoukoCd", "0001")
                           SetCell(frm, 0, 2, "A0001")
                           SetCell(frm, 0, 7, 100000D)
                           drv.Answer(DialogResult.No)
                           Save(frm)
                           Assert.Contains("最低在庫を割り込んでいます。", drv.AllMessages())
                           Assert.Equal("Add_2", Mode(frm))
                           Assert.Equal(0, NewSlips().Rows.Count)
                           drv.Answer(DialogResult.Yes)
                           Save(frm)
                           Assert.Equal(1, NewSlips().Rows.Count)
                           Assert.Equal("0001", CStr(NewSlips().Rows(0)("SYUSOUKO_CD")))
                       End Sub)
        End Sub

        <Fact>
        Public Sub GridKeys_CtrlIInsertsCtrlDMovesDownCtrlUMovesUp()
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F8)
                           TypeEnter(frm, "txtDenNo", CStr(C_SLIP))
                           Ui.CallPrivate(frm, "ShowEditor", 0, 2, True, False)
                           Dim ed As Control = Ui.Member(Of Control)(frm, "m_curEditor")
                           Ui.PressKey(ed, Keys.Control Or Keys.D)
                           Assert.Equal("A0002", Sheet(frm).Cells(0, 2).Text.Trim())
                           Assert.Equal("A0001", Sheet(frm).Cells(1, 2).Text.Trim())
                           ' The editor is read again after each key instead of keeping the
                           ' earlier reference.
                           ed = Ui.Member(Of Control)(frm, "m_curEditor")
                           Ui.PressKey(ed, Keys.Control Or Keys.U)
                           Assert.Equal("A0001", Sheet(frm).Cells(0, 2).Text.Trim())
                           ed = Ui.Member(Of Control)(frm, "m_curEditor")
                           Ui.PressKey(ed, Keys.Control Or Keys.I)
                           Assert.Equal(4, Sheet(frm).RowCount)
                           Assert.Equal("", Sheet(frm).Cells(0, 2).Text.Trim())
                           Assert.Equal("A0001", Sheet(frm).Cells(1, 2).Text.Trim())
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub ConcurrentChange_TheSaveSaysItWasInterrupted()
            ' CNTER is set to 0 before the seeded slip loads and raised by 1 after, so the stored
            ' counter no longer matches what the screen read. The save reports 割込み, stays in
            ' Edit_2 and leaves the stored quantity at 3.
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F8)
                           ' A known counter value before the load, because the seed insert gave
                           ' no value for CNTER.
                           TestEnv.Exec("UPDATE D41_NYUSYU_HD SET CNTER = 0 WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_SLIP)
                           TypeEnter(frm, "txtDenNo", CStr(C_SLIP))
                           ' Raised after the load, the way a save from another terminal would
                           ' raise it.
                           TestEnv.Exec("UPDATE D41_NYUSYU_HD SET CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_SLIP)
                           SetCell(frm, 0, 7, 9D)
                           Save(frm)
                           Assert.Contains("割込み", drv.AllMessages())
                           Assert.Equal("Edit_2", Mode(frm))
                           Assert.Equal(3D, CDec(Lines(C_SLIP).Rows(0)("SUR")))
                       End Sub)
        End Sub

    End Class

End Namespace
