Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M29

    ''' <summary>
    ''' 担当者登録 (M29): only the designer piece of its screen is in the first commit; the screen opens
    ''' as its start opens it, with its controls, and F12 closes it (back to the menu).
    ''' </summary>
    Public Class M29Tests

        <Fact>
        Public Sub Screen_OpensWithItsControlsAndF12ClosesIt()
            Dim saved = TestEnv.SaveGlobals()
            Try
                TestEnv.SetStartValues("TM29", "PCTM29", "M29", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M29." & Process.GetCurrentProcess().Id))
                FK01.gcnnMain = TestEnv.Db
                TestEnv.ReadCompany()
                Ui.Run(Sub()
                           Using drv As New ModalDriver
                               Dim frm As New FRM_M29_001
                               frm.Show()
                               Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                               Assert.Equal("担当者登録", frm.lblFrmTitle.Text)
                               Assert.Equal("対象変更", frm.btnF8.Text)
                               Assert.NotNull(Ui.Find(Of FarPoint.Win.Spread.FpSpread)(frm, "spdMaster"))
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
