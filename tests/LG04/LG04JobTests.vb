Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG04

    ''' <summary>
    ''' 日別在庫照会 (LG04): one test per job of the screen, on the rental slips and opening stock of
    ''' db/data.sql (R0001: 5 in stock, 1 lent 12/02..12/05, 2 ordered for 12/03..12/10).
    ''' </summary>
    <Collection("LG")>
    Public Class LG04JobTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>Gives the program id back as the test found it (other tests read the globals).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
        End Sub

        Private Const RowR0001 As Integer = 4

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LG.LgEnv.Init("LG04")
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG04", "T04"), "FkHb_LG04.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Search_ShowsLentAndExpectedStockPerDay()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Search("2026/12/01")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Two rows per product: its code, names and stock, then the lent quantity
                           ' and (second row) the expected stock of each day 12/01..12/07.
                           Assert.Equal(2 * CInt(TestEnv.Query("SELECT COUNT(*) AS N FROM M52_HIN WHERE KAISYA_CD = @p0", TestEnv.KaiCd).Rows(0)("N")), s.Sheet.RowCount)
                           Assert.Equal("R0001|電動ドリル|充電式 18V", s.Cells(RowR0001, 2, 3))
                           Assert.Equal("5.00|0.00|1.00|3.00|3.00|3.00|2.00|2.00", s.Cells(RowR0001, 6, 8))
                           Assert.Equal("5.00|4.00|2.00|2.00|2.00|3.00|3.00", s.Cells(RowR0001 + 1, 7, 7))
                           ' On loan 12/01..12/15: the stock of R0002 is 3 - 1 every day.
                           Assert.Equal("2.00|2.00|2.00|2.00|2.00|2.00|2.00", s.Cells(RowR0001 + 3, 7, 7))

                           ' Without the order balance and the return dates ahead, and for one product.
                           s.Ctl(Of CheckBox)("chkHtuData").Checked = False
                           s.Ctl(Of Control)("txtHinCd").Text = "R0001"
                           s.Search("2026/12/01")
                           Assert.Equal(2, s.Sheet.RowCount)
                           Assert.Equal("R0001", s.Cells(0, 2, 1))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheProductSchedule_OnlyWhenNotShownAlready()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Search("2026/12/01")
                           TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'LG01', 1, @p2)",
                                        TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowR0001, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal("商品予定表は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' The second row of a product (no code) starts nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, RowR0001 + 1, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal(1, s.Driver.Messages.Count)
                           Finally
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_SavesTheStockAsExcel()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Ctl(Of Control)("txtHinCd").Text = "R0001"
                           s.Search("2026/12/01")
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg04_out.xlsx")
                           IO.File.Delete(file)
                           LG.LgEnv.SaveAs(file)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           Ui.PumpFor(300)
                           s.Driver.Check()
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("期間：2026/12/01～2026/12/08", CStr(ws.Cells("B2").Value))
                               Assert.Equal("R0001", CStr(ws.Cells("B9").Value))
                               Assert.Equal("電動ドリル", CStr(ws.Cells("C9").Value))
                               Assert.Equal("5.00", CStr(ws.Cells("F9").Value))
                               ' 12/02: 1 lent, 4 expected in stock.
                               Assert.Equal("1.00", CStr(ws.Cells("H9").Value))
                               Assert.Equal("4.00", CStr(ws.Cells("H10").Value))
                           End Using
                           Dim v As String = ""
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "XlsPath", v)
                           Assert.Equal(file, v)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Search("")
                           s.Search("2026/12/10", "radKikanSitei", "")
                           s.Search("2026/12/10", "radKikanSitei", "2026/12/01")
                           Assert.Equal("期間の開始日を入力してください / 期間の終了日を入力してください / 期間の終了日は開始日以降を指定してください", s.Driver.AllMessages())

                           s.Search("2026/12/01")
                           s.Driver.Messages.Clear()
                           s.Form.m_ExcelTemplateNm = "FkHb_ListFmtLG04_none.xlsx"
                           LG.LgEnv.SaveAs(Path.Combine(LG.LgEnv.WorkDir, "lg04_none.xlsx"))
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() s.Driver.Messages.Count > 0, 20000, "the message")
                           Assert.StartsWith("デザインファイルがありません", s.Driver.Messages(0))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PeriodChoice_AndClose_KeepTheOptions()
            Ui.Run(Sub()
                       Using s As New LG04Screen
                           s.Ctl(Of RadioButton)("radKikanSitei").Checked = True
                           Assert.False(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           s.Ctl(Of RadioButton)("radKikan1Month").Checked = True
                           Assert.True(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           s.Ctl(Of CheckBox)("chkHtuData").Checked = False
                       End Using
                       Using s As New LG04Screen(False)
                           Assert.False(s.Ctl(Of CheckBox)("chkHtuData").Checked)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
