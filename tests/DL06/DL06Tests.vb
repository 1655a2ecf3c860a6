Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DL06

    ''' <summary>
    ''' 出荷指示書 (DL06): the orders of db/data.sql found by the conditions (F1), the ticked orders'
    ''' lines read and the orders marked issued (F10) with the print options kept, and the checks.
    ''' </summary>
    <Collection("DL06")>
    Public Class DL06Tests
        Implements IDisposable

        ''' <summary>
        ''' Initialized before the constructor body, so the snapshot holds the global fields as they
        ''' were before SetStartValues changes them; Dispose restores it.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' A temporary folder named with the process ID keeps this run's files apart from those
            ' of other test processes.
            TestEnv.SetStartValues("TDL06", "PCDL06", "DL06", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DL06." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo runs here and in Dispose, so each test starts from unissued orders and no
            ' stored DL06 options even if an earlier run stopped before its Dispose.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        Private Shared Sub Undo()
            TestEnv.Exec("UPDATE D06_JYU_HD SET DENHA_FL = 0 WHERE KAISYA_CD = @p0 AND JDATA_NO IN (320001, 320002)", TestEnv.KaiCd)
            ' Removing the stored options makes the screen start from its defaults, which the
            ' option test relies on when it reads back what F10 wrote.
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL06'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TDL06'", TestEnv.KaiCd)
        End Sub

        ''' <summary>Opens the screen, runs PI_Body on it with a driver for its messages.</summary>
        Private Shared Function OnScreen(ByVal PI_Body As Action(Of FRM_DL06_001)) As String
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using frm As New FRM_DL06_001, drv As New ModalDriver
                           frm.Show()
                           ' Waits up to 10000 ms for the form to become visible before the body
                           ' runs.
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           PI_Body(frm)
                           ' Check runs after the body and before the messages are read, while the
                           ' form and driver are still alive.
                           drv.Check()
                           msgs = drv.AllMessages()
                       End Using
                   End Sub)
            Return msgs
        End Function

        Private Shared Sub Search(ByVal frm As FRM_DL06_001, ByVal PI_Fr As String, ByVal PI_To As String)
            Ui.Find(Of TextBox)(frm, "txtJyuNoFr").Text = PI_Fr
            Ui.Find(Of TextBox)(frm, "txtJyuNoTo").Text = PI_To
            ' The search is started with the F1 key, both boxes having been filled directly.
            Ui.PressKey(frm, Keys.F1)
        End Sub

        Private Shared Function Listed(ByVal frm As FRM_DL06_001) As String
            ' Order numbers in grid order, so the assertions also check the sort, with 320002
            ' listed before 320001.
            Return String.Join(",", Ui.Find(Of DataGridView)(frm, "grdDenpyo").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("JYU_NO").Value).Trim()))
        End Function

        Private Shared Function Issued() As String
            ' DENHA_FL of 320001 then 320002, e.g. "1,0" when only 320001 is issued.
            Return String.Join(",", TestEnv.Query("SELECT DENHA_FL FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JDATA_NO IN (320001, 320002) ORDER BY JDATA_NO", TestEnv.KaiCd).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        End Function

        <Fact>
        Public Sub Search_ListsTheOrdersOfTheConditions()
            OnScreen(Sub(frm)
                         Search(frm, "320001", "320002")
                         Assert.Equal("320002,320001", Listed(frm))
                         ' An issued order leaves 未発行 and shows under 発行済.
                         TestEnv.Exec("UPDATE D06_JYU_HD SET DENHA_FL = 1 WHERE KAISYA_CD = @p0 AND JDATA_NO = 320002", TestEnv.KaiCd)
                         Search(frm, "320001", "320002")
                         Assert.Equal("320001", Listed(frm))
                         Ui.Find(Of RadioButton)(frm, "radAlready").Checked = True
                         Search(frm, "320001", "320002")
                         Assert.Equal("320002", Listed(frm))
                     End Sub)
        End Sub

        <Fact>
        Public Sub Issue_ReadsTheLinesMarksTheOrdersAndKeepsTheOptions()
            Dim msgs As String = OnScreen(Sub(frm)
                                              Search(frm, "320001", "320002")
                                              Dim grd As DataGridView = Ui.Find(Of DataGridView)(frm, "grdDenpyo")
                                              For Each r As DataGridViewRow In grd.Rows
                                                  ' Every listed order is ticked, so F10 issues both.
                                                  r.Cells("PRINT_ON").Value = True
                                              Next
                                              ' Turned off so the two kept options differ:
                                              ' INJI_HIN_CD is read back as 1 and INJI_HIN_NM2 as
                                              ' 0.
                                              Ui.Find(Of CheckBox)(frm, "chkInjiHinNm2").Checked = False
                                              Ui.PressKey(frm, Keys.F10)
                                              Dim lines As DataGridView = Ui.Find(Of DataGridView)(frm, "grdMeisai")
                                              ' Codes are sorted, so the check does not depend on
                                              ' the line order of the grid.
                                              Assert.Equal("A0001,A0002", String.Join(",", lines.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("HIN_CD").Value)).OrderBy(Function(c) c)))
                                          End Sub)
            Assert.Contains("2件の受注を発行済にしました。", msgs)
            Assert.Equal("1,1", Issued())
            ' The options as WriteUnyo_Kyoyu keeps them and the next start reads them back.
            Assert.Equal("1", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL06' AND UNYO_KEY = 'INJI_HIN_CD'", TestEnv.KaiCd).Rows(0)(0)))
            Assert.Equal("0", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL06' AND UNYO_KEY = 'INJI_HIN_NM2'", TestEnv.KaiCd).Rows(0)(0)))
            ' A second screen, opened after the first was disposed, must show the kept options.
            OnScreen(Sub(frm)
                         Assert.True(Ui.Find(Of CheckBox)(frm, "chkInjiHinCd").Checked)
                         Assert.False(Ui.Find(Of CheckBox)(frm, "chkInjiHinNm2").Checked)
                     End Sub)
        End Sub

        <Fact>
        Public Sub Issue_WithoutAnOrderTicked_IsRefused()
            Dim msgs As String = OnScreen(Sub(frm)
                                              Search(frm, "320001", "320002")
                                              ' Without ticking any order, F10 only shows the
                                              ' refusal and both flags stay 0.
                                              Ui.PressKey(frm, Keys.F10)
                                          End Sub)
            Assert.Contains("発行する受注を選択して下さい。", msgs)
            Assert.Equal("0,0", Issued())
        End Sub

    End Class

End Namespace
