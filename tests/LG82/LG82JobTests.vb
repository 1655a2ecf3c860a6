Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LG82

    ''' <summary>出荷検品リスト (LG82): its jobs as a user runs them, then the mistakes it checks for.</summary>
    <Collection("LG82")>
    Public Class LG82JobTests

        ''' <summary>
        ''' Only the start values are set, with no LG82Screen made, so ProgramStart opens the
        ''' program as the menu's command line would, for LG82 on terminal TLG82.
        ''' </summary>
        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            LG82Screen.Init()
            ProgramStart.AssertShows("LG82", "TLG82")
        End Sub

        ''' <summary>F10 with preview on; the previewed report is saved from the preview window.</summary>
        Private Shared Function PrintPreviewed(ByVal s As LG82Screen) As ExcelPackage
            ' A new file name on each call keeps the two prints of one test, and tests run side by
            ' side, from reading each other's report.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "LG82_" & Guid.NewGuid().ToString("N") & ".xlsx")
            ' Preview has to be on before F10; without it the report goes straight to the printer
            ' and the preview window script below never runs.
            s.Ctl(Of CheckBox)("chkPreview").Checked = True
            s.Driver.When(Of FRM_COM01_Preview)(
                Sub(pv)
                    ' The report shown in the window is written to outFile before the window
                    ' closes, since the asserts read it back from that file with EPPlus.
                    Ui.Member(Of AdvanceSoftware.VBReport.ReportDocument)(pv, "m_document").SaveAs(outFile)
                    pv.Close()
                End Sub)
            s.Key(Keys.F10)
            ' Any message also ends the wait, so a refused print shows up in the asserts below
            ' instead of holding the test until the wait runs out.
            Ui.Pump(Function() s.Driver.ScriptsDone OrElse s.Driver.Messages.Count > 0, 20000, "the preview")
            s.Driver.Check()
            ' Fails when the preview window never opened, giving every message that was shown as
            ' the reason.
            Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
            ' The package is opened on the saved file; the caller disposes it with Using.
            Return New ExcelPackage(New FileInfo(outFile))
        End Function

        ''' <summary>
        ''' Slip 8201 has three lines, each taking two rows from row 10 on, so the total falls on
        ''' row 16; row 3 holds the warehouse code, its name and the delivery date.
        ''' </summary>
        <Fact>
        Public Sub F10_PrintsTheSlipsLinesWithBarcodeAndTotal()
            Ui.Run(Sub()
                       Using s As New LG82Screen
                           s.SetText("txtHaitYmdFr", "20261208")
                           s.SetText("txtHaitYmdTo", "20261208")
                           Using p As ExcelPackage = PrintPreviewed(s)
                               Assert.Empty(s.Driver.Messages)
                               Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                               Assert.Equal("0001", ws.Cells(3, 2).Text)
                               Assert.Equal("本社倉庫", ws.Cells(3, 3).Text)
                               Assert.Equal("2026/12/08", ws.Cells(3, 7).Text)
                               Assert.Equal("8201", ws.Cells(10, 2).Text)
                               Assert.Equal("T8301", ws.Cells(10, 3).Text)
                               ' The site name cell can carry padding around the name, so it is
                               ' trimmed before the compare.
                               Assert.Equal("第二工事現場", ws.Cells(11, 4).Text.Trim())
                               Assert.Equal("A0001", ws.Cells(10, 8).Text)
                               Assert.Equal("10", ws.Cells(10, 12).Text)
                               Assert.Equal("ｾｯﾄ(検品不要)", ws.Cells(12, 13).Text)
                               Assert.Equal("ｾｯﾄ(構成)", ws.Cells(14, 13).Text)
                               ' The set's parent needs no inspection: 10 + 2.
                               Assert.Equal("合計点数", ws.Cells(16, 9).Text)
                               Assert.Equal("12", ws.Cells(16, 12).Text)
                               ' The slip number's Code39 barcode.
                               Assert.Equal(1, ws.Drawings.Count)
                           End Using
                           ' Not-yet-inspected only: the first line is inspected now.
                           s.Ctl(Of CheckBox)("chkOnlyMiKenpin").Checked = True
                           TestEnv.Exec("UPDATE D12_URI_BD SET MEI_SYUKKA_KENPIN_FL = 2 WHERE KAISYA_CD = @p0 AND DATA_NO = 8201 AND MEI_SEQ = 1", TestEnv.KaiCd)
                           Try
                               Using p As ExcelPackage = PrintPreviewed(s)
                                   Assert.Equal("S0001", p.Workbook.Worksheets(1).Cells(10, 8).Text)
                               End Using
                           Finally
                               ' Runs even when the print or an assert fails, setting every line
                               ' of slip 8201 back to 1 so the other tests print all three lines
                               ' again.
                               TestEnv.Exec("UPDATE D12_URI_BD SET MEI_SYUKKA_KENPIN_FL = 1 WHERE KAISYA_CD = @p0 AND DATA_NO = 8201", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_WithoutPreview_PrintsDirect()
            Ui.Run(Sub()
                       Using s As New LG82Screen
                           s.SetText("txtHaitYmdFr", "20261208")
                           s.SetText("txtHaitYmdTo", "20261208")
                           s.Ctl(Of CheckBox)("chkPreview").Checked = False
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           ' The print stand-in keeps the printed report as a file.
                           Dim doc As AdvanceSoftware.VBReport.ReportDocument = Ui.Member(Of AdvanceSoftware.VBReport8.CellReport)(s.Form, "XlsxReport1").GetDocument("出荷検品リスト")
                           Assert.True(File.Exists(doc.FilePath), doc.FilePath)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' F4 in the From field opens the sales slip look-up; the script picks slip 8201 and
        ''' presses Select, and leaving From must fill To with the same number.
        ''' </summary>
        <Fact>
        Public Sub DenNo_F4_PicksASlip_AndToFollowsFrom()
            Ui.Run(Sub()
                       Using s As New LG82Screen
                           s.Driver.When(Of FRM_FK03_URI)(
                               Sub(d)
                                   Dim grd As DataGridView = Ui.Member(Of DataGridView)(d, "grdMain")
                                   ' The grid fills after the look-up opens, so its rows are
                                   ' awaited before the search for 8201.
                                   Ui.Pump(Function() grd.Rows.Count > 0, 10000, "the slip list")
                                   Dim idx As Integer = -1
                                   For Each r As DataGridViewRow In grd.Rows
                                       If CStr(r.Cells("DEN_NO").Value) = "8201" Then idx = r.Index
                                   Next
                                   ' Making a cell current selects its row, as a user clicks the
                                   ' row before pressing Select.
                                   grd.CurrentCell = grd.Rows(idx).Cells(0)
                                   Ui.Member(Of Button)(d, "btnSelect").PerformClick()
                               End Sub)
                           Dim fr As Control = s.Ctl(Of Control)("txtDenNoFr")
                           fr.Focus()
                           Ui.PressKey(fr, Keys.F4)
                           s.Driver.Check()
                           Assert.Equal("8201", fr.Text)
                           AssertCallerBack(s, fr)
                           ' The Validated handler is called directly in place of focus leaving
                           ' the field; it is what copies the From slip number into the empty To.
                           Ui.CallPrivate(s.Form, "txtDenNoFr_Validated", fr, EventArgs.Empty)
                           Assert.Equal("8201", s.Ctl(Of Control)("txtDenNoTo").Text)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' Escape in the look-up closes it without a pick: From stays empty and the screen must
        ''' take input again, as after a pick.
        ''' </summary>
        <Fact>
        Public Sub DenNo_F4_Esc_LeavesTheFieldAndGivesTheScreenBack()
            Ui.Run(Sub()
                       Using s As New LG82Screen
                           s.Driver.When(Of FRM_FK03_URI)(
                               Sub(d)
                                   Ui.Pump(Function() Ui.Member(Of DataGridView)(d, "grdMain").Rows.Count > 0, 10000, "the slip list")
                                   ' Escape is fed to the look-up's ProcessCmdKey, the path a
                                   ' pressed Escape takes, with an empty Message.
                                   Ui.CallPrivate(d, "ProcessCmdKey", New Message(), Keys.Escape)
                               End Sub)
                           Dim fr As Control = s.Ctl(Of Control)("txtDenNoFr")
                           fr.Focus()
                           Ui.PressKey(fr, Keys.F4)
                           s.Driver.Check()
                           Assert.Equal("", fr.Text)
                           AssertCallerBack(s, fr)
                       End Using
                   End Sub)
        End Sub

        ''' <summary>
        ''' After the slip look-up the screen takes input again: it is enabled (Mono disables it
        ''' while the look-up is shown) and the field that opened the look-up has the keys back.
        ''' </summary>
        Private Shared Sub AssertCallerBack(ByVal s As LG82Screen, ByVal fr As Control)
            Ui.PumpFor(200)
            Assert.False(FK03Uri.m_SansyoForm.Visible)
            Assert.True(s.Form.Enabled, "the screen stays disabled after the look-up")
            Assert.True(fr.ContainsFocus, "the field did not get the keys back")
        End Sub

        ''' <summary>
        ''' Reset must bring the barcode width back to 60, and closing the screen with preview off
        ''' must write 0 under Preview in FRM_LG82_001 of the program's ini file.
        ''' </summary>
        <Fact>
        Public Sub BarcodeSizeReset_And_CloseKeepsTheSettings()
            Ui.Run(Sub()
                       Dim s As New LG82Screen
                       Try
                           ' Typed as Object so Value is set and read late-bound; the control's
                           ' own type is never named.
                           Dim w As Object = s.Ctl(Of Control)("txtBarcode_Width")
                           w.Value = 30D
                           s.Ctl(Of Button)("btnBarcodeSize_Reset").PerformClick()
                           Assert.Equal(60D, CDec(w.Value))
                           s.Ctl(Of CheckBox)("chkPreview").Checked = False
                           s.Form.Close()
                       Finally
                           s.Dispose()
                       End Try
                       ' Read after Dispose, so the value is the one the close wrote.
                       Dim v As String = ""
                       Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LG82_001", "Preview", v)
                       Assert.Equal("0", v)
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_Dates_SlipNos_NoRows_BarcodeSize()
            Ui.Run(Sub()
                       Using s As New LG82Screen
                           ' Each F10 comes after one change that breaks one check, and the fields
                           ' are set right again before the next case, so every press adds one
                           ' message, in this order.
                           s.SetText("txtHaitYmdFr", "")
                           s.Key(Keys.F10)
                           s.SetText("txtHaitYmdFr", "20261208")
                           s.SetText("txtHaitYmdTo", "")
                           s.Key(Keys.F10)
                           s.SetText("txtHaitYmdTo", "20261201")
                           s.Key(Keys.F10)
                           s.SetText("txtHaitYmdTo", "20261208")
                           ' 10 to 9 is refused, so slip numbers compare as numbers; as text, 10
                           ' sorts before 9 and would pass.
                           s.SetText("txtDenNoFr", "10")
                           s.SetText("txtDenNoTo", "9")
                           s.Key(Keys.F10)
                           s.SetText("txtDenNoFr", "")
                           s.SetText("txtDenNoTo", "")
                           ' A valid range that holds no slips, which gives the no-rows message.
                           s.SetText("txtHaitYmdFr", "20250101")
                           s.SetText("txtHaitYmdTo", "20250101")
                           s.Key(Keys.F10)
                           s.SetText("txtHaitYmdFr", "20261208")
                           s.SetText("txtHaitYmdTo", "20261208")
                           Dim w As Object = s.Ctl(Of Control)("txtBarcode_Width")
                           ' The dates are right again, so the zero width is the only thing left
                           ' to refuse on the last press.
                           w.Value = 0D
                           s.Key(Keys.F10)
                           s.Driver.Check()
                           Assert.Equal("納品日(From)を入力してください / 納品日(To)を入力してください / 納品日の指定が不正です / 伝票Noの指定が不正です / 検索結果は０件でした / バーコードの幅を指定してください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
