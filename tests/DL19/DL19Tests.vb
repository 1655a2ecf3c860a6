Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DL19

    ''' <summary>
    ''' 受注別請求書 (DL19): the billing customers of db/data.sql issued (F10: invoice heads read,
    ''' customers marked issued, print options kept and read back), the checks and the error paths
    ''' of the issue flag (all or nothing).
    ''' </summary>
    <Collection("DL19")>
    Public Class DL19Tests
        Implements IDisposable

        ''' <summary>
        ''' The field initializer snapshots the globals before the constructor body rewrites them
        ''' with SetStartValues, and Dispose restores that snapshot.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The temp folder name includes the process id, so runs in different processes do not
            ' share files. TDL19 is the TANID whose C14_ACTIVE_PG rows Undo clears.
            TestEnv.SetStartValues("TDL19", "PCDL19", "DL19", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DL19." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Resets the issue flags of T1001 and T1002, the options kept under DL19, and the
        ''' active-program rows of TDL19. Every test starts from unissued customers with default
        ''' options.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('T1001', 'T1002')", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL19'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TDL19'", TestEnv.KaiCd)
        End Sub

        ''' <summary>Opens the screen, runs PI_Body on it with a driver for its messages.</summary>
        Private Shared Function OnScreen(ByVal PI_Body As Action(Of FRM_DL19_001)) As String
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using frm As New FRM_DL19_001, drv As New ModalDriver
                           frm.Show()
                           ' Waits until the form is visible, passing 10000 as Ui.Pump's limit.
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           PI_Body(frm)
                           ' Check raises any failure the driver caught before the messages are
                           ' read.
                           drv.Check()
                           msgs = drv.AllMessages()
                       End Using
                   End Sub)
            Return msgs
        End Function

        Private Shared Sub Issue(ByVal frm As FRM_DL19_001, ByVal PI_Codes As String)
            ' Codes are typed comma-separated. The first test passes "T1002, T1001" and expects
            ' the grid in code order.
            Ui.Find(Of TextBox)(frm, "txtSeqskCd").Text = PI_Codes
            Ui.PressKey(frm, Keys.F10)
        End Sub

        Private Shared Function Issued() As String
            ' Flags in code order, for example "0,1" when only T1002 is issued.
            Return String.Join(",", TestEnv.Query("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('T1001', 'T1002') ORDER BY TOKSK_CD", TestEnv.KaiCd).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        End Function

        Private Shared Function Unyo(ByVal PI_Key As String) As String
            ' Rows(0) requires the key to have been stored.
            Return CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL19' AND UNYO_KEY = @p1", TestEnv.KaiCd, PI_Key).Rows(0)(0))
        End Function

        <Fact>
        Public Sub Issue_ReadsTheHeadsMarksTheCustomersAndKeepsTheOptions()
            Dim msgs As String = OnScreen(Sub(frm)
                                              Ui.Find(Of CheckBox)(frm, "chkInjiNykMei").Checked = True
                                              Ui.Find(Of CheckBox)(frm, "chkInjiHinNm2").Checked = False
                                              Ui.Find(Of ComboBox)(frm, "cboKoSort").SelectedIndex = 1
                                              ' The issue stores the screen's options: ticked
                                              ' boxes as "1", unticked as "0", and the sort as its
                                              ' selected index.
                                              Issue(frm, "T1002, T1001")
                                              Dim grd As DataGridView = Ui.Find(Of DataGridView)(frm, "grdSeqInfo")
                                              Assert.Equal("T1001,T1002", String.Join(",", grd.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("SEQSK_CD").Value))))
                                              Assert.Equal("山田工務店", CStr(grd.Rows(1).Cells("SEQSK_NM1").Value))
                                          End Sub)
            Assert.Contains("2件の請求書を発行済にしました。", msgs)
            Assert.Equal("1,1", Issued())
            Assert.Equal("1", Unyo("INJI_NYK_MEI"))
            Assert.Equal("0", Unyo("INJI_HIN_NM2"))
            Assert.Equal("1", Unyo("KO_SORT"))
            ' The next start reads them back.
            OnScreen(Sub(frm)
                         Assert.True(Ui.Find(Of CheckBox)(frm, "chkInjiNykMei").Checked)
                         Assert.False(Ui.Find(Of CheckBox)(frm, "chkInjiHinNm2").Checked)
                         Assert.Equal(1, Ui.Find(Of ComboBox)(frm, "cboKoSort").SelectedIndex)
                     End Sub)
        End Sub

        <Fact>
        Public Sub Options_AllLieInsideTheWindow()
            Dim outside As New List(Of String)
            OnScreen(Sub(frm)
                         For Each chk As CheckBox In Ui.Find(Of TextBox)(frm, "txtSeqskCd").Parent.Controls.OfType(Of CheckBox)()
                             ' The checkbox's client rectangle is converted to form coordinates.
                             ' Any box whose right edge passes the client width is reported by its
                             ' text.
                             If frm.RectangleToClient(chk.RectangleToScreen(chk.ClientRectangle)).Right > frm.ClientSize.Width Then outside.Add(chk.Text)
                         Next
                     End Sub)
            Assert.Empty(outside)
        End Sub

        <Fact>
        Public Sub Issue_WithoutACustomer_OrOnlyWebReportCustomers_IssuesNothing()
            Dim msgs As String = OnScreen(Sub(frm)
                                              ' A blank code counts as no customer at all.
                                              Issue(frm, " ")
                                              ' WebReport only: a customer without a WebReport user is left out (no row reads as a failure).
                                              Ui.Find(Of CheckBox)(frm, "chkWRRenkeiOnly").Checked = True
                                              Issue(frm, "T1002")
                                          End Sub)
            Assert.Contains("発行する請求先を入力して下さい。", msgs)
            Assert.Contains("請求先情報等のデータ読み込みに失敗しました", msgs)
            Assert.Equal("0,0", Issued())
        End Sub

        ''' <summary>MDL_DL18_001.UpdateFl_SEIQ_FL_WRUpload (DL18's upload marks its customers through it).</summary>
        Private Shared Function MarkIssued(ByVal PI_Codes As String, ByRef PO_Msg As String) As Integer
            ' Invoke writes the ByRef message back into args(1), which is read after the call.
            Dim args As Object() = {PI_Codes, ""}
            ' The module is found by name in the assembly that holds FRM_DL19_001, and the static
            ' method is invoked with no instance.
            Dim ret As Integer = CInt(GetType(FRM_DL19_001).Assembly.GetType("MiteRio.MDL_DL18_001").GetMethod("UpdateFl_SEIQ_FL_WRUpload").Invoke(Nothing, args))
            PO_Msg = CStr(args(1))
            Return ret
        End Function

        <Fact>
        Public Sub IssueFlag_IsAllOrNothing()
            Dim msg As String = ""
            ' A deleted customer stops the run: the customer before it is not marked either.
            Assert.Equal(-255, MarkIssued("T1001,T9999", msg))
            Assert.Equal("他の端末または他の処理により削除されています（得意先コード= T9999）", msg)
            Assert.Equal("0,0", Issued())
            ' A customer held by another terminal cannot be marked.
            Dim other As Com01 = TestEnv.Connect()
            Try
                Assert.Equal(Com01Def.Com01Err.Ok, other.BeginTrans())
                Assert.Equal(Com01Def.Com01Err.Ok, other.RunSql("UPDATE M32_TOKSK SET CNTER = CNTER WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T1002'", 0, TestEnv.KaiCd))
                Assert.Equal(-255, MarkIssued("T1001,T1002", msg))
                Assert.Equal("請求書発行フラグの更新に失敗しました", msg)
            Finally
                other.RollBack()
                other.Close()
            End Try
            Assert.Equal("0,0", Issued())
            ' Once the hold is released, the same call succeeds and returns 0.
            Assert.Equal(0, MarkIssued("T1002", msg))
            Assert.Equal("0,1", Issued())
        End Sub

        <Fact>
        Public Sub Options_MissingOnesTakeTheirDefaults()
            ' Product code and name 2 print unless turned off; the others print only when turned on.
            TestEnv.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) VALUES (@p0, 'DL19', '', 'INJI_TEKIYO', '1')", TestEnv.KaiCd)
            OnScreen(Sub(frm)
                         Assert.True(Ui.Find(Of CheckBox)(frm, "chkInjiHinCd").Checked)
                         Assert.True(Ui.Find(Of CheckBox)(frm, "chkInjiHinNm2").Checked)
                         Assert.True(Ui.Find(Of CheckBox)(frm, "chkInjiTekiyo").Checked)
                         Assert.False(Ui.Find(Of CheckBox)(frm, "chkInjiNykMei").Checked)
                         Assert.Equal(0, Ui.Find(Of ComboBox)(frm, "cboKoSort").SelectedIndex)
                         ' The decimal-zero combo defaults to index 2, while the sort defaults to
                         ' index 0.
                         Assert.Equal(2, Ui.Find(Of ComboBox)(frm, "cboSurInjiDecZero").SelectedIndex)
                     End Sub)
        End Sub

    End Class

End Namespace
