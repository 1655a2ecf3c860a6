Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR06

    ''' <summary>
    ''' 受注更新履歴照会 (DR06): its jobs as a user runs them (FRM_DR06_001 on the test's UI thread,
    ''' terminal TDR06) on the rows of db/data.sql: order 600601 entered on 11/25 (pens 5, a memo) and
    ''' changed on 11/26 (pens 8, paper 1, an attached file); order 600602 entered and deleted.
    ''' </summary>
    <Collection("DR06")>
    Public Class DR06JobTests

        Private Shared s_work As String

        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As FRM_DR06_001

            Public Sub New()
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DR06." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TDR06", "PCDR06", "DR06", TestEnv.BinDir, s_work)
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_DR06.ini")
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "受注更新履歴照会"
                Form = New FRM_DR06_001()
                Form.Show()
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                Ui.PumpFor(100)
            End Sub

            Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
                Return Ui.Find(Of T)(Form, PI_Name)
            End Function

            ''' <summary>An order No typed into its box and Enter pressed there.</summary>
            Public Sub EnterJyuNo(ByVal PI_JyuNo As String)
                Dim box As TextBoxBase = Ctl(Of TextBoxBase)("txtJyuNo")
                box.Focus()
                box.Text = PI_JyuNo
                box.Modified = True
                Ui.PressKey(box, Keys.Enter)
                Ui.PumpFor(100)
            End Sub

            ''' <summary>The grid's lines as "product:quantity".</summary>
            Public Function Lines() As String
                Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1 Step 2
                    lst.Add(sh.Cells(r, 1).Text & ":" & CDec(sh.Cells(r + 1, 3).Value).ToString("0.##"))
                Next
                Return String.Join(" ", lst)
            End Function

            Public Function Label(ByVal PI_Name As String) As String
                Return Ctl(Of Control)(PI_Name).Text
            End Function

            Public Sub Dispose() Implements IDisposable.Dispose
                Try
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
            ProgramStart.AssertShows("DR06", "TDR06")
        End Sub

        <Fact>
        Public Sub OrderNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterJyuNo("600601")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current order is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0001:8 A0002:1", s.Lines())
                           ' 1,300 and its tax outside (伝票毎－外税).
                           Assert.Equal("1,430", s.Label("lblGokeiKin"))
                           Assert.Equal("470", s.Label("lblArariGak"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           Assert.Equal("新規", s.Label("lblLogFl"))
                           Assert.Equal("A0001:5", s.Lines())
                           Assert.Equal("550", s.Label("lblGokeiKin"))
                           Assert.Equal("午前中に納品", s.Label("lblMemo"))
                           ' At the first version the way back only beeps.
                           s.Ctl(Of Button)("btnMovePrevious").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveNext").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           s.Ctl(Of Button)("btnMoveLast").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           ' F6 goes back to the order No for the next order.
                           Dim hd As Control = Ui.Member(Of Control)(s.Form, "grpHd")
                           Assert.True(Ui.OwnVisible(hd))
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.False(Ui.OwnVisible(hd))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedOrder_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterJyuNo("600602")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:2", s.Lines())
                           ' A rental line: its amount is the rental total.
                           Assert.Equal("10,000", s.Label("lblRentalSum"))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub AttachedFile_IsALink_OnlyWhereItHasAPath()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterJyuNo("600601")
                           Dim lnk As LinkLabel = s.Ctl(Of LinkLabel)("lblFilePath")
                           Assert.Equal("\\server\share\600601.pdf", lnk.Text)
                           Assert.Equal(lnk.Text.Length, lnk.LinkArea.Length)
                           ' Opening a file that is not there gives the error as a message.
                           Ui.CallPrivate(s.Form, "lblFilePath_LinkClicked", lnk, New LinkLabelLinkClickedEventArgs(lnk.Links(0)))
                           Ui.PumpFor(100)
                           Assert.Single(s.Driver.Messages)
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("", lnk.Text)
                           Assert.Equal(0, lnk.LinkArea.Length)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpAnOrder()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Driver.When(Of FRM_FK03_JYU)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of TextBox)(d, "txtDenYmdFr").Text = "2026/11/01"
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the order list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       If CStr(r.Cells("JYU_NO").Value).Trim() = "600601" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtJyuNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("600601", s.Ctl(Of Control)("txtJyuNo").Text.Trim())
                           Assert.Equal("A0001:8 A0002:1", s.Lines())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_UnknownOrderNo()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterJyuNo("999999")
                           s.Driver.Check()
                           Assert.Contains("入力された受注Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
