Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F70

    ''' <summary>
    ''' コード変更 (F70): a customer code changed by hand input (F5, the question answered) in the
    ''' master and the slips, its history (F10), and the mistakes the screen checks. Its own rows:
    ''' customer T70A with slip 970001; T70B / T70C are the new codes.
    ''' </summary>
    <Collection("F70")>
    Public Class F70Tests
        Implements IDisposable

        ''' <summary>
        ''' A snapshot of the globals is taken per test instance. Dispose restores it after Undo.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>
        ''' Each test starts from the same state. The constructor sets the F70 start values with a
        ''' per-process temp folder, points the ini path at FkHb_F70.ini, uses TestEnv.Db as the
        ''' main connection and reads the company, then seeds the test rows.
        ''' </summary>
        Public Sub New()
            TestEnv.SetStartValues("TF70", "PCF70", "F70", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F70." & Process.GetCurrentProcess().Id))
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_F70.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo runs before the inserts so that rows left by an interrupted run do not collide
            ' with them.
            Undo()
            Dim kai As String = TestEnv.KaiCd
            ' T70A is its own billing customer (SEQSK_CD equals TOKSK_CD) with OYA_FL 1.
            TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, INPMAN) VALUES (@p0, 'T70A', N'変更得意先', N'変更', 'T70A', 1, '9999')", kai)
            ' Slip 970001 refers to T70A in both SEQSK_CD and TOKSK_CD. A change of the customer
            ' code therefore has a slip it must reach.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, SEQSK_CD, TOKSK_CD) VALUES (@p0, 970001, '20261201', 'T70A', 'T70A')", kai)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Undo clears what the test changed before the globals are restored.
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Undo deletes by both the old and the new codes, because after a successful change only
        ''' the new code exists. It covers customers T70A–T70C, slip 970001, direct-ship codes
        ''' T70D/T70E, category codes T7A/T7B, the F70 history rows in C15_UNYO and terminal TF70's
        ''' row in C14_ACTIVE_PG.
        ''' </summary>
        Private Shared Sub Undo()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('T70A', 'T70B', 'T70C')", kai)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 970001", kai)
            TestEnv.Exec("DELETE FROM M34_CHOKUSOSAKI WHERE KAISYA_CD = @p0 AND CHOKUSO_CD IN ('T70D', 'T70E')", kai)
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'F70'", kai)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TF70'", kai)
            TestEnv.Exec("DELETE FROM M51_HIN_BNR WHERE KAISYA_CD = @p0 AND HIN_BNR_KBN = '1' AND HIN_BNR_CD IN ('T7A', 'T7B')", kai)
        End Sub

        Private Shared Function Count(ByVal PI_Sql As String) As Integer
            Return CInt(TestEnv.Query(PI_Sql, TestEnv.KaiCd).Rows(0)(0))
        End Function

        ''' <summary>Opens the screen on 得意先コード, types the codes, presses F5 and answers the question; then runs PI_After on the screen; returns the messages.</summary>
        Private Shared Function ChangeCustomer(ByVal PI_Old As String, ByVal PI_New As String, Optional ByVal PI_After As Action(Of FRM_F70_001, ModalDriver) = Nothing) As String
            ' msgs is declared outside Ui.Run so that the lambda can hand the messages back after
            ' the UI thread work ends.
            Dim msgs As String = ""
            Ui.Run(Sub()
                       ' Using disposes the driver and the form even when a step inside throws.
                       Using drv As New ModalDriver, frm As New FRM_F70_001
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           Ui.Find(Of Control)(frm, "txtOldCd").Text = PI_Old
                           Ui.Find(Of Control)(frm, "txtNewCd").Text = PI_New
                           ' Two answers are queued before F5: Yes for the confirmation question
                           ' and OK for the box that follows it.
                           drv.Answer(DialogResult.Yes, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           ' The screen is disabled while the change runs. Enabled turning true
                           ' again marks the end, with a limit of 60 seconds.
                           Ui.Pump(Function() frm.Enabled, 60000, "the change")
                           ' PI_After runs while the screen is still open and before Check. Any
                           ' boxes it raises therefore go through the same driver.
                           If PI_After IsNot Nothing Then PI_After(frm, drv)
                           drv.Check()
                           ' AllMessages gathers the text of every box shown. The tests search it
                           ' with Contains rather than matching one box.
                           msgs = drv.AllMessages()
                           frm.Close()
                       End Using
                   End Sub)
            Return msgs
        End Function

        <Fact>
        Public Sub F5_HandInput_ChangesTheCustomerCodeInTheMasterAndTheSlips_F10ShowsIt()
            Dim hist As New List(Of String)
            ' otherRows starts at -1, so the later check for 0 also proves that the history
            ' handler ran.
            Dim otherRows As Integer = -1
            Dim msgs As String = ChangeCustomer("T70A", "T70B",
                Sub(frm, drv)
                    ' The handler is registered before F10 is pressed because the history screen
                    ' is modal and blocks until it is closed.
                    drv.When(Of FRM_F70_002)(Sub(d)
                                                 Dim cbo As ComboBox = Ui.Find(Of ComboBox)(d, "cboTaisyo")
                                                 Dim grd As DataGridView = Ui.Find(Of DataGridView)(d, "grdRireki")
                                                 ' Selecting index 1 fills grdRireki. Each row is
                                                 ' flattened as "cell0 | cell1 | cell2" for the Like
                                                 ' match below.
                                                 cbo.SelectedIndex = 1
                                                 For Each r As DataGridViewRow In grd.Rows
                                                     hist.Add(CStr(r.Cells(0).Value) & " | " & CStr(r.Cells(1).Value) & " | " & CStr(r.Cells(2).Value))
                                                 Next
                                                 ' Index 2 is another target. Since only a customer
                                                 ' code changed, its list should be empty.
                                                 cbo.SelectedIndex = 2
                                                 otherRows = grd.Rows.Count
                                                 d.Close()
                                             End Sub)
                    Ui.PressKey(frm, Keys.F10)
                    Ui.PumpFor(100)
                End Sub)
            Assert.Contains("変更しました", msgs)
            ' After the change the master holds T70B instead of T70A, and the slip follows.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T70A'"))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T70B'"))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 970001 AND TOKSK_CD = 'T70B'"))
            ' The operator's name is read from M29_TANTO and trimmed, because the history shows
            ' the name in place of the code.
            Dim tanNm As String = CStr(TestEnv.Query("SELECT TAN_NM FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", TestEnv.KaiCd, TestEnv.InpMan).Rows(0)(0)).Trim
            ' The pattern expects digits in the form ####/##/## ##:##:##, then the operator's
            ' name. After that come a cell holding T70A before T70B and a cell starting with the
            ' customer's name. On failure, all rows are shown, separated by " / ".
            Assert.True(hist.Exists(Function(h) h Like "####/##/## ##:##:## " & tanNm & " | *T70A*T70B* | 変更得意先*"), String.Join(" / ", hist))
            Assert.Equal(0, otherRows)
        End Sub

        <Fact>
        Public Sub F5_DirectShipCode_HistoryKeepsBothNameParts()
            ' The direct-ship code has two name parts, so the history can be checked for keeping
            ' both.
            TestEnv.Exec("INSERT INTO M34_CHOKUSOSAKI (KAISYA_CD, SIRSK_CD, CHOKUSO_CD, CHOKUSO_NM1, CHOKUSO_NM2, CHOKUSO_RM) VALUES (@p0, '', 'T70D', N'直送名一', N'直送名二', N'直送')", TestEnv.KaiCd)
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using drv As New ModalDriver, frm As New FRM_F70_001
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           ' The test relies on index 5 of the target list being the direct-ship
                           ' code. The history query's 直送先コード prefix confirms this.
                           Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTaisyo").SelectedIndex = 5
                           Ui.Find(Of Control)(frm, "txtOldCd").Text = "T70D"
                           Ui.Find(Of Control)(frm, "txtNewCd").Text = "T70E"
                           drv.Answer(DialogResult.Yes, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           Ui.Pump(Function() frm.Enabled, 60000, "the change")
                           drv.Check()
                           msgs = drv.AllMessages()
                           frm.Close()
                       End Using
                   End Sub)
            Assert.Contains("変更しました", msgs)
            ' The history query expects exactly one row, whose BIKOU_2 joins the two name parts
            ' with a space.
            Dim hist As DataTable = TestEnv.Query("SELECT BIKOU_2 FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'F70' AND UNYO_VAL LIKE N'直送先コード%'", TestEnv.KaiCd)
            Assert.Equal(1, hist.Rows.Count)
            Assert.Equal("直送名一 直送名二", CStr(hist.Rows(0)(0)).Trim)
        End Sub

        <Fact>
        Public Sub DirectShipLookup_FirstSortTypeListsCodesAscending()
            ' Both codes are inserted with an empty SIRSK_CD.
            For Each cd As String In New String() {"T70D", "T70E"}
                TestEnv.Exec("INSERT INTO M34_CHOKUSOSAKI (KAISYA_CD, SIRSK_CD, CHOKUSO_CD, CHOKUSO_NM1) VALUES (@p0, '', @p1, N'直送')", TestEnv.KaiCd, cd)
            Next
            Dim codes As New List(Of String)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' The handler is set before the call because the lookup opens modally
                           ' from FK02_Search_Chokuso.
                           drv.When(Of FRM_FK02_001)(
                               Sub(d)
                                   ' Sort type 0 is chosen and F4 pressed. The list is filled only
                                   ' by the search.
                                   Ui.Find(Of Ctl_GcColorCombo)(d, "cboSortType").SelectedIndex = 0
                                   Ui.Find(Of Button)(d, "btnSearchF4").PerformClick()
                                   Dim spd As FarPoint.Win.Spread.FpSpread = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(d, "spdMain")
                                   ' The rows are read only once the search has filled the sheet.
                                   Ui.Pump(Function() spd.ActiveSheet.RowCount > 0, 10000, "the lookup's list")
                                   For r As Integer = 0 To spd.ActiveSheet.RowCount - 1
                                       codes.Add(spd.ActiveSheet.Cells(r, 0).Text.Trim())
                                   Next
                                   d.Close()
                               End Sub)
                           FK02.FK02_Search_Chokuso("", "", True)
                           drv.Check()
                       End Using
                   End Sub)
            ' IndexOf returns -1 for a missing code, so the first condition fails if T70D is
            ' absent. The second condition requires T70D to come before T70E.
            Assert.True(codes.IndexOf("T70D") >= 0 AndAlso codes.IndexOf("T70D") < codes.IndexOf("T70E"), String.Join(" ", codes))
        End Sub

        <Fact>
        Public Sub F5_Mistakes_GiveTheirMessagesAndChangeNothing()
            ' T70C is made to exist so that the second attempt hits the code-in-use check.
            TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, INPMAN) VALUES (@p0, 'T70C', N'既存', N'既存', 'T70C', 1, '9999')", TestEnv.KaiCd)
            Assert.Contains("旧コードと新コードが同じです", ChangeCustomer("T70A", "T70A"))
            Assert.Contains("指定された新コードは既に使用されています。別のコードを指定してください", ChangeCustomer("T70A", "T70C"))
            ' After both refused attempts T70A is still present, so nothing was changed.
            Assert.Equal(1, Count("SELECT COUNT(*) FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T70A'"))
        End Sub

        <Fact>
        Public Sub F5_FromAFile_ChangesACategory1Code()
            TestEnv.Exec("INSERT INTO M51_HIN_BNR (KAISYA_CD, HIN_BNR_KBN, HIN_BNR_CD1, HIN_BNR_CD2, HIN_BNR_CD, HIN_BNR_NM) VALUES (@p0, '1', '', '', 'T7A', N'変更分類')", TestEnv.KaiCd)
            ' A GUID in the name keeps runs from sharing the input file.
            Dim inFile As String = Path.Combine(Path.GetTempPath(), "F70_" & Guid.NewGuid().ToString("N") & ".txt")
            ' The file has one line with the old and new codes separated by a tab. chkSkipFirst is
            ' unchecked below so that this only line is not skipped.
            File.WriteAllText(inFile, "T7A" & vbTab & "T7B" & vbCrLf)
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using drv As New ModalDriver, frm As New FRM_F70_001
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           ' The test relies on index 12 being category 1. The asserts on
                           ' HIN_BNR_KBN '1' check the result.
                           Ui.Find(Of Ctl_GcColorCombo)(frm, "cboTaisyo").SelectedIndex = 12
                           Ui.Find(Of RadioButton)(frm, "radConvImport").Checked = True
                           Ui.Find(Of CheckBox)(frm, "chkSkipFirst").Checked = False
                           drv.Answer(DialogResult.Yes, DialogResult.OK)
                           ' The file-dialog driver is scoped to the F5 run, so the dialog opened
                           ' by the import is answered with inFile.
                           Using dlg As New LG83.FileDialogDriver(inFile)
                               Ui.PressKey(frm, Keys.F5)
                               Ui.Pump(Function() frm.Enabled, 60000, "the change")
                           End Using
                           drv.Check()
                           msgs = drv.AllMessages()
                           frm.Close()
                       End Using
                   End Sub)
            Assert.Contains("変更しました", msgs)
            ' T7A is gone and T7B exists under category 1.
            Assert.Equal(0, Count("SELECT COUNT(*) FROM M51_HIN_BNR WHERE KAISYA_CD = @p0 AND HIN_BNR_KBN = '1' AND HIN_BNR_CD = 'T7A'"))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM M51_HIN_BNR WHERE KAISYA_CD = @p0 AND HIN_BNR_KBN = '1' AND HIN_BNR_CD = 'T7B'"))
        End Sub

    End Class

End Namespace
