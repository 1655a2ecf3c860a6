Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR01

    ''' <summary>
    ''' 見積更新履歴照会 (DR01): its data readers as the screen runs them (FRM_DR01_001 on the test's
    ''' UI thread, terminal TDR01) on the rows of db/data.sql: quotation 6501 entered on 12/03 with
    ''' pens 30 and changed to pens 50 (as D01/D02 hold it); quotation 6503 entered and deleted.
    ''' </summary>
    <Collection("DR01")>
    Public Class DR01JobTests

        Private Shared s_work As String

        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As FRM_DR01_001

            Public Sub New()
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DR01." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TDR01", "PCDR01", "DR01", TestEnv.BinDir, s_work)
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_DR01.ini")
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "見積更新履歴照会"
                Form = New FRM_DR01_001()
                Form.Show()
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                Ui.PumpFor(100)
            End Sub

            Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
                Return Ui.Find(Of T)(Form, PI_Name)
            End Function

            ''' <summary>A quotation No typed into its box and Enter pressed there.</summary>
            Public Sub EnterMitNo(ByVal PI_MitNo As String)
                Dim box As TextBoxBase = Ctl(Of TextBoxBase)("txtDenNo")
                box.Focus()
                box.Text = PI_MitNo
                box.Modified = True
                Ui.PressKey(box, Keys.Enter)
                Ui.PumpFor(100)
            End Sub

            ''' <summary>The grid's lines as "product:quantity".</summary>
            Public Function Lines() As String
                Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1
                    lst.Add(sh.Cells(r, 1).Text & ":" & sh.Cells(r, 4).Text)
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
            ProgramStart.AssertShows("DR01", "TDR01")
        End Sub

        <Fact>
        Public Sub QuotationNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterMitNo("6501")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("T1001", s.Label("lblTokskCd"))
                           ' Entered, then changed (the current quotation is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0002:20 A0001:50", s.Lines())
                           Assert.Equal("17,000", s.Label("lblGokeiKin"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           Assert.Equal("新規", s.Label("lblLogFl"))
                           Assert.Equal("A0002:20 A0001:30", s.Lines())
                           Assert.Equal("15,000", s.Label("lblGokeiKin"))
                           s.Ctl(Of Button)("btnMovePrevious").PerformClick()
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           s.Ctl(Of Button)("btnMoveLast").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           ' F6 goes back to the quotation No.
                           Dim hd As Control = Ui.Member(Of Control)(s.Form, "grpHd")
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.False(Ui.OwnVisible(hd))
                           Assert.True(s.Ctl(Of Control)("txtDenNo").Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedQuotation_ShowsItsVersionsUpToTheDeletion_WithTheNotice()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterMitNo("6503")
                           s.Driver.Check()
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("R0001:1", s.Lines())
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_NoNumber_AndUnknownNumber()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterMitNo("")
                           s.EnterMitNo("99999")
                           s.Driver.Check()
                           Assert.Equal("見積Noを入力して下さい。 / 入力された見積Noは存在しません。", s.Driver.AllMessages())
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
