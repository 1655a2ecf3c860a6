Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F71

    ''' <summary>
    ''' 締日・決算月変更 (F71, C#): only the designer piece of its screen is in the first commit, so the
    ''' screen opens from the menu's entry with its controls and closes again; it has no job of its own.
    ''' </summary>
    <Collection("F71")>
    Public Class F71Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("F71", "MF71")
        End Sub

        <Fact>
        Public Sub Screen_ShowsItsControls_AndF12Closes()
            Dim saved = TestEnv.SaveGlobals()
            Try
                TestEnv.SetStartValues("TF71", "PCF71", "F71", TestEnv.BinDir, IO.Path.GetTempPath())
                FK01.gcnnMain = TestEnv.Connect()
                Ui.Run(Sub()
                           Dim frm As New FRM_F71_001()
                           frm.Show()
                           Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
                           Assert.Equal("締日・決算月変更", frm.Text)
                           Assert.True(Ui.Find(Of RadioButton)(frm, "radMstType_Seiq").Checked)
                           Assert.NotNull(Ui.Find(Of Control)(frm, "txtTargetCd"))
                           Assert.NotNull(Ui.Find(Of Control)(frm, "txtNewSimeYmd_1st"))
                           Ui.PressKey(frm, Keys.F12)
                           Ui.Pump(Function() frm.IsDisposed OrElse Not frm.Visible, 10000, "the screen to close")
                       End Sub)
            Finally
                TestEnv.RestoreGlobals(saved)
            End Try
        End Sub

    End Class

End Namespace
