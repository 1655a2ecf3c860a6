Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU43

    ''' <summary>
    ''' 売上実績表 (LU43) on the rows of db/data.sql: the March 2025 sales of customers LU8301 (slips
    ''' 2301, 2302: 15,000) and LU8302 (2303, 2304: 3,000).
    ''' </summary>
    Public NotInheritable Class LU43Screen
        Inherits ListScreen(Of FRM_LU43_001)

        ''' <summary>
        ''' Hands ListScreen the program id and the title 売上実績表 the screen is expected to show.
        ''' </summary>
        Public Sub New()
            MyBase.New("LU43", "売上実績表", True)
            ' No printer is installed where the tests run: one is offered in the list.
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)("cboPrinter")
            ' A SelectedIndex below zero means no printer was selected when the screen opened.
            ' Only then is TestPrinter added and picked as the last item; a list that already has
            ' a selection is left as it is.
            If cbo.SelectedIndex < 0 Then
                cbo.AddList("TestPrinter", "TestPrinter")
                cbo.SelectedIndex = cbo.Items.Count - 1
            End If
        End Sub

        ''' <summary>The report kind, period 1 (yyyyMMdd) and the range of the first title as the user sets them; period 2 off.</summary>
        Public Sub Conditions(ByVal PI_Radio As String, ByVal PI_Fr As String, ByVal PI_To As String, ByVal PI_CdFr As String, ByVal PI_CdTo As String)
            ' PI_Radio is a control name such as radTok, radHin or radTokHin, and it is checked to
            ' pick the report kind.
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Control)("txtKikanFr").Text = PI_Fr
            Ctl(Of Control)("txtKikanTo").Text = PI_To
            ' Period 2 is switched off on every call. PrintToBook turns it back on after
            ' Conditions when it needs it.
            Ctl(Of CheckBox)("chkKikanSiyo").Checked = False
            Ctl(Of Control)("txtTitleCdFr").Text = PI_CdFr
            Ctl(Of Control)("txtTitleCdTo").Text = PI_CdTo
        End Sub

        ''' <summary>The cells of the report's first sheet that hold text, "address=text".</summary>
        Public Shared Function Cells(ByVal PI_Path As String) As List(Of String)
            ' Collects "address=text" strings, for example "J11=15000", so tests can assert on
            ' single cells with Contains.
            Dim all As New List(Of String)
            Using pkg As New ExcelPackage(New FileInfo(PI_Path))
                ' Worksheets(1) is read, the sheet the report's cells are expected in.
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                For r As Integer = 1 To ws.Dimension.End.Row
                    For c As Integer = 1 To ws.Dimension.End.Column
                        ' Blank cells are skipped. Text is trimmed and commas are removed, so
                        ' 15,000 compares as 15000; Address gives the A1 form, such as B11.
                        If ws.Cells(r, c).Text.Trim <> "" Then all.Add(ws.Cells(r, c).Address & "=" & ws.Cells(r, c).Text.Trim.Replace(",", ""))
                    Next
                Next
            End Using
            Return all
        End Function

    End Class

    ''' <summary>売上実績表 (LU43): one test per job, driven as a user drives it, then the checks before a report.</summary>
    <Collection("LU43")>
    Public Class LU43Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The screen lists the printers when it opens: the start gets the print server's stand-in
            ' (tools/printer.sh) as start.sh gives it, or it stops at "no printer driver".
            Dim cups As String = Environment.GetEnvironmentVariable("CUPS_SERVER")
            ' If with two arguments takes FKHB_CUPS_PORT when it is set and falls back to 6310
            ' otherwise.
            Environment.SetEnvironmentVariable("CUPS_SERVER", "127.0.0.1:" & If(Environment.GetEnvironmentVariable("FKHB_CUPS_PORT"), "6310"))
            Try
                ' ML43 is passed as the menu's entry for LU43.
                ListPrograms.AssertStartsFromTheMenu("LU43", "ML43")
            Finally
                ' Puts back the earlier value. When CUPS_SERVER was unset, cups is Nothing and the
                ' variable is removed again.
                Environment.SetEnvironmentVariable("CUPS_SERVER", cups)
            End Try
        End Sub

        <Fact>
        Public Sub Print_SumsTheSalesPerCustomerAndPreviewsThem()
            Ui.Run(Sub()
                       Using s As New LU43Screen
                           s.Conditions("radTok", "20250301", "20250331", "LU8301", "LU8302")
                           ' The preview writes to this fixed name. Deleting it first keeps a book
                           ' from an earlier test from being read.
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "売上実績表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           ' ExcelOutDirect is run on the preview once it opens, writing the
                           ' previewed book to the fixed path.
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' Reading fails if F10 did not produce the book, since Cells opens the
                           ' file at this path.
                           Dim c As List(Of String) = LU43Screen.Cells(saved)
                           Assert.Contains("B1=得意先別売上実績表", c)
                           ' One block per customer, then the grand total.
                           Assert.Contains("B11=LU8301", c)
                           ' Each customer block takes two rows: LU8301 on row 11 with 15,000 from
                           ' slips 2301 and 2302, LU8302 on row 13 with 3,000, and the total on
                           ' row 15 with 15,000 + 3,000 = 18,000.
                           Assert.Contains("J11=15000", c)
                           Assert.Contains("B13=LU8302", c)
                           Assert.Contains("J13=3000", c)
                           Assert.Contains("J15=18000", c)
                           ' Printing must leave an operation log row for LU43 on terminal TLU43
                           ' with SYORI 印刷.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU43' AND TANMATU = 'TLU43' AND SYORI = @p0", "印刷").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_SavesTheReportWhereTheUserSays()
            Ui.Run(Sub()
                       Using s As New LU43Screen
                           s.Conditions("radTok", "20250301", "20250331", "LU8301", "LU8301")
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "実績_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' F11 with the save dialog answered with outPath writes the book there.
                           ListPrograms.WithSaveDialog(outPath, Sub() Ui.PressKey(s.Form, Keys.F11))
                           Ui.PumpFor(200)
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Dim c As List(Of String) = LU43Screen.Cells(outPath)
                           Assert.Contains("B11=LU8301", c)
                           Assert.DoesNotContain("B13=LU8302", c)
                           ' The path is kept for the next time.
                           Dim kept As String = ""
                           ' Reads XlsPath from the form's section of the program's ini file. It
                           ' must equal the path chosen in the dialog.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "XlsPath", kept)
                           Assert.Equal(outPath, kept)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_Hin_Period2QuantitiesLandInTheirOwnColumns()
            ' A slip of period 2: A0001 sells 7 (510) and takes 3 back (511), A0002 sells 4.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TAN_CD, JIGYOU_CD, KEIJO_FL) VALUES (@p0, 43001, 43001, '20300415', 'LU8301', '9999', '01', 1)", TestEnv.KaiCd)
            ' DENKU_CD 510 lines are sales and 511 is a return: A0001 sells 7 and takes 3 back,
            ' A0002 sells 4.
            TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SUR) VALUES (@p0, 43001, 1, 1, '510', 'A0001', '001', 7), (@p0, 43001, 2, 2, '511', 'A0001', '001', 3), (@p0, 43001, 3, 3, '510', 'A0002', '001', 4)", TestEnv.KaiCd)
            Try
                ' Passing a non-empty start turns period 2 on. Period 1 stays on March of the seed
                ' data, where these products have no sales.
                Dim c As List(Of String) = PrintToBook("radHin", "A0001", "A0002", False, "20300401")
                ' 総売上数量2 (M), 返品数量2 (N), 純売上数量2 (Q) on each product's second line.
                Assert.Contains("B11=A0001", c)
                ' Worked: for A0001, M12 holds the 7 sold, N12 the 3 returned, and Q12 the 10 that
                ' the test expects. A0002 has no return, so M14 and Q14 both hold 4.
                Assert.Contains("M12=7", c)
                Assert.Contains("N12=3", c)
                Assert.Contains("Q12=10", c)
                Assert.Contains("B13=A0002", c)
                Assert.Contains("M14=4", c)
                Assert.Contains("Q14=4", c)
            Finally
                ' The detail rows are deleted before the header, inside Finally, so the inserted
                ' slip is gone even when an assertion fails.
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 43001", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 43001", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Print_Tok_Period2LeavesTheTaxLineOut()
            ' A slip of period 2: a sale of 1,000 (cost 600) and its tax line (590) of 100.
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, TAN_CD, JIGYOU_CD, KEIJO_FL) VALUES (@p0, 43002, 43002, '20300415', 'LU8301', '9999', '01', 1)", TestEnv.KaiCd)
            ' The 590 line carries 100 in ZEIOFF with no product, no quantity and no cost.
            TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SUR, ZEIOFF, GEN_ZEIOFF) VALUES (@p0, 43002, 1, 1, '510', 'A0001', '001', 1, 1000, 600), (@p0, 43002, 2, 2, '590', '', '', 0, 100, 0)", TestEnv.KaiCd)
            Try
                ' Only LU8301 is in range, so the customer's single block lands on row 11.
                Dim c As List(Of String) = PrintToBook("radTok", "LU8301", "LU8301", False, "20300401")
                ' 純売上額2 (Q) and 粗利額2 (R) of the customer: the tax line counts in neither.
                Assert.Contains("M11=1000", c)
                ' Q11 is 1,000, not 1,100, and R11 is 1,000 - 600 = 400; the 100 on the 590 line
                ' adds to neither.
                Assert.Contains("Q11=1000", c)
                Assert.Contains("R11=400", c)
            Finally
                TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 43002", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 43002", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Print_TokHin_TitledAsItselfWithAPagePerCustomerOnlyWithKaiPage()
            ' The same report is printed twice, with 改ページ (chkKaiSheet) on and then off.
            For Each kai As Boolean In {True, False}
                ' An empty PI_Fr2 leaves period 2 off, so only the March range is reported.
                Dim c As List(Of String) = PrintToBook("radTokHin", "LU8301", "LU8302", kai, "")
                ' B1 holds the title. The count below then counts every cell whose text ends in
                ' the title: 2 with 改ページ, one per customer, and 1 without it.
                Assert.Contains("B1=得意先別商品別売上実績表", c)
                ' 改ページ: one page (and title) per customer; without it, one page with a subtotal each.
                Assert.Equal(If(kai, 2, 1), c.Where(Function(x) x.EndsWith("=得意先別商品別売上実績表")).Count())
            Next
        End Sub

        ''' <summary>F10 with preview, the preview's Excel output read back; PI_Fr2 turns period 2 on (to the next March).</summary>
        Private Shared Function PrintToBook(ByVal PI_Radio As String, ByVal PI_CdFr As String, ByVal PI_CdTo As String, ByVal PI_Kai As Boolean, ByVal PI_Fr2 As String) As List(Of String)
            ' c is filled inside the Ui.Run body and returned after Ui.Run comes back.
            Dim c As List(Of String) = Nothing
            Ui.Run(Sub()
                       Using s As New LU43Screen
                           s.Conditions(PI_Radio, "20250301", "20250331", PI_CdFr, PI_CdTo)
                           ' chkKaiSheet is set on every call, so each print states 改ページ
                           ' explicitly.
                           s.Ctl(Of CheckBox)("chkKaiSheet").Checked = PI_Kai
                           ' Period 2 is switched on only after Conditions has turned it off.
                           If PI_Fr2 <> "" Then
                               s.Ctl(Of CheckBox)("chkKikanSiyo").Checked = True
                               s.Ctl(Of Control)("txtKikanFr2").Text = PI_Fr2
                               ' The To date is the start's first four characters as a number plus
                               ' one, followed by 0331, so period 2 ends in March of the following
                               ' year. PI_Fr2 must start with four digits, or Substring or CInt
                               ' throws.
                               s.Ctl(Of Control)("txtKikanTo2").Text = CStr(CInt(PI_Fr2.Substring(0, 4)) + 1) & "0331"
                           End If
                           ' The same fixed preview path as in the print test, deleted first so
                           ' only this print's book is read.
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "売上実績表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(100)
                           ' The book is read inside the Using block, while the screen is still
                           ' open.
                           c = LU43Screen.Cells(saved)
                       End Using
                   End Sub)
            Return c
        End Function

        <Fact>
        Public Sub Report_RefusesReversedRangesAndNoKind()
            Ui.Run(Sub()
                       Using s As New LU43Screen
                           ' Three refusals are raised in turn: period 1 reversed, then the
                           ' customer range reversed, then no kind checked.
                           s.Conditions("radTok", "20250331", "20250301", "LU8301", "LU8302")
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(50)
                           ' Period 1 is valid again, so this press is refused only for the
                           ' reversed customer range.
                           s.Conditions("radTok", "20250301", "20250331", "LU8302", "LU8301")
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(50)
                           ' Both ranges are valid again, so this press is refused only because no
                           ' kind is checked.
                           s.Conditions("radTok", "20250301", "20250331", "LU8301", "LU8302")
                           s.Ctl(Of CheckBox)("chkRental").Checked = False
                           s.Ctl(Of CheckBox)("chkSaleOther").Checked = False
                           Ui.PressKey(s.Form, Keys.F10)
                           Ui.PumpFor(50)
                           ' EndsWith allows for anything the driver collected earlier. The three
                           ' messages must come last, in the order of the three presses, joined by
                           ' " / ".
                           Assert.EndsWith("期間1の範囲指定が不正です / 得意先の範囲指定が不正です / 「種別」は最低１つはチェックをつけてください", s.Driver.AllMessages())
                           ' The form stays enabled after the refusals, so the user can correct
                           ' the conditions.
                           Assert.True(s.Form.Enabled)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
