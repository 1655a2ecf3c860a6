Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

''' <summary>
''' The main menu (part 044, FkHb_C00.exe): each job through the menu's own form and modules on
''' the database stand-in, then the rules the jobs rest on. Every test opens the menu as the
''' program does (after what Main does before it: FK01's start values, the terminal logged in),
''' with a driver that answers its message boxes, and closes it again.
''' </summary>
Public Class MenuTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test starts with fresh menu globals, a
    ''' new temporary folder and the terminal logged in, and Dispose puts it all back.
    ''' </summary>
    Public Sub New()
        MenuEnv.Begin()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MenuEnv.End()
    End Sub

    ''' <summary>Shows the menu and lets its Load run.</summary>
    Private Shared Function OpenMenu() As frmSysMenu
        Dim frm As New frmSysMenu
        frm.Show()
        ' Show does not wait, so the test waits for the form to be visible, with 20000 as the
        ' limit, then pumps 100 ms so the work of Load settles before any assertion.
        Pump(Function() frm.Visible, 20000, "the menu")
        PumpFor(100)
        Return frm
    End Function

    ''' <summary>Closes the menu when it is still open (nothing shown any more on this terminal).</summary>
    Private Shared Sub CloseMenu(ByVal PI_Frm As frmSysMenu)
        ' A menu that has already closed itself is left alone.
        If PI_Frm.IsDisposed Then Exit Sub
        ' The terminal's running-program rows go first, because the menu refuses to close while
        ' C14_ACTIVE_PG records a screen on this terminal, as the refusal test shows; rows left by
        ' a launch would otherwise keep it open.
        MenuEnv.ClearRows()
        PI_Frm.Close()
        PumpFor(50)
        PI_Frm.Dispose()
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal PI_Frm As Form, ByVal PI_Name As String) As T
        Return Member(Of T)(PI_Frm, PI_Name)
    End Function

    Private Shared Function Item(ByVal PI_Frm As Form, ByVal PI_Name As String) As ToolStripMenuItem
        Return Member(Of ToolStripMenuItem)(PI_Frm, PI_Name)
    End Function

    ''' <summary>Clicks a launch control and waits until the menu is usable again.</summary>
    Private Shared Sub Launch(ByVal PI_Frm As frmSysMenu, ByVal PI_Md As ModalDriver, ByVal PI_Click As Action)
        ' The wait ends once the form is enabled and bgWorker is idle, with 30000 as the limit.
        ' Its failure text is built when Pump is called, before any waiting, so it records the
        ' messages, program folder, flags, mstrPgid and row count as they were just after the
        ' click.
        PI_Click()
        Pump(Function() PI_Frm.Enabled AndAlso Not Member(Of System.ComponentModel.BackgroundWorker)(PI_Frm, "bgWorker").IsBusy, 30000,
             "the menu after a start (messages: " & PI_Md.AllMessages() & "; program folder: " & String.Join(", ", Directory.GetFiles(MenuEnv.ExeDir)) &
             "; enabled " & PI_Frm.Enabled & ", worker busy " & Member(Of System.ComponentModel.BackgroundWorker)(PI_Frm, "bgWorker").IsBusy &
             ", started " & Member(Of String)(PI_Frm, "mstrPgid") & ", rows " & TestEnv.Query("SELECT PG_ID, HWND FROM C14_ACTIVE_PG WHERE TANID = @p0", MenuEnv.Tanmatu).Rows.Count & ")")
    End Sub

#Region "jobs"

    ''' <summary>
    ''' Logged in as 9999 in company 0001, the menu opens with no message, names both in its title
    ''' and status bar, shows the first category's program buttons, whose Tag holds the program id,
    ''' and keeps the document panel shut at width 0.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsTheMenuWithItsButtons()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Assert.Equal("", md.AllMessages())
                        Assert.Contains("メインメニュー", frm.Text)
                        Assert.Contains("[0001]", frm.Text)
                        Dim sts As String = Member(Of ToolStripStatusLabel)(frm, "stlblTanmatu").Text
                        Assert.Contains(MenuEnv.TanmatuName, sts)
                        Assert.Contains("9999", sts)
                        ' 9999 sees every program that has a row; the tabs of the first category are up.
                        For Each b As String In New String() {"btnD01", "Button2", "Button3", "Button1", "Button80"}
                            Assert.True(OwnVisible(Ctl(Of Control)(frm, b)), b)
                        Next
                        Assert.Equal("D01", CStr(Ctl(Of Button)(frm, "btnD01").Tag))
                        Assert.Equal("M61", CStr(Ctl(Of Button)(frm, "Button80").Tag))
                        Assert.Same(Ctl(Of TabPage)(frm, "TabPage1"), Ctl(Of TabControl)(frm, "tabMenu").SelectedTab)
                        ' The side panels start closed.
                        Assert.False(OwnVisible(Ctl(Of Panel)(frm, "pnlDoc")))
                        Assert.Equal(0, Ctl(Of Panel)(frm, "pnlDoc").Width)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Button_StartsItsProgramWithTheFourArguments()
        MenuEnv.AddProgram("M61")
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim t = MenuEnv.ShowScreenWhenStarted("M61")
                        Launch(frm, md, Sub() ClickControl(Ctl(Of Button)(frm, "Button80")))
                        Pump(Function() MenuEnv.ProgramArgs("M61") <> "", 10000, "FkHb_M61.exe")
                        ' Join returns once the thread has written the row or given up after its
                        ' 20 seconds.
                        t.Join()
                        Assert.Equal("0001 9999 " & MenuEnv.Tanmatu & " " & MenuEnv.TanmatuName, MenuEnv.ProgramArgs("M61"))
                        Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE TANID = @p0 AND PG_ID = 'M61'", MenuEnv.Tanmatu).Rows.Count)
                        Assert.Equal("", md.AllMessages())
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A link label and a menu item start their programs as a button does, with the same four
    ''' arguments; each program gets its own thread, started before its click.
    ''' </summary>
    <Fact>
    Public Sub LinkAndMenuItem_StartTheirPrograms()
        MenuEnv.AddProgram("LU03")
        MenuEnv.AddProgram("LS01")
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim t = MenuEnv.ShowScreenWhenStarted("LU03")
                        Launch(frm, md, Sub() ClickControl(Ctl(Of LinkLabel)(frm, "lblUriDoc_1")))
                        t.Join()
                        Assert.Equal("0001 9999 " & MenuEnv.Tanmatu & " " & MenuEnv.TanmatuName, MenuEnv.ProgramArgs("LU03"))

                        t = MenuEnv.ShowScreenWhenStarted("LS01")
                        Launch(frm, md, Sub() Item(frm, "ToolStrip_LS01").PerformClick())
                        t.Join()
                        Assert.Equal("0001 9999 " & MenuEnv.Tanmatu & " " & MenuEnv.TanmatuName, MenuEnv.ProgramArgs("LS01"))
                        Assert.Equal("", md.AllMessages())
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The category button selects its page in both tab controls and takes the dark colour while
    ''' another category button stays SteelBlue. Colours are compared through ToArgb because Color's
    ''' own equality also compares whether a colour is named, so FromArgb(70, 130, 180) would not
    ''' equal SteelBlue.
    ''' </summary>
    <Fact>
    Public Sub CategoryButton_SelectsItsTabAndReports()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        ClickControl(Ctl(Of Button)(frm, "btnMenuSir"))
                        Assert.Same(Ctl(Of TabPage)(frm, "TabPage2"), Ctl(Of TabControl)(frm, "tabMenu").SelectedTab)
                        Assert.Same(Ctl(Of TabPage)(frm, "TabPageTyohyoSir"), Ctl(Of TabControl)(frm, "TabTyouhyou").SelectedTab)
                        Assert.Equal(Drawing.Color.FromArgb(40, 74, 102).ToArgb(), Ctl(Of Button)(frm, "btnMenuSir").BackColor.ToArgb())
                        Assert.Equal(Drawing.Color.SteelBlue.ToArgb(), Ctl(Of Button)(frm, "btnMenuRen").BackColor.ToArgb())

                        ClickControl(Ctl(Of Button)(frm, "btnMenuMst"))
                        Assert.Same(Ctl(Of TabPage)(frm, "TabPage5"), Ctl(Of TabControl)(frm, "tabMenu").SelectedTab)
                        Assert.Equal("", md.AllMessages())
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The first click opens the report panel at C_npnlDocWidth and widens the form by the same
    ''' amount, so a form of 800 with a panel of 250 becomes 1050; the second click takes both back,
    ''' and the button's arrow turns each time.
    ''' </summary>
    <Fact>
    Public Sub ReportButton_OpensAndClosesTheReportPanel()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim pnl As Panel = Ctl(Of Panel)(frm, "pnlDoc")
                        Dim w As Integer = Member(Of Integer)(frm, "C_npnlDocWidth")
                        Dim formW As Integer = frm.Width
                        Assert.True(w > 0)

                        ClickControl(Ctl(Of Button)(frm, "btnRenDoc"))
                        ' The pause lets the resize finish before widths are read.
                        PumpFor(200)
                        Assert.True(OwnVisible(pnl))
                        Assert.Equal(w, pnl.Width)
                        Assert.Equal(formW + w, frm.Width)
                        Assert.Equal("管理帳票　《", Ctl(Of Button)(frm, "btnRenDoc").Text)

                        ClickControl(Ctl(Of Button)(frm, "btnRenDoc"))
                        PumpFor(200)
                        Assert.False(OwnVisible(pnl))
                        Assert.Equal(0, pnl.Width)
                        Assert.Equal(formW, frm.Width)
                        Assert.Equal("管理帳票　》", Ctl(Of Button)(frm, "btnRenDoc").Text)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Info.txt is written in code page 932 with tab-separated fields: number, title, end date, two
    ''' text lines and a link. The first row's end date lies far ahead and the second's long past,
    ''' so the panel must hold one notice only, its text starting with ■ and the title, its link in
    ''' Tag.
    ''' </summary>
    <Fact>
    Public Sub Notices_ShowsTheCurrentOnesFromInfoTxt()
        File.WriteAllText(Path.Combine(MenuEnv.ExeDir, "Info.txt"),
                          "1" & vbTab & "保守のお知らせ" & vbTab & "2099/12/31" & vbTab & "12月31日は停止します。" & vbTab & "詳しくはサポートまで。" & vbTab & "http://example.com/info" & vbCrLf &
                          "2" & vbTab & "古いお知らせ" & vbTab & "2000/01/01" & vbTab & "終わったもの" & vbTab & "表示されない" & vbTab & vbCrLf,
                          Text.Encoding.GetEncoding(932))
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Assert.Equal("", md.AllMessages())
                        Assert.True(OwnVisible(Ctl(Of Panel)(frm, "pnlInfo")))
                        Dim notices As Control.ControlCollection = Ctl(Of Panel)(frm, "pnlInfoMain").Controls
                        Assert.Equal(1, notices.Count)
                        Assert.StartsWith("■保守のお知らせ", notices(0).Text)
                        Assert.Equal("http://example.com/info", CStr(notices(0).Tag))
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A script answers the company dialog by picking TestKaiCd and pressing OK. The switch must
    ''' change FK01.gstrKaiCd, the title, the login name in the status bar (the name AddTestKaisya
    ''' gave 9999 there), the terminal's C01_TANMATU row, and add one operation log row for the
    ''' switch.
    ''' </summary>
    <Fact>
    Public Sub CompanySwitch_MakesTheChosenCompanyCurrent()
        MenuEnv.AddTestKaisya()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        ' BeginInvoke posts the work to the dialog's message loop, so it runs
                        ' while the dialog is shown modally rather than inside the driver's
                        ' callback.
                        md.When(Of frmKaisyaSet)(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                                      Assert.True(f.SelectKaisya(MenuEnv.TestKaiCd))
                                                                                      ClickControl(Member(Of Button)(f, "btnOK"))
                                                                                  End Sub)))
                        ClickItem(Item(frm, "menuItemKaisya"))
                        PumpFor(100)
                        Assert.Equal("", md.AllMessages())
                        Assert.Equal(MenuEnv.TestKaiCd, FK01.gstrKaiCd)
                        Assert.Contains("[" & MenuEnv.TestKaiCd & "]", frm.Text)
                        Assert.Contains("テスト管理者", Member(Of ToolStripStatusLabel)(frm, "stlblTanmatu").Text)
                        Assert.Equal(MenuEnv.TestKaiCd, CStr(TestEnv.Query("SELECT KAISYA_CD FROM C01_TANMATU WHERE TANMATU = @p0", MenuEnv.Tanmatu).Rows(0)(0)))
                        Assert.Equal(1, TestEnv.Query("SELECT SYORI FROM C16_OPERATION_LOG WHERE TANMATU = @p0 AND SYORI = @p1", MenuEnv.Tanmatu, "会社切替").Rows.Count)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The script reads each grid row as cells 0, 2 and 3 joined with '|' and closes the dialog;
    ''' this terminal must be listed as running in company 0001.
    ''' </summary>
    <Fact>
    Public Sub TerminalStatus_ListsThisTerminalAsLoggedIn()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim rows As New List(Of String)
                        md.When(Of frmTanmatuState)(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                                         For Each r As DataGridViewRow In Member(Of DataGridView)(f, "dgvTanmatu").Rows
                                                                                             rows.Add(CStr(r.Cells(0).Value) & "|" & CStr(r.Cells(2).Value) & "|" & CStr(r.Cells(3).Value))
                                                                                         Next
                                                                                         f.Close()
                                                                                     End Sub)))
                        ClickItem(Item(frm, "menuItemTanmatu"))
                        Assert.Equal("", md.AllMessages())
                        ' Only the start of a row is matched, so the rest of the line may hold
                        ' anything.
                        Assert.Contains(rows, Function(r) r.StartsWith(MenuEnv.Tanmatu & "|稼働中|0001"))
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A company with one product row is deleted through the dialog; the two Yes answers go to the
    ''' questions the delete asks. Neither the company nor its product may remain, while company
    ''' 0001 must.
    ''' </summary>
    <Fact>
    Public Sub CompanyDataDelete_DeletesTheChosenCompanysRows()
        MenuEnv.AddTestKaisya()
        TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM) VALUES (@p0, 'X1', N'削除される商品')", MenuEnv.TestKaiCd)
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        md.Answer(DialogResult.Yes, DialogResult.Yes)
                        md.When(Of frmDelKaisyaData)(Sub(f) f.BeginInvoke(New Action(Sub() DelKaisya(f, MenuEnv.TestKaiCd, "@MAGIC@"))))
                        ClickItem(Item(frm, "menuItemDelKaisya"))
                        Assert.Contains("の会社データを削除しました", md.AllMessages())
                        Assert.Equal(0, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                        Assert.Equal(0, TestEnv.Query("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                        Assert.Equal(1, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = '0001'").Rows.Count)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>Picks PI_KaisyaCd in the company data delete dialog, types the password, presses 実行.</summary>
    Private Shared Sub DelKaisya(ByVal PI_Frm As frmDelKaisyaData, ByVal PI_KaisyaCd As String, ByVal PI_Password As String)
        ' Items read '<code>:...', so the prefix with its colon matches only that code: '0T99:'
        ' cannot match '0T990'. The last match stands, and with none the selection is left as it
        ' was.
        Dim cbo As Ctl_GcColorCombo = Member(Of Ctl_GcColorCombo)(PI_Frm, "cboDelKaisya")
        For i As Integer = 0 To cbo.Items.Count - 1
            If cbo.Items(i).ToString().StartsWith(PI_KaisyaCd & ":") Then cbo.SelectedIndex = i
        Next
        Member(Of Ctl_GcColorText)(PI_Frm, "txtPassword").Text = PI_Password
        ClickControl(Member(Of Button)(PI_Frm, "btnOK"))
        ' A dialog that a check left open is closed here, so the next step is not blocked behind
        ' it.
        If Not PI_Frm.IsDisposed AndAlso PI_Frm.Visible Then PI_Frm.Close()
    End Sub

    ''' <summary>
    ''' The slip delete works on the company current in the menu, so the test first switches to
    ''' TestKaiCd; afterwards the rows in D01_MIT_HD and R31_SOUKO_HIN must be gone while the
    ''' product master and the company row remain.
    ''' </summary>
    <Fact>
    Public Sub TestDataDelete_DeletesTheSlipsOfTheCompanyAndKeepsItsMasters()
        MenuEnv.AddTestKaisya()
        TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM) VALUES (@p0, 'X1', N'残る商品')", MenuEnv.TestKaiCd)
        TestEnv.Exec("INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO) VALUES (@p0, 1)", MenuEnv.TestKaiCd)
        TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD) VALUES (@p0, '0001', 'X1')", MenuEnv.TestKaiCd)
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        md.When(Of frmKaisyaSet)(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                                      f.SelectKaisya(MenuEnv.TestKaiCd)
                                                                                      ClickControl(Member(Of Button)(f, "btnOK"))
                                                                                  End Sub)))
                        ClickItem(Item(frm, "menuItemKaisya"))
                        Assert.Equal(MenuEnv.TestKaiCd, FK01.gstrKaiCd)

                        md.Answer(DialogResult.Yes, DialogResult.Yes)
                        md.When(Of frmDelDenData)(Sub(f) f.BeginInvoke(New Action(Sub()
                                                                                       Member(Of TextBox)(f, "txtPassword").Text = "@MAGIC@"
                                                                                       ClickControl(Member(Of Button)(f, "btnOK"))
                                                                                   End Sub)))
                        ClickItem(Item(frm, "menuItemDelDenData"))
                        Assert.Contains("の伝票データを削除しました", md.AllMessages())
                        Assert.Equal(0, TestEnv.Query("SELECT MDATA_NO FROM D01_MIT_HD WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                        Assert.Equal(0, TestEnv.Query("SELECT HIN_CD FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                        Assert.Equal(1, TestEnv.Query("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                        Assert.Equal(1, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Manuals_AndFaq_OpenTheirPagesOrSayWhy()
        ' The pages are opened by the system's handler for .htm files. Where there is none (Mono
        ' on a server), the handler's message names it; it never ends the menu.
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        ' The current folder belongs to the whole process, so it points at the
                        ' program folder only around the clicks and is set back in Finally.
                        Dim cwd As String = Directory.GetCurrentDirectory()
                        Directory.SetCurrentDirectory(MenuEnv.ExeDir)
                        Try
                            For Each it As String In New String() {"ToolStripMenuItem_GyomuManual", "ToolStripMenuItem_SousaManual", "ToolStripMenuItem_FAQ"}
                                Dim n As Integer = md.Messages.Count
                                ClickItem(Item(frm, it))
                                PumpFor(100)
                                ' Each item must add either no message, or a first new message
                                ' naming its handler, such as ToolStripMenuItem_FAQ_Click.
                                Assert.True(md.Messages.Count = n OrElse md.Messages(n).Contains(it & "_Click"), md.AllMessages())
                            Next
                        Finally
                            Directory.SetCurrentDirectory(cwd)
                        End Try
                        ' Whatever the handler reports, the menu stays open.
                        Assert.False(frm.IsDisposed)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub OperationLog_Licence_NewCompany_StartTheirPrograms()
        MenuEnv.AddProgram("C16")
        MenuEnv.AddProgram("C02")
        MenuEnv.AddProgram("C01")
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim t = MenuEnv.ShowScreenWhenStarted("C16")
                        Launch(frm, md, Sub() ClickItem(Item(frm, "MenuItemOpelog")))
                        t.Join()
                        Assert.Equal("0001 9999 " & MenuEnv.Tanmatu & " " & MenuEnv.TanmatuName, MenuEnv.ProgramArgs("C16"))

                        ClickItem(Item(frm, "menuItemLicense"))
                        Pump(Function() File.Exists(Path.Combine(MenuEnv.ExeDir, "FkHb_C02.args")), 10000, "FkHb_C02.exe")

                        ' The rows recorded for C16 are removed before C01 is started.
                        MenuEnv.ClearRows()
                        t = MenuEnv.ShowScreenWhenStarted("C01")
                        ClickItem(Item(frm, "menuItemInsKaisya"))
                        t.Join()
                        ' The new company program gets the fixed company 9999.
                        Assert.Equal("9999 9999 " & MenuEnv.Tanmatu & " " & MenuEnv.TanmatuName, MenuEnv.ProgramArgs("C01"))
                        Assert.Equal("", md.AllMessages())
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' others counts the companies besides 0001 before any is added; opening the company menu must
    ''' enable switch and delete exactly when there is one, and after TestKaiCd is added all three
    ''' items are enabled.
    ''' </summary>
    <Fact>
    Public Sub CompanyMenu_EnablesSwitchAndDeleteOnlyWithAnotherCompany()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        Dim others As Integer = TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD <> '0001'").Rows.Count
                        ClickItem(Item(frm, "処理会社CToolStripMenuItem"))
                        Assert.Equal(others > 0, Item(frm, "menuItemKaisya").Enabled)
                        Assert.Equal(others > 0, Item(frm, "menuItemDelKaisya").Enabled)

                        MenuEnv.AddTestKaisya()
                        ' The parent item is opened again after the insert so the new company is
                        ' counted.
                        ClickItem(Item(frm, "処理会社CToolStripMenuItem"))
                        Assert.True(Item(frm, "menuItemKaisya").Enabled)
                        Assert.True(Item(frm, "menuItemDelKaisya").Enabled)
                        Assert.True(Item(frm, "menuItemInsKaisya").Enabled)
                        Assert.Equal("", md.AllMessages())
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A folder that does not exist gives 1 and its message; the update folder holding Ver1.2.0.txt
    ''' shows the file name without .txt as the new version and saves with 0. A second dialog reads
    ''' both settings back, kept in AutoUpdate.ini under FK01.gstrMyRegDirNm.
    ''' </summary>
    <Fact>
    Public Sub AutoUpdateSettings_AreKeptForThisTerminal()
        Dim src As String = Path.Combine(MenuEnv.WorkDir, "update")
        Directory.CreateDirectory(src)
        File.WriteAllText(Path.Combine(src, "Ver1.2.0.txt"), "")
        Run(Sub()
                Using md As New ModalDriver
                    Using f As New frmAutoUpdate
                        Member(Of CheckBox)(f, "chkAutoUpdate").Checked = True
                        Member(Of TextBox)(f, "txtUpdateDir").Text = Path.Combine(MenuEnv.WorkDir, "nothere")
                        Dim msg As String = ""
                        Assert.Equal(1, f.SaveSetting(msg))
                        Assert.Contains("更新元フォルダが見つかりません", msg)
                        Member(Of TextBox)(f, "txtUpdateDir").Text = src
                        ' The label follows the folder text as soon as it is set, before any save.
                        Assert.Equal("Ver1.2.0", Member(Of Label)(f, "lblVerNew").Text)
                        Assert.Equal(0, f.SaveSetting(msg))
                    End Using
                    Using f As New frmAutoUpdate
                        Assert.True(Member(Of CheckBox)(f, "chkAutoUpdate").Checked)
                        Assert.Equal(src, Member(Of TextBox)(f, "txtUpdateDir").Text)
                    End Using
                    Assert.True(File.Exists(Path.Combine(FK01.gstrMyRegDirNm, "AutoUpdate.ini")))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A two-year-old log row of this terminal goes in first; after the end button only the end row
    ''' remains, so closing removes the old row as well as writing its own. The menu closes itself,
    ''' so CloseMenu is not used.
    ''' </summary>
    <Fact>
    Public Sub Close_EndsTheMenuWithItsLog()
        TestEnv.Exec("INSERT INTO C16_OPERATION_LOG (KAISYA_CD, LOG_YMD, TANMATU, PG_ID, SYORI) VALUES ('0001', @p0, @p1, 'C00', N'古い')", Now.AddYears(-2), MenuEnv.Tanmatu)
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    ClickControl(Ctl(Of Button)(frm, "btnEnd0"))
                    Pump(Function() frm.IsDisposed OrElse Not frm.Visible, 10000, "the menu to close")
                    Assert.Equal("", md.AllMessages())
                    Dim log As DataTable = TestEnv.Query("SELECT SYORI FROM C16_OPERATION_LOG WHERE TANMATU = @p0 ORDER BY LOG_YMD", MenuEnv.Tanmatu)
                    Assert.Equal(1, log.Rows.Count)
                    Assert.Equal("終了", CStr(log.Rows(0)(0)))
                End Using
            End Sub)
    End Sub

#End Region

#Region "rules"

    ''' <summary>
    ''' A screen recorded for this terminal blocks both the close and the company switch: the close
    ''' shows the message, leaves the menu up and writes no end row, and the switch shows the same
    ''' message and keeps the company.
    ''' </summary>
    <Fact>
    Public Sub Close_IsRefusedWhileALaunchedScreenIsShown()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Dim scr As Form = MenuEnv.ShowScreen("M61")
                    Try
                        frm.Close()
                        PumpFor(300)
                        Assert.False(frm.IsDisposed)
                        Assert.True(frm.Visible)
                        Assert.Contains("表示中の画面があります", md.AllMessages())
                        Assert.Equal(0, TestEnv.Query("SELECT SYORI FROM C16_OPERATION_LOG WHERE TANMATU = @p0 AND SYORI = @p1", MenuEnv.Tanmatu, "終了").Rows.Count)
                        ' The company cannot be switched either.
                        Dim n As Integer = md.Messages.Count
                        ClickItem(Item(frm, "menuItemKaisya"))
                        Assert.Contains("表示中の画面があります", md.Messages(n))
                        Assert.Equal(TestEnv.KaiCd, FK01.gstrKaiCd)
                    Finally
                        ' The screen is closed before CloseMenu, which also clears its
                        ' C14_ACTIVE_PG row so the menu can close.
                        scr.Close()
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' A failed start must leave no C14_ACTIVE_PG row. The handler takes the program id from the
    ''' sender's Tag, which lets the second case call it directly with a link tagged ZZ99.
    ''' </summary>
    <Fact>
    Public Sub MissingProgram_SaysSoAndReleasesTheStart()
        Run(Sub()
                Using md As New ModalDriver
                    Dim frm As frmSysMenu = OpenMenu()
                    Try
                        ' D01 has its program row but no FkHb_D01.exe in the program folder.
                        Launch(frm, md, Sub() ClickControl(Ctl(Of Button)(frm, "btnD01")))
                        Assert.Equal(1, md.Messages.Count)
                        Assert.Contains("btnSyori_Click", md.Messages(0))
                        Assert.Equal(0, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE TANID = @p0", MenuEnv.Tanmatu).Rows.Count)

                        ' A control whose program has no row.
                        Dim lnk As New LinkLabel With {.Tag = "ZZ99"}
                        CallPrivate(frm, "btnSyori_Click", lnk, EventArgs.Empty)
                        Assert.Equal("クリックしたボタンのプログラム情報が見つかりません", md.Messages(1))
                        Assert.True(frm.Enabled)
                    Finally
                        CloseMenu(frm)
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Login 0T01 gets rows of its own in M30_KENGEN with KYOKA_KBN 0 for D01, LU03 and C16 and 1
    ''' for D06. LG85's program row is removed for the test and put back from the copy in Finally,
    ''' so its controls stand for the no-row case. MenuEnv.End restores gstrInpMan and deletes the
    ''' 0T01 rows.
    ''' </summary>
    <Fact>
    Public Sub Visibility_FollowsTheLoginsPermissionsOptionsAndProgramRows()
        FK01.gstrInpMan = "0T01"
        TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0T01', 'D01', 0)")
        TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0T01', 'D06', 1)")
        TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0T01', 'LU03', 0)")
        TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES ('0001', '0T01', 'C16', 0)")
        Dim lg85 As DataTable = TestEnv.Query("SELECT PG_ID, PG_NM, KYOKA_KBN, HAITA_KEY FROM C12_PROGRAM WHERE PG_ID = 'LG85'")
        TestEnv.Exec("DELETE FROM C12_PROGRAM WHERE PG_ID = 'LG85'")
        Try
            Run(Sub()
                    Using md As New ModalDriver
                        Dim frm As frmSysMenu = OpenMenu()
                        Try
                            Assert.Equal("", md.AllMessages())
                            ' The login's own permission decides, else the program's.
                            Assert.False(OwnVisible(Ctl(Of Button)(frm, "btnD01")), "btnD01")
                            Assert.True(OwnVisible(Ctl(Of Button)(frm, "Button2")), "Button2")
                            Assert.True(OwnVisible(Ctl(Of Button)(frm, "Button3")), "Button3")
                            Assert.False(OwnVisible(Ctl(Of LinkLabel)(frm, "lblUriDoc_1")), "lblUriDoc_1")
                            Assert.False(Item(frm, "ToolStrip_LU03").Available, "ToolStrip_LU03")
                            Assert.True(Item(frm, "ToolStrip_LU06").Available, "ToolStrip_LU06")
                            Assert.False(Item(frm, "MenuItemOpelog").Enabled, "MenuItemOpelog")
                            ' Options that are off hide their programs (未払: F51, LS33).
                            Assert.False(OwnVisible(Ctl(Of Button)(frm, "Button25")), "Button25")
                            Assert.False(Item(frm, "ToolStrip_LS33").Available, "ToolStrip_LS33")
                            ' No program row: hidden.
                            Assert.False(OwnVisible(Ctl(Of LinkLabel)(frm, "LinkLabel14")), "LinkLabel14")
                            Assert.False(Item(frm, "ToolStripMenuItem1").Available, "ToolStripMenuItem1")
                        Finally
                            CloseMenu(frm)
                        End Try
                    End Using
                End Sub)
        Finally
            Dim r As DataRow = lg85.Rows(0)
            TestEnv.Exec("INSERT INTO C12_PROGRAM (PG_ID, PG_NM, KYOKA_KBN, HAITA_KEY) VALUES (@p0, @p1, @p2, @p3)", r(0), r(1), r(2), r(3))
        End Try
    End Sub

    ''' <summary>
    ''' Three refusals, each on a new dialog: the company logged in, a company another terminal is
    ''' logged in to, and a wrong password whose retry question is answered No; the test company
    ''' must still exist afterwards.
    ''' </summary>
    <Fact>
    Public Sub CompanyDataDelete_ChecksBeforeDeleting()
        MenuEnv.AddTestKaisya()
        Run(Sub()
                Using md As New ModalDriver
                    ' The company logged in.
                    Dim f As New frmDelKaisyaData
                    f.Show()
                    DelKaisya(f, TestEnv.KaiCd, "@MAGIC@")
                    Assert.Contains("ログイン中の会社データは削除できません", md.AllMessages())

                    ' A company another terminal is logged in to.
                    TestEnv.Exec("INSERT INTO C01_TANMATU (TANMATU, KAISYA_CD, TANMATU_NM, TAN_CD, ACTKBN) VALUES ('TOTHER', @p0, 'PC2', '9999', 1)", MenuEnv.TestKaiCd)
                    Try
                        f = New frmDelKaisyaData
                        f.Show()
                        DelKaisya(f, MenuEnv.TestKaiCd, "@MAGIC@")
                        Assert.Contains("ログインしているユーザーがいる為", md.AllMessages())
                    Finally
                        TestEnv.Exec("DELETE FROM C01_TANMATU WHERE TANMATU = 'TOTHER'")
                    End Try

                    ' A wrong password, not tried again: nothing deleted.
                    md.Answer(DialogResult.No)
                    f = New frmDelKaisyaData
                    f.Show()
                    DelKaisya(f, MenuEnv.TestKaiCd, "WRONG")
                    Assert.Contains("パスワードが違います", md.AllMessages())
                    Assert.Equal(1, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' The answers go in order: No and No decline a retry after the two wrong passwords, then Yes
    ''' and Yes confirm the right one. So there must be exactly two wrong-password messages, and
    ''' only the third try deletes the company.
    ''' </summary>
    <Fact>
    Public Sub CompanyDataDelete_AsksForThePasswordOfTheSettingsFile()
        ' FkHb.ini's password as it is written: not another one, not in another case.
        File.WriteAllText(Path.Combine(MenuEnv.ExeDir, "FkHb.ini"), "[MENU]" & vbCrLf & "DelPassword=Kesu-01" & vbCrLf)
        MenuEnv.AddTestKaisya()
        Run(Sub()
                Using md As New ModalDriver
                    md.Answer(DialogResult.No, DialogResult.No, DialogResult.Yes, DialogResult.Yes)
                    For Each pw As String In New String() {"@MAGIC@", "kesu-01", "Kesu-01"}
                        Dim f As New frmDelKaisyaData
                        f.Show()
                        DelKaisya(f, MenuEnv.TestKaiCd, pw)
                    Next
                    Assert.Equal(2, md.Messages.FindAll(Function(m) m.StartsWith("パスワードが違います")).Count)
                    Assert.Contains("の会社データを削除しました", md.AllMessages())
                    Assert.Equal(0, TestEnv.Query("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD = @p0", MenuEnv.TestKaiCd).Rows.Count)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' CheckDelete returns the refusal text, or an empty string when the delete may go on: no
    ''' password, a wrong one, the right one in lower case, then the right one. A screen on this
    ''' terminal and another terminal in the company are each refused, the latter naming the
    ''' terminal.
    ''' </summary>
    <Fact>
    Public Sub TestDataDelete_ChecksBeforeDeleting()
        ' On the tests' own company, so that no other terminal's row is in the way.
        MenuEnv.AddTestKaisya()
        ' MenuEnv.End restores this global with the other FK01 ones.
        FK01.gstrKaiCd = MenuEnv.TestKaiCd
        Run(Sub()
                Using f As New frmDelDenData
                    f.Show()
                    Dim focus As Control = Nothing
                    Assert.Equal("パスワードを入力してください", f.CheckDelete(focus))
                    Member(Of TextBox)(f, "txtPassword").Text = "WRONG"
                    Assert.Equal("パスワードが違います。", f.CheckDelete(focus))
                    Member(Of TextBox)(f, "txtPassword").Text = "@magic@"
                    Assert.Equal("パスワードが違います。", f.CheckDelete(focus))
                    Member(Of TextBox)(f, "txtPassword").Text = "@MAGIC@"
                    Assert.Equal("", f.CheckDelete(focus))

                    Dim scr As Form = MenuEnv.ShowScreen("M61")
                    Try
                        Assert.Contains("表示中の画面があります", f.CheckDelete(focus))
                    Finally
                        scr.Close()
                        ' The screen's row is cleared so the next check is not refused because of
                        ' it.
                        MenuEnv.ClearRows()
                    End Try

                    TestEnv.Exec("INSERT INTO C01_TANMATU (TANMATU, KAISYA_CD, TANMATU_NM, TAN_CD, ACTKBN) VALUES ('TOTHER', @p0, 'PC2', '9999', 1)", MenuEnv.TestKaiCd)
                    Try
                        Assert.Contains("他の端末（TOTHER）", f.CheckDelete(focus))
                    Finally
                        TestEnv.Exec("DELETE FROM C01_TANMATU WHERE TANMATU = 'TOTHER'")
                    End Try
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' ReadPgHandle reads this terminal's row for the program: 15 while HWND is 0, 0 once a window
    ''' is recorded, and -255 for an empty program id.
    ''' </summary>
    <Fact>
    Public Sub RunningProgramCheck_WaitsForTheScreen()
        TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES ('0001', @p0, 'M61', 0, @p1)", MenuEnv.Tanmatu, Process.GetCurrentProcess().Id)
        Assert.Equal(15, CInt(MenuEnv.CallModule("MDL_Menu_001", "ReadPgHandle", "M61", "")))
        TestEnv.Exec("UPDATE C14_ACTIVE_PG SET HWND = 5 WHERE TANID = @p0 AND PG_ID = 'M61'", MenuEnv.Tanmatu)
        Assert.Equal(0, CInt(MenuEnv.CallModule("MDL_Menu_001", "ReadPgHandle", "M61", "")))
        Assert.Equal(-255, CInt(MenuEnv.CallModule("MDL_Menu_001", "ReadPgHandle", "", "")))
    End Sub

#End Region

End Class
