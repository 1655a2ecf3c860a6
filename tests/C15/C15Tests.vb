Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace C15

    ''' <summary>
    ''' 運用設定 (C15): only the designer piece of its screen is in the first commit; the screen opens
    ''' as its start opens it, with its controls, and F12 closes it (back to the menu).
    ''' </summary>
    Public Class C15Tests

        <Fact>
        Public Sub Screen_OpensWithItsControlsAndF12ClosesIt()
            Dim saved = TestEnv.SaveGlobals()
            Try
                TestEnv.SetStartValues("TC15", "PCTC15", "C15", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.C15." & Process.GetCurrentProcess().Id))
                FK01.gcnnMain = TestEnv.Db
                TestEnv.ReadCompany()
                Ui.Run(Sub()
                           Using drv As New ModalDriver
                               Dim frm As New FRM_C15_001
                               frm.Show()
                               Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                               Assert.Equal("運用設定", frm.lblFrmTitle.Text)
                               Assert.Equal("更新", frm.btnF5.Text)
                               ' The settings grid is the page shown, whole, inside the work area (the options page lay over it).
                               Dim grd As Control = Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMain")
                               Dim pt As Drawing.Point = frm.pnl1.PointToClient(grd.PointToScreen(Drawing.Point.Empty))
                               Assert.True(frm.pnl1.ClientRectangle.Contains(New Drawing.Rectangle(pt, grd.Size)) AndAlso frm.pnl1.GetChildAtPoint(pt + New Drawing.Size(1, 1), GetChildAtPointSkip.Invisible) Is grd.Parent, New Drawing.Rectangle(pt, grd.Size).ToString())
                               Ui.PressKey(frm, Keys.F12)
                               Ui.Pump(Function() frm.IsDisposed OrElse Not frm.Visible, 10000, "F12 to close the screen")
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                           End Using
                       End Sub)
            Finally
                TestEnv.RestoreGlobals(saved)
            End Try
        End Sub

    End Class

End Namespace
