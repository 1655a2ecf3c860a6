Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F24

    ''' <summary>
    ''' 会計大臣連携設定 (F24, C#): its start from the menu's command line, the sales journals made on
    ''' the screen (F5) from the October slips of db/data.sql (24001 booked 10,000 + 1,000; 24002 sent
    ''' then changed, 8,000 + 800 sent; 24003 sent then deleted, 3,000 + 300), then the rules.
    ''' </summary>
    <Collection("F24")>
    Public Class F24Tests
        Implements IDisposable

        ''' <summary>
        ''' One connection, made by the first test and shared by all instances.
        ''' </summary>
        Private Shared m_main As Com01
        ''' <summary>
        ''' Saved before the constructor body changes the globals; Dispose restores them.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The process id keeps the work folder per process.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F24." & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(work)
            TestEnv.SetStartValues("TF24", "PCF24", "F24", TestEnv.BinDir, work)
            ' Connects only once per class.
            If m_main Is Nothing Then m_main = TestEnv.Connect()
            ' Reassigned on every test after the previous restore.
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' F24 fills only the sales work table, so only that one is emptied.
            TestEnv.Exec("DELETE FROM WF24_SIWAKE_URI")
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Sets the conditions on the screen (combo indexes as listed there), presses F5 and returns the
        ''' journal rows "date/slip/data no/debit acct/sub/dept/debit/credit acct/credit/tax flag/text",
        ''' " | " between rows; PO_Msg gets the screen's message line and the message boxes.
        ''' </summary>
        Private Shared Function Make(ByVal PI_Fr As String, ByVal PI_To As String, ByRef PO_Msg As String,
                                     Optional ByVal PI_OutKbn As Integer = 0, Optional ByVal PI_SyutuKjn As Integer = 0,
                                     Optional ByVal PI_Tenki As Integer = 0, Optional ByVal PI_Tekiyou As Integer = 0) As String
            Dim rows As New List(Of String)
            Dim msg As String = ""
            Ui.Run(Sub()
                       ' The driver answers and records message boxes while the form runs.
                       Using drv As New ModalDriver, frm As New FRM_F24_001()
                           frm.Show()
                           ' Up to 10,000 ms for the window and handle to exist.
                           Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                           Ui.Find(Of ComboBox)(frm, "cboOutKbn").SelectedIndex = PI_OutKbn
                           Ui.Find(Of ComboBox)(frm, "cboSyutuKjn").SelectedIndex = PI_SyutuKjn
                           Ui.Find(Of TextBox)(frm, "txtDenYmdFr").Text = PI_Fr
                           Ui.Find(Of TextBox)(frm, "txtDenYmdTo").Text = PI_To
                           Ui.Find(Of ComboBox)(frm, "cboTenkiKbn").SelectedIndex = PI_Tenki
                           Ui.Find(Of ComboBox)(frm, "cboTekiyou").SelectedIndex = PI_Tekiyou
                           ' Pressed after all six conditions are set.
                           Ui.PressKey(frm, Keys.F5)
                           ' 200 ms of pumping for the run to fill the grid.
                           Ui.PumpFor(200)
                           drv.Check()
                           For Each r As DataGridViewRow In Ui.Find(Of DataGridView)(frm, "dgvSiwake").Rows
                               Dim c = r.Cells
                               ' Cells 0 to 6, then 8, 12, 14 and 15; the department in cell 5 is
                               ' trimmed, and the amounts are put through "0" so decimals compare
                               ' as whole numbers.
                               rows.Add(String.Join("/", c(0).Value, c(1).Value, c(2).Value, c(3).Value, c(4).Value, CStr(c(5).Value).Trim(),
                                                    CDec(c(6).Value).ToString("0"), c(8).Value, CDec(c(12).Value).ToString("0"), c(14).Value, c(15).Value))
                           Next
                           ' Drops empty parts before joining with " / ".
                           msg = String.Join(" / ", New String() {Ui.Find(Of Label)(frm, "lblMsg").Text, drv.AllMessages()}.Where(Function(s) s <> ""))
                       End Using
                   End Sub)
            PO_Msg = msg
            ' "" when nothing was journalled.
            Return String.Join(" | ", rows)
        End Function

        Private Shared Function WorkRows() As String
            Dim parts As New List(Of String)
            ' Same ordering as the other work-table readers: kind, slip number, line.
            For Each r As DataRow In TestEnv.Query("SELECT DATA_KBN, DATA_NO, TENSO_FL, LOG_FL, KARI_GAK FROM WF24_SIWAKE_URI ORDER BY DATA_KBN, DATA_NO, MEI_SEQ").Rows
                parts.Add(String.Join("/", r("DATA_KBN"), r("DATA_NO"), r("TENSO_FL"), r("LOG_FL"), CDec(r("KARI_GAK")).ToString("0")))
            Next
            Return String.Join(" ", parts)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' F24 must start as MF24 from the menu.
            ListPrograms.AssertStartsFromTheMenu("F24", "MF24")
        End Sub

        <Fact>
        Public Sub Make_PerSlip_JournalsTheBookedSlipWithTheCustomersAndDepartmentsCodes()
            Dim msg As String = ""
            ' One row: slip 1, data no 24001, sub-account 1001, department 80, 11000 on both
            ' sides, tax flag Nuki.
            Assert.Equal("20261010/1/24001/135/1001/80/11000/511/11000/Nuki/テスト商店", Make("20261001", "20261031", msg))
            ' F24's message carries no work-table counts.
            Assert.Equal("1 件の仕訳を作成しました。", msg)
            ' The work row has the same shape as in F21 and F23.
            Assert.Equal("0/24001/0/0/11000", WorkRows())
        End Sub

        <Fact>
        Public Sub Make_TheOtherPostingMethods_GroupPerDayCustomerAndTotal()
            Dim msg As String = ""
            ' Per day, the data no is 0, sub-account and department are blank, and the flag is
            ' Komi.
            Assert.Equal("20261010/1/0/135/    //11000/511/11000/Komi/2026/10/10 売上", Make("20261001", "20261031", msg, PI_Tenki:=1))
            ' Per customer keeps the customer's sub-account 1001 and the flag Nuki, but no
            ' department.
            Assert.Equal("20261031/1/0/135/1001//11000/511/11000/Nuki/1001～1031 T1001 1001", Make("20261001", "20261031", msg, PI_Tenki:=2))
            ' The total row, like the per-day row, is Komi with no sub-account.
            Assert.Equal("20261031/1/0/135/    //11000/511/11000/Komi/売上合計", Make("20261001", "20261031", msg, PI_Tenki:=3))
        End Sub

        <Fact>
        Public Sub Make_WithRedAndBlack_ReversesTheSentSlipsThatWereChangedOrDeleted()
            ' Switched on here only; Dispose restores the saved value.
            FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari
            Dim msg As String = ""
            Dim r As String = Make("20261001", "20261031", msg)
            ' black: 24001 and the changed 24002 (not booked, so not journalled); red from the history:
            ' 24002 as sent (DATA_KBN 1), 24003 as deleted (DATA_KBN 2, TENSO_FL 2, LOG_FL 4)
            Assert.Equal("0/24001/0/0/11000 0/24002/2/0/9900 1/24002/1/1/8800 2/24003/2/4/3300", WorkRows())
            ' The slip field counts up 1, 2, 3 across the grid, and red rows are negated on both
            ' sides (-8800, -3300).
            Assert.Equal("20261010/1/24001/135/1001/80/11000/511/11000/Nuki/テスト商店 | " &
                         "20261015/2/24002/135/1001/80/-8800/511/-8800/Nuki/テスト商店 | " &
                         "20261016/3/24003/135/1001/80/-3300/511/-3300/Nuki/テスト商店", r)
        End Sub

        <Fact>
        Public Sub Make_ByClosingDate_TakesTheSlipsOfThatClosing()
            Dim msg As String = ""
            ' 摘要 データNo: customer, its sub-account, slip number and (data no)
            Assert.Equal("20261010/1/24001/135/1001/80/11000/511/11000/Nuki/T1001 1001 1(24001)", Make("20261031", "", msg, PI_SyutuKjn:=1, PI_Tekiyou:=1))
            ' The September closing has no slips, so the grid is empty.
            Assert.Equal("", Make("20260930", "", msg, PI_SyutuKjn:=1))
        End Sub

        <Fact>
        Public Sub Make_EachTekiyouChoiceOffered_FillsTheText()
            Dim n As Integer
            ' Built without showing, just to count the combo's choices.
            Ui.Run(Sub()
                       Using frm As New FRM_F24_001()
                           n = Ui.Find(Of ComboBox)(frm, "cboTekiyou").Items.Count
                       End Using
                   End Sub)
            Dim msg As String = ""
            Dim texts As New List(Of String)
            ' One F5 run per choice.
            For i As Integer = 0 To n - 1
                Dim r As String = Make("20261001", "20261031", msg, PI_Tekiyou:=i)
                ' The text is the last field after "/"; neither text here contains one.
                texts.Add(r.Substring(r.LastIndexOf("/") + 1))
            Next
            ' 摘要名, データNo: the only choices that the journal fills
            Assert.Equal("テスト商店 | T1001 1001 1(24001)", String.Join(" | ", texts))
        End Sub

        <Fact>
        Public Sub Make_NothingToExport_SaysSo()
            Dim msg As String = ""
            ' No slips in January 2025.
            Assert.Equal("", Make("20250101", "20250131", msg))
            Assert.Equal("出力対象のデータがありません。", msg)
            ' 転送済み (re-export): no slip was sent and kept as it was
            Assert.Equal("", Make("20261001", "20261031", msg, PI_OutKbn:=1))
            Assert.Equal("出力対象のデータがありません。", msg)
        End Sub

    End Class

End Namespace
