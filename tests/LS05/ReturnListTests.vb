Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' The jobs of the return lists (LS05 on purchases, LU05 on sales), driven as a user drives them, on
''' their rows of db/data.sql: slip &lt;S&gt;01 not returned (due 2026/12/10, overdue), &lt;S&gt;02 4 of 10
''' returned (due 2027/12/31), &lt;S&gt;03 returned in full in two returns (due 2026/12/20); then the
''' checks before a search and the status filter.
''' </summary>
Public MustInherit Class ReturnListTests(Of TForm As {Form, New}, TDetail As Form)

    Protected MustOverride Function NewScreen(Optional ByVal PI_Init As Boolean = True) As ReturnListScreen(Of TForm)
    ''' <summary>The program id and the report's name (its sheet and saved file).</summary>
    Protected MustOverride ReadOnly Property PgID As String
    Protected MustOverride ReadOnly Property PgNm As String
    ''' <summary>The first two digits of the slip numbers (and of the first slip's DATA_NO, &lt;S&gt;001).</summary>
    Protected MustOverride ReadOnly Property Slip As String
    Protected MustOverride ReadOnly Property PartnerRm As String
    ''' <summary>The slip program that the drill-down starts: its id and exe.</summary>
    Protected MustOverride ReadOnly Property SlipPgID As String
    Protected MustOverride ReadOnly Property SlipExe As String

    Private ReadOnly Property All3 As String
        Get
            Return "未返却/" & Slip & "01// 一部返却済/" & Slip & "02/2026/12/05/4 全数返却済/" & Slip & "03/2026/12/10/1 //2026/12/12/2"
        End Get
    End Property

    <Fact>
    Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
        ListPrograms.AssertStartsFromTheMenu(PgID, "M" & PgID)
    End Sub

    <Fact>
    Public Sub Search_ListsTheReturnLinesByStatus()
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
                       s.Dates("20261201", "20271231")
                       ' A fully returned line shows once with each of its returns.
                       Assert.Equal(All3, s.Search())
                       ' The overdue line (due before today, some left) is painted in the warning colour.
                       Assert.Equal(System.Drawing.Color.Red.ToArgb(), s.Sheet.Cells(0, 2).ForeColor.ToArgb())
                       Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Sheet.Cells(1, 2).ForeColor.ToArgb())
                       ' Only the lines still out; the due dates narrow the list.
                       s.Statuses(True, True, False)
                       Assert.Equal("未返却/" & Slip & "01// 一部返却済/" & Slip & "02/2026/12/05/4", s.Search())
                       s.Dates("20261215", "20271231")
                       Assert.Equal("一部返却済/" & Slip & "02/2026/12/05/4", s.Search())
                       s.Driver.Check()
                       Assert.Equal("", s.Driver.AllMessages())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DetailConditions_OkKeepsThePrinterAndSearchesAgain()
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
                       s.Dates("20261201", "20261215")
                       ' No printer chosen: OK says so and the dialog stays; キャンセル leaves the list as it was.
                       s.Driver.When(Of TDetail)(
                           Sub(d) Ui.Find(Of Button)(d, "btnOk").PerformClick(),
                           Sub(d) Ui.Find(Of Button)(d, "btnCancel").PerformClick())
                       s.Ctl(Of Button)("btnSyosai").PerformClick()
                       Ui.PumpFor(100)
                       Assert.EndsWith("プリンタを選択してください", s.Driver.AllMessages())
                       Assert.Equal("", s.Rows())
                       ' A printer chosen (this machine has none installed, so one is added to the list).
                       s.Driver.When(Of TDetail)(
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
                       Assert.Equal("未返却/" & Slip & "01//", s.Rows())
                       ' Kept where F10 reads it.
                       Dim prt As String = ""
                       Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                       Assert.Equal("TestPrinter", prt)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DrillDown_StartsTheSlipProgram()
        Dim exeDir As String = ListPrograms.SlipProgram(SlipExe)
        Ui.Run(Sub()
                   ' The program is started by the name built at load from the exe folder, whatever
                   ' the current folder is.
                   ReturnListScreen(Of TForm).SetUp(PgID, PgNm)
                   Dim binDir As String = FK01.gstrExeDirNm
                   FK01.gstrExeDirNm = exeDir
                   Try
                       Using s As ReturnListScreen(Of TForm) = NewScreen(False)
                           s.Dates("20261201", "20261215")
                           s.Search()
                           Dim tan As String = FK01.gstrTanmatu
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
                           Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                           ' Registered for this terminal, then started on the not-returned slip for correction.
                           Assert.Equal("0001 9999 " & tan & " " & FK01.gstrTanmatuName & " 0 即時修正 " & Slip & "001", ListPrograms.SlipProgramArgs(exeDir))
                           Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2", TestEnv.KaiCd, tan, SlipPgID).Rows.Count)
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
                       End Using
                   Finally
                       FK01.gstrExeDirNm = binDir
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub Print_FillsTheTemplateAndPreviewsIt()
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
                       s.Dates("20261201", "20271231")
                       s.Search()
                       Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, PgNm & ".xlsx")
                       If File.Exists(saved) Then File.Delete(saved)
                       s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                       Ui.PressKey(s.Form, Keys.F10)
                       Ui.PumpFor(100)
                       s.Driver.Check()
                       Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                       Using pkg As New ExcelPackage(New FileInfo(saved))
                           Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                           Assert.Equal("未返却", ws.Cells("B6").Text)
                           Assert.Equal(Slip & "01", ws.Cells("C6").Text)
                           Assert.Equal(PartnerRm, ws.Cells("F6").Text)
                           Assert.Equal("一部返却済", ws.Cells("B7").Text)
                           Assert.Equal("2026/12/05", ws.Cells("R7").Text)
                           ' The second return of the third slip is a continuation row: only its return.
                           Assert.Equal("", ws.Cells("C9").Text)
                           Assert.Equal("2026/12/12", ws.Cells("R9").Text)
                           Assert.Contains("■未返却 ■一部返却済 ■全数返却済", ws.Cells("B2").Text)
                       End Using
                       Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = @p0 AND TANMATU = @p1 AND SYORI = @p2", PgID, FK01.gstrTanmatu, "印刷").Rows.Count > 0)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ColourLegend_ChosenColourPaintsTheListAndIsKept()
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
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
                       Assert.Equal("一部返却済/" & Slip & "02/2026/12/05/4", s.Search())
                       Assert.Equal(System.Drawing.Color.Purple.ToArgb(), s.Sheet.Cells(0, 2).ForeColor.ToArgb())
                       s.Form.Close()
                       Ui.PumpFor(50)
                       ' Closing keeps the colours in the operating settings.
                       Assert.Equal(System.Drawing.Color.Purple.ToArgb().ToString(), CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND UNYO_KEY = 'ColorIchibuhen'", TestEnv.KaiCd, PgID).Rows(0)(0)))
                       TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = @p1 AND UNYO_KEY LIKE 'Color%'", TestEnv.KaiCd, PgID)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedRangeAndNoStatus()
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
                       s.Dates("20271231", "20261201")
                       Assert.Equal("", s.Search())
                       s.Dates("20261201", "20271231")
                       s.Statuses(False, False, False)
                       Assert.Equal("", s.Search())
                       Assert.Equal("返却日の範囲指定が不正です / 返却状況はどれか１つ以上チェックＯＮにしてください", s.Driver.AllMessages())
                       Assert.True(s.Form.Enabled)
                       ' Nothing in the range: said so.
                       s.Dates("20200101", "20200131")
                       s.Statuses(True, True, True)
                       Assert.Equal("", s.Search())
                       Assert.EndsWith("集計結果は０件でした。", s.Driver.AllMessages())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub StatusFilter_EachCombinationMatchesTheStatusShown()
        ' Fully returned only, then not returned with fully returned (the partly returned line left out).
        Ui.Run(Sub()
                   Using s As ReturnListScreen(Of TForm) = NewScreen()
                       s.Dates("20261201", "20271231")
                       s.Statuses(False, False, True)
                       Assert.Equal("全数返却済/" & Slip & "03/2026/12/10/1 //2026/12/12/2", s.Search())
                       s.Statuses(True, False, True)
                       Assert.Equal("未返却/" & Slip & "01// 全数返却済/" & Slip & "03/2026/12/10/1 //2026/12/12/2", s.Search())
                       s.Statuses(False, True, False)
                       Assert.Equal("一部返却済/" & Slip & "02/2026/12/05/4", s.Search())
                   End Using
               End Sub)
    End Sub

End Class
