Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL18

    ''' <summary>
    ''' 請求書 (DL18): one test per job of FRM_DL18_001 on the billing customers DL1801 (closed on
    ''' 2026/11/30: balance 3,000, receipt 2,000, sales 2,200 + tax 220) and DL1802 (a balance only)
    ''' of db/data.sql, then the code's own messages for the harmless mistakes.
    ''' </summary>
    <Collection("DL18")>
    Public Class DL18Tests
        Implements IDisposable

        ''' <summary>
        ''' Captured when the instance is built, before the constructor body calls SlipEnv.Init, so
        ''' Dispose can put back the program id that was in place before this test.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit builds a new instance for each test, so every test starts with Init and then Undo,
        ''' which clears whatever an earlier test left on DL1801 and DL1802.
        ''' </summary>
        Public Sub New()
            SlipEnv.Init("DL18")
            Undo()
        End Sub

        ''' <summary>
        ''' Runs after each test, including failing ones. It undoes the data again and puts back the
        ''' two globals that tests change: the F7 test and the mistakes test switch the web report
        ''' option to Ari.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Nasi
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Resets every piece of shared state the tests touch: DL1801's issue flag, both balances,
        ''' the kept print options, the upload register rows of wr_dl1801 and the screen's INI. This
        ''' makes the result of a test independent of the order the tests run in.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("UPDATE M32_TOKSK SET SEIQ_FL = 0 WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('DL1801', 'DL1802')", TestEnv.KaiCd)
            ' The balances as db/data.sql has them (other parts' tests rewrite the billing balances).
            TestEnv.Exec("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD IN ('DL1801', 'DL1802')", TestEnv.KaiCd)
            ' Both balances are dated 20261031, the month before the searched close. DL1801's 3000
            ' is the balance the search shows first. DL1802's 5000 is what the balance-only search
            ' shows in column 9.
            TestEnv.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_KIN, ST_SEZN_YMD) VALUES (@p0, 'DL1801', 3000, '20261031'), (@p0, 'DL1802', 5000, '20261031')", TestEnv.KaiCd)
            ' The print options that the data module keeps (under DL19's keys) and the screen's INI.
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL19'", TestEnv.KaiCd)
            ' F7 registers one row for wr_dl1801, and the F7 test asserts exactly one. Leftover
            ' rows from another run would break that count.
            TestEnv.Exec("DELETE FROM WR_CHOBO WHERE USER_NAME = 'wr_dl1801'")
            ' The F11 tests write the PDF folder into this INI (key PDFPath). Deleting the file
            ' keeps one test's folder from leaking into the next.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
        End Sub

        ''' <summary>
        ''' Typed lookup of a control on the form by its name, through Ui.Find.
        ''' </summary>
        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>Opens the screen and searches the close of 2026/11/30 (all issue states).</summary>
        Private Shared Function OpenAndSearch(Optional ByVal PI_SeqskCd As String = "DL1801") As FRM_DL18_001
            ' Fills the search the way a user would: close date 20261130, the from-code, and all
            ' issue states. It then searches and pumps messages so the grid holds its rows before
            ' the caller reads them.
            Dim f As New FRM_DL18_001()
            SlipEnv.Show(f)
            Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate").Text = "20261130"
            ' Passing "" leaves the from-code empty, so the search is not held to one customer;
            ' the Search test uses this to see every customer of the close.
            Ui.TypeCode(Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCdFr"), PI_SeqskCd)
            Ctl(Of RadioButton)(f, "rdoHakkoAll").Checked = True
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Ui.PumpFor(50)
            Return f
        End Function

        Private Shared Function Sheet(ByVal f As Form) As SheetView
            ' Rows of spdBody are billing customers, with the customer code in column 0.
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        Private Shared Function SeiqFl() As Integer
            ' DL1801's issue flag, read straight from the table: 0 after Undo, 1 once an output
            ' marks it issued. Rows(0) expects the customer row to exist.
            Return CInt(TestEnv.Query("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'DL1801'", TestEnv.KaiCd).Rows(0)(0))
        End Function

        ''' <summary>F10 with preview: each document's preview is kept as an Excel file; the texts of 正.</summary>
        Private Shared Function PrintBothAndRead(ByVal f As FRM_DL18_001, ByVal drv As ModalDriver, ByVal PO_Flags As List(Of Integer)) As String
            ' With preview on, F10 shows FRM_COM01_Preview for each document instead of printing
            ' directly. That gives the test a point between the two documents.
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            ' One script per document, 正 and then 控; the driver runs them against the previews in
            ' the order they open.
            For i As Integer = 1 To 2
                drv.When(Of FRM_COM01_Preview)(
                    Sub(pv)
                        ' ExcelOutDirect must return 0. The file it writes is what the last line
                        ' reads back.
                        Assert.Equal(0, pv.ExcelOutDirect())
                        ' The flag is sampled while each preview is open. The F10 test expects 0
                        ' then 1, meaning the customer is marked between the first document and
                        ' the second.
                        PO_Flags.Add(SeiqFl())
                        pv.Close()
                    End Sub)
            Next
            f.btnF10.PerformClick()
            Ui.PumpFor(100)
            ' Check raises any failure caught inside the scripts. ScriptsDone then proves both
            ' previews really opened.
            drv.Check()
            Assert.True(drv.ScriptsDone)
            ' Only 請求書.xlsx is read, the 正 document's file. Cells are joined with "|", so callers
            ' can match neighbouring cells as "|a|b|".
            Return String.Join("|", TestEnv.BookTexts(Path.Combine(FK01.gstrMyTmpDirNm, "請求書.xlsx")))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL18")
        End Sub

        <Fact>
        Public Sub Search_ListsTheClosedBillingCustomersWithTheirTotals()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' An empty from-code lists every customer of the 2026/11/30 close.
                           Dim f As FRM_DL18_001 = OpenAndSearch("")
                           ' Only the customers closed this time: DL1801 (DL1802 carries a balance only).
                           Dim rows As New List(Of String)
                           For r As Integer = 0 To Sheet(f).RowCount - 1
                               rows.Add(Sheet(f).Cells(r, 0).Text)
                           Next
                           Assert.Contains("DL1801", rows)
                           Assert.DoesNotContain("DL1802", rows)
                           Dim r1 As Integer = rows.IndexOf("DL1801")
                           ' Columns 3 to 11: numbers are formatted "0" from their values, while
                           ' columns 10 and 11 are compared as text. Worked: carried 1000 =
                           ' balance 3000 − receipt 2000; this time 2420 = sales 2200 + tax 220;
                           ' billed 3420 = 1000 + 2420. The issue state is 未発行 because Undo reset
                           ' the flag.
                           Assert.Equal("3000|2000|1000|2200|220|2420|3420|未発行|本社",
                                        String.Join("|", Enumerable.Range(3, 9).Select(Function(c) If(c = 10 OrElse c = 11, Sheet(f).Cells(r1, c).Text, CDec(Sheet(f).Cells(r1, c).Value).ToString("0")))))
                           ' Also those that carry a balance.
                           Ctl(Of CheckBox)(f, "chkOnlyPreSimeToksk").Checked = False
                           Ui.TypeCode(Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCdFr"), "DL1802")
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(50)
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("5000", CDec(Sheet(f).Cells(0, 9).Value).ToString("0"))
                           ' Issued only: none yet.
                           Ctl(Of RadioButton)(f, "rdoHakkoAlready").Checked = True
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(50)
                           Assert.Equal("集計結果は０件でした。", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_PrintsTheTotalInvoiceAndItsCopyAndMarksTheCustomerIssued()
            ' Both variables are filled inside Ui.Run and asserted after it returns.
            Dim flags As New List(Of Integer)
            Dim text As String = ""
            Ui.Run(Sub()
                       ' Release sits in Finally so it runs even when an assertion inside fails.
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As FRM_DL18_001 = OpenAndSearch()
                               text = PrintBothAndRead(f, drv, flags)
                               Assert.Equal("", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Marked issued after the 正 copy (before the 控 copy is shown).
            Assert.Equal("0,1", String.Join(",", flags))
            Assert.Equal(1, SeiqFl())
            Assert.StartsWith("合計請求書|", text)
            Assert.Contains("請求商事株式会社", text)
            ' Balance, receipt, carried, sales, tax and billed appear in print order. The 2,420
            ' subtotal does not sit between tax and billed in this run of cells.
            Assert.Contains("|3,000|2,000|1,000|2,200|220|3,420|", text)
            ' The slip, the receipt and the per-rate lines print whole yen as the totals do.
            Assert.Contains("|請求商事 本社||2,200|", text)
            Assert.Contains("|1801|2,000|", text)
            Assert.Contains("税抜金額 (標準10% 10%)|＊|2,200|", text)
            Assert.Contains("消費税   (標準10% 10%)|＊|220|", text)
        End Sub

        <Fact>
        Public Sub Detail_OkKeepsTheOptionsAndTheDetailInvoicePrintsItsLines()
            Dim flags As New List(Of Integer)
            Dim text As String = ""
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As FRM_DL18_001 = OpenAndSearch()
                               ' The detail dialog script turns off 合計 (so the invoice prints as
                               ' 請求書 with its lines), turns on 区分記載 and turns off 品名2, then
                               ' presses OK.
                               drv.When(Of FRM_DL18_002)(
                                   Sub(d)
                                       Ui.Find(Of CheckBox)(d, "chkGoukei").Checked = False
                                       Ui.Find(Of CheckBox)(d, "chkInjiKubunKisai").Checked = True
                                       Ui.Find(Of CheckBox)(d, "chkInjiHinNm2").Checked = False
                                       Ui.Find(Of Button)(d, "btnOK").PerformClick()
                                   End Sub)
                               Ctl(Of Button)(f, "btnSyosai").PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               ' Searched again: the row comes back chosen.
                               Assert.Equal(1, Sheet(f).RowCount)
                               text = PrintBothAndRead(f, drv, flags)
                               Assert.Equal("", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            Assert.StartsWith("請求書|", text)
            ' Line amounts trace to the sales: 10 × 100 = 1,000 and 2 × 600 = 1,200, which sum to
            ' the 2,200 on the per-rate line.
            Assert.Contains("|ボールペン黒|10|本|100   |販売||1,000|", text)
            Assert.Contains("|コピー用紙A4|2|箱|600   |販売|1,200|", text)
            Assert.Contains("|2,200|＊|税抜金額 (標準10% 10%)|＊|", text)
            Assert.Contains("|220|＊|消費税   (標準10% 10%)|＊|", text)
            Assert.Contains("10月分", text)
            ' The options that OK kept are stored under PG_ID DL19. INJI_HIN_NM2 is "0" because
            ' 品名2 was unticked.
            Dim unyo As DataTable = TestEnv.Query("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL19'", TestEnv.KaiCd)
            Assert.Equal("0", CStr(unyo.Select("UNYO_KEY = 'INJI_HIN_NM2'")(0)("UNYO_VAL")))
        End Sub

        <Fact>
        Public Sub F11_SavesAPdfPerDocumentAndMarksTheCustomerIssued_AndAnOutputAgainSkipsIt()
            ' The Guid gives each run its own folder, so older PDFs cannot be counted. The
            ' "_again" sibling receives the second output.
            Dim dir As String = Path.Combine(FK01.gstrMyTmpDirNm, "pdf_" & Guid.NewGuid().ToString("N"))
            Dim again As String = dir & "_again"
            Directory.CreateDirectory(dir)
            Directory.CreateDirectory(again)
            ' Passed to PrintData as its argument array. Invoke copies ByRef results back into it,
            ' which is why args(0) is checked afterwards.
            Dim args As Object() = {"", again}
            Dim rtn As Object = Nothing
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           ' The key is written under the section f.Name, so the folder dialog
                           ' opens on dir.
                           Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, f.Name, "PDFPath", dir)
                           ' The folder dialog (Mono's own form) opens on the kept folder: OK.
                           Dim tm As New Timer With {.Interval = 100}
                           AddHandler tm.Tick, Sub()
                                                   For Each w As Form In Application.OpenForms
                                                       If w Is f OrElse Not w.Visible Then Continue For
                                                       Dim ok As Button = w.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                                                       If ok IsNot Nothing Then
                                                           tm.Stop()
                                                           ok.PerformClick()
                                                           Exit For
                                                       End If
                                                   Next
                                               End Sub
                           tm.Start()
                           f.btnF11.PerformClick()
                           Ui.PumpFor(100)
                           ' Disposed once the output is over, so the timer cannot press buttons
                           ' on later dialogs.
                           tm.Dispose()
                           ' The table of that output, its one customer marked printed, output again as PDFs.
                           rtn = Ui.CallPrivate(f, "PrintData", args)
                           drv.Check()
                           Assert.Equal("", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Sorted by ordinal name. "請求書 控_…" comes before "請求書_…" because a space (U+0020)
            ' sorts before an underscore (U+005F). Each name carries the close date, the code and
            ' name, and 2420, the sales plus tax.
            Dim pdfs As String() = Directory.GetFiles(dir, "*.pdf").Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
            Assert.Equal(2, pdfs.Length)
            Assert.StartsWith("請求書 控_20261130_DL1801請求商事株式会社_2420", pdfs(0))
            Assert.StartsWith("請求書_20261130_DL1801請求商事株式会社_2420", pdfs(1))
            Assert.Equal(1, SeiqFl())
            Assert.Equal(0, CInt(rtn))
            Assert.Equal("", CStr(args(0)))
            Assert.Empty(Directory.GetFiles(again, "*.pdf").Select(Function(p) Path.GetFileName(p)))
        End Sub

        <Fact>
        Public Sub F11_CancelAfterACustomerKeepsThatCustomersPdf()
            Dim dir As String = Path.Combine(FK01.gstrMyTmpDirNm, "pdf_" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, f.Name, "PDFPath", dir)
                           ' Answers the confirmation that the cancel button raises with Yes.
                           drv.Answer(DialogResult.Yes)
                           ' OK on the folder dialog, then 中止 (confirmed) once the output's progress shows.
                           Dim okDone As Boolean = False
                           ' A 1 ms interval lets the cancel land while the progress form still
                           ' shows データ出力中. The progress check comes before the OK search, and
                           ' okDone makes the folder dialog's OK a one-time click.
                           Dim tm As New Timer With {.Interval = 1}
                           AddHandler tm.Tick, Sub()
                                                   For Each w As Form In Application.OpenForms
                                                       If w Is f OrElse Not w.Visible Then Continue For
                                                       ' m_lblStep is a label array, and its first label
                                                       ' carries the current step.
                                                       If TypeOf w Is FRM_COM09_001 AndAlso Ui.Member(Of Label())(w, "m_lblStep")(0).Text = "データ出力中" Then
                                                           tm.Stop()
                                                           Ui.Find(Of Button)(w, "btnCancel").PerformClick()
                                                           Exit For
                                                       End If
                                                       Dim ok As Button = w.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                                                       If ok IsNot Nothing AndAlso Not okDone Then
                                                           okDone = True
                                                           ok.PerformClick()
                                                           Exit For
                                                       End If
                                                   Next
                                               End Sub
                           tm.Start()
                           f.btnF11.PerformClick()
                           Ui.PumpFor(100)
                           tm.Dispose()
                           drv.Check()
                           Assert.Equal("処理を中止してもよろしいですか？ / 処理を中止しました。", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Dim pdfs As String() = Directory.GetFiles(dir, "*.pdf").Select(Function(p) Path.GetFileName(p)).ToArray()
            ' Only the 正 PDF written before the cancel remains. The flag stays 0, so a cancel
            ' marks nothing even after a file was written.
            Assert.Single(pdfs)
            Assert.StartsWith("請求書_20261130_DL1801請求商事株式会社_2420", pdfs(0))
            Assert.Equal(0, SeiqFl())
        End Sub

        <Fact>
        Public Sub F9_WritesTheChosenCustomersToCsv()
            Dim csv As String = Path.Combine(FK01.gstrMyTmpDirNm, "dl18_" & Guid.NewGuid().ToString("N") & ".csv")
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           Dim dlg As Form = Nothing
                           ' FRM_FK31_001 is the output dialog: the script sets the target path
                           ' and presses its output button.
                           drv.When(Of FRM_FK31_001)(
                               Sub(d)
                                   dlg = d
                                   Ui.Find(Of TextBox)(d, "txtPath").Text = csv
                                   Ui.Find(Of Button)(d, "btnOut").PerformClick()
                               End Sub)
                           f.btnF9.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           ' Disposes the dialog that the script captured, once the driver is done
                           ' with it.
                           dlg.Dispose()
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Read as shift_jis. Expected are a header line plus one line for the single chosen
            ' customer.
            Dim lines() As String = File.ReadAllLines(csv, Text.Encoding.GetEncoding("shift_jis"))
            Assert.Equal(2, lines.Length)
            Assert.StartsWith("SIME_YMD,""SEQSK_CD""", lines(0))
            Assert.StartsWith("""20261130"",""DL1801"",""請求商事株式会社""", lines(1))
            ' The billed amount 3420 appears right after an opening quote.
            Assert.Contains("""3420", lines(1))
        End Sub

        <Fact>
        Public Sub F6_ShowsTheLinesOfTheChosenCustomer()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           f.btnF6.PerformClick()
                           Ui.PumpFor(100)
                           ' The line window is not driven as a modal dialog. It is taken from
                           ' Application.OpenForms, and Single fails if none or several are open.
                           Dim w As FRM_FK26_SEIQ = Application.OpenForms.OfType(Of FRM_FK26_SEIQ)().Single()
                           Dim grd As DataGridView = Ui.Find(Of DataGridView)(w, "grdMeisai")
                           ' Two sales slips and one receipt. The first row's slip number and
                           ' amount are read from columns 2 and 8 by their formatted values.
                           Assert.Equal("売上|売上|入金", String.Join("|", grd.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value))))
                           Assert.Equal("1801|1,000", CStr(grd.Rows(0).Cells(2).FormattedValue) & "|" & CStr(grd.Rows(0).Cells(8).FormattedValue))
                           Assert.Contains("今回請求額 3,420", Ui.Find(Of Label)(w, "lblHead").Text)
                           ' Shown as a non-modal form, so the test closes it and also disposes it
                           ' itself.
                           w.Close()
                           w.Dispose()
                           Assert.Equal("", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F7_UploadsTheInvoiceToTheCustomersWebReportUser()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' Ari turns the upload on for this screen; Dispose resets it to Nasi.
                           FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           f.btnF7.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("電子帳簿「請求書（正）」をアップロードしました", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Dim chobo As DataTable = TestEnv.Query("SELECT USER_NAME, PG_ID, PG_NM, DATA_NO, FILE_NAME FROM WR_CHOBO WHERE USER_NAME = 'wr_dl1801'")
            Assert.Equal(1, chobo.Rows.Count)
            ' The first four columns: user, program, document name, and DATA_NO built from "S" and
            ' the close date.
            Assert.Equal("wr_dl1801|DL18|請求書|S20261130", String.Join("|", chobo.Rows(0).ItemArray.Take(4)))
            Assert.True(File.Exists(Path.Combine(FK01.gstrExeDirNm, "WebReport", "wr_dl1801", "請求書", CStr(chobo.Rows(0)("FILE_NAME")))))
            Assert.Equal(1, SeiqFl())
        End Sub

        <Fact>
        Public Sub F8_RunsTheTotalsByPaymentGroupAndWaitsForIt()
            ' 入金G合計 (FkHb_DL19.exe) from the program folder, here one of the test's own.
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_DL19.exe")
            Dim args As String = ""
            Ui.Run(Sub()
                       ' The program folder is swapped so F8 starts the executable from exeDir.
                       ' Finally restores it even when an assertion fails.
                       Dim binDir As String = FK01.gstrExeDirNm
                       Using drv As New ModalDriver
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           Try
                               FK01.gstrExeDirNm = exeDir
                               f.btnF8.PerformClick()
                               ' The arguments the started program received, as ListPrograms
                               ' records them.
                               args = ListPrograms.SlipProgramArgs(exeDir)
                               ' The screen must be enabled again once the click returns.
                               Assert.True(f.Enabled)
                               Assert.Equal("", drv.AllMessages())
                           Finally
                               FK01.gstrExeDirNm = binDir
                           End Try
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Assert.Matches("^0001 9999 TDL18 PCDL18 -?\d+$", args)
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessagesAndIssueNothing()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                           Dim f As FRM_DL18_001 = OpenAndSearch()
                           ' Clears every chosen row. The next five keys then each stop at their
                           ' no-selection message: F6, F7 (its upload wording), F9, F10 and F11,
                           ' in that order.
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF6.PerformClick()
                           f.btnF7.PerformClick()
                           f.btnF9.PerformClick()
                           f.btnF10.PerformClick()
                           f.btnF11.PerformClick()
                           ' With both 正 and 控 unticked the search refuses to run. 正 is ticked
                           ' again so the next search fails only on the empty close date.
                           Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = False
                           Ctl(Of CheckBox)(f, "chkInsatuOn_Hikae").Checked = False
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = True
                           Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate").Text = ""
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' 発行日 is required once the issue date is printed (詳細設定).
                           Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate").Text = "20261130"
                           ' The issue date is cleared and the detail dialog turns on printing it.
                           ' The search that OK triggers then raises the issue-date message, the
                           ' last one in the list.
                           Ctl(Of Ctl_GcColorDate)(f, "txtHakkoYmd").Text = ""
                           drv.When(Of FRM_DL18_002)(
                               Sub(d)
                                   Ui.Find(Of CheckBox)(d, "chkInjiHakkoYmd").Checked = True
                                   Ui.Find(Of Button)(d, "btnOK").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Dim none As String = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                           Assert.Equal(String.Join(" / ", none, "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください", none, none, none,
                                                    "出力チェックは正、控のどちらか1つは必ずチェックをONにしてください", "締切日を入力してください", "発行日を入力してください"), drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' None of these mistakes may mark the customer issued.
            Assert.Equal(0, SeiqFl())
        End Sub

    End Class

End Namespace
