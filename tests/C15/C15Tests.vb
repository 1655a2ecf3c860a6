Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace C15

    ''' <summary>
    ''' 運用設定 (C15): only the designer piece of its screen is in the first commit; the screen opens
    ''' with its controls and F12 closes it (back to the menu).
    ''' </summary>
    Public Class C15Tests

        <Fact>
        Public Sub Screen_OpensWithItsControlsAndF12ClosesIt()
            Ui.Run(Sub()
                       Dim frm As New FRM_C15_001
                       frm.Show()
                       Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                       Assert.Equal("運用設定", frm.lblFrmTitle.Text)
                       Assert.Equal("更新", frm.btnF5.Text)
                       Assert.NotNull(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain"))
                       Ui.PressKey(frm, Keys.F12)
                       Ui.Pump(Function() frm.IsDisposed OrElse Not frm.Visible, 10000, "F12 to close the screen")
                   End Sub)
        End Sub

    End Class

End Namespace
