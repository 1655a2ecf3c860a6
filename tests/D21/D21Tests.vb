Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D21

    ''' <summary>
    ''' 発注入力 (D21): the first commit holds the help texts and the key-entry modes of its screen. The
    ''' screen opens in new-slip key entry with the next 発注No from the numbering master; F8/F9 clear
    ''' the key fields for naming an order; each field and grid column shows its help text.
    ''' </summary>
    Public Class D21Tests

        ''' <summary>
        ''' Runs PI_Body against a fresh D21 screen on the UI thread with a ModalDriver attached.
        ''' After the body, every message the screen raised fails the test. The form is disposed and
        ''' the global fields are put back in Finally blocks, so a failing test leaves neither a
        ''' window nor changed globals to the tests that follow.
        ''' </summary>
        Private Shared Sub WithScreen(ByVal PI_Body As Action(Of FRM_D21_001, ModalDriver))
            ' The snapshot has to be taken before SetStartValues overwrites the globals, or
            ' RestoreGlobals would put back the test's own values.
            Dim saved = TestEnv.SaveGlobals()
            Try
                ' Each test process gets its own work folder, named by its process id, so two
                ' processes never share one.
                TestEnv.SetStartValues("TD21", "PCTD21", "D21", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D21." & Process.GetCurrentProcess().Id))
                ' The connection is assigned before the form is constructed; the screen reads
                ' FK01.gcnnMain while it loads.
                FK01.gcnnMain = TestEnv.Db
                TestEnv.ReadCompany()
                Ui.Run(Sub()
                           Using drv As New ModalDriver
                               Dim frm As New FRM_D21_001
                               Try
                                   frm.Show()
                                   ' Waits up to 10000 ms until the form is visible and has a
                                   ' window handle, so the keys that the body presses reach a live
                                   ' window.
                                   Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                                   PI_Body(frm, drv)
                                   drv.Check()
                                   ' AllMessages must be empty, so each body has to end without
                                   ' having raised any message box.
                                   Assert.Equal("", drv.AllMessages())
                               Finally
                                   frm.Dispose()
                               End Try
                           End Using
                       End Sub)
            Finally
                TestEnv.RestoreGlobals(saved)
            End Try
        End Sub

        ''' <summary>
        ''' Gives the counter that C03_SAIBAN holds for this company's slip kind '0', plus one. A
        ''' stored DEN_NO of 41 gives "42". CStr adds no leading zeros, so the screen's text must
        ''' match without padding.
        ''' </summary>
        Private Shared Function NextDenNo() As String
            Dim dt = TestEnv.Query("SELECT DEN_NO FROM C03_SAIBAN WHERE KAISYA_CD = @p0 AND DEN_BNR = '0' AND KIKAN = ''", TestEnv.KaiCd)
            ' Rows(0) throws when no numbering row exists, which fails the test before any screen
            ' assertion runs.
            Return CStr(CInt(dt.Rows(0)(0)) + 1)
        End Function

        <Fact>
        Public Sub NewSlip_PrefillsTheNextNumberAndClearsTheKeyFields()
            WithScreen(Sub(frm, drv)
                           Assert.Equal("発注入力", frm.lblFrmTitle.Text)
                           ' A new slip shows the counter plus one as its number, and the box is
                           ' read-only so the number cannot be typed over.
                           Assert.Equal(NextDenNo(), Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Text)
                           Assert.True(Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").ReadOnly)
                           Assert.Equal(0, Ui.Member(Of Ctl_GcColorCombo)(frm, "cboTaxProcFl").SelectedIndex)
                           ' F8 (edit), then F7 (new) again: the key fields are cleared and the number read again
                           Ui.PressKey(frm, Keys.F8)
                           ' Pumping for 200 ms lets the mode change finish before the supplier
                           ' code is typed in.
                           Ui.PumpFor(200)
                           ' A value typed in edit mode, so that pressing F7 afterwards can be
                           ' seen to clear it.
                           Ui.Member(Of Ctl_GcCdBox)(frm, "txtSirskCd").Text = "S001"
                           Ui.PressKey(frm, Keys.F7)
                           Ui.PumpFor(200)
                           Assert.Equal("", Ui.Member(Of Ctl_GcCdBox)(frm, "txtSirskCd").Text)
                           ' The counter is read again here; getting the same number shows that
                           ' switching modes did not consume a number.
                           Assert.Equal(NextDenNo(), Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Text)
                       End Sub)
        End Sub

        <Fact>
        Public Sub EditAndDelete_ClearTheKeysOnceAndFocusTheOrderNo()
            WithScreen(Sub(frm, drv)
                           Ui.PressKey(frm, Keys.F8)
                           ' F8 moves the focus to 発注No. The wait allows up to 5000 ms, because
                           ' the focus changes only once the key has been handled.
                           Ui.Pump(Function() Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Focused, 5000, "the focus on 発注No")
                           Assert.Equal("", Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Text)
                           Assert.False(Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").ReadOnly)
                           ' The help label follows the focused field, so the focus on 発注No puts
                           ' its help text in the label.
                           Assert.Equal("【発注No】新規時は自動採番されます。修正・削除時は対象の発注Noを入力します", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                           ' Edit_1 to Delete_1 keeps what was typed
                           Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Text = "12"
                           ' Switching from Edit_1 to Delete_1 must not clear the number typed in
                           ' edit mode, unlike the F7 case above.
                           Ui.PressKey(frm, Keys.F9)
                           Ui.PumpFor(200)
                           Assert.Equal("12", Ui.Member(Of Ctl_GcColorText)(frm, "txtHtuNo").Text)
                           ' In delete mode its own F9 button is disabled.
                           Assert.False(frm.btnF9.Enabled)
                       End Sub)
        End Sub

        <Fact>
        Public Sub HelpTexts_FollowTheGridColumnsAndTheWarehouseSetting()
            WithScreen(Sub(frm, drv)
                           ' The warehouse setting is global, so it is saved here and put back in
                           ' Finally even when an assertion fails.
                           Dim savedSouko = FK01.gunyUSE_SOUKO
                           Try
                               ' ShowSetumei is called by reflection with the grid's name, row 0
                               ' and a column; column 0 is the line-delete check.
                               Ui.CallPrivate(frm, "ShowSetumei", Ui.Member(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").Name, 0, 0)
                               Assert.Equal("【行削除】この行を削除する場合はチェックをつけて下さい", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                               ' Column 17 has no help text, so the label is left empty.
                               Ui.CallPrivate(frm, "ShowSetumei", Ui.Member(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").Name, 0, 17)
                               Assert.Equal("", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                               ' Column 6 shows the 【倉庫】 help only while warehouses are in use
                               ' (Ari); with Nasi the same column gives an empty label.
                               FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari
                               Ui.CallPrivate(frm, "ShowSetumei", Ui.Member(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").Name, 0, 6)
                               Assert.StartsWith("【倉庫】", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                               FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Nasi
                               Ui.CallPrivate(frm, "ShowSetumei", Ui.Member(Of FarPoint.Win.Spread.FpSpread)(frm, "spd1").Name, 0, 6)
                               Assert.Equal("", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                               ' Focusing the F12 button updates the label at once, since no
                               ' pumping comes before the assertion.
                               frm.btnF12.Focus()
                               Assert.Equal("【終了】入力/変更内容を破棄してこの画面を終了します", Ui.Member(Of Label)(frm, "lblSetumei").Text)
                           Finally
                               FK01.gunyUSE_SOUKO = savedSouko
                           End Try
                       End Sub)
        End Sub

    End Class

End Namespace
