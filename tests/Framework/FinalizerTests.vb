Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports MiteRio
Imports Xunit

Namespace Framework

    ''' <summary>
    ''' A dialog that the code leaves to the finalizer while its owner lives (DL11's CSV dialog,
    ''' FRM_FK31_001, in SubF9Syori): every program runs with the setting that keeps an exception of
    ''' Mono's finalizer thread from ending it, and the owner goes on taking input.
    ''' </summary>
    Public Class FinalizerTests

        <Fact>
        Public Sub EveryProgram_RunsWithTheFinalizerSetting()
            Dim exes() As String = Directory.GetFiles(TestEnv.BinDir, "FkHb_*.exe")
            Assert.NotEmpty(exes)
            For Each exe As String In exes
                Dim cfg As String = exe & ".config"
                Assert.True(File.Exists(cfg), cfg)
                Dim policy = XDocument.Load(cfg).Root.Element("runtime")?.Element("legacyUnhandledExceptionPolicy")
                Assert.True(policy IsNot Nothing AndAlso CStr(policy.Attribute("enabled")) = "1", cfg)
            Next
        End Sub

        <Fact>
        Public Sub DialogLeftToTheFinalizer_OwnerGoesOn()
            Ui.Run(Sub()
                       Using owner As New Form
                           Dim btn As New Button With {.Name = "btnOk"}
                           Dim clicked As Integer = 0
                           AddHandler btn.Click, Sub() clicked += 1
                           owner.Controls.Add(btn)
                           owner.Show()
                           For i As Integer = 1 To 3
                               LeaveDialog(owner)
                               GC.Collect()
                               GC.WaitForPendingFinalizers()
                               Ui.PumpFor(50)
                               Ui.ClickControl(btn)
                           Next
                           Assert.Equal(3, clicked)
                           Assert.True(owner.Enabled AndAlso owner.Visible)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>The CSV dialog as DL11 leaves it: shown over its owner, closed, not disposed.</summary>
        Private Shared Sub LeaveDialog(ByVal PI_Owner As Form)
            Dim frm As New FRM_FK31_001(FRM_FK31_001.genmFK31_target.Nouhin)
            frm.Owner = PI_Owner
            frm.Show()
            Ui.PumpFor(50)
            frm.Hide()
        End Sub

    End Class

End Namespace
