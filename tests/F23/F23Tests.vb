Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F23

    ''' <summary>
    ''' 奉行i連携設定 (F23): its start from the menu's command line, the sales journals made on the screen
    ''' (F5) from the October slips of db/data.sql (24001 booked 10,000 + 1,000; 24002 sent then changed,
    ''' 8,000 + 800 sent; 24003 sent then deleted, 3,000 + 300), then the rules.
    ''' </summary>
    <Collection("F23")>
    Public Class F23Tests
        Implements IDisposable

        ''' <summary>
        ''' Shared, so one connection from TestEnv.Connect serves every test; xUnit makes a new
        ''' instance per test.
        ''' </summary>
        Private Shared m_main As Com01
        ''' <summary>
        ''' Saved by the field initializer before the constructor body changes the globals; Dispose
        ''' restores them.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' Per-process work folder; CreateDirectory does nothing if it is there.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F23." & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(work)
            TestEnv.SetStartValues("TF23", "PCF23", "F23", TestEnv.BinDir, work)
            ' Connects only for the first test of the class.
            If m_main Is Nothing Then m_main = TestEnv.Connect()
            ' Set again on each test, after the last Dispose restored the globals.
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' F23 has the same four work tables as F21, emptied so each test starts with none.
            For Each t As String In New String() {"WF23_SIWAKE_URI", "WF23_SIWAKE_NYK", "WF23_SIWAKE_SIR", "WF23_SIWAKE_SHA"}
                TestEnv.Exec("DELETE FROM " & t)
            Next
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Sets the conditions on the screen, presses F5 and returns the sales journal rows
        ''' "mark/date/slip/debit acct/sub/dept/debit/credit acct/credit tax class/credit/text", " | "
        ''' between rows; PO_Msg gets the screen's message line and the message boxes.
        ''' </summary>
        Private Shared Function Make(ByVal PI_Fr As String, ByVal PI_To As String, ByRef PO_Msg As String,
                                     Optional ByVal PI_OutKbn As Integer = 0, Optional ByVal PI_SyutuKjn As Integer = 0,
                                     Optional ByVal PI_Tenki As Integer = 0, Optional ByVal PI_Tekiyou As Integer = 0) As String
            ' Filled inside the Ui.Run lambda and read after it returns, as is msg.
            Dim rows As New List(Of String)
            Dim msg As String = ""
            Ui.Run(Sub()
                       Using drv As New ModalDriver, frm As New FRM_F23_001()
                           frm.Show()
                           ' Waits up to 10,000 ms for the window and its handle before touching
                           ' the controls.
                           Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                           Ui.Find(Of ComboBox)(frm, "cboOutKbn").SelectedIndex = PI_OutKbn
                           Ui.Find(Of ComboBox)(frm, "cboSyutuKjn").SelectedIndex = PI_SyutuKjn
                           Ui.Find(Of TextBox)(frm, "txtDenYmdFr").Text = PI_Fr
                           Ui.Find(Of TextBox)(frm, "txtDenYmdTo").Text = PI_To
                           Ui.Find(Of ComboBox)(frm, "cboTenkiKbn").SelectedIndex = PI_Tenki
                           Ui.Find(Of ComboBox)(frm, "cboTekiyou").SelectedIndex = PI_Tekiyou
                           ' F5 is pressed only after all six conditions are set.
                           Ui.PressKey(frm, Keys.F5)
                           ' 200 ms of pumping lets the run finish before the grid is read.
                           Ui.PumpFor(200)
                           drv.Check()
                           For Each r As DataGridViewRow In Ui.Find(Of DataGridView)(frm, "dgvSiwake").Rows
                               Dim c = r.Cells
                               ' Cells 0 to 7, then 9, 12, 13 and 15, unlike the layout of F21:
                               ' here cell 0 is the data kind and 1 the slip mark.
                               rows.Add(String.Join("/", c(0).Value, c(1).Value, c(2).Value, c(3).Value, c(4).Value, c(5).Value, c(6).Value,
                                                    CDec(c(7).Value).ToString("0"), c(9).Value, c(12).Value, CDec(c(13).Value).ToString("0"), c(15).Value))
                           Next
                           ' Empty parts are dropped before joining with " / ".
                           msg = String.Join(" / ", New String() {Ui.Find(Of Label)(frm, "lblMsg").Text, drv.AllMessages()}.Where(Function(s) s <> ""))
                       End Using
                   End Sub)
            PO_Msg = msg
            ' "" when the grid has no rows.
            Return String.Join(" | ", rows)
        End Function

        Private Shared Function WorkRows() As String
            Dim parts As New List(Of String)
            ' Ordered by kind, slip number and line so the string does not vary between runs.
            For Each r As DataRow In TestEnv.Query("SELECT DATA_KBN, DATA_NO, TENSO_FL, LOG_FL, KARI_GAK FROM WF23_SIWAKE_URI ORDER BY DATA_KBN, DATA_NO, MEI_SEQ").Rows
                parts.Add(String.Join("/", r("DATA_KBN"), r("DATA_NO"), r("TENSO_FL"), r("LOG_FL"), CDec(r("KARI_GAK")).ToString("0")))
            Next
            Return String.Join(" ", parts)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' F23 is started by MF23 from the menu's command line.
            ListPrograms.AssertStartsFromTheMenu("F23", "MF23")
        End Sub

        <Fact>
        Public Sub Make_PerSlip_JournalsTheBookedSlipWithTheCustomersAndDepartmentsCodes()
            Dim msg As String = ""
            ' 伝票区切 *: the slip's first line; the slip number right-aligned (奉行 digits); credit net of tax
            Assert.Equal("売上/*/20261010/   24001/135//0080/11000/511/10/10000/テスト商店", Make("20261001", "20261031", msg))
            ' Unlike F21, there is no purchase count in the message.
            Assert.Equal("1 件の仕訳を作成しました。（ワーク：売上 1 件、入金 0 件、支払 0 件）", msg)
            Assert.Equal("0/24001/0/0/11000", WorkRows())
        End Sub

        <Fact>
        Public Sub Make_TheOtherPostingMethods_GroupPerDayCustomerAndTotal()
            Dim msg As String = ""
            ' Per day and in total, the slip field is blank and the credit keeps the tax (11000).
            Assert.Equal("売上/*/20261010/      /135///11000/511/10/11000/2026/10/10 売上", Make("20261001", "20261031", msg, PI_Tenki:=1))
            ' Per customer the credit is net (10000), and the text ends in the customer code
            ' twice.
            Assert.Equal("売上/*/20261031/      /135///11000/511/10/10000/1001～1031 T1001 T1001", Make("20261001", "20261031", msg, PI_Tenki:=2))
            Assert.Equal("売上/*/20261031/      /135///11000/511/10/11000/売上合計", Make("20261001", "20261031", msg, PI_Tenki:=3))
        End Sub

        <Fact>
        Public Sub Make_WithRedAndBlack_ReversesTheSentSlipsThatWereChangedOrDeleted()
            ' Red and black is switched on for this test only; RestoreGlobals undoes it.
            FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari
            Dim msg As String = ""
            ' The grid is asserted after the work table below.
            Dim r As String = Make("20261001", "20261031", msg)
            ' black: 24001 and the changed 24002 (not booked, so not journalled); red from the history:
            ' 24002 as sent (DATA_KBN 1), 24003 as deleted (DATA_KBN 2, TENSO_FL 2, LOG_FL 4)
            Assert.Equal("0/24001/0/0/11000 0/24002/2/0/9900 1/24002/1/1/8800 2/24003/2/4/3300", WorkRows())
            ' Red rows negate both sides: 24002 gives -8800 debit and -8000 net credit, 24003
            ' gives -3300 and -3000.
            Assert.Equal("売上/*/20261010/   24001/135//0080/11000/511/10/10000/テスト商店 | " &
                         "売上/*/20261015/   24002/135//0080/-8800/511/10/-8000/テスト商店 | " &
                         "売上/*/20261016/   24003/135//0080/-3300/511/10/-3000/テスト商店", r)
        End Sub

        <Fact>
        Public Sub Make_EachTekiyouChoiceOffered_FillsTheText()
            Dim n As Integer
            ' Built without showing, only to count the combo's choices.
            Ui.Run(Sub()
                       Using frm As New FRM_F23_001()
                           n = Ui.Find(Of ComboBox)(frm, "cboTekiyou").Items.Count
                       End Using
                   End Sub)
            Dim msg As String = ""
            Dim texts As New List(Of String)
            ' One run per choice; the assertion then also fixes their count.
            For i As Integer = 0 To n - 1
                Dim r As String = Make("20261001", "20261031", msg, PI_Tekiyou:=i)
                ' The text is what follows the last "/", and none of these texts has one.
                texts.Add(r.Substring(r.LastIndexOf("/") + 1))
            Next
            ' 摘要名, 得意先コード, 得意先名: the only choices that the journal fills
            Assert.Equal("テスト商店 | T1001    24001(24001) | テスト商店    24001(24001)", String.Join(" | ", texts))
        End Sub

        <Fact>
        Public Sub Make_NothingToExport_SaysSo()
            Dim msg As String = ""
            ' January 2025 has no slips: empty grid, zero counts.
            Assert.Equal("", Make("20250101", "20250131", msg))
            Assert.Equal("売上の出力対象のデータがありません。（ワーク：売上 0 件、入金 0 件、支払 0 件）", msg)
            ' 転送済み (re-export) of the October closing: no slip was sent and kept as it was
            Assert.Equal("", Make("20261031", "", msg, PI_SyutuKjn:=1, PI_OutKbn:=1))
            Assert.Equal("売上の出力対象のデータがありません。（ワーク：売上 0 件、入金 0 件、支払 0 件）", msg)
        End Sub

    End Class

End Namespace
