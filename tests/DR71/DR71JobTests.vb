Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR71

    ''' <summary>
    ''' 入金更新履歴照会 (DR71): its jobs as a user runs them (FRM_DR71_001 on the test's UI thread,
    ''' terminal TDR71) on the rows of db/data.sql: receipt 7101 from T1001 entered on 12/05 (20,000)
    ''' and changed on 12/06 (25,000); receipt 7102 entered and deleted.
    ''' </summary>
    <Collection("DR71")>
    Public Class DR71JobTests

        Private Shared s_work As String

        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As FRM_DR71_001

            ''' <summary>The screen as the menu starts it, or with the caller's handle and data No.</summary>
            Public Sub New(ParamArray PI_AddParam() As String)
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DR71." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TDR71", "PCDR71", "DR71", TestEnv.BinDir, s_work)
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_DR71.ini")
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "入金更新履歴照会"
                FK01.gstrAddParam = If(PI_AddParam.Length = 0, New String() {""}, PI_AddParam)
                Form = New FRM_DR71_001()
                Form.Show()
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                Ui.PumpFor(100)
            End Sub

            Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
                Return Ui.Find(Of T)(Form, PI_Name)
            End Function

            ''' <summary>A slip No typed into its box and Enter pressed there.</summary>
            Public Sub EnterDenNo(ByVal PI_DenNo As String)
                Dim box As TextBoxBase = Ctl(Of TextBoxBase)("txtDenNo")
                box.Focus()
                box.Text = PI_DenNo
                box.Modified = True
                Ui.PressKey(box, Keys.Enter)
                Ui.PumpFor(100)
            End Sub

            ''' <summary>The grid's lines as "amount:remark".</summary>
            Public Function Lines() As String
                Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1
                    lst.Add(sh.Cells(r, 5).Text & ":" & sh.Cells(r, 6).Text)
                Next
                Return String.Join(" ", lst)
            End Function

            Public Function Label(ByVal PI_Name As String) As String
                Return Ctl(Of Control)(PI_Name).Text
            End Function

            Public Sub Dispose() Implements IDisposable.Dispose
                Try
                    FK01.gstrAddParam = New String() {""}
                    If Not Form.IsDisposed Then
                        Form.Close()
                        Ui.PumpFor(50)
                        Form.Dispose()
                    End If
                Finally
                    Driver.Dispose()
                End Try
            End Sub
        End Class

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("DR71", "TDR71")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("7101")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           Assert.Equal("株式会社テスト商店", s.Label("lblTokskNm").Trim())
                           ' Entered, then changed (the current receipt is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("25,000:振込", s.Lines())
                           Assert.Equal("25,000", s.Label("lblGokeiKin"))
                           Assert.Equal("通常", s.Label("lblDenpyoSyu"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           Assert.Equal("新規", s.Label("lblLogFl"))
                           Assert.Equal("20,000:振込", s.Lines())
                           s.Ctl(Of Button)("btnMovePrevious").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveNext").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           s.Ctl(Of Button)("btnMoveLast").PerformClick()
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           ' F6 goes back to the slip No for the next slip.
                           Dim hd As Control = Ui.Member(Of Control)(s.Form, "grpHd")
                           Assert.True(Ui.OwnVisible(hd))
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.False(Ui.OwnVisible(hd))
                           Assert.True(s.Ctl(Of Control)("txtDenNo").Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("7102")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("3,000:現金", s.Lines())
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s As New Screen("", "0", "7101")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("7101", s.Label("txtDenNo"))
                           Assert.Equal("25,000", s.Label("lblGokeiKin"))
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s As New Screen("", "0", "7102")
                           s.Driver.Check()
                           Assert.Equal("3,000:現金", s.Lines())
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_UnknownSlipNo_AndUnknownDataNo()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("9999")
                           s.Driver.Check()
                           Assert.Contains("入力された伝票Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                       Using s As New Screen("", "0", "99999")
                           s.Driver.Check()
                           Assert.Contains("指定された入金伝票は存在しません。", s.Driver.AllMessages())
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
