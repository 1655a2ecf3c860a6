Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG03

    ''' <summary>
    ''' 貸出照会 (LG03): one test per job of the screen, on the rental slips of LgData (受注 910001
    ''' 受残, 売上 910001 貸中, 売上 910002 返済, 修理 910001 修中, December 2026).
    ''' </summary>
    <Collection("LG")>
    Public Class LG03JobTests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds this class once for each test, so the program id is captured before that
        ''' test starts, and Dispose can put it back whatever the test left in it.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>Puts the program id back as the test found it and takes the test's rows away.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
            ' LG03Screen seeds these rows on each fresh start, so clearing them here lets the next
            ' test in the LG collection seed them again from nothing.
            LG.LgData.Clear()
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init comes first so the environment names LG03 before the menu's command line is
            ' used to start the program.
            LG.LgEnv.Init("LG03")
            Assert.True(LG.LgEnv.StartsFromCommandLine("LG03", "T03"), "FkHb_LG03.exe did not show its screen")
        End Sub

        <Fact>
        Public Sub Search_ShowsEachProductsSlipsOnTheirDays()
            ' Ui.Run runs the body on the tests' UI thread, where the form has to be created,
            ' shown and closed.
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           s.Search("2026/12/01")
                           ' Check runs before the messages are read, and the empty result shows
                           ' the search gave no message or dialog.
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Rows by index: 0 is the LG001 heading, 1 is 返済 910002, 2 is 受残
                           ' 910001, 3 is the LG002 heading, 4 is 貸中 910001, 5 is the LG003
                           ' heading and 6 is 修中 910001. Days below reads rows 1, 2 and 4.
                           Assert.Equal("#:LG001 LG試験ドリル 充電式 返済:売No.910002 受残:受No.910001 #:LG002 LG試験作業台 1.5m 貸中:売No.910001 #:LG003 LG試験発電機 2kVA 修中:修No.910001", s.Rows())
                           ' 12/01 onwards: returned 12/02..12/05, ordered 12/03..12/10, on loan 12/01..12/15.
                           Assert.Equal(".■■■■...............", s.Days(1, 20))
                           Assert.Equal("..■■■■■■■■..........", s.Days(2, 20))
                           Assert.Equal("■■■■■■■■■■■■■■■.....", s.Days(4, 20))
                           ' One month from 12/01: 31 day columns after the 12 fixed ones.
                           Assert.Equal(12 + 31, s.Sheet.ColumnCount)

                           ' Per customer: one heading for LG試験建設 with its three slips; repairs are left out.
                           s.Ctl(Of RadioButton)("rdoTokskBetsu").Checked = True
                           ' A new search is needed after the radio change, because the grid is
                           ' rebuilt only when 検索 is clicked. The heading now shows the customer
                           ' code, not a product code.
                           s.Search("2026/12/01")
                           Assert.Equal("#:LG0001 LG試験建設 貸中:売No.910001 返済:売No.910002 受残:受No.910001", s.Rows())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_OpensTheSlipsProgram_OnlyWhenNotShownAlready()
            ' Each program already shows on this terminal: the double-click names the one it would
            ' start (貸中/返済 → 売上入力 D11, 修* → 修理入力 D61, the rest → 見積受注入力 D06).
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           s.Search("2026/12/01")
                           For Each pg As String In New String() {"D06", "D11", "D61"}
                               ' Each insert marks D06, D11 or D61 as shown on this terminal for
                               ' the current process, so a double-click only gives a message and
                               ' starts no program.
                               TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, @p2, 1, @p3)",
                                            TestEnv.KaiCd, FK01.gstrTanmatu, pg, Process.GetCurrentProcess().Id)
                           Next
                           Try
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               ' Rows 1, 2, 4 and 6 are 返済, 受残, 貸中 and 修中, which gives the message
                               ' order below: 売上入力, 見積受注入力, 売上入力, then 修理入力.
                               For Each r As Integer In New Integer() {1, 2, 4, 6}
                                   ' The private handler is called directly with a click on row r,
                                   ' column 2 (the slip number). The pump lets its message reach
                                   ' the driver.
                                   Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, r, 2, 0, 0, MouseButtons.Left, False, False))
                                   Ui.PumpFor(100)
                               Next
                               Assert.Equal("売上入力は表示中です。先に閉じてください / 見積受注入力は表示中です。先に閉じてください / " &
                                            "売上入力は表示中です。先に閉じてください / 修理入力は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' A product's heading row starts nothing.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 2, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               ' The count stays at 4 after the click on heading row 0, so that
                               ' click added no message.
                               Assert.Equal(4, s.Driver.Messages.Count)
                           Finally
                               ' This sits in Finally, so a failed assertion cannot leave the
                               ' three programs marked as shown for later tests.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_SavesTheInquiryAsExcel()
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           ' With the one-week radio, the period from 12/01 ends on 12/08, and the
                           ' B2 check below expects that.
                           s.Search("2026/12/01", "radKikan1Week")
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg03_out.xlsx")
                           IO.File.Delete(file)
                           ' Names the path the F10 save writes to; the test then waits for that
                           ' file.
                           LG.LgEnv.SaveAs(file)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           ' After the file appears, a short extra pump lets the form finish
                           ' before EPPlus opens the workbook.
                           Ui.PumpFor(300)
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Assert.Equal("期間：2026/12/01～2026/12/08", CStr(ws.Cells("B2").Value))
                               ' Row 8 holds the day headings, with column M as the period's first
                               ' day, 12/01.
                               Assert.Equal("01", CStr(ws.Cells("M8").Value))
                               ' The first product's heading, then its returned slip with its days.
                               Assert.Equal("LG001 LG試験ドリル 充電式", CStr(ws.Cells("B10").Value).Trim())
                               Assert.Equal("返済", CStr(ws.Cells("B11").Value))
                               Assert.Equal("売No.910002", CStr(ws.Cells("C11").Value))
                               ' The returned slip runs 12/02..12/05, so N (12/02) is marked and M
                               ' (12/01) stays empty. This matches Days(1, ...) in the search
                               ' test.
                               Assert.Equal("■", CStr(ws.Cells("N11").Value))
                               Assert.Null(ws.Cells("M11").Value)
                           End Using
                           ' The saved path is kept under XlsPath in the LendingInquiryForm
                           ' section of the program's ini.
                           Assert.Equal(file, Com05Ini("XlsPath"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_ConditionLine_KeepsTheNameWithTheCustomer()
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           ' The customer code is set before the search, so it becomes part of the
                           ' conditions written on the sheet.
                           s.Ctl(Of Control)("txtTokskCd").Text = "LG0001"
                           s.Search("2026/12/01", "radKikan1Week")
                           Dim file As String = Path.Combine(LG.LgEnv.WorkDir, "lg03_cond.xlsx")
                           IO.File.Delete(file)
                           LG.LgEnv.SaveAs(file)
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() IO.File.Exists(file), 20000, "the saved sheet")
                           Ui.PumpFor(300)
                           Using pkg As New ExcelPackage(New FileInfo(file))
                               Dim cond As String = CStr(pkg.Workbook.Worksheets(1).Cells("B4").Value)
                               ' ChrW(12288) is the full-width (ideographic) space. The line has
                               ' to carry the product-name condition first and then the customer
                               ' code, still next to its label.
                               Assert.StartsWith("出力条件：" & ChrW(12288) & "商品名：LG試験" & ChrW(12288) & "含む ,得意先：LG0001", cond)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           ' Three searches, each with one mistake: no start date, 指定 with no end
                           ' date, and an end date before the start date. Each gives one message,
                           ' in this order.
                           s.Search("", "radKikan1Week")
                           s.Search("2026/12/10", "radKikanSitei", "")
                           s.Search("2026/12/10", "radKikanSitei", "2026/12/01")
                           Assert.Equal("期間の開始日を入力してください / 期間の終了日を入力してください / 期間の終了日は開始日以降を指定してください", s.Driver.AllMessages())

                           ' F10 (after a search) without the template in the Xls folder.
                           s.Search("2026/12/01", "radKikan1Week")
                           ' Clearing the messages leaves the template message as Messages(0).
                           s.Driver.Messages.Clear()
                           ' The template name points at a file the Xls folder does not hold, so
                           ' F10 has to report it missing.
                           s.Form.m_ExcelTemplateNm = "FkHb_ListFmtLG03_none.xlsx"
                           LG.LgEnv.SaveAs(Path.Combine(LG.LgEnv.WorkDir, "lg03_none.xlsx"))
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.Pump(Function() s.Driver.Messages.Count > 0, 20000, "the message")
                           Assert.StartsWith("デザインファイルがありません", s.Driver.Messages(0))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PeriodAndContentChoices_SetTheConditions()
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           ' 指定 unlocks the end date; the preset periods lock it.
                           s.Ctl(Of RadioButton)("radKikanSitei").Checked = True
                           ' The end date can only be edited when 指定 is chosen; the preset periods
                           ' compute it and lock it.
                           Assert.False(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)
                           s.Ctl(Of RadioButton)("radKikan1Week").Checked = True
                           Assert.True(s.Ctl(Of GrapeCity.Win.Editors.GcDateTime)("txtKikanTo").ReadOnly)

                           ' 貸出予定 leaves only the planned states; its search shows the order balance.
                           s.Ctl(Of RadioButton)("rdoKasiYotei").Checked = True
                           Assert.False(s.Ctl(Of CheckBox)("chkSyuKasi").Checked)
                           ' 貸出予定 both unchecks 貸出中 and disables it, so it cannot be checked again
                           ' while this content is chosen.
                           Assert.False(s.Ctl(Of CheckBox)("chkSyuKasi").Enabled)
                           Assert.True(s.Ctl(Of CheckBox)("chkSyuZan").Checked)
                           s.Search("2026/12/01")
                           Assert.Equal("#:LG001 LG試験ドリル 充電式 受残:受No.910001", s.Rows())
                           ' 貸出実績: the loans, returns and repairs, not the order balance.
                           s.Ctl(Of RadioButton)("rdoKasiJisk").Checked = True
                           ' Switching to 貸出実績 unchecks 受残 again, so only loans, returns and
                           ' repairs remain after the search.
                           Assert.False(s.Ctl(Of CheckBox)("chkSyuZan").Checked)
                           s.Search("2026/12/01")
                           Assert.DoesNotContain("受残", s.Rows())
                           Assert.Contains("貸中:売No.910001", s.Rows())
                           Assert.Contains("修中:修No.910001", s.Rows())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub ColourLabel_AndClose_KeepTheChoicesAndColours()
            Ui.Run(Sub()
                       Using s As New LG03Screen
                           ' 貸出中's colour label: the colour dialog's choice becomes the colour of its rows.
                           LG.LgEnv.PickColour(System.Drawing.Color.Green)
                           Ui.ClickControl(s.Ctl(Of Label)("lblColorJyuSumi"))
                           ' Colours are compared by ToArgb, because Color equality also compares
                           ' names, and a colour read back from the label may carry no name.
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Ctl(Of Label)("lblColorJyuSumi").BackColor.ToArgb())
                           s.Search("2026/12/01")
                           ' Row 4, column 1 is the 貸中 slip's type cell, so its text colour
                           ' follows the 貸中 label.
                           Assert.Equal(System.Drawing.Color.Green.ToArgb(), s.Sheet.Cells(4, 1).ForeColor.ToArgb())
                           s.Ctl(Of RadioButton)("rdoTokskBetsu").Checked = True
                           s.Ctl(Of CheckBox)("chkHenYmd").Checked = False
                       End Using
                       ' False keeps the ini and the seeded rows, so this screen starts with
                       ' whatever the first close saved.
                       Using s As New LG03Screen(False)
                           Assert.True(s.Ctl(Of RadioButton)("rdoTokskBetsu").Checked)
                           Assert.False(s.Ctl(Of CheckBox)("chkHenYmd").Checked)
                           ' Restores the two choices changed above before this close saves them.
                           s.Ctl(Of RadioButton)("rdoHinBetsu").Checked = True
                           s.Ctl(Of CheckBox)("chkHenYmd").Checked = True
                       End Using
                   End Sub)
            ' The query runs after both screens have closed, when the form's choices are in
            ' C15_UNYO for LG03.
            Dim dt As DataTable = TestEnv.Query("SELECT * FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'LG03'", TestEnv.KaiCd)
            Assert.True(dt.Rows.Count > 0)
            ' Every value of every row is joined into one string, so the green ARGB number can be
            ' found whichever column holds it.
            Assert.Contains(System.Drawing.Color.Green.ToArgb().ToString(), String.Join(" ", dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray))))
        End Sub

        ''' <summary>
        ''' Reads PI_Key from the LendingInquiryForm section of the program's ini through
        ''' Com05_IniGet, which fills v.
        ''' </summary>
        Private Shared Function Com05Ini(ByVal PI_Key As String) As String
            Dim v As String = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "LendingInquiryForm", PI_Key, v)
            Return v
        End Function

    End Class

End Namespace
