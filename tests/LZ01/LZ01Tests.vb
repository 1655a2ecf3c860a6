Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LZ01

    ''' <summary>
    ''' 入出庫明細表 (LZ01): its settings screen FRM_LZ01_002 as the start shows it, and the output
    ''' item picker FRM_LZ01_003 that its 出力項目変更 opens (terminal TLZ01, its own settings file).
    ''' </summary>
    <Collection("LZ01")>
    Public Class LZ01Tests

        ''' <summary>
        ''' Drives the LZ01 settings screen and its output-item picker on terminal TLZ01. Each test
        ''' first calls Init, which points the shared FK01 globals at a per-process temporary
        ''' directory, a settings file that starts out absent and a database connection. The picker
        ''' is shown modally, so each test registers the script that answers it on a ModalDriver
        ''' before clicking the button that opens it, then asserts on the sheet cell it fills. The
        ''' last test sends F5 and Escape straight to the screen's key handler and expects it to
        ''' close without any message.
        ''' </summary>
        Private Shared Sub Init()
            ' The process id keeps concurrent test processes apart, and every test in one process
            ' reuses the same directory.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LZ01." & Process.GetCurrentProcess().Id)
            TestEnv.SetStartValues("TLZ01", "PCLZ01", "LZ01", TestEnv.BinDir, work)
            Directory.CreateDirectory(FK01.gstrMyRegDirNm)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LZ01.ini")
            ' Deleting the settings file means any saved picker position was written by the
            ' current test, which the reopen check in the second test relies on.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            ' The connection is opened once per process and kept in the shared global for every
            ' later test.
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            ' The picker puts this caption on lblHinNm2, and the second test asserts it there.
            FK01.gstrKIKAKU_TITLE = "規格"
        End Sub

        <Fact>
        Public Sub OutputItemChange_PicksAnItemForTheSelectedColumn_AndEscClosesThePickerWithNothing()
            Init()
            Ui.Run(Sub()
                       Using f As New FRM_LZ01_002, drv As New ModalDriver
                           f.Show()
                           Ui.Pump(Function() f.Visible, 10000, "the screen")
                           ' Switches to the second tab, where spdOutputItem is, before the picker
                           ' is opened.
                           Ui.Member(Of TabControl)(f, "tab1").SelectedIndex = 1
                           Dim sheet As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.FpSpread)(f, "spdOutputItem").ActiveSheet
                           ' Registered before the click because the modal picker keeps
                           ' PerformClick from returning until it closes; clicking Label4 picks
                           ' its item for the selected cell (0, 0).
                           drv.When(Of FRM_LZ01_003)(Sub(d) Ui.ClickControl(Ui.Member(Of Label)(d, "Label4")))
                           Ui.Member(Of Button)(f, "btnSelectOutput").PerformClick()
                           drv.Check()
                           Assert.Equal("入庫倉庫", sheet.Cells(0, 0).Text)
                           ' The Tag holds the item's key, and for this item the key equals its
                           ' caption.
                           Assert.Equal("入庫倉庫", CStr(sheet.Cells(0, 0).Tag))
                           Assert.True(f.Enabled)

                           ' Escape closes the picker without a pick, so cell (0, 0) must keep the
                           ' item chosen above.
                           drv.When(Of FRM_LZ01_003)(Sub(d) Ui.PressKey(d, Keys.Escape))
                           Ui.Member(Of Button)(f, "btnSelectOutput").PerformClick()
                           drv.Check()
                           Assert.Equal("入庫倉庫", sheet.Cells(0, 0).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Picker_ShowsTheCaptionsOfTheSettings_AndReopensWhereItWasClosed()
            Init()
            Ui.Run(Sub()
                       Using d As New FRM_LZ01_003
                           Assert.Equal("規格", Ui.Member(Of Label)(d, "lblHinNm2").Text)
                           d.Show()
                           ' Moved after Show, so this is the position the picker holds when it
                           ' closes.
                           d.Location = New Drawing.Point(40, 30)
                           ' A label whose caption comes from the settings keeps its own key.
                           Ui.ClickControl(Ui.Member(Of Label)(d, "lblHinNm2"))
                           Assert.Equal(DialogResult.OK, d.DialogResult)
                           Assert.Equal("規格", d.m_koumokuNm)
                           ' Only emptiness is checked, because the key is not the caption.
                           Assert.False(String.IsNullOrEmpty(d.m_koumokuID))
                           d.Close()
                       End Using
                       ' A new instance must come up at the position the first one saved when it
                       ' closed.
                       Using d As New FRM_LZ01_003
                           Assert.Equal(30, d.Top)
                           Assert.Equal(40, d.Left)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub SettingsScreen_F5AndEscClose()
            Init()
            Ui.Run(Sub()
                       For Each k As Keys In {Keys.F5, Keys.Escape}
                           Using f As New FRM_LZ01_002, drv As New ModalDriver
                               f.Show()
                               Ui.Pump(Function() f.Visible, 10000, "the screen")
                               ' Calls the key handler directly with an empty Message, so no real
                               ' keyboard input is needed.
                               Ui.CallPrivate(f, "ProcessCmdKey", New Message(), k)
                               Ui.PumpFor(100)
                               Assert.True(f.IsDisposed OrElse Not f.Visible)
                               ' F5 confirms and Escape cancels, and neither may raise a message
                               ' box.
                               Assert.Equal(If(k = Keys.F5, DialogResult.OK, DialogResult.Cancel), f.DialogResult)
                               Assert.Empty(drv.Messages)
                           End Using
                       Next
                   End Sub)
        End Sub

    End Class

End Namespace
