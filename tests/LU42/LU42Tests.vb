Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU42

    ''' <summary>The screen as its exe shows it (company 0001, login 9999, terminal TLU42).</summary>
    Public NotInheritable Class Screen
        Inherits ListScreen(Of FRM_LU42_001)

        Public Sub New()
            MyBase.New("LU42", "合計集計表", True)
        End Sub

    End Class

    ''' <summary>
    ''' 合計集計表 (LU42): only the screen's designer piece is in the first commit; the menu's entry opens
    ''' the screen with its conditions, and 終了 (F12) closes it.
    ''' </summary>
    <Collection("LU42")>
    Public Class LU42Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LU42", "MLU42")
        End Sub

        <Fact>
        Public Sub Screen_ShowsItsConditionsAndF12Closes()
            Ui.Run(Sub()
                       Using s As New Screen
                           Assert.Equal("合計集計表", s.Ctl(Of Label)("lblFrmTitle").Text)
                           Assert.True(s.Ctl(Of Control)("cboSyukei1").Visible)
                           Assert.True(s.Ctl(Of Control)("lstSelectItem").Visible)
                           Assert.True(s.Ctl(Of Control)("txtJokenNm").Visible)
                           Assert.True(s.Ctl(Of Control)("txtDirNm").Visible)
                           ' The function keys' captions of three lines (F11: "F11", "", "実行") fit their buttons.
                           Dim btn As Button = s.Ctl(Of Button)("btnF11")
                           Assert.True(btn.Height >= TextRenderer.MeasureText(btn.Text, btn.Font).Height AndAlso btn.Parent.ClientRectangle.Contains(btn.Bounds), btn.Bounds.ToString())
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
