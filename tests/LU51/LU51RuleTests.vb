Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU51

    ''' <summary>The checks before a search and the conditions of the data module (MDL_LU51_001).</summary>
    <Collection("LU51")>
    Public Class LU51RuleTests

        <Fact>
        Public Sub Search_RefusesReversedRanges()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           s.Conditions("5102", "5101")
                           Assert.Equal("", s.Search())
                           s.Conditions("", "", "20261130", "20261101")
                           Assert.Equal("", s.Search())
                           Assert.Equal("受注Noの範囲指定が不正です / 受注日の範囲指定が不正です", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Conditions_DateRangeAndDeliveryStatusSelectTheOrders()
            Ui.Run(Sub()
                       Using s As New LU51Screen
                           ' The order date narrows the list to 5102 (2026/11/10).
                           s.Conditions("", "", "20261108", "20261130")
                           Assert.StartsWith("5102/500/0/500", s.Search())
                           ' 受注残: the orders with a line not yet sold in full.
                           s.Conditions("5101", "5102")
                           LU51Screen.Joken("NouhinStatus", "Zan")
                           Assert.StartsWith("5101/11,000/6,000/5,000", s.Search())
                           Assert.DoesNotContain("5102/", s.Rows())
                           ' 受注行No別 keeps to the open line itself.
                           Assert.StartsWith("5101-002/1,000/0/1,000", s.Search("radJyuLineNoGokei"))
                           ' 完納日 outside the day of 5102's last sale: nothing found.
                           LU51Screen.Joken("NouhinStatus", "Sumi")
                           LU51Screen.Joken("NouhinKanno", True)
                           LU51Screen.Joken("SumiYmdFr", "2026/11/01")
                           LU51Screen.Joken("SumiYmdTo", "2026/11/11")
                           Assert.Equal("", s.Search())
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
