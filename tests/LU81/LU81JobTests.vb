Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU81

    ''' <summary>
    ''' 売上一覧表 (LU81): one test per job of the screen, driven as a user drives it, on the rows of
    ''' db/data.sql: customer LU8101's posted November 2026 slips 7001 (credit 2,200), 7002 (cash 5,500,
    ''' the customer's name on the slip), 7003 (credit 33,000) and 7004 (not numbered yet).
    ''' </summary>
    <Collection("LU81")>
    Public Class LU81JobTests

        Private Const List3 As String = "7001/川崎工務店/2,200/0 | 7002/川崎工務店　現場事務所/0/5,500 | 7003/川崎工務店/33,000/0"

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LU81Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_LU81.exe")
            Assert.True(File.Exists(exe), exe)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL1'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " TL1 PCTL1")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL1' AND PG_ID = 'LU81' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_LU81.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TL1'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Search_ListsThePostedSlipsWithTotals()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           Dim rows As String = s.Search()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The slips by date, then the total rows that AddSpread_Gokei adds.
                           Assert.StartsWith(List3, rows)
                           Assert.EndsWith("35,200/5,500", rows)
                           ' The date range narrows the list.
                           s.Conditions("20261111", "20261115")
                           Assert.StartsWith("7002/", s.Search())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheSalesSlipProgram()
            ' 売上入力 (FkHb_D11.exe, not built here) stands as a script in a program folder of the
            ' test's own that writes down the command line it was started with.
            Dim exeDir As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LU81.Exe." & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(exeDir)
            Dim argsFile As String = Path.Combine(exeDir, "args.txt")
            If File.Exists(argsFile) Then File.Delete(argsFile)
            File.WriteAllText(Path.Combine(exeDir, "FkHb_D11.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & argsFile & "'" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(exeDir, "FkHb_D11.exe") & """").WaitForExit()
            Ui.Run(Sub()
                       LU81Screen.Init()
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU81Screen(False)
                               s.Conditions("20261101", "20261130")
                               s.Search()
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.Pump(Function() File.Exists(argsFile), 10000, "the slip program to start")
                               Ui.PumpFor(100)
                               ' 売上入力 is registered for this terminal and started on the slip for correction.
                               Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                               Assert.Equal("0001 9999 TLU81 PCLU81 0 即時修正 7001", File.ReadAllText(argsFile).Trim())
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU81' AND PG_ID = 'D11'", TestEnv.KaiCd)
                           End Using
                       Finally
                           FK01.gstrExeDirNm = binDir
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           s.Search()
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "売上一覧表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("7001", ws.Cells("C7").Text)
                               Assert.Equal("川崎工務店　現場事務所", ws.Cells("E8").Text)
                               Assert.Contains("2026/11/01", ws.Cells("B3").Text)
                           End Using
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU81' AND TANMATU = 'TLU81' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           s.Search()
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "一覧_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           Dim tm As New Timer With {.Interval = 50}
                           AddHandler tm.Tick, Sub()
                                                   For Each f As Form In Application.OpenForms
                                                       If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                                       Dim owner As Object = Ui.Member(Of Object)(f, "owner")
                                                       If Not TypeOf owner Is FileDialog Then Continue For
                                                       tm.Stop()
                                                       Ui.Member(Of ComboBox)(owner, "fileNameComboBox").Text = outPath
                                                       Ui.Member(Of Button)(owner, "openSaveButton").PerformClick()
                                                       Exit For
                                                   Next
                                               End Sub
                           tm.Start()
                           s.Form.btnF11.PerformClick()
                           Ui.PumpFor(100)
                           tm.Dispose()
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       all.Add(ws.Cells(r, c).Text)
                                   Next
                               Next
                               Assert.Contains("川崎工務店　現場事務所", all)
                               Assert.Contains("7003", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkKeepsThePrinterThatPrintUses()
            Ui.Run(Sub()
                       Using s As New LU81Screen
                           s.Conditions("20261101", "20261130")
                           s.Driver.When(Of PrinterSettingsForm)(
                               Sub(d)
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' OK searches again; the printer is kept where F10 reads it.
                           Assert.StartsWith(List3, s.Rows())
                           Dim prt As String = ""
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
