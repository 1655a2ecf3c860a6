Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR11

    ''' <summary>
    ''' 売上更新履歴照会 (DR11): its jobs as a user runs them (FRM_DR11_001 on the test's UI thread,
    ''' terminal TDR11) on the rows of db/data.sql: slip 1101 entered on 12/01 (pens 30, a memo) and
    ''' changed on 12/02 (pens 40, a discount line); slip 1104 entered and deleted.
    ''' </summary>
    <Collection("DR11")>
    Public Class DR11JobTests

        Private Shared s_work As String

        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As FRM_DR11_001

            ''' <summary>The screen as the menu starts it, or with the caller's handle and data No.</summary>
            Public Sub New(ParamArray PI_AddParam() As String)
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DR11." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TDR11", "PCDR11", "DR11", TestEnv.BinDir, s_work)
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_DR11.ini")
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "売上更新履歴照会"
                FK01.gstrAddParam = If(PI_AddParam.Length = 0, New String() {""}, PI_AddParam)
                Form = New FRM_DR11_001()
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

            ''' <summary>The grid's lines as "product:quantity".</summary>
            Public Function Lines() As String
                Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1 Step 2
                    lst.Add(sh.Cells(r, 2).Text & ":" & sh.Cells(r + 1, 4).Text)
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
            ProgramStart.AssertShows("DR11", "TDR11")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("1101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current slip is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0002:10 A0001:40 :0", s.Lines())
                           Assert.Equal("10,000", s.Label("lblGokeiKin"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           Assert.Equal("新規", s.Label("lblLogFl"))
                           Assert.Equal("A0002:10 A0001:30", s.Lines())
                           Assert.Equal("9,000", s.Label("lblGokeiKin"))
                           Assert.Equal("午前中に納品", s.Label("lblMemo"))
                           ' At the first version the way back only beeps.
                           s.Ctl(Of Button)("btnMovePrevious").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveNext").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           s.Ctl(Of Button)("btnMoveLast").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                           ' F6 goes back to the slip No (kept, to be changed) for the next slip.
                           Dim hd As Control = Ui.Member(Of Control)(s.Form, "grpHd")
                           Assert.True(Ui.OwnVisible(hd))
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.False(Ui.OwnVisible(hd))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("1104")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:2", s.Lines())
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpASlip()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Driver.When(Of FRM_FK03_URI)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2026/12/01"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       If CStr(r.Cells("DEN_NO").Value) = "1101" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("1101", s.Ctl(Of Control)("txtDenNo").Text)
                           Assert.Equal("A0002:10 A0001:40 :0", s.Lines())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Memo_ShowsTheVersionsMemo()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("1101")
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Dim shown As String = Nothing
                           s.Driver.When(Of FRM_DR11_002)(Sub(d)
                                                              shown = Ui.Find(Of Control)(d, "lblMemo").Text
                                                              d.Close()
                                                          End Sub)
                           s.Ctl(Of Button)("btnMemo").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("午前中に納品", shown)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its one version, no history buttons.
                       Using s As New Screen("", "0", "1102")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("1102", s.Label("txtDenNo"))
                           Assert.Equal("山田工務店", s.Label("lblTokskNm1"))
                           Assert.Equal("R0001:10", s.Lines())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s As New Screen("", "0", "1104")
                           s.Driver.Check()
                           Assert.Equal("R0001:2", s.Lines())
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
                           Assert.Contains("指定された売上伝票は存在しません。", s.Driver.AllMessages())
                           Assert.Contains("データNo[99999]", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
