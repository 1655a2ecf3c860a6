Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU82

    ''' <summary>
    ''' 売上日計表 (LU82): one test per job of the screen, driven as a user drives it, on the rows of
    ''' db/data.sql: department 0080's November 2026 slips (11/02 a counter sale 1,000 and a rental
    ''' delivered 5,000; 11/05 a rental bought in 3,000; 11/06 one not posted) and its budget 1,000,000.
    ''' </summary>
    <Collection("LU82")>
    Public Class LU82JobTests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The screen must open when started with the menu's command line, given the program id
            ' and the menu id.
            ListPrograms.AssertStartsFromTheMenu("LU82", "ML82")
        End Sub

        <Fact>
        Public Sub Excel_WritesTheDailySalesOfTheMonth()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           ' A fresh file name for each run, so an export left by an earlier run
                           ' cannot make the existence check pass.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "日計_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           s.Conditions("202611", "202611", "0080")
                           Assert.Equal("202611/202611", s.Ctl(Of Control)("txtDenYmFr").Text & "/" & s.Ctl(Of Control)("txtDenYmTo").Text)
                           s.Excel(outPath)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Without Excel the macro book does not run: the work data is the sheet.
                           Assert.True(File.Exists(outPath), outPath)
                           Dim lines() As String = File.ReadAllLines(Path.Combine(FK01.gstrMyTmpDirNm, "wk_売上日計表.txt"), Text.Encoding.GetEncoding("shift_jis"))
                           Assert.Equal(outPath, lines(0))
                           Assert.StartsWith("2026年11月度" & vbTab & "レンタル課", lines(1))
                           ' One row per day of the month, then a blank line and the month's total.
                           Assert.Equal(1 + 1 + 30 + 2, lines.Length)
                           Dim day1() As String = lines(2).Split(ControlChars.Tab)
                           Dim total() As String = lines(lines.Length - 1).Split(ControlChars.Tab)
                           ' lines(3) is the second day, which holds both the rental of 5,000 and
                           ' the counter sale of 1,000; lines(6) is the fifth day.
                           Assert.Contains("5000", lines(3))
                           Assert.Contains("1000", lines(3))
                           Assert.Contains("3000", lines(6))
                           ' lines(7) is the sixth day, whose slip is not posted, so no column on
                           ' that line may read 500.
                           Assert.DoesNotContain("500" & vbTab, lines(7))
                           ' The month's budget (thousands of yen) spread over its days, the last day taking the rest.
                           Assert.Equal(33333D, CDec(day1(3 + 2)))
                           ' lines.Length - 3 is the thirtieth day, because the blank line and the
                           ' total follow it.
                           Assert.Equal(33343D, CDec(lines(lines.Length - 3).Split(ControlChars.Tab)(3 + 2)))
                           Assert.Equal(1000000D, CDec(total(3 + 2)))
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               ' The workbook's last row equals lines.Length − 1, so it holds
                               ' every work line except the leading output path.
                               Assert.Equal(lines.Length - 1, pkg.Workbook.Worksheets(1).Dimension.End.Row)
                           End Using
                           ' The export must leave an operation-log row for LU82 on terminal TLU82
                           ' with the process name エクセル.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU82' AND TANMATU = 'TLU82' AND SYORI = @p0", "エクセル").Rows.Count > 0)
                           ' Closing keeps the chosen file for the next export.
                           s.Form.Close()
                           Ui.PumpFor(50)
                           Dim kept As String = ""
                           ' The path is read back from the program's ini file, in the section
                           ' named after the form, under the key ZenkaiFilePath.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiFilePath", kept)
                           Assert.Equal(outPath, kept)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_CountsALineWhoseItemTypeHasNoMasterRow()
            ' An extra posted header in department 0080 for the third day of the month, numbered
            ' 80009 so it clashes with no seed slip.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, KEIJO_FL, HAIT_KBN, JIGYOU_CD, BUKA_CD, TAN_CD, INPMAN, TOKSK_CD, TOKSK_NM1, SEQSK_CD, SETL_YMD, MON_SIMYMD, SIME_YMD, GENKAKE_FL) VALUES (@p0, 80009, 80009, '20261103', 1, '1000', '01', '0080', 'T080', '9999', 'T1002', N'山田工務店', 'T1002', '20270331', '20261130', '20261199', 1)", TestEnv.KaiCd)
            ' Its single line uses item type Z99, so the export must still count a line whose type
            ' cannot be joined to a type master row.
            TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_SYU_CD, SIRSK_CD, SUR, KIN, ZEIOFF, IKKATUZEI, INPMAN, DENKU_CD) VALUES (@p0, 80009, 1, 1, 'A0001', 'Z99', '', 7, 700, 700, 70, '9999', '510')", TestEnv.KaiCd)
            ' The Finally block removes both inserted rows even when an assertion fails, so the
            ' other tests in the collection see only the seed data.
            Try
                Ui.Run(Sub()
                           Using s As New LU82Screen
                               Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "日計_" & Guid.NewGuid().ToString("N") & ".xlsx")
                               s.Conditions("202611", "202611", "0080")
                               s.Excel(outPath)
                               s.Driver.Check()
                               Assert.Equal("", s.Driver.AllMessages())
                               ' lines(4) is the third day, the day of the inserted slip.
                               Dim lines() As String = File.ReadAllLines(Path.Combine(FK01.gstrMyTmpDirNm, "wk_売上日計表.txt"), Text.Encoding.GetEncoding("shift_jis"))
                               ' 11/03: the counter sale of 700 whose item type Z99 is in no M62_HIN_SYU row.
                               Assert.Contains("700", lines(4))
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 80009", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 80009", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Excel_TwoMonths_WritesEachMonthsBudget()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "日計_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' Two months are asked for, so the work file holds two blocks, each
                           ' closed by its own total line.
                           s.Conditions("202610", "202611", "0080")
                           s.Excel(outPath)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Dim lines() As String = File.ReadAllLines(Path.Combine(FK01.gstrMyTmpDirNm, "wk_売上日計表.txt"), Text.Encoding.GetEncoding("shift_jis"))
                           ' Each month's total line carries that month's own budget: October 800, November 1,000 (thousands of yen).
                           Dim totals As List(Of String) = lines.Where(Function(l) l.StartsWith(vbTab & "合計")).ToList()
                           Assert.Equal(2, totals.Count)
                           ' Index 3 + 2 is the budget column, in the same order as the months
                           ' asked for.
                           Assert.Equal(800000D, CDec(totals(0).Split(ControlChars.Tab)(3 + 2)))
                           Assert.Equal(1000000D, CDec(totals(1).Split(ControlChars.Tab)(3 + 2)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkSavesTheHolidays_EscKeepsThem()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           s.Driver.When(Of FRM_LU82_002)(
                               Sub(d)
                                   Assert.Equal("3", Ui.Find(Of Control)(d, "txt12Holiday").Text)
                                   Ui.Find(Of Control)(d, "txt12Holiday").Text = "5"
                                   ' Clearing one count before F5 checks how a blank value is
                                   ' saved.
                                   Ui.Find(Of Control)(d, "txt1Holiday").Text = ""
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           ' A second script, for the second opening, changes a value and leaves
                           ' with Escape, so 9 must never reach the table.
                           s.Driver.When(Of FRM_LU82_002)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txt12Holiday").Text = "9"
                                   Ui.PressKey(d, Keys.Escape)
                               End Sub)
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' Both queued dialog scripts must have run; the collected messages
                           ' serve as the failure text.
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Dim v As New List(Of String)
                           For Each k As String In New String() {"12Holiday", "1Holiday"}
                               ' Each key is read from C15_UNYO for LU82 and the test's company,
                               ' one query per key, in the order 12Holiday, 1Holiday.
                               v.Add(CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LU82' AND UNYO_KEY = @p1", TestEnv.KaiCd, k).Rows(0)(0)))
                           Next
                           ' A blank day count is saved as 0.
                           Assert.Equal("5 0", String.Join(" ", v))
                           TestEnv.Exec("UPDATE C15_UNYO SET UNYO_VAL = '3' WHERE KAISYA_CD = @p0 AND PG_ID = 'LU82'", TestEnv.KaiCd)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
