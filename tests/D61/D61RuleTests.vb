Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace D61

    ''' <summary>
    ''' The checks that the D61 jobs rest on: the harmless mistakes of a new repair slip (its own
    ''' messages, nothing saved), the sales slip number that is not there, the
    ''' lending information that a sales slip brings, and a finished repair without an end date or
    ''' with one past the order-input bound.
    ''' </summary>
    <Collection("D61")>
    Public Class D61RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Kept so that Dispose can hand the value from before the test back to D61Env.Leave.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            D61Env.Clear()
            D61Env.Leave(m_pgId)
        End Sub

        ''' <summary>
        ''' Counts slips first and clears the messages so that only F5's messages are checked. The
        ''' refusal must leave the count unchanged and the mode at Add_2, so the entries stay for
        ''' the next call.
        ''' </summary>
        Private Shared Sub F5_Refuses(ByVal s As D61Screen, ByVal PI_Msg As String)
            Dim before As Integer = D61Env.Slips().Rows.Count
            s.Driver.Messages.Clear()
            s.Key(Keys.F5)
            s.Driver.Check()
            Assert.Contains(PI_Msg, s.Driver.AllMessages())
            Assert.Equal(before, D61Env.Slips().Rows.Count)
            Assert.Equal("Add_2", s.Mode)
        End Sub

        <Fact>
        Public Sub NewSlip_Mistakes_AreRefusedWithTheirMessages()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' An empty sales slip No takes the new slip to Add_2 with no sales
                           ' link.
                           s.Enter("txtUriDenNo", "")
                           Assert.Equal("Add_2", s.Mode)
                           ' Each call fixes the field refused before it, so the next check in the
                           ' save's order comes up: product, warehouse, period range, quantity,
                           ' slip date.
                           F5_Refuses(s, "商品コードを入力して下さい。")
                           s.Type("txtHinCd", D61Env.Hin)
                           F5_Refuses(s, "倉庫コードを入力して下さい。")
                           s.Type("txtSoukoCd", D61Env.Souko)
                           Dim fr As Ctl_GcColorDate = Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtRepYmdFr")
                           Dim toYmd As Ctl_GcColorDate = Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtRepYmdTo")
                           fr.Value = New Date(2026, 12, 20)
                           toYmd.Value = New Date(2026, 12, 10)
                           ' A start date after the end date fails the range check.
                           F5_Refuses(s, "修理期間の範囲指定が不正です。")
                           ' The end date is cleared so that the range check passes and the
                           ' quantity check is reached.
                           toYmd.Value = Nothing
                           Ui.Find(Of Ctl_GcColorNum)(s.Form, "txtSur").Value = 0D
                           F5_Refuses(s, "数量が0では登録できません。数量を再入力して下さい。")
                           Ui.Find(Of Ctl_GcColorNum)(s.Form, "txtSur").Value = 1D
                           Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtDenYmd").Value = Nothing
                           F5_Refuses(s, "伝票日付を入力して下さい。")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FinishedRepair_WithoutAnEndDate_IsRefused()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.Enter("txtUriDenNo", "")
                           s.Type("txtHinCd", D61Env.Hin)
                           s.Type("txtSoukoCd", D61Env.Souko)
                           ' The finished state is chosen while no end date has been entered.
                           s.State("radRepMaint_End")
                           F5_Refuses(s, "修理期間の終了日を入力して下さい。")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FinishedRepair_EndDateAfterTheOrderInputBound_IsRefused()
            ' 入力可能年月日至（受発注） 30 days on, the general 入力可能年月日至 stays 2099/12/31.
            Const sel As String = " WHERE KAISYA_CD = @p0 AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'INP_MAX_YMD_JYUHTU'"
            ' The original value is kept for the Finally.
            Dim org As String = CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO" & sel, TestEnv.KaiCd).Rows(0)(0))
            Dim bound As Date = Date.Today.AddDays(30)
            ' The bound is stored as yyyyMMdd, 30 days from today.
            TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = @p1" & sel, TestEnv.KaiCd, bound.ToString("yyyyMMdd"))
            Try
                Ui.Run(Sub()
                           Using s As New D61Screen
                               s.Enter("txtUriDenNo", "")
                               s.Type("txtHinCd", D61Env.Hin)
                               s.Type("txtSoukoCd", D61Env.Souko)
                               s.State("radRepMaint_End")
                               ' An end date 30 days past the bound fails the check.
                               Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtRepYmdTo").Value = bound.AddDays(30)
                               ' The message shows the bound as yyyy/MM/dd.
                               F5_Refuses(s, "修理期間の終了日には、受発注入力可能年月日至(" & bound.ToString("yyyy/MM/dd") & ")以下の日付のみ入力可能です。")
                           End Using
                       End Sub)
            Finally
                ' Restored and reread in the Finally, so later tests see the original bound even
                ' when this one fails.
                TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = @p1" & sel, TestEnv.KaiCd, org)
                FK01.FK01_GetUnyoInfoComm("")
            End Try
        End Sub

        <Fact>
        Public Sub SalesSlipNo_BringsTheLendingInformation_AnUnknownOneIsCleared()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           ' Sales slip 1102 of db/data.sql: T1002, lent 12/05 - 12/20.
                           s.Enter("txtUriDenNo", "1102")
                           Assert.Equal("Add_2", s.Mode)
                           Assert.Equal("T1002", s.Txt("txtTokskCd").Text)
                           Assert.Equal("2026/12/05", Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtRenYmdFr").Value.Value.ToString("yyyy/MM/dd"))
                           Assert.Equal("2026/12/20", Ui.Find(Of Ctl_GcColorDate)(s.Form, "txtRenYmdTo").Value.Value.ToString("yyyy/MM/dd"))
                           s.Driver.Answer(DialogResult.Yes)
                           ' F6 with Yes returns to the slip number step before an unknown number
                           ' is tried.
                           s.Key(Keys.F6)
                           Assert.Equal("Add_1", s.Mode)
                           s.Enter("txtUriDenNo", "99999")
                           s.Driver.Check()
                           Assert.Contains("入力した売上伝票Noは存在しません。", s.Driver.AllMessages())
                           ' An unknown number empties its own box and the customer code it would
                           ' have filled.
                           Assert.Equal("", s.Txt("txtUriDenNo").Text)
                           Assert.Equal("", s.Txt("txtTokskCd").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub TitleMenu_FitsInTheWindowAfterTheModeLabel()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           Dim menu As MenuStrip = s.Form.titleMenu
                           ' The second-to-last item is the 後伝票 entry.
                           Assert.Equal("後伝票(&K)", menu.Items(menu.Items.Count - 2).Text)
                           ' The menu must sit clear of the mode label and end within the title
                           ' panel's client width.
                           Assert.False(menu.Bounds.IntersectsWith(s.Txt("lblMode").Bounds), "the title menu covers the mode label")
                           Assert.True(menu.Right <= s.Form.pnlTitle.ClientSize.Width, "the title menu runs past the window")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SalesSlipNo_LeftAgainUnchanged_KeepsTheEditedDeliveryPlace()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.Type("txtUriDenNo", "1102")
                           Assert.Equal("T1002", s.Txt("txtTokskCd").Text)
                           s.Txt("txtNounyuNm1").Text = "直送先テスト"
                           ' The focus passes through the sales slip No again without a change.
                           Ui.CallPrivate(s.Form, "txtUriDenNo_Validating", s.Txt("txtUriDenNo"), New System.ComponentModel.CancelEventArgs())
                           ' The edited delivery name survives, so an unchanged number does not
                           ' reload the sales slip's details.
                           Assert.Equal("直送先テスト", s.Txt("txtNounyuNm1").Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SalesSlipNo_AnUnknownOneAfterAKnownOne_SavesNoSalesLink()
            Ui.Run(Sub()
                       Using s As New D61Screen
                           s.Type("txtUriDenNo", "1102")
                           ' An unknown number entered after a known one clears what the known one
                           ' brought.
                           s.Enter("txtUriDenNo", "99999")
                           Assert.Contains("入力した売上伝票Noは存在しません。", s.Driver.AllMessages())
                           s.Type("txtHinCd", D61Env.Hin)
                           s.Type("txtSoukoCd", D61Env.Souko)
                           s.Txt("txtRepNm1").Text = "売上なし"
                           s.State("radRepair")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                       End Using
                   End Sub)
            Dim added As DataRow = TestEnv.Query("SELECT URI_DATA_NO, URI_DEN_NO FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO < 900000", TestEnv.KaiCd).Rows(0)
            ' Both link columns save 0, so nothing of slip 1102 remains after the unknown number.
            Assert.Equal("0/0", CStr(added("URI_DATA_NO")) & "/" & CStr(added("URI_DEN_NO")))
        End Sub

    End Class

End Namespace
