Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M29

    ''' <summary>
    ''' 担当者登録 (M29): only the designer piece of its screen is in the first commit; the screen opens
    ''' with its controls and F12 closes it (back to the menu).
    ''' </summary>
    Public Class M29Tests

        <Fact>
        Public Sub Screen_OpensWithItsControlsAndF12ClosesIt()
            Ui.Run(Sub()
                       Dim frm As New FRM_M29_001
                       frm.Show()
                       Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                       Assert.Equal("担当者登録", frm.lblFrmTitle.Text)
                       Assert.Equal("対象変更", frm.btnF8.Text)
                       Assert.NotNull(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMaster"))
                       Ui.PressKey(frm, Keys.F12)
                       Ui.Pump(Function() frm.IsDisposed OrElse Not frm.Visible, 10000, "F12 to close the screen")
                   End Sub)
        End Sub

    End Class

End Namespace
