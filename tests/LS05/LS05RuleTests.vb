Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LS05

    ''' <summary>The checks before a search (their own messages, no list) and the status filter's rules.</summary>
    <Collection("LS05")>
    Public Class LS05RuleTests

        <Fact>
        Public Sub Search_RefusesAReversedRangeAndNoStatus()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20271231", "20261201")
                           Assert.Equal("", s.Search())
                           s.Dates("20261201", "20271231")
                           s.Statuses(False, False, False)
                           Assert.Equal("", s.Search())
                           Assert.Equal("返却日の範囲指定が不正です / 返却状況はどれか１つ以上チェックＯＮにしてください", s.Driver.AllMessages())
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_NothingFound_SaysSo()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20200101", "20200131")
                           Assert.Equal("", s.Search())
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub StatusFilter_EachCombinationMatchesTheStatusShown()
            ' Fully returned only, then not returned with fully returned (the partly returned line left out).
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20261201", "20271231")
                           s.Statuses(False, False, True)
                           Assert.Equal("全数返却済/5303/2026/12/10/1.00 //2026/12/12/2.00", s.Search())
                           s.Statuses(True, False, True)
                           Assert.Equal("未返却/5301// 全数返却済/5303/2026/12/10/1.00 //2026/12/12/2.00", s.Search())
                           s.Statuses(False, True, False)
                           Assert.Equal("一部返却済/5302/2026/12/05/4.00", s.Search())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
