Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D81

    ''' <summary>
    ''' 支払入力 (D81): the new slip's supplier step (ErrCheck_Add_1) into the input, the payment
    ''' lines through their floating editors (SpdInput_On_Denku: bill dates, offset customer, the fee
    ''' line), the way back to the supplier (SubModeInit), the payment offset that receipt entry starts
    ''' (SubModeDoujiSousai), the line kinds' list, F5 更新 of a new slip, F8 修正 / F9 削除 of a slip
    ''' read by its No (CLS_D81_Sha), then the checks and error paths that they rest on.
    ''' Suppliers D81S01..D81S04 of db/data.sql.
    ''' </summary>
    <Collection("D81")>
    Public Class D81Tests
        Implements IDisposable

        ''' <summary>
        ''' DATA_NO of the receipt header and line that the constructor inserts and Undo deletes;
        ''' the offset test passes it as text on the command line to name the receipt to offset.
        ''' </summary>
        Private Const C_NYK As Integer = 8190
        ''' <summary>
        ''' A field initializer, so the snapshot of the globals is taken before the constructor
        ''' below changes the start values; Dispose hands it back so this class's settings do not
        ''' reach other test classes.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>
        ''' xUnit builds a new instance for each test, so each test gets these start values, the
        ''' shared database connection, the company read and a fresh receipt.
        ''' </summary>
        Public Sub New()
            TestEnv.SetStartValues("TD81", "PCD81", "D81", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D81." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            FK01.gstrAddParam = New String() {"PCD81"}
            ' Undo runs first so that rows left by an earlier run that stopped early are gone
            ' before the insert below adds rows with the same DATA_NO.
            Undo()
            ' a receipt from T1001 with an offset line of 3,000 (the customer that D81S01 offsets against)
            TestEnv.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, SETL_YMD, MON_SIMYMD, DEN_YMD, DEN_NO, SEQSK_CD, TOKSK_CD, TAN_CD, JIGYOU_CD, SIME_YMD, TOTAL_KIN, LINE_CNT, INPMAN) VALUES (@p0, @p1, '20270331', '20261231', '20261210', @p1, 'T1001', 'T1001', '9999', '01', '20261231', 3000, 1, '9999')", TestEnv.KaiCd, C_NYK)
            ' The single offset line of 3,000 matches the header's TOTAL_KIN 3000 and LINE_CNT 1,
            ' and it is the amount the offset test expects in the first grid line.
            TestEnv.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, INPMAN) VALUES (@p0, @p1, 1, 1, '718', 3000, '9999')", TestEnv.KaiCd, C_NYK)
        End Sub

        ''' <summary>
        ''' Runs after each test: the rows go first, then the globals come back, so gstrAddParam
        ''' changed by a test does not outlive it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Puts back the master rows that single tests change: the manual numbering test sets
        ''' SAIBANHOU to 1 and the kind list test moves kind 310 to DEN_BNR_CD 'X'.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_NYK)
            TestEnv.Exec("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, C_NYK)
            TestEnv.Exec("UPDATE C03_SAIBAN SET SAIBANHOU = 4 WHERE KAISYA_CD = @p0 AND DEN_BNR = '3' AND KIKAN = ''", TestEnv.KaiCd)
            TestEnv.Exec("UPDATE C06_DENKU SET DEN_BNR_CD = '3' WHERE KAISYA_CD = @p0 AND DENKU_CD = '310'", TestEnv.KaiCd)
            ' the payments that the tests saved, with their history and totals
            For Each t As String In New String() {"D82_SHA_BD", "DR82_SHA_BD_LOG", "R21_SIRSHA", "R22_SIHA", "R24_SIRSHAMAE", "D81_SHA_HD", "DR81_SHA_HD_LOG"}
                ' Slips are found through the header history rather than D81_SHA_HD, because a
                ' deleted slip is no longer in the header but its history stays. The history table
                ' comes last in the list because it feeds the subquery; deleted earlier, it would
                ' leave the later tables' rows unmatched.
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM DR81_SHA_HD_LOG WHERE KAISYA_CD = @p0 AND SIRSK_CD LIKE 'D81S%')", TestEnv.KaiCd)
            Next
        End Sub

        ''' <summary>
        ''' Only D81S01's headers are read, with no order, and the tests take Rows(0) as the slip
        ''' they just saved; this holds because Undo empties them before each test and each test
        ''' saves one such slip.
        ''' </summary>
        Private Shared Function Slips() As DataTable
            Return TestEnv.Query("SELECT DATA_NO, DEN_NO, TOTAL_KIN, LINE_CNT, CNTER FROM D81_SHA_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'D81S01'", TestEnv.KaiCd)
        End Function

        ''' <summary>
        ''' Ordered by LINE_NO, so Rows(0) is the first line of the grid, for example 310 and 10,000
        ''' after AddSlip.
        ''' </summary>
        Private Shared Function Lines(ByVal PI_DataNo As Integer) As DataTable
            Return TestEnv.Query("SELECT MEI_SEQ, LINE_NO, DENKU_CD, KIN, KOZA_CD, TEG_YMD, FUR_YMD FROM D82_SHA_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_DataNo)
        End Function

        ''' <summary>The history headers' LOG_FL in order, and the count of the lines' history rows ("1 3 / 4").</summary>
        Private Shared Function History(ByVal PI_DataNo As Integer) As String
            ' Ordered by MNT_YMD and then LOG_FL, so an add followed by an edit on the same day
            ' reads "1 3". The edit test expects "1 3 / 4": the add wrote two line history rows
            ' and the edit wrote two more.
            Dim hd As DataTable = TestEnv.Query("SELECT LOG_FL FROM DR81_SHA_HD_LOG WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY MNT_YMD, LOG_FL", TestEnv.KaiCd, PI_DataNo)
            Dim bd As DataTable = TestEnv.Query("SELECT COUNT(*) FROM DR82_SHA_BD_LOG WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo)
            ' Each LOG_FL is trimmed so that padding in the stored value does not show in the
            ' joined text.
            Return String.Join(" ", hd.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)).Trim())) & " / " & CStr(bd.Rows(0)(0))
        End Function

        ''' <summary>新規 as a user enters it: D81S01, 振込 10,000 and 手形 5,000, F5.</summary>
        Private Shared Sub AddSlip(ByVal frm As FRM_D81_001)
            ' The supplier step fills the first line as 振込 with its account, so only its amount is
            ' set here; entering it adds the second row that the next two cells use.
            Supplier(frm, "D81S01")
            SetCell(frm, 0, 8, 10000D)
            ' The kind is set before the amount because choosing a kind fills the line (the bill's
            ' dates for 314), and the amount is what adds the next row.
            SetCell(frm, 1, 2, "314")
            SetCell(frm, 1, 8, 5000D)
            Ui.PressKey(frm, Keys.F5)
        End Sub

        ''' <summary>F8 / F9 and the slip's No with Enter.</summary>
        Private Shared Sub OpenSlip(ByVal frm As FRM_D81_001, ByVal PI_Key As Keys, ByVal PI_DenNo As String)
            ' The key switches the screen to edit or delete, and Return on txtDenNo reads the
            ' slip; unlike the D61 helper, no wait for a background save follows.
            Ui.PressKey(frm, PI_Key)
            Dim c As Control = Ctl(frm, "txtDenNo")
            c.Text = PI_DenNo
            Ui.PressKey(c, Keys.Return)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>
        ''' The form is shown, used and closed inside Ui.Run. The driver's Using encloses the Try,
        ''' so any question raised while the form closes is still taken by the driver. Close and
        ''' Dispose run in Finally, so a failing assertion does not leave the screen open for the
        ''' next test.
        ''' </summary>
        Private Shared Sub WithScreen(ByVal PI_Body As Action(Of FRM_D81_001, ModalDriver))
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim frm As New FRM_D81_001
                           Try
                               frm.Show()
                               ' Waits up to 20 seconds for the form to be visible with a handle,
                               ' then pumps 200 ms so messages posted while it showed are handled
                               ' before the test body starts.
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

        Private Shared Function Ctl(ByVal frm As Form, ByVal PI_Name As String) As Control
            Return Ui.Find(Of Control)(frm, PI_Name)
        End Function

        ''' <summary>
        ''' Reads the private field m_Mode by reflection; its ToString gives the mode's name, such
        ''' as Add_1 or DoujiSousai.
        ''' </summary>
        Private Shared Function Mode(ByVal frm As FRM_D81_001) As String
            Return Ui.Member(Of Object)(frm, "m_Mode").ToString()
        End Function

        ''' <summary>
        ''' The tests address the active sheet's cells by column: 2 kind, 3 account, 5 and 6 the
        ''' bill's dates, 7 account type, 8 amount, 11 customer name and 17 offset customer code.
        ''' </summary>
        Private Shared Function Sheet(ByVal frm As Form) As SheetView
            Return Ui.Find(Of FpSpread)(frm, "spd1").ActiveSheet
        End Function

        ''' <summary>
        ''' Return runs the supplier step. A refusal leaves the mode at Add_1, and its message is
        ''' collected by the ModalDriver rather than shown.
        ''' </summary>
        Private Shared Sub Supplier(ByVal frm As Form, ByVal PI_Cd As String)
            Dim c As Control = Ctl(frm, "txtSirskCd")
            c.Focus()
            c.Text = PI_Cd
            Ui.PressKey(c, Keys.Return)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>Enters a value in a payment line's cell through its floating editor.</summary>
        Private Shared Sub SetCell(ByVal frm As FRM_D81_001, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
            ' ShowEditor opens the floating editor of that cell, which the form keeps in
            ' m_curEditor; the value then goes in by editor type, and HideEditor ends the edit so
            ' the form handles the entry.
            Ui.CallPrivate(frm, "ShowEditor", PI_Row, PI_Col)
            Dim ed As Control = Ui.Member(Of Control)(frm, "m_curEditor")
            Assert.NotNull(ed)
            ' Modified is set on each kind of editor, just as typing would set it, so the form
            ' takes the value as entered by the user.
            If TypeOf ed Is Ctl_GcColorNum Then
                CType(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
                CType(ed, Ctl_GcColorNum).Modified = True
            ElseIf TypeOf ed Is Ctl_GcColorCombo Then
                Dim cbo As Ctl_GcColorCombo = CType(ed, Ctl_GcColorCombo)
                ' A kind is chosen by the item whose Tag equals the value, for example "314".
                ' There is no Exit, so if two items match, the last one wins; if none matches, the
                ' selection stays as it was.
                For i As Integer = 0 To cbo.Items.Count - 1
                    If CStr(cbo.Items(i).Tag) = CStr(PI_Value) Then cbo.SelectedIndex = i
                Next
                cbo.Modified = True
            Else
                ed.Text = CStr(PI_Value)
                CType(ed, TextBox).Modified = True
            End If
            Ui.CallPrivate(frm, "HideEditor", False)
        End Sub

        ''' <summary>
        ''' In Add_1 the slip No is already filled because Undo sets SAIBANHOU to 4 for DEN_BNR '3'.
        ''' After the supplier's Enter, the screen shows the supplier's terms and one line of the
        ''' default kind.
        ''' </summary>
        <Fact>
        Public Sub NewSlip_TheSuppliersEnterOpensTheInputWithItsTermsAndAFirstLine()
            WithScreen(Sub(frm, drv)
                           Assert.Equal("Add_1", Mode(frm))
                           Assert.NotEqual("", Ctl(frm, "txtDenNo").Text)
                           Supplier(frm, "D81S01")
                           Assert.Equal("Add_2", Mode(frm))
                           Assert.Equal("支払テスト工業株式会社", Ctl(frm, "lblSirskNm").Text.Trim())
                           Assert.Equal("90日", Ctl(frm, "lblTegataSite").Text)
                           Assert.Equal("先方負担", Ctl(frm, "lblTesuuryoFl").Text)
                           Assert.Equal(Date.Today.ToString("yyyyMMdd"), Ctl(frm, "txtDenYmd").Text)
                           Assert.Equal(1, Sheet(frm).RowCount)
                           Assert.Equal("振込", Sheet(frm).Cells(0, 2).Text)
                           Assert.Equal("みずほ銀行本店", Sheet(frm).Cells(0, 3).Text)
                           Assert.Equal("当座", Sheet(frm).Cells(0, 7).Text)
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        ''' <summary>
        ''' Five suppliers each give one message, and the mode stays Add_1. D81S02's message is a
        ''' question: left unanswered it stops the step, and the second time, with Yes queued, the
        ''' step goes on to Add_2.
        ''' </summary>
        <Fact>
        Public Sub SupplierStep_Checks()
            WithScreen(Sub(frm, drv)
                           Supplier(frm, "")
                           Supplier(frm, "ZZZZ")
                           Supplier(frm, "D81S03")
                           Supplier(frm, "D81S02")
                           Supplier(frm, "D81S04")
                           Assert.Equal("Add_1", Mode(frm))
                           Assert.Equal(5, drv.Messages.Count)
                           Assert.Equal("仕入先コードを入力して下さい。", drv.Messages(0))
                           Assert.Equal("入力された仕入先コードは存在しません。", drv.Messages(1))
                           Assert.StartsWith("入力された支払先は使用区分が「使用しない」", drv.Messages(2))
                           Assert.StartsWith("入力された支払先は仕入先登録時に支払先として設定されていません。", drv.Messages(3))
                           Assert.StartsWith("この支払先は仕入先登録時に現金仕入に設定されているため、", drv.Messages(4))
                           ' answered Yes, the payee question lets the slip go on
                           drv.Answer(DialogResult.Yes)
                           Supplier(frm, "D81S02")
                           Assert.Equal("Add_2", Mode(frm))
                       End Sub)
        End Sub

        <Fact>
        Public Sub SupplierStep_ManualNumberingAsksForTheSlipNo_AndAnExistingNoAsks()
            ' With SAIBANHOU 1 the No starts empty, so the first Enter asks for it; 8101 is then
            ' an existing No, and the question it raises gets no Yes, so the mode stays Add_1.
            TestEnv.Exec("UPDATE C03_SAIBAN SET SAIBANHOU = 1 WHERE KAISYA_CD = @p0 AND DEN_BNR = '3' AND KIKAN = ''", TestEnv.KaiCd)
            WithScreen(Sub(frm, drv)
                           Assert.Equal("", Ctl(frm, "txtDenNo").Text)
                           Supplier(frm, "D81S01")
                           Ctl(frm, "txtDenNo").Text = "8101"
                           Supplier(frm, "D81S01")
                           Assert.Equal("Add_1", Mode(frm))
                           Assert.Equal("伝票Noを入力して下さい。 / 入力された伝票Noは既に存在していますが、" & vbCrLf & "この伝票Noで新規伝票の作成を続行しますか？", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub Lines_KindFillsTheLine_BillDatesOffsetCustomerFeeLineAndTotal()
            ' Traced: 30,000 on the 手形 line and 2,000 on the 相殺 line give the total 32,000. The
            ' bill's due date is the slip's date plus 90 days, the supplier's 90日 term.
            WithScreen(Sub(frm, drv)
                           Supplier(frm, "D81S01")
                           Dim denYmd As Date = Date.Today
                           ' 手形: the account stays, the bill is dated the slip's day, due 90 days later
                           SetCell(frm, 0, 2, "314")
                           Assert.Equal("手形", Sheet(frm).Cells(0, 2).Text)
                           Assert.Equal(denYmd.ToString("yyyyMMdd"), SpdComm.GetCellValue_Date(Sheet(frm), 0, 5))
                           Assert.Equal(denYmd.AddDays(90).ToString("yyyyMMdd"), SpdComm.GetCellValue_Date(Sheet(frm), 0, 6))
                           SetCell(frm, 0, 8, 30000D)
                           Assert.Equal(2, Sheet(frm).RowCount)
                           ' 相殺: no account, the supplier's offset customer
                           SetCell(frm, 1, 2, "318")
                           Assert.Equal("", Sheet(frm).Cells(1, 3).Text)
                           Assert.Equal("T1001", Sheet(frm).Cells(1, 17).Text)
                           Assert.Equal("テスト商店", Sheet(frm).Cells(1, 11).Text)
                           SetCell(frm, 1, 8, 2000D)
                           Assert.Equal("32,000", Ctl(frm, "lblTotalKin").Text)
                           ' 振込 with FB and the fee borne by the supplier: a fee line follows
                           CType(Ctl(frm, "chkFbFl"), CheckBox).Checked = True
                           SetCell(frm, 2, 8, 10000D)
                           Assert.Equal("振込", Sheet(frm).Cells(2, 2).Text)
                           Assert.Equal("振込手数料", Sheet(frm).Cells(3, 2).Text)
                           Assert.True(frm.btnF5.Enabled)
                           Assert.Equal("", drv.AllMessages())
                       End Sub)
        End Sub

        ''' <summary>
        ''' The saved total 15,000 is the 10,000 振込 plus the 5,000 手形. After F5 the screen returns
        ''' to Add_1, and the history holds one header row with flag 1 and two line rows.
        ''' </summary>
        <Fact>
        Public Sub NewSlip_F5_SavesThePaymentOfTwoLinesWithItsHistory()
            WithScreen(Sub(frm, drv)
                           Dim denNo As String = Ctl(frm, "txtDenNo").Text
                           AddSlip(frm)
                           Assert.Equal("", drv.AllMessages())
                           Assert.Equal("Add_1", Mode(frm))
                           Dim hd As DataRow = Slips().Rows(0)
                           Assert.Equal(denNo, CStr(hd("DEN_NO")))
                           Assert.Equal(15000D, CDec(hd("TOTAL_KIN")))
                           Assert.Equal(2, CInt(hd("LINE_CNT")))
                           Dim bd As DataTable = Lines(CInt(hd("DATA_NO")))
                           Assert.Equal(2, bd.Rows.Count)
                           Assert.Equal("310:10000:0000001", bd.Rows(0)("DENKU_CD").ToString() & ":" & bd.Rows(0)("KIN").ToString() & ":" & bd.Rows(0)("KOZA_CD").ToString())
                           Assert.Equal("314", CStr(bd.Rows(1)("DENKU_CD")))
                           ' issued on the slip's day (FUR_YMD), due 90 days later (TEG_YMD)
                           Assert.Equal(Date.Today.ToString("yyyyMMdd"), CStr(bd.Rows(1)("FUR_YMD")))
                           Assert.Equal(Date.Today.AddDays(90).ToString("yyyyMMdd"), CStr(bd.Rows(1)("TEG_YMD")))
                           Assert.Equal("1 / 2", History(CInt(hd("DATA_NO"))))
                       End Sub)
        End Sub

        ''' <summary>
        ''' Edit shows the two saved lines plus one more row, three in all. Changing 10,000 to
        ''' 12,000 gives 17,000, CNTER goes to 1, and the history becomes "1 3 / 4".
        ''' </summary>
        <Fact>
        Public Sub EditSlip_F8_ReadsTheSlipByItsNo_AndSavesTheChangeAsASecondVersion()
            WithScreen(Sub(frm, drv)
                           AddSlip(frm)
                           Dim hd As DataRow = Slips().Rows(0)
                           OpenSlip(frm, Keys.F8, CStr(hd("DEN_NO")))
                           Assert.Equal("Edit_2", Mode(frm))
                           Assert.Equal("D81S01", Ctl(frm, "txtSirskCd").Text)
                           Assert.Equal(3, Sheet(frm).RowCount)
                           Assert.Equal("手形", Sheet(frm).Cells(1, 2).Text)
                           Assert.Equal(Date.Today.ToString("yyyyMMdd"), SpdComm.GetCellValue_Date(Sheet(frm), 1, 5))
                           Assert.Equal(Date.Today.AddDays(90).ToString("yyyyMMdd"), SpdComm.GetCellValue_Date(Sheet(frm), 1, 6))
                           Assert.Equal("15,000", Ctl(frm, "lblTotalKin").Text)
                           SetCell(frm, 0, 8, 12000D)
                           Ui.PressKey(frm, Keys.F5)
                           Assert.Equal("", drv.AllMessages())
                           Assert.Equal("Edit_1", Mode(frm))
                           Dim after As DataRow = Slips().Rows(0)
                           Assert.Equal(17000D, CDec(after("TOTAL_KIN")))
                           Assert.Equal(1, CInt(after("CNTER")))
                           Dim bd As DataTable = Lines(CInt(hd("DATA_NO")))
                           Assert.Equal("1:12000 2:5000", String.Join(" ", bd.Rows.Cast(Of DataRow)().Select(Function(r) r("MEI_SEQ").ToString() & ":" & r("KIN").ToString())))
                           Assert.Equal("1 3 / 4", History(CInt(hd("DATA_NO"))))
                       End Sub)
        End Sub

        ''' <summary>
        ''' Delete shows only the two saved lines. After F5 the header and lines are gone, while the
        ''' history gains a header row with flag 4 and two line rows, giving "1 4 / 4".
        ''' </summary>
        <Fact>
        Public Sub DeleteSlip_F9_RemovesTheSlipAndKeepsItAsDeletedInTheHistory()
            WithScreen(Sub(frm, drv)
                           AddSlip(frm)
                           Dim hd As DataRow = Slips().Rows(0)
                           OpenSlip(frm, Keys.F9, CStr(hd("DEN_NO")))
                           Assert.Equal("Delete_2", Mode(frm))
                           Assert.Equal(2, Sheet(frm).RowCount)
                           Ui.PressKey(frm, Keys.F5)
                           Assert.Equal("", drv.AllMessages())
                           Assert.Equal("Delete_1", Mode(frm))
                           Assert.Equal(0, Slips().Rows.Count)
                           Assert.Equal(0, Lines(CInt(hd("DATA_NO"))).Rows.Count)
                           Assert.Equal("1 4 / 4", History(CInt(hd("DATA_NO"))))
                       End Sub)
        End Sub

        ''' <summary>
        ''' An unknown No leaves Edit_1. F7 then starts a new slip so AddSlip can run. Raising
        ''' CNTER, as another terminal's save would, makes F5 refuse the change: the mode stays
        ''' Edit_2 and the line keeps 10,000 instead of 9,000.
        ''' </summary>
        <Fact>
        Public Sub Slip_AnUnknownNoIsRefused_AndASlipChangedElsewhereIsNotSaved()
            WithScreen(Sub(frm, drv)
                           OpenSlip(frm, Keys.F8, "99999999")
                           Assert.Equal("Edit_1", Mode(frm))
                           Assert.Equal("入力された伝票Noは存在しません。", drv.AllMessages())
                           drv.Messages.Clear()
                           Ui.PressKey(frm, Keys.F7)
                           AddSlip(frm)
                           Dim hd As DataRow = Slips().Rows(0)
                           OpenSlip(frm, Keys.F8, CStr(hd("DEN_NO")))
                           SetCell(frm, 0, 8, 9000D)
                           ' another terminal saves the slip in between
                           TestEnv.Exec("UPDATE D81_SHA_HD SET CNTER = CNTER + 1 WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, CInt(hd("DATA_NO")))
                           Ui.PressKey(frm, Keys.F5)
                           Assert.StartsWith("対象の支払データに対して、他処理から更新処理が行われています。", drv.AllMessages())
                           Assert.Equal("Edit_2", Mode(frm))
                           Assert.Equal(10000D, CDec(Lines(CInt(hd("DATA_NO"))).Rows(0)("KIN")))
                       End Sub)
        End Sub

        ''' <summary>
        ''' F6 goes back without a question while nothing is entered. After an amount, the first
        ''' answer No keeps Add_2, and the second answer Yes clears the grid, so the same question
        ''' appears twice in the messages.
        ''' </summary>
        <Fact>
        Public Sub BackToTheSupplier_AsksWhenSomethingWasEntered()
            WithScreen(Sub(frm, drv)
                           Supplier(frm, "D81S01")
                           ' nothing entered yet: back without a question
                           Ui.PressKey(frm, Keys.F6)
                           Assert.Equal("Add_1", Mode(frm))
                           Supplier(frm, "D81S01")
                           SetCell(frm, 0, 8, 5000D)
                           drv.Answer(DialogResult.No)
                           Ui.PressKey(frm, Keys.F6)
                           Assert.Equal("Add_2", Mode(frm))
                           drv.Answer(DialogResult.Yes)
                           Ui.PressKey(frm, Keys.F6)
                           Assert.Equal("Add_1", Mode(frm))
                           Assert.Equal(0, Sheet(frm).RowCount)
                           Assert.Equal("入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？ / 入力内容を破棄し、仕入先指定へ戻ります。よろしいですか？", drv.AllMessages())
                       End Sub)
        End Sub

        <Fact>
        Public Sub PaymentOffset_ReceiptEntrysCommandLineOpensTheOffsetOfTheReceipt()
            ' Command line: after PCD81 and "0" come the mode's name, the receipt's DATA_NO and
            ' the supplier. The expected slip date, closing date, person and single 3,000 offset
            ' line are the receipt's values inserted by the constructor.
            FK01.gstrAddParam = New String() {"PCD81", "0", "入金同時支払相殺", CStr(C_NYK), "D81S01"}
            WithScreen(Sub(frm, drv)
                           Assert.Equal("DoujiSousai", Mode(frm))
                           Assert.Equal("入金同時支払相殺入力", frm.lblFrmTitle.Text)
                           Assert.Equal(New Date(2026, 12, 10), CType(Ctl(frm, "txtDenYmd"), GrapeCity.Win.Editors.GcDate).Value.Value)
                           Assert.Equal(New Date(2026, 12, 31), CType(Ctl(frm, "txtSimeYmd"), GrapeCity.Win.Editors.GcDate).Value.Value)
                           Assert.Equal("9999", Ctl(frm, "txtTanCd").Text)
                           Assert.Equal(1, Sheet(frm).RowCount)
                           Assert.Equal("相殺", Sheet(frm).Cells(0, 2).Text)
                           Assert.Equal(3000D, SpdComm.GetCellValue_Decimal(Sheet(frm), 0, 8))
                           Assert.Equal("T1001", Sheet(frm).Cells(0, 17).Text)
                           ' F5 registers the offset at once and closes the screen
                           Ui.PressKey(frm, Keys.F5)
                           Assert.Equal("", drv.AllMessages())
                           ' F5 in this mode saves and hides the screen; WithScreen's Finally
                           ' still closes and disposes it.
                           Assert.False(frm.Visible)
                           Dim bd As DataTable = Lines(CInt(Slips().Rows(0)("DATA_NO")))
                           Assert.Equal("318:3000", bd.Rows(0)("DENKU_CD").ToString() & ":" & bd.Rows(0)("KIN").ToString())
                       End Sub)
            ' An unknown supplier ends in InitErr, with the code in the message and without the
            ' hint to use the menu; an unknown receipt No, tried next, does show that hint.
            FK01.gstrAddParam = New String() {"PCD81", "0", "入金同時支払相殺", CStr(C_NYK), "ZZZZ"}
            WithScreen(Sub(frm, drv)
                           Assert.Equal("InitErr", Mode(frm))
                           Assert.StartsWith("入金同時支払相殺入力を開始できませんでした。" & vbCrLf & "（仕入先コード＝ ZZZZ）", drv.AllMessages())
                           Assert.DoesNotContain("メニューから支払入力を開き", drv.AllMessages())
                       End Sub)
            FK01.gstrAddParam = New String() {"PCD81", "0", "入金同時支払相殺", "987654", "D81S01"}
            WithScreen(Sub(frm, drv)
                           Assert.Equal("InitErr", Mode(frm))
                           Assert.Contains("メニューから支払入力を開き", drv.AllMessages())
                       End Sub)
        End Sub

        ''' <summary>
        ''' After D81S02's payee question is answered Yes, kind 311 stays in the list but is hidden.
        ''' F6 returns to the supplier step with nothing entered, so no question is asked.
        ''' </summary>
        <Fact>
        Public Sub KindList_HidesTheFeeWhenWeBearIt_AndAMissingKindIsASystemError()
            WithScreen(Sub(frm, drv)
                           drv.Answer(DialogResult.Yes)
                           Supplier(frm, "D81S02")
                           Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(frm, "cboEditor_Denku")
                           For i As Integer = 0 To cbo.Items.Count - 1
                               If CStr(cbo.Items(i).Tag) = "311" Then Assert.False(cbo.Items(i).Visible)
                           Next
                           Ui.PressKey(frm, Keys.F6)
                           ' Moving kind 310 out of DEN_BNR_CD '3' leaves the kind master short
                           ' for this screen, so the supplier step stops with a system error and
                           ' stays at Add_1; Undo sets it back.
                           TestEnv.Exec("UPDATE C06_DENKU SET DEN_BNR_CD = 'X' WHERE KAISYA_CD = @p0 AND DENKU_CD = '310'", TestEnv.KaiCd)
                           drv.Messages.Clear()
                           Supplier(frm, "D81S01")
                           Assert.Equal("Add_1", Mode(frm))
                           Assert.Equal("システムエラーです。" & vbCrLf & "（伝区マスタのデータが不足しています。）", drv.AllMessages())
                       End Sub)
        End Sub

        ''' <summary>
        ''' ProcessDialogKey returns True for Tab, which means the form handled the key; focus
        ''' leaves both the floating editor and the grid instead of moving to another cell.
        ''' </summary>
        <Fact>
        Public Sub TabInAnEditor_LeavesTheGrid()
            WithScreen(Sub(frm, drv)
                           Supplier(frm, "D81S01")
                           Dim ed As Control = Ui.Member(Of Control)(frm, "m_curEditor")
                           Assert.NotNull(ed)
                           ed.Focus()
                           Assert.True(CBool(Ui.CallPrivate(frm, "ProcessDialogKey", Keys.Tab)))
                           Assert.False(ed.Focused)
                           Assert.False(Ui.Find(Of FpSpread)(frm, "spd1").ContainsFocus)
                       End Sub)
        End Sub

    End Class

End Namespace
