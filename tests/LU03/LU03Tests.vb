Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU03

    ''' <summary>The screen as its exe shows it (company 0001, login 9999, terminal TLU03).</summary>
    Public NotInheritable Class Screen
        Inherits ListScreen(Of FRM_LU03_001)

        Public Sub New()
            MyBase.New("LU03", "見積明細表", True)
        End Sub

    End Class

    ''' <summary>
    ''' 見積明細表 (LU03): only the screen's designer piece is in the first commit; the menu's entry opens
    ''' the screen with its conditions, and 終了 (F12) closes it.
    ''' </summary>
    <Collection("LU03")>
    Public Class LU03Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LU03", "MLU03")
        End Sub

        <Fact>
        Public Sub Screen_ShowsItsConditionsAndF12Closes()
            Ui.Run(Sub()
                       Using s As New Screen
                           Assert.Equal("見積明細表", s.Ctl(Of Label)("lblFrmTitle").Text)
                           Assert.True(s.Ctl(Of Control)("cboJoken").Visible)
                           Assert.True(s.Ctl(Of Control)("chkMitStateMitumori").Visible)
                           Assert.True(s.Ctl(Of Control)("txtDenYmdFr").Visible)
                           Assert.True(s.Ctl(Of Control)("spdMain").Visible)
                           Ui.PressKey(s.Form, Keys.F12)
                           Ui.PumpFor(100)
                           Assert.False(s.Form.Visible)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
