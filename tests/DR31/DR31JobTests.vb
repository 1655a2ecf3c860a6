Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR31

    ''' <summary>
    ''' 仕入更新履歴照会 (DR31): only the screen's layout and its data readers are in the first
    ''' commit, so the menu's entry opens the screen and F12 closes it; nothing else runs.
    ''' </summary>
    <Collection("DR31")>
    Public Class DR31JobTests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("DR31", "TDR31")
        End Sub

        <Fact>
        Public Sub TheScreen_ShowsItsControls_AndF12ClosesIt()
            Ui.Run(Sub()
                       TestEnv.SetStartValues("TDR31", "PCDR31", "DR31", TestEnv.BinDir, IO.Path.GetTempPath())
                       If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                       Using f As New FRM_DR31_001()
                           f.Show()
                           Ui.Pump(Function() f.Visible, 10000, "the screen to show")
                           Assert.Equal("仕入更新履歴照会", f.Text)
                           Assert.NotNull(Ui.Find(Of Control)(f, "txtDenNo"))
                           Assert.NotNull(Ui.Find(Of Control)(f, "spd1"))
                           Ui.PressKey(f, Keys.F12)
                           Ui.PumpFor(100)
                           Assert.False(f.Visible)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
