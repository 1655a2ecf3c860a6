Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LS05

    ''' <summary>
    ''' 仕入返却一覧表 (LS05): one test per job of the screen, driven as a user drives it, on the rows
    ''' of db/data.sql: slip 5301 not returned (due 2026/12/10), 5302 4 of 10 returned (due
    ''' 2027/12/31), 5303 returned in full in two returns (due 2026/12/20).
    ''' </summary>
    <Collection("LS05")>
    Public Class LS05JobTests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LS05Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_LS05.exe")
            Assert.True(File.Exists(exe), exe)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL5'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " TL5 PCTL5")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL5' AND PG_ID = 'LS05' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_LS05.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL5'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Search_ListsTheReturnLinesByStatus()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20261201", "20271231")
                           ' A fully returned line shows once with each of its returns.
                           Assert.Equal("未返却/5301// 一部返却済/5302/2026/12/05/4.00 全数返却済/5303/2026/12/10/1.00 //2026/12/12/2.00", s.Search())
                           ' The overdue line (due before today, some left) is painted in the warning colour.
                           Assert.Equal(System.Drawing.Color.Red.ToArgb(), s.Sheet.Cells(0, 2).ForeColor.ToArgb())
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Sheet.Cells(1, 2).ForeColor.ToArgb())
                           ' Only the lines still out; the due dates narrow the list.
                           s.Statuses(True, True, False)
                           Assert.Equal("未返却/5301// 一部返却済/5302/2026/12/05/4.00", s.Search())
                           s.Dates("20261215", "20271231")
                           Assert.Equal("一部返却済/5302/2026/12/05/4.00", s.Search())
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailConditions_OkKeepsThePrinterAndSearchesAgain()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20261201", "20261215")
                           ' No printer chosen: OK says so and the dialog stays; Esc/キャンセル leaves the list as it was.
                           s.Driver.When(Of SupplierReturnDetailForm)(
                               Sub(d) Ui.Find(Of Button)(d, "btnOk").PerformClick(),
                               Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           Assert.EndsWith("プリンタを選択してください", s.Driver.AllMessages())
                           Assert.Equal("", s.Rows())
                           ' A printer chosen (this machine has none installed, so one is added to the list).
                           s.Driver.When(Of SupplierReturnDetailForm)(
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
                           Assert.Equal("未返却/5301//", s.Rows())
                           Dim prt As String = ""
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LS05_001", "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsThePurchaseSlipProgram()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20261201", "20261215")
                           s.Search()
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLS05' AND PG_ID = 'D31'", TestEnv.KaiCd)
                           Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                           Ui.PumpFor(100)
                           ' The slip program is registered for this terminal, then started with the
                           ' slip's key; FkHb_D31.exe is not built here, so its start fails and says so.
                           Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLS05' AND PG_ID = 'D31'", TestEnv.KaiCd).Rows.Count)
                           Assert.Contains("Cannot find the specified file", s.Driver.AllMessages())
                           Assert.True(s.Form.Enabled)
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLS05' AND PG_ID = 'D31'", TestEnv.KaiCd)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LS05Screen
                           s.Dates("20261201", "20271231")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "仕入返却一覧表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("未返却", ws.Cells("B6").Text)
                               Assert.Equal("5301", ws.Cells("C6").Text)
                               Assert.Equal("東京レンタル", ws.Cells("F6").Text)
                               Assert.Equal("一部返却済", ws.Cells("B7").Text)
                               Assert.Equal("2026/12/05", ws.Cells("R7").Text)
                               ' The second return of 5303 is a continuation row: only its return.
                               Assert.Equal("", ws.Cells("C9").Text)
                               Assert.Equal("2026/12/12", ws.Cells("R9").Text)
                               Assert.Contains("■未返却 ■一部返却済 ■全数返却済", ws.Cells("B2").Text)
                           End Using
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LS05' AND TANMATU = 'TLS05' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
