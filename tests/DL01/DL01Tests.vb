Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL01

    ''' <summary>
    ''' 見積書 (DL01): one test per job of EstimatePrintForm on the unissued quotations 6501 (T1001, a
    ''' WebReport user, two lines) and 6502 (T1002) of db/data.sql, then its error paths.
    ''' </summary>
    <Collection("DL01")>
    Public Class DL01Tests
        Implements IDisposable

        ''' <summary>
        ''' Initialized before the constructor body runs, so it holds the program ID as it stood
        ''' before SlipEnv.Init("DL01"); Dispose writes it back so later test classes see the value
        ''' they started with.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit builds a new instance for each Fact, so this reset runs before every test: the
        ''' F10, F7 and Sokuden tests mark 6501 and 6502 issued and add WR_CHOBO rows, while the
        ''' search tests expect both quotations unissued and the F7 tests expect exactly one upload
        ''' row.
        ''' </summary>
        Public Sub New()
            SlipEnv.Init("DL01")
            TestEnv.Exec("UPDATE D01_MIT_HD SET DENHA_FL = 0 WHERE KAISYA_CD = @p0 AND MDATA_NO IN (6501, 6502)", TestEnv.KaiCd)
            ' No company filter here: the whole table is emptied, which lets the F7 tests count
            ' every row in it.
            TestEnv.Exec("DELETE FROM WR_CHOBO")
        End Sub

        ''' <summary>
        ''' Runs after every test, failed ones included; the F7 and Sokuden tests switch the web
        ''' report option to Ari, and resetting it here keeps that switch from reaching the next
        ''' test.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Nasi
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Typed lookup of a named control, for controls the tests reach by name; btnF10 and btnF7
        ''' are used directly as members of the form.
        ''' </summary>
        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>Opens the screen, types 見積No From / To (leaving each box) and searches.</summary>
        Private Shared Function OpenAndSearch(Optional ByVal PI_Fr As String = "6501", Optional ByVal PI_To As String = "6502") As EstimatePrintForm
            Dim f As New EstimatePrintForm()
            SlipEnv.Show(f)
            Ctl(Of Control)(f, "txtMitNoFr").Text = PI_Fr
            ' Setting Text from code moves no focus, so WinForms raises no Validated event; the
            ' From box's handler is called directly, as leaving the box would call it, before the
            ' To box is filled.
            Ui.CallPrivate(f, "txtMitNoFr_Validated", Nothing, EventArgs.Empty)
            Ctl(Of Control)(f, "txtMitNoTo").Text = PI_To
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            ' PerformClick raises Click synchronously; pumping for 50 ms then lets queued window
            ' messages run before the caller reads the sheet or the driver's messages.
            Ui.PumpFor(50)
            Return f
        End Function

        ''' <summary>
        ''' The result list; tests read its RowCount and the quotation number in column 1, where row
        ''' 0 holds 6502 when both quotations are listed.
        ''' </summary>
        Private Shared Function Sheet(ByVal f As Form) As SheetView
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        ''' <summary>
        ''' 0 means unissued and 1 issued, as the constructor and the tests set it; Rows(0) assumes
        ''' the quotation exists for TestEnv.KaiCd.
        ''' </summary>
        Private Shared Function DenhaFl(ByVal PI_MDataNo As Integer) As Integer
            Return CInt(TestEnv.Query("SELECT DENHA_FL FROM D01_MIT_HD WHERE KAISYA_CD = @p0 AND MDATA_NO = @p1", TestEnv.KaiCd, PI_MDataNo).Rows(0)(0))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL01")
        End Sub

        <Fact>
        Public Sub Search_ListsTheUnissuedQuotations()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As EstimatePrintForm = OpenAndSearch()
                           Assert.Equal("", drv.AllMessages())
                           ' Both quotations were reset to unissued by the constructor, so the
                           ' default search finds two, listed 6502 first.
                           Assert.Equal(2, Sheet(f).RowCount)
                           Assert.Equal("6502", Sheet(f).Cells(0, 1).Text.Trim())
                           Assert.Equal("6501", Sheet(f).Cells(1, 1).Text.Trim())
                           ' Marking 6501 issued straight in the database and searching again
                           ' shows the list is read afresh on each search: 6501 leaves the
                           ' unissued list, and with rdoHakkoAlready checked only 6501 is found.
                           TestEnv.Exec("UPDATE D01_MIT_HD SET DENHA_FL = 1 WHERE KAISYA_CD = @p0 AND MDATA_NO = 6501", TestEnv.KaiCd)
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Assert.Equal(1, Sheet(f).RowCount)
                           Ctl(Of RadioButton)(f, "rdoHakkoAlready").Checked = True
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("6501", Sheet(f).Cells(0, 1).Text.Trim())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ReversedRangesAndF10WithoutChecks_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' Four actions each raise one message, all checked together at the end;
                           ' this reversed 見積No range gives the first.
                           Dim f As EstimatePrintForm = OpenAndSearch("6502", "6501")
                           ' Putting the To box back to 6502 makes the number range valid, so the
                           ' next search stops at the reversed update-date range instead.
                           Ctl(Of Control)(f, "txtMitNoTo").Text = "6502"
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdFr").Text = "20261210"
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdTo").Text = "20261201"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' With both dates empty this search passes every range check and raises
                           ' nothing, so the next message comes from F10.
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdFr").Text = ""
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdTo").Text = ""
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' All three output checks off, so the first F10 gives the third
                           ' message.
                           For Each nm As String In New String() {"chkInsatuOn_Sei", "chkInsatuOn_Hikae", "chkInsatuOn_FAX"}
                               Ctl(Of CheckBox)(f, nm).Checked = False
                           Next
                           f.btnF10.PerformClick()
                           ' After btnAllCancel clears the chosen rows, the second F10 reports the
                           ' missing selection rather than the output checks, which are still all
                           ' off, so the selection is checked before the output checks.
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           ' The four messages in the order they appeared, joined with " / ".
                           Assert.Equal("見積Noの範囲指定が不正です / 更新日の範囲指定が不正です / 出力チェックのいずれかをONにしてください / 出力対象データが選択されていません　一覧から出力したいデータを選択してください", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_OkStoresTheGuidanceAndNarrowsTheQuoteDates()
            ' A random six-character suffix makes the stored text differ from any earlier run, so
            ' the final query cannot pass on a leftover C15_UNYO value.
            Dim annai As String = "ご検討よろしくお願いいたします " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As EstimatePrintForm = OpenAndSearch()
                           ' The script is registered before btnSyosai is clicked, so it is in
                           ' place when DetailForm appears.
                           drv.When(Of DetailForm)(
                               Sub(d)
                                   For Each nm As String In New String() {"cboPrinter_Sei", "cboPrinter_Hikae"}
                                       Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, nm)
                                       ' On a machine without printers the lists are empty and
                                       ' SelectedIndex 0 would have no item to point at; adding
                                       ' one entry gives each list a printer to choose.
                                       If cbo.Items.Count = 0 Then cbo.AddList("TestPrinter", "TestPrinter")
                                       cbo.SelectedIndex = 0
                                   Next
                                   Ui.Find(Of Control)(d, "txtAnnai").Text = annai
                                   ' Narrowing the quotation date range here leaves only 6502 in
                                   ' the list after OK, as the row checks below expect.
                                   Ui.Find(Of Ctl_GcColorDate)(d, "txtDenYmdFr").Text = "20261205"
                                   Ui.Find(Of Ctl_GcColorDate)(d, "txtDenYmdTo").Text = "20261231"
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           ' Check runs after the click returns; ScriptsDone then fails the test
                           ' if the dialog never opened and the script never ran.
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("6502", Sheet(f).Cells(0, 1).Text.Trim())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Read after Ui.Run returns and the form is closed: OK wrote the typed guidance under
            ' PG_ID DL01, key GUIDE.
            Assert.Equal(annai, CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL01' AND UNYO_KEY = 'GUIDE'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub Detail_OkWithNoPrinterChosen_StillStoresTheGuidance()
            Dim annai As String = "ご検討よろしくお願いいたします " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As EstimatePrintForm = OpenAndSearch()
                               drv.When(Of DetailForm)(
                                   Sub(d)
                                       For Each nm As String In New String() {"cboPrinter_Sei", "cboPrinter_Hikae"}
                                           ' SelectedIndex -1 leaves both printer lists with no
                                           ' choice; OK must still store the guidance and show no
                                           ' message.
                                           Ui.Find(Of Ctl_GcColorCombo)(d, nm).SelectedIndex = -1
                                       Next
                                       Ui.Find(Of Control)(d, "txtAnnai").Text = annai
                                       Ui.Find(Of Button)(d, "btnOk").PerformClick()
                                   End Sub)
                               Ctl(Of Button)(f, "btnSyosai").PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.True(drv.ScriptsDone)
                               Assert.Equal("", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            Assert.Equal(annai, CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL01' AND UNYO_KEY = 'GUIDE'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub F10_PrintsTheQuotationAndItsCopyAndMarksTheQuotesIssued()
            ' Filled inside Ui.Run by the preview scripts and checked after it returns.
            Dim docs As New List(Of String)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As EstimatePrintForm = OpenAndSearch()
                               ' Preview on, 正 and 控 on, FAX off: two documents, so two preview
                               ' scripts are registered below, one for each preview window.
                               Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Hikae").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_FAX").Checked = False
                               For i As Integer = 1 To 2
                                   drv.When(Of FRM_COM01_Preview)(
                                       Sub(pv)
                                           ' The result is asserted as 0, and the window title is
                                           ' recorded before the window is closed so F10 can go
                                           ' on.
                                           Assert.Equal(0, pv.ExcelOutDirect())
                                           docs.Add(pv.Text)
                                           pv.Close()
                                       End Sub)
                               Next
                               f.btnF10.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                               Assert.True(drv.ScriptsDone)
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' One title per previewed document; both quotations end issued, and the workbook holds
            ' the item names of their lines.
            Assert.Equal(2, docs.Count)
            Assert.Equal(1, DenhaFl(6501))
            Assert.Equal(1, DenhaFl(6502))
            Dim all As String = String.Join("|", TestEnv.BookTexts(Path.Combine(FK01.gstrMyTmpDirNm, "見積書.xlsx")))
            Assert.Contains("コピー用紙A4", all)
            Assert.Contains("電動ドリル", all)
        End Sub

        <Fact>
        Public Sub Sokuden_WithWebReportForAQuoteTheSearchDoesNotFind_StillCloses()
            ' MDL_DL01_Main keeps the start conditions in shared fields that outlive the form;
            ' m_Joken is saved here and, with m_sokuden, put back in Finally so later tests in the
            ' process start normally.
            Dim main As Type = GetType(EstimatePrintForm).Assembly.GetType("MiteRio.MDL_DL01_Main")
            Dim joken As Object = main.GetField("m_Joken").GetValue(Nothing)
            Dim msgs As String = ""
            Dim closed As Boolean = False
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                               ' Parameters in the shape a calling program passes for an immediate
                               ' quotation; 6599 is not one of the quotations this class sets up,
                               ' so the search finds nothing.
                               FK01.gstrAddParam = New String() {"PCD01", "0", "見積即伝", "6599"}
                               Dim f As New EstimatePrintForm()
                               ' Shown with a plain Show rather than SlipEnv.Show, and no button
                               ' is pressed: the start parameters alone drive the screen, and 200
                               ' ms of pumping gives it time to run and close.
                               f.Show()
                               Ui.PumpFor(200)
                               msgs = drv.AllMessages()
                               ' A disposed or a hidden form counts as closed; calling Dispose on
                               ' an already disposed form is harmless in WinForms.
                               closed = f.IsDisposed OrElse Not f.Visible
                               f.Dispose()
                           End Using
                       Finally
                           FK01.gstrAddParam = New String() {""}
                           main.GetField("m_Joken").SetValue(Nothing, joken)
                           main.GetField("m_sokuden").SetValue(Nothing, False)
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' The hidden screen goes on to F10 and closes; no error is raised by its start.
            Assert.DoesNotContain("FRM_DL01_001_Load", msgs)
            Assert.True(closed)
        End Sub

        <Fact>
        Public Sub FaxCover_FillsTheCoverSheetOfTheChosenQuotations()
            ' F10 saves the FAX cover where the user says and opens it with the desktop's program,
            ' which this machine lacks; the cover itself (PrintData_FAX) is driven as F10 drives it.
            Dim fax As String = Path.Combine(FK01.gstrMyTmpDirNm, "FAX送信案内_test.xlsx")
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As EstimatePrintForm = OpenAndSearch("6501", "6501")
                           Dim asm As Assembly = GetType(EstimatePrintForm).Assembly
                           Dim main As Type = asm.GetType("MiteRio.MDL_DL01_Main")
                           ' Copying the found list into m_dtPrintOn marks every listed quotation,
                           ' here only 6501, as chosen for printing; Copy keeps the two fields
                           ' from sharing one table.
                           main.GetField("m_dtPrintOn").SetValue(Nothing, CType(main.GetField("m_dtDenpyo").GetValue(Nothing), DataTable).Copy())
                           ' Reflection's Invoke writes ByRef results back into this array, so
                           ' args(1) holds the message GetData_Meisai returns.
                           Dim args() As Object = {New DataSet, ""}
                           ' Return code and message are joined into one string so a failure shows
                           ' the message; "0" means 0 with an empty message.
                           Assert.Equal("0", CInt(asm.GetType("MiteRio.QuotationReportData").GetMethod("GetData_Meisai").Invoke(Nothing, args)) & CStr(args(1)))
                           ' Set to the same document name that is later used to take the cover
                           ' out of XlsxReport1.
                           GetType(EstimatePrintForm).GetField("m_nowDocNm", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, "FAX送信案内")
                           Dim pargs() As Object = {""}
                           Dim rtn As Integer = CInt(GetType(EstimatePrintForm).GetMethod("PrintData_FAX", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, pargs))
                           ' Driver messages are added to the string, so any message box raised
                           ' while filling the cover also fails the check.
                           Assert.Equal("0", rtn & CStr(pargs(0)) & drv.AllMessages())
                           ' Saving the filled document lets its cell texts be read after the form
                           ' is closed.
                           Ui.Member(Of AdvanceSoftware.VBReport.CellReport)(f, "XlsxReport1").GetDocument("FAX送信案内").SaveAs(fax)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Dim all As String = String.Join("|", TestEnv.BookTexts(fax))
            Assert.Contains("株式会社テスト商店", all)
        End Sub

        <Fact>
        Public Sub F7_UploadsTheQuotationToTheCustomersWebReportUser()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' Set before the screen opens, and put back to Nasi by Dispose.
                           FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                           Dim f As EstimatePrintForm = OpenAndSearch("6501", "6501")
                           f.btnF7.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("電子帳簿「見積書（正）」をアップロードしました", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Exactly one row: the constructor emptied the table, and one quotation was uploaded.
            Dim chobo As DataTable = TestEnv.Query("SELECT USER_NAME, PG_ID, PG_NM, DATA_NO, DEN_NO, FILE_NAME FROM WR_CHOBO")
            Assert.Equal(1, chobo.Rows.Count)
            ' The first five columns: web report user wr_t1001 of customer T1001, program,
            ' document name, data No and slip No; FILE_NAME varies and is checked only as an
            ' existing file.
            Assert.Equal("wr_t1001|DL01|見積書|6501|6501", String.Join("|", chobo.Rows(0).ItemArray.Take(5)))
            Assert.True(File.Exists(Path.Combine(FK01.gstrExeDirNm, "WebReport", "wr_t1001", "見積書", CStr(chobo.Rows(0)("FILE_NAME")))))
            ' The upload also marks the quotation issued.
            Assert.Equal(1, DenhaFl(6501))
        End Sub

        <Fact>
        Public Sub F7_WithTaxProcessing2_UploadsThePrintedTotalWithoutTheTax()
            ' Changed before Ui.Run and put back in Finally, since the constructor resets only
            ' DENHA_FL and a leftover flag 2 would reach every later test.
            TestEnv.Exec("UPDATE D01_MIT_HD SET TAX_PROC_FL = 2 WHERE KAISYA_CD = @p0 AND MDATA_NO = 6501", TestEnv.KaiCd)
            Try
                Ui.Run(Sub()
                           Using drv As New ModalDriver
                               FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                               Dim f As EstimatePrintForm = OpenAndSearch("6501", "6501")
                               f.btnF7.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal("電子帳簿「見積書（正）」をアップロードしました", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("UPDATE D01_MIT_HD SET TAX_PROC_FL = 0 WHERE KAISYA_CD = @p0 AND MDATA_NO = 6501", TestEnv.KaiCd)
            End Try
            ' 12000 + 5000 without the 1200 + 500 of tax, as the sheet prints it under flag 2.
            Assert.Equal(17000D, CDec(TestEnv.Query("SELECT GOKEI_KIN FROM WR_CHOBO").Rows(0)(0)))
        End Sub

    End Class

End Namespace
