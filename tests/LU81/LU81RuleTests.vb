Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU81

    ''' <summary>The checks before a search and an export (their own messages, no list).</summary>
    <Collection("LU81")>
    Public Class LU81RuleTests

        <Fact>
        Public Sub Search_RefusesReversedRanges()
            ' Each refusal shows as the empty list that Search returns, and the messages build up
            ' in the driver, so they are compared once at the end, joined with " / " in the order
            ' the checks fired.
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261130", "20261101")
                           Assert.Equal("", s.Search())
                           ' The dates are now in order but the customer range is reversed, so the
                           ' second message can only come from the customer check.
                           s.Conditions("20261101", "20261130", "LU8101", "LU5101")
                           Assert.Equal("", s.Search())
                           Assert.Equal("売上日の範囲指定が不正です / 得意先の範囲指定が不正です", s.Driver.AllMessages())
                           ' A refused search must leave the form enabled so the user can correct
                           ' the ranges.
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub NothingFound_LeavesNothingToPrintOrExport()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           ' A day without slips lists nothing, with no message, and 印刷 / エクセル
                           ' stay unusable.
                           s.Conditions("20261122", "20261122")
                           Assert.Equal("", s.Search())
                           Assert.Equal(0, s.Sheet.RowCount)
                           Assert.False(s.Form.btnF10.Enabled)
                           Assert.False(s.Form.btnF11.Enabled)
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FromValues_AreCopiedToTheEmptyTo()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261105", "", "LU8101", "")
                           ' Setting Text in code does not raise the Validated events, so the
                           ' handlers that fill an empty To box from its From box are called
                           ' directly, one for each range.
                           Ui.CallPrivate(s.Form, "txtYmdFr_Validated", s.Ctl(Of Control)("txtDenYmdFr"), EventArgs.Empty)
                           Ui.CallPrivate(s.Form, "txtTokskCdFr_Validated", s.Ctl(Of Control)("txtTokskCdFr"), EventArgs.Empty)
                           ' The date To box must end up holding exactly what the From box holds,
                           ' and the customer To box must get the typed code.
                           Assert.Equal(s.Ctl(Of Control)("txtDenYmdFr").Text, s.Ctl(Of Control)("txtDenYmdTo").Text)
                           Assert.Equal("LU8101", s.Ctl(Of Control)("txtTokskCdTo").Text)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
