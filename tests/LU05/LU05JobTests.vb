Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU05

    ''' <summary>
    ''' 返却一覧表 (LU05): one test per job of the screen, driven as a user drives it, on the rows
    ''' of db/data.sql: slip 4801 not returned (due 2026/12/10), 4802 4 of 10 returned (due
    ''' 2027/12/31), 4803 returned in full in two returns (due 2026/12/20).
    ''' </summary>
    <Collection("LU05")>
    Public Class LU05JobTests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LU05Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_LU05.exe")
            Assert.True(File.Exists(exe), exe)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TU5'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " TU5 PCTU5")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TU5' AND PG_ID = 'LU05' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_LU05.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TU5'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Search_ListsTheReturnLinesByStatus()
            Ui.Run(Sub()
                       Using s As New LU05Screen
                           s.Dates("20261201", "20271231")
                           ' A fully returned line shows once with each of its returns.
                           Assert.Equal("未返却/4801// 一部返却済/4802/2026/12/05/4.00 全数返却済/4803/2026/12/10/1.00 //2026/12/12/2.00", s.Search())
                           ' The overdue line (due before today, some left) is painted in the warning colour.
                           Assert.Equal(System.Drawing.Color.Red.ToArgb(), s.Sheet.Cells(0, 2).ForeColor.ToArgb())
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Sheet.Cells(1, 2).ForeColor.ToArgb())
                           ' Only the lines still out; the due dates narrow the list.
                           s.Statuses(True, True, False)
                           Assert.Equal("未返却/4801// 一部返却済/4802/2026/12/05/4.00", s.Search())
                           s.Dates("20261215", "20271231")
                           Assert.Equal("一部返却済/4802/2026/12/05/4.00", s.Search())
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailConditions_OkKeepsThePrinterAndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LU05Screen
                           s.Dates("20261201", "20261215")
                           ' No printer chosen: OK says so and the dialog stays; Esc/キャンセル leaves the list as it was.
                           s.Driver.When(Of FRM_LU05_002)(
                               Sub(d) Ui.Find(Of Button)(d, "btnOk").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           Assert.EndsWith("プリンタを選択してください", s.Driver.AllMessages())
                           Assert.Equal("", s.Rows())
                           ' A printer chosen (this machine has none installed, so one is added to the list).
                           s.Driver.When(Of FRM_LU05_002)(
                               Sub(d)
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Assert.Equal("未返却/4801//", s.Rows())
                           Dim prt As String = ""
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LU05_001", "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheSalesSlipProgram()
            Ui.Run(Sub()
                       Using s As New LU05Screen
                           s.Dates("20261201", "20261215")
                           s.Search()
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU05' AND PG_ID = 'D11'", TestEnv.KaiCd)
                           Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                           Ui.PumpFor(100)
                           ' The sales slip program (売上入力) is registered for this terminal, then started with the
                           ' slip's key; SeldaFen_D11.exe is not built here, so its start fails and says so.
                           Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU05' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                           Assert.Contains("Cannot find the specified file", s.Driver.AllMessages())
                           Assert.True(s.Form.Enabled)
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU05' AND PG_ID = 'D11'", TestEnv.KaiCd)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LU05Screen
                           s.Dates("20261201", "20271231")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "返却一覧表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("未返却", ws.Cells("B6").Text)
                               Assert.Equal("4801", ws.Cells("C6").Text)
                               Assert.Equal("横浜建機", ws.Cells("F6").Text)
                               Assert.Equal("一部返却済", ws.Cells("B7").Text)
                               Assert.Equal("2026/12/05", ws.Cells("R7").Text)
                               ' The second return of 4803 is a continuation row: only its return.
                               Assert.Equal("", ws.Cells("C9").Text)
                               Assert.Equal("2026/12/12", ws.Cells("R9").Text)
                               Assert.Contains("■未返却 ■一部返却済 ■全数返却済", ws.Cells("B2").Text)
                           End Using
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU05' AND TANMATU = 'TLU05' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ColourLegend_ChosenColourPaintsTheListAndIsKept()
            Ui.Run(Sub()
                       Using s As New LU05Screen
                           ' The colour dialog answered as a user picks a colour and presses OK.
                           Dim tm As New Timer With {.Interval = 50}
                           AddHandler tm.Tick, Sub()
                                                   For Each f As Form In Application.OpenForms
                                                       If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                                       Dim owner As ColorDialog = TryCast(Ui.Member(Of Object)(f, "owner"), ColorDialog)
                                                       If owner Is Nothing Then Continue For
                                                       tm.Stop()
                                                       owner.Color = System.Drawing.Color.Purple
                                                       f.DialogResult = DialogResult.OK
                                                       Exit For
                                                   Next
                                               End Sub
                           tm.Start()
                           Ui.ClickControl(s.Ctl(Of Label)("lblColorIchibuhen"))
                           Ui.PumpFor(100)
                           tm.Dispose()
                           Assert.Equal(System.Drawing.Color.Purple.ToArgb(), s.Ctl(Of Label)("lblColorIchibuhen").BackColor.ToArgb())
                           s.Dates("20261221", "20271231")
                           Assert.Equal("一部返却済/4802/2026/12/05/4.00", s.Search())
                           Assert.Equal(System.Drawing.Color.Purple.ToArgb(), s.Sheet.Cells(0, 2).ForeColor.ToArgb())
                           s.Form.Close()
                           Ui.PumpFor(50)
                           ' Closing keeps the colours in the operating settings.
                           Assert.Equal(System.Drawing.Color.Purple.ToArgb().ToString(), CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LU05' AND UNYO_KEY = 'ColorIchibuhen'", TestEnv.KaiCd).Rows(0)(0)))
                           TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LU05' AND UNYO_KEY LIKE 'Color%'", TestEnv.KaiCd)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
