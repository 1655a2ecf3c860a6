Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace DR41

    ''' <summary>
    ''' 入出庫更新履歴照会 (DR41): its jobs as a user runs them (InboundHistoryForm on the test's UI
    ''' thread, terminal TDR41) on the rows of db/data.sql: slip 4101 entered on 12/10 (line 1: 5)
    ''' and changed on 12/11 (line 1: 4, line 2 added); slip 4102 entered and deleted.
    ''' </summary>
    <Collection("DR41")>
    Public Class DR41JobTests

        ''' <summary>
        ''' Shared by every Screen, so the work folder is created once per process. The process id
        ''' in its name keeps folders of separate processes apart.
        ''' </summary>
        Private Shared s_work As String

        ''' <summary>
        ''' Opens the form directly, for the tests that type or look up a slip number. The
        ''' quick-display test uses HistoryScreen instead.
        ''' </summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As InboundHistoryForm

            ''' <summary>
            ''' The start values and program name are set on the FK01 globals before the form is
            ''' constructed, so the form finds them when it is built and shown.
            ''' </summary>
            Public Sub New()
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.DR41." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TDR41", "PCDR41", "DR41", TestEnv.BinDir, s_work)
                ' The ini path is combined after SetStartValues, so it uses whatever
                ' FK01.gstrMyRegDirNm holds after that call.
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_DR41.ini")
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "入出庫更新履歴照会"
                Form = New InboundHistoryForm()
                Form.Show()
                ' Waits up to 10,000 until the form is visible with its handle created. The extra
                ' 100 then lets the events of its first show run before a test acts.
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
                ' Setting Text from code clears TextBoxBase.Modified. Setting it back to True
                ' makes the box read as edited when Enter is handled.
                box.Modified = True
                Ui.PressKey(box, Keys.Enter)
                Ui.PumpFor(100)
            End Sub

            ''' <summary>The grid's lines as "product:quantity".</summary>
            Public Function Lines() As String
                ' Each slip line spans two sheet rows: the product is in column 1 of the first row
                ' and the quantity in column 4 of the second. Rows 0–1 and 2–3 give "A0001:4
                ' A0002:2". Pairs with an empty product are skipped, so blank rows add nothing.
                Dim sh As FarPoint.Win.Spread.SheetView = Ui.Member(Of FarPoint.Win.Spread.SheetView)(Form, "spd1_Main")
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1 Step 2
                    If sh.Cells(r, 1).Text <> "" Then lst.Add(sh.Cells(r, 1).Text & ":" & sh.Cells(r + 1, 4).Text)
                Next
                Return String.Join(" ", lst)
            End Function

            Public Function Label(ByVal PI_Name As String) As String
                Return Ctl(Of Control)(PI_Name).Text
            End Function

            ''' <summary>
            ''' Close is pumped for 50 before Dispose so the close handling can run. The driver is
            ''' disposed in Finally even when closing the form throws.
            ''' </summary>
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
            ' Starts program DR41 as the menu would, with terminal TDR41.
            ProgramStart.AssertShows("DR41", "TDR41")
        End Sub

        <Fact>
        Public Sub SlipNo_ShowsItsVersions_AndTheButtonsMoveBetweenThem()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("4101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("入庫処理", s.Label("lblSyoriKbn"))
                           Assert.Equal("0001", s.Label("lblNyuSoukoCd"))
                           ' Entered, then changed (the current slip is the last change).
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("修正後", s.Label("lblLogFl"))
                           Assert.Equal("A0001:4 A0002:2", s.Lines())
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           ' lblRirekiPos is read after each click to follow the position: first
                           ' is 1 with the entered quantity 5, next is 2.
                           Assert.Equal("1", s.Label("lblRirekiPos"))
                           Assert.Equal("A0001:5", s.Lines())
                           s.Ctl(Of Button)("btnMoveNext").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           Assert.Equal("A0001:4 A0002:2", s.Lines())
                           s.Ctl(Of Button)("btnMovePrevious").PerformClick()
                           ' Previous from position 2 goes back to the Insert entry, shown as 新規.
                           Assert.Equal("新規", s.Label("lblLogFl"))
                           s.Ctl(Of Button)("btnMoveLast").PerformClick()
                           Assert.Equal("2", s.Label("lblRirekiPos"))
                           ' F6 goes back to the slip No for the next slip.
                           Dim hd As Control = Ui.Member(Of Control)(s.Form, "grpHd")
                           Assert.True(Ui.OwnVisible(hd))
                           ' The header group was visible with the slip loaded. F6 hides it again,
                           ' ready for the next slip number.
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           Assert.False(Ui.OwnVisible(hd))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DeletedSlip_ShowsItsVersionsUpToTheDeletion()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.EnterDenNo("4102")
                           s.Driver.Check()
                           ' Slip 4102 is an outbound slip. Its last entry is the deletion, shown
                           ' as 削除前, with the quantity it had then.
                           Assert.Equal("出庫処理", s.Label("lblSyoriKbn"))
                           Assert.Equal("A0001:3", s.Lines())
                           ' The last version is the slip as it was deleted.
                           Assert.Equal("2", s.Label("lblRirekiCnt"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           s.Ctl(Of Button)("btnMoveFirst").PerformClick()
                           Assert.Equal("新規", s.Label("lblLogFl"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F4_LooksUpASlip_AndF6ReopensTheLookUp_WhoseCancelLoadsNothing()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' The first script sets only the from-date and waits up to 10,000 for
                           ' rows. It then selects the row whose DEN_NO is 4101; the loop leaves
                           ' the last such row current.
                           s.Driver.When(Of FRM_FK03_NSK)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   Ui.Member(Of Ctl_GcColorDate)(d, "txtNshYmd_Fr").Value = New Date(2026, 12, 1)
                                   Ui.Member(Of Button)(d, "btnSearch").PerformClick()
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   For Each r As DataGridViewRow In grd.Rows
                                       If CStr(r.Cells("DEN_NO").Value) = "4101" Then grd.CurrentCell = r.Cells(0)
                                   Next
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("4101", s.Ctl(Of Control)("txtDenNo").Text)
                           Assert.Equal("A0001:4 A0002:2", s.Lines())
                           ' The second script cancels the look-up through its private
                           ' ProcessCmdKey with Escape. ScriptsDone then shows that F6 opened the
                           ' look-up again, and the hidden header group shows that the cancel
                           ' loaded no slip.
                           s.Driver.When(Of FRM_FK03_NSK)(Sub(d) Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.Escape))
                           Ui.PressKey(s.Form, Keys.F6)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone)
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "grpHd")))
                       End Using
                   End Sub)
        End Sub

        ''' <summary>The slips that the look-up lists (DEN_NO:削除 mark), in its order.</summary>
        Private Shared Function Listed(ByVal d As Form) As String
            ' The grid is read right after the click, with no pump in between. Each row gives
            ' "DEN_NO:LOG_FL_Dsp", such as "4102:■".
            Ui.Member(Of Button)(d, "btnSearch").PerformClick()
            Dim lst As New List(Of String)
            For Each r As DataGridViewRow In Ui.Member(Of DataGridView)(d, "grdMain").Rows
                lst.Add(CStr(r.Cells("DEN_NO").Value) & ":" & CStr(r.Cells("LOG_FL_Dsp").Value))
            Next
            Return String.Join(" ", lst)
        End Function

        <Fact>
        Public Sub F4_LookUp_TheConditionsNarrowTheList_AndADeletedSlipComesFromTheLog()
            Ui.Run(Sub()
                       Using s As New Screen
                           Dim found As New List(Of String)
                           s.Driver.When(Of FRM_FK03_NSK)(
                               Sub(d)
                                   ' Each Listed call below searches again with the conditions set
                                   ' so far. The expected lists in order are: log included (4102
                                   ' first by default), log excluded (4101 only), kind 712 (4102),
                                   ' product name コピー (4101), slip number 4102 (4102), and
                                   ' ascending order (4101 then 4102).
                                   Ui.Member(Of Ctl_GcColorDate)(d, "txtNshYmd_Fr").Value = New Date(2026, 12, 1)
                                   Ui.Member(Of Ctl_GcColorDate)(d, "txtNshYmd_To").Value = New Date(2026, 12, 31)
                                   ' DR41 includes the deleted slips: 4102 is only in the log.
                                   found.Add(Listed(d))
                                   ' Log included is checked again after the excluded search, so
                                   ' the later filters run with the deleted slip included.
                                   Ui.Member(Of RadioButton)(d, "radLogData_Declude").Checked = True
                                   found.Add(Listed(d))
                                   Ui.Member(Of RadioButton)(d, "radLogData_Include").Checked = True
                                   ' 出庫 only, then a product name that only slip 4101's lines have.
                                   Dim cbo As Ctl_GcColorCombo = Ui.Member(Of Ctl_GcColorCombo)(d, "cboNskKbn")
                                   ' Selects the item whose Tag is "712", the last one if more
                                   ' than one matches. SelectedIndex 0 below undoes the filter
                                   ' before the next condition.
                                   For i As Integer = 0 To cbo.Items.Count - 1
                                       If CStr(cbo.Items(i).Tag) = "712" Then cbo.SelectedIndex = i
                                   Next
                                   found.Add(Listed(d))
                                   cbo.SelectedIndex = 0
                                   Ui.Member(Of Ctl_GcColorText)(d, "txtHinNm_Like").Text = "コピー"
                                   found.Add(Listed(d))
                                   Ui.Member(Of Ctl_GcColorText)(d, "txtHinNm_Like").Text = ""
                                   ' A slip number finds its slip (the slip total has boxes of its own).
                                   Ui.Member(Of Ctl_GcColorText)(d, "txtDenNo_Fr").Text = "4102"
                                   found.Add(Listed(d))
                                   Ui.Member(Of Ctl_GcColorText)(d, "txtDenNo_Fr").Text = ""
                                   Ui.Member(Of RadioButton)(d, "radSortOrder_Asc").Checked = True
                                   found.Add(Listed(d))
                                   ' The deleted slip is picked with F5.
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   ' In ascending order row 1 is 4102, the slip that exists only
                                   ' in the log. F5 picks it through the private key handler.
                                   grd.CurrentCell = grd.Rows(1).Cells(0)
                                   Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.F5)
                               End Sub)
                           Ui.PressKey(s.Ctl(Of Control)("txtDenNo"), Keys.F4)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' found is filled inside the dialog script, so it is checked only after
                           ' F4 has run that script and Check has returned.
                           Assert.Equal({"4102:■ 4101:□", "4101:□", "4102:■", "4101:□", "4102:■", "4101:□ 4102:■"}, found.ToArray())
                           Assert.Equal("4102", s.Ctl(Of Control)("txtDenNo").Text)
                           Assert.Equal("出庫処理", s.Label("lblSyoriKbn"))
                           Assert.Equal("削除前", s.Label("lblLogFl"))
                           Assert.Equal("A0001:3", s.Lines())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_FromTheCallersDataNo()
            Ui.Run(Sub()
                       ' The current slip: its last version, no history buttons.
                       Using s As New HistoryScreen(Of InboundHistoryForm)("DR41", "入出庫更新履歴照会", "txtDenNo", "", "0", "4101")
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           Assert.Equal("4101", s.Label("txtDenNo"))
                           Assert.Equal("A0001:4 A0002:2", s.Lines(2, 1, 1, 4))
                           Assert.False(Ui.OwnVisible(Ui.Member(Of Control)(s.Form, "pnlRireki")))
                           Assert.False(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                       ' A deleted slip: its deletion, with the notice.
                       Using s As New HistoryScreen(Of InboundHistoryForm)("DR41", "入出庫更新履歴照会", "txtDenNo", "", "0", "4102")
                           s.Driver.Check()
                           Assert.Equal("A0001:3", s.Lines(2, 1, 1, 4))
                           Assert.True(s.Ctl(Of Control)("lblNotice").Visible)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_UnknownSlipNo()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' The script just closes the look-up. ScriptsDone then proves the
                           ' look-up was opened after the unknown number.
                           s.Driver.When(Of FRM_FK03_NSK)(Sub(d) d.Close())
                           s.EnterDenNo("9999")
                           s.Driver.Check()
                           ' The number is not found: the box is emptied and the look-up opens.
                           Assert.Equal("", s.Ctl(Of Control)("txtDenNo").Text)
                           Assert.True(s.Driver.ScriptsDone)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
