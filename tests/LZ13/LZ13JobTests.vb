Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LZ13

    ''' <summary>
    ''' 営業在庫一覧 (LZ13): its start, and each job of MDL_LZ13_001 run from its screen on the rows
    ''' of db/data.sql (R0001..R0003 in warehouse 0001 本社倉庫).
    ''' </summary>
    <Collection("LG")>
    Public Class LZ13JobTests
        Implements IDisposable

        ''' <summary>
        ''' Holds FK01.gstrPgID as it was when xUnit built this instance, which it does once per
        ''' test, so that Dispose can put it back after the test has run. The "LG" collection keeps
        ''' these tests from running alongside the other classes in that collection that share this
        ''' value.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Returns the whole spread control rather than LZ13Screen.Sheet, which gives only the
        ''' active sheet. Tests that count sheets or read one by index need the control itself.
        ''' </summary>
        Private Shared Function Spread(ByVal s As LZ13Screen) As FarPoint.Win.Spread.FpSpread
            Return s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The second argument is passed through exactly as given; what the start check does
            ' with it is decided inside ListPrograms.
            ListPrograms.AssertStartsFromTheMenu("LZ13", "TZ13")
        End Sub

        <Fact>
        Public Sub Search_ByProduct_ListsTheWorkTableWithTheCompanyTotal()
            ' Search uses LZ13Screen's default period, 2026/12/01..2026/12/31, and leaves the
            ' report combo at the index the screen starts with.
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           s.Search("R0001", "R0003")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' With the report combo untouched, all the products go onto a single
                           ' sheet.
                           Assert.Equal(1, Spread(s).Sheets.Count)
                           ' There are 4 rows: one for each of R0001..R0003, then the company
                           ' total row.
                           Assert.Equal(4, s.Sheet.RowCount)
                           ' Cells(0, 2, 3) reads columns 2, 3 and 4 of row 0 and joins them with
                           ' "|". Each cell is trimmed first, so any padding in the grid does not
                           ' break the comparison.
                           Assert.Equal("R0001|電動ドリル|最終仕入", s.Cells(0, 2, 3))
                           Assert.Equal("R0003", s.Cells(2, 2, 1))
                           ' The company total row sums the balances of the three.
                           Assert.StartsWith("＊", s.Cells(3, 3, 1))
                           ' CDec parses the displayed text, so this check depends on the balances
                           ' in column 14 being formatted in a way the current culture can read.
                           ' For example, if the balances are 3, 2 and 5, the total row must show
                           ' 10.
                           Dim total As Decimal = 0
                           For r As Integer = 0 To 2
                               total += CDec(s.Sheet.Cells(r, 14).Text)
                           Next
                           Assert.Equal(total, CDec(s.Sheet.Cells(3, 14).Text))
                           ' One row per product is expected in the work table under this
                           ' terminal's id. With R0001..R0003 searched, that is 3 rows.
                           Assert.Equal(3, TestEnv.Query("SELECT 1 FROM WLZ13_EIZAIKO_1 WHERE TANID = @p0", FK01.gstrTanmatu).Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ByWarehouseAndByProduct_GivesOneSheetPerGroup()
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           ' Search never touches cboTyohyo, so the index set here stays in force
                           ' for every search that follows in this test. The three indexes used
                           ' here are 1 (by warehouse), 2 (by product) and 3 (by category 1).
                           s.Ctl(Of ComboBox)("cboTyohyo").SelectedIndex = 1
                           s.Search("R0001", "R0003")
                           Assert.Equal("", s.Driver.AllMessages())
                           ' One warehouse: its three products, the group total, the company total.
                           Assert.Equal("0001", s.Sheet.SheetName)
                           ' The 5 rows are the three products, the warehouse's group total and
                           ' the company total.
                           Assert.Equal(5, s.Sheet.RowCount)
                           Assert.Equal("0001|本社倉庫|R0001", s.Cells(0, 0, 3))

                           s.Ctl(Of ComboBox)("cboTyohyo").SelectedIndex = 2
                           s.Search("R0001", "R0003")
                           Assert.Equal("", s.Driver.AllMessages())
                           ' By product there is one sheet for each of R0001, R0002 and R0003.
                           ' That is why Sheets(1) below holds R0002.
                           Assert.Equal(3, Spread(s).Sheets.Count)
                           ' A product's sheet lists its warehouses, then the product total.
                           Assert.Equal("R0002|高所作業台|0001", Spread(s).Sheets(1).Cells(0, 0).Text & "|" & Spread(s).Sheets(1).Cells(0, 1).Text & "|" & Spread(s).Sheets(1).Cells(0, 2).Text)

                           ' By category 1: the products are listed under theirs (02 レンタル機材).
                           s.Ctl(Of ComboBox)("cboTyohyo").SelectedIndex = 3
                           s.Search("R0001", "R0003")
                           ' For category 1, only the absence of messages is checked here. The
                           ' listing itself is covered by
                           ' Search_ByCategory1_ListsAProductWithoutACategory.
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ExcludingZeroEndBalances_LeavesThoseOut()
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           ' A product of this test with only a zero opening stock ends at 0; R0001 does not.
                           TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, ZAIKO_YOUHI, TANA_HOU, GENKA_HOU, SIYO_KBN, INPMAN) VALUES (@p0, 'T13Z', N'在庫ゼロ', N'在庫ゼロ', '01', '0001', '002', 1, 1, 1, 1, '9999')", TestEnv.KaiCd)
                           ' The only stock row has a quantity of 0 and is dated before the
                           ' period. T13Z therefore has no movement and an end balance of 0.
                           TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN) VALUES (@p0, '0001', 'T13Z', '20250301', '20250301', '', 0, '', 0, '9999')", TestEnv.KaiCd)
                           ' The two inserted rows live in the shared database. Finally removes
                           ' them even when an assertion fails, so they cannot show up in later
                           ' searches whose range covers T13Z.
                           Try
                               ' Each call reads column 2 of every row of the active sheet as it
                               ' is at that moment. This lets the same function compare the list
                               ' before and after the check box is ticked.
                               Dim listed = Function()
                                                Dim l As New List(Of String)
                                                For r As Integer = 0 To s.Sheet.RowCount - 1
                                                    l.Add(s.Cells(r, 2, 1))
                                                Next
                                                Return l
                                            End Function
                               ' T13Z sorts after the R codes, so the range R0001..T13Z takes in
                               ' both the seeded products and the one inserted here.
                               s.Search("R0001", "T13Z")
                               Assert.Contains("T13Z", listed())
                               s.Ctl(Of CheckBox)("chkJogai_EndZan0").Checked = True
                               s.Search("R0001", "T13Z")
                               Assert.DoesNotContain("T13Z", listed())
                               ' R0001 must still be listed, which shows the option drops only the
                               ' products whose end balance is 0 rather than emptying the list.
                               Assert.Contains("R0001", listed())
                           Finally
                               TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'T13Z'", TestEnv.KaiCd)
                               TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'T13Z'", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ByCategory1_ListsAProductWithoutACategory()
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           ' A product of this test with no category 1 code and a stock of 5.
                           TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, ZAIKO_YOUHI, TANA_HOU, GENKA_HOU, SIYO_KBN, INPMAN) VALUES (@p0, 'T13B', N'分類なし', N'分類なし', '01', '0001', '002', 1, 1, 1, 1, '9999')", TestEnv.KaiCd)
                           ' Unlike T13Z above, this stock row has a quantity of 5, so the product
                           ' has a balance that can be listed. Its M52_HIN row sets no category 1
                           ' code.
                           TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN) VALUES (@p0, '0001', 'T13B', '20250301', '20250301', '', 0, '', 5, '9999')", TestEnv.KaiCd)
                           Try
                               s.Ctl(Of ComboBox)("cboTyohyo").SelectedIndex = 3
                               s.Search("R0001", "T13B")
                               Assert.Equal("", s.Driver.AllMessages())
                               ' Columns 0..3 of every sheet are gathered, because in the category
                               ' grouping a product may land on any sheet and in any of the
                               ' leading columns.
                               Dim texts As New List(Of String)
                               For Each sh As FarPoint.Win.Spread.SheetView In Spread(s).Sheets
                                   For r As Integer = 0 To sh.RowCount - 1
                                       For c As Integer = 0 To 3
                                           texts.Add(sh.Cells(r, c).Text.Trim())
                                       Next
                                   Next
                               Next
                               Assert.Contains("T13B", texts)
                               Assert.Contains("R0001", texts)
                           Finally
                               ' The rows are deleted in the opposite order from their insertion,
                               ' stock first and then the product. This runs whether or not the
                               ' assertions passed.
                               TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'T13B'", TestEnv.KaiCd)
                               TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'T13B'", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Cancel_OnTheProgress_StopsWithTheCodesMessage()
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           ' The queued Yes answers the confirmation asked once the progress
                           ' dialog's cancel button is pressed. The When script presses that
                           ' button as soon as FRM_COM09_001 appears.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Driver.When(Of FRM_COM09_001)(Sub(f) Ui.Find(Of Button)(f, "btnCancel").PerformClick())
                           s.Search("R0001", "R0003")
                           ' Two messages are expected: the confirmation and the notice that
                           ' processing stopped. The condition is checked for up to 20000 ms
                           ' because the search may still be running when the cancel lands.
                           Ui.Pump(Function() s.Driver.Messages.Count >= 2, 20000, "the messages")
                           Assert.Equal("処理を中止してもよろしいですか？ / 処理を中止しました。", s.Driver.AllMessages())
                           ' A cancelled search leaves the grid hidden, but the form itself must
                           ' be usable again.
                           Assert.False(Spread(s).Visible)
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheScreensMessages()
            Ui.Run(Sub()
                       Using s As New LZ13Screen
                           ' The three searches each break one rule. The first has an empty period
                           ' start, the second has the period reversed, and the third has the
                           ' product range reversed. Each one adds its message in that order,
                           ' which AllMessages joins with " / ".
                           s.Search("R0001", "R0001", "", "2026/12/31")
                           s.Search("R0001", "R0001", "2026/12/31", "2026/12/01")
                           s.Search("R0003", "R0001")
                           Assert.Equal("期間を指定してください / 期間の範囲指定が不正です / 商品の範囲指定が不正です", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
