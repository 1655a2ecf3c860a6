Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU41

    ''' <summary>
    ''' 売上分析表 (LU41) on the rows of db/data.sql: June 2026 sales of LU4101 (30,000, cost 20,000)
    ''' and LU4102 (10,000, cost 4,000); June 2025 of LU4101 (20,000); LU4101's June budget 25 (thousands).
    ''' </summary>
    Public NotInheritable Class LU41Screen
        Inherits ListScreen(Of FRM_LU41_001)

        ''' <summary>
        ''' Hands ListScreen the program id and the title 売上分析表 that the screen is expected to show.
        ''' Every test below reaches the form only through the base's Ctl, Sheet, Driver and Form.
        ''' </summary>
        Public Sub New()
            MyBase.New("LU41", "売上分析表", True)
        End Sub

        ''' <summary>The list (0 順位表 / 1 推移表), the unit (0 得意先 ...) and the period as the user sets them.</summary>
        Public Sub Conditions(ByVal PI_Tyohyo As Integer, ByVal PI_Syukei As Integer, ByVal PI_Fr As String, ByVal PI_To As String)
            ' PI_Tyohyo and PI_Syukei are list indexes, so a value outside the combo's item range
            ' is not caught here. The list kind and the unit are set before the period boxes are
            ' filled.
            Ctl(Of Ctl_GcColorCombo)("cboTyohyo").SelectedIndex = PI_Tyohyo
            Ctl(Of Ctl_GcColorCombo)("cboSyukei").SelectedIndex = PI_Syukei
            ' Pumps messages for 50 ms, so whatever the form does on the two selections has run
            ' before the period text is typed in.
            Ui.PumpFor(50)
            ' The period is plain text in whatever form the chosen list expects. The ranking tests
            ' pass yyyyMMdd and the trend tests pass yyyyMM.
            Ctl(Of Control)("txtKikanFr").Text = PI_Fr
            Ctl(Of Control)("txtKikanTo").Text = PI_To
        End Sub

        ''' <summary>集計 (F1): the rows of the list's first sheet as "code/name/amount".</summary>
        Public Function Search() As String
            ' Clicks 集計 instead of calling into the form, so the screen's own input checks and
            ' messages run as they do for a user. The 100 ms pump then gives the form time to fill
            ' the grid.
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Dim parts As New List(Of String)
            ' Returns "" when the grid is hidden. It also returns "" when the grid is visible with
            ' no rows, since String.Join of an empty list is "". The refusal test relies on this
            ' result for a reversed period and for no kind.
            If Not Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain").Visible Then Return ""
            ' Columns 1, 2 and 4 are read as code, name and amount. For the one-month ranking,
            ' rows 0 and 1 read LU4101/分析商事/30,000 and LU4102/順位工業/10,000, the larger seller
            ' first. Any rows after them are included too, which is why callers use StartsWith or
            ' Contains.
            For r As Integer = 0 To Sheet.RowCount - 1
                parts.Add(Sheet.Cells(r, 1).Text.Trim & "/" & Sheet.Cells(r, 2).Text.Trim & "/" & Sheet.Cells(r, 4).Text.Trim)
            Next
            ' Rows are joined by " | " with no trailing separator, so two rows give "a | b".
            Return String.Join(" | ", parts)
        End Function

    End Class

    ''' <summary>売上分析表 (LU41): one test per job, driven as a user drives it, then the checks before a list.</summary>
    <Collection("LU41")>
    Public Class LU41Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Starts LU41 the way the menu's command line does, with MLU41 passed as the menu's
            ' entry.
            ListPrograms.AssertStartsFromTheMenu("LU41", "MLU41")
        End Sub

        <Fact>
        Public Sub Ranking_ListsTheCustomersBySalesWithTheirChart()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           ' List 0 (順位表), unit 0 (得意先) over one month of sales.
                           s.Conditions(0, 0, "20260601", "20260630")
                           Dim rows As String = s.Search()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' StartsWith lets the rows after the two customers, such as その他 and 合計,
                           ' vary without failing the test.
                           Assert.StartsWith("LU4101/分析商事/30,000 | LU4102/順位工業/10,000", rows)
                           Dim chart As DataVisualization.Charting.Chart = s.Ctl(Of DataVisualization.Charting.Chart)("chrtMain")
                           ' Only the number of series is checked here, not their points.
                           Assert.Equal(2, chart.Series.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Ranking_ByGrossProfit_TakesThePriorYearTotalOnTheSameCost()
            ' June 2025's cost of LU4101 with tax (16,500) beside the cost without it (15,000).
            TestEnv.Exec("UPDATE D12_URI_BD SET GENKA = 16500 WHERE KAISYA_CD = @p0 AND DATA_NO = 54004", TestEnv.KaiCd)
            ' The update runs before Try, so the Finally below only restores what the update
            ' changed.
            Try
                Ui.Run(Sub()
                           Using s As New LU41Screen
                               s.Conditions(0, 0, "20260601", "20260630")
                               ' radAra is checked after Conditions, when the list kind and unit
                               ' are already set. Search's return is ignored because the
                               ' prior-year column (8) is read directly below.
                               s.Ctl(Of RadioButton)("radAra").Checked = True
                               s.Search()
                               s.Driver.Check()
                               Assert.Equal("", s.Driver.AllMessages())
                               Dim zen As New List(Of String)
                               ' Only the その他 and 合計 rows are kept, each with its column 8. If the
                               ' raised cost of 16,500 were used, 合計 would read 20,000 - 16,500 =
                               ' 3,500 instead of the expected 5,000. その他 stays 0 because LU4101
                               ' is already listed by name.
                               For r As Integer = 0 To s.Sheet.RowCount - 1
                                   If s.Sheet.Cells(r, 1).Text = "その他" OrElse s.Sheet.Cells(r, 1).Text = "合計" Then zen.Add(s.Sheet.Cells(r, 1).Text & "/" & s.Sheet.Cells(r, 8).Text.Trim)
                               Next
                               ' LU4101's prior gross profit, 20,000 - 15,000, is all of last year's.
                               Assert.Equal("その他/0 | 合計/5,000", String.Join(" | ", zen))
                           End Using
                       End Sub)
            Finally
                ' Puts the seed value 15,000 back even when an assertion fails. The "LU41"
                ' collection keeps these tests from running at the same time, so no other test
                ' sees the raised cost.
                TestEnv.Exec("UPDATE D12_URI_BD SET GENKA = 15000 WHERE KAISYA_CD = @p0 AND DATA_NO = 54004", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Ranking_ByDepartmentOfAnOffice_ListsTheDepartments()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           ' 売上部課, of the office 01 (本社).
                           s.Conditions(0, 6, "20260601", "20260630")
                           ' The office code goes straight into txtBunrui after Conditions;
                           ' Conditions never touches this box.
                           s.Ctl(Of Control)("txtBunrui").Text = "01"
                           Dim rows As String = s.Search()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Contains is used because the amount after the last slash is not
                           ' checked.
                           Assert.Contains("0001/営業部/", rows)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Ranking_ByProductGroupAfterProductsOfAGroup_ListsTheGroups()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           ' 商品 of the group 01 (文具) first, then 大分類, whose 分類 box is read-only.
                           s.Conditions(0, 3, "20260601", "20260630")
                           ' Group 01 is typed while the unit is 3 (商品), so the first Search lists
                           ' that group's products.
                           s.Ctl(Of Control)("txtBunrui").Text = "01"
                           Assert.Contains("A0001/", s.Search())
                           ' Conditions is called again only to switch the unit to 4. txtBunrui
                           ' keeps whatever the switch leaves in it, so the second Search shows
                           ' that listing the groups still works after products were listed.
                           s.Conditions(0, 4, "20260601", "20260630")
                           Dim rows As String = s.Search()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Contains("01/文具/", rows)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkKeepsTheOrderAndListsAgain()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           s.Conditions(0, 0, "20260601", "20260630")
                           ' Worst first: the smaller customer leads.
                           s.Driver.When(Of FRM_LU41_002)(
                               Sub(d)
                                   ' The script runs inside the dialog when it appears. It picks
                                   ' the worst-first order and confirms with F5.
                                   Ui.Find(Of RadioButton)(d, "radWorst").Checked = True
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' When was registered before this click because the dialog opens while
                           ' PerformClick is running.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' ScriptsDone proves the dialog was shown and the script ran. The
                           ' driver's messages serve as the failure text.
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' LU4102 (10,000) now leads instead of LU4101 (30,000). This shows the
                           ' list was redone in ascending order without pressing 集計 again.
                           Assert.Equal("LU4102", s.Sheet.Cells(0, 1).Text.Trim)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Trend_ListsTheMonthsWithPriorYearAndBudget()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           ' The trend list takes yyyyMM, here a single month.
                           s.Conditions(1, 0, "202606", "202606")
                           ' Search is not used, because the trend grid's code, label and figure
                           ' sit in columns 2, 7 and 8, not 1, 2 and 4.
                           s.Ctl(Of Button)("btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Dim rows As New List(Of String)
                           For r As Integer = 0 To s.Sheet.RowCount - 1
                               ' Worked figures: 前年比 is 30,000 / 20,000 × 100 = 150.00. 目標 turns
                               ' the stored 25 into 25,000. 達成率 is 30,000 / 25,000 × 100 = 120.00.
                               rows.Add(s.Sheet.Cells(r, 2).Text.Trim & "/" & s.Sheet.Cells(r, 7).Text.Trim & "/" & s.Sheet.Cells(r, 8).Text.Trim)
                           Next
                           ' Per customer: last year, this year, their ratio, the budget (kept in thousands) and how much of it is reached.
                           Assert.Equal("LU4101/前年実績/20,000 | LU4101/売上実績/30,000 | LU4101/前年比/150.00 | LU4101/目標/25,000 | LU4101/達成率/120.00", String.Join(" | ", rows.Take(5)))
                           ' Index 11 is a row with no customer code, and its 40,000 is LU4101's
                           ' 30,000 plus LU4102's 10,000.
                           Assert.Equal("/売上実績/40,000", rows(11))
                           ' The months drawn as lines.
                           Assert.True(s.Ctl(Of DataVisualization.Charting.Chart)("chartSuii").Series.Count >= 3)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Trend_ByCustomerGroup_ListsCustomersWithoutAGroup()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           s.Conditions(1, 0, "202606", "202606")
                           ' 得意先分類・得意先コード順: LU4101 and LU4102 have no customer group.
                           s.Ctl(Of Ctl_GcColorCombo)("cboSort").SelectedIndex = 1
                           ' The sort choice takes effect on this click, after Conditions has set
                           ' the list and unit.
                           s.Ctl(Of Button)("btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' LU4101 is still row 0 under the group-first sort. This shows
                           ' customers without a group are listed, not dropped.
                           Assert.Equal("LU4101", s.Sheet.Cells(0, 2).Text.Trim)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheRankingWithItsCharts()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           s.Conditions(0, 0, "20260601", "20260630")
                           s.Search()
                           ' The Guid in "N" format gives each run its own file name, so a book
                           ' left by an earlier run cannot satisfy File.Exists.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "順位_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' WithSaveDialog answers the save dialog with outPath while F10 is
                           ' pressed.
                           ListPrograms.WithSaveDialog(outPath, Sub() Ui.PressKey(s.Form, Keys.F10))
                           ' The pump runs longer than after a search, giving the form time to
                           ' write the book.
                           Ui.PumpFor(200)
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(outPath))
                               ' The sheet is looked up by its name, which ties the test to the
                               ' name the screen gives the customer ranking.
                               Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets("得意先別売上順位表")
                               Dim all As New List(Of String)
                               ' Dimension.End gives the last used row and column. Every cell up
                               ' to them is collected, so Contains below needs an exact cell text.
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       all.Add(ws.Cells(r, c).Text)
                                   Next
                               Next
                               Assert.Contains("LU4101", all)
                               Assert.Contains("順位工業", all)
                               ' The chart pictures on sheets of their own.
                               Assert.NotNull(pkg.Workbook.Worksheets("グラフ").Drawings("chartMain"))
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_RefusesAnEmptyOrReversedPeriodAndNoKind()
            Ui.Run(Sub()
                       Using s As New LU41Screen
                           ' A reversed period must leave Search returning "".
                           s.Conditions(0, 0, "20260630", "20260601")
                           Assert.Equal("", s.Search())
                           s.Conditions(0, 0, "20260601", "20260630")
                           ' Both kinds are cleared with a valid period, so only the kind check
                           ' can refuse this time.
                           s.Ctl(Of CheckBox)("chkRental").Checked = False
                           s.Ctl(Of CheckBox)("chkSaleOther").Checked = False
                           Assert.Equal("", s.Search())
                           ' Exactly two messages, joined by " / " in the order raised, prove that
                           ' each refused Search raised one message and nothing else.
                           Assert.Equal("期間の範囲指定が不正です / 「種別」は最低１つはチェックをつけてください", s.Driver.AllMessages())
                           ' The form stays enabled after both refusals, so the user can correct
                           ' the conditions.
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
