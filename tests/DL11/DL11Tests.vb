Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL11

    ''' <summary>
    ''' 納品書 (DL11): one test per job of DeliveryDocumentPrintForm on the booked, not yet issued
    ''' slips 1101 (T1001, a WebReport user) and 1102 (T1002) of db/data.sql, then its error paths.
    ''' </summary>
    <Collection("DL11")>
    Public Class DL11Tests
        Implements IDisposable

        ''' <summary>
        ''' Captured before SlipEnv.Init("DL11") runs in the constructor; Dispose writes it back.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' Runs before each test: slips 1101 and 1102 go back to unissued (DEN_FL 0) and every
        ''' WR_CHOBO row is removed, since F10, F7 and the Sokuden tests issue slips and F7 adds
        ''' upload rows.
        ''' </summary>
        Public Sub New()
            SlipEnv.Init("DL11")
            TestEnv.Exec("UPDATE D11_URI_HD SET DEN_FL = 0 WHERE KAISYA_CD = @p0 AND DATA_NO IN (1101, 1102)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM WR_CHOBO")
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' F7 and the web report Sokuden test switch the option to Ari; this puts it back even
            ' after a failure.
            FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Nasi
            FK01.gstrPgID = m_pgId
        End Sub

        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>Opens the screen and searches 売上No 1101-1102 of December 2026.</summary>
        Private Shared Function OpenAndSearch(Optional ByVal PI_DenNoFr As String = "1101", Optional ByVal PI_DenNoTo As String = "1102") As DeliveryDocumentPrintForm
            Dim f As New DeliveryDocumentPrintForm()
            SlipEnv.Show(f)
            ' Both slips lie in this date range, so with the default numbers the search lists two.
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261201"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
            Ctl(Of Control)(f, "txtDenNoFr").Text = PI_DenNoFr
            Ctl(Of Control)(f, "txtDenNoTo").Text = PI_DenNoTo
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            ' Lets queued messages run after the synchronous click, before the caller reads the
            ' list or the messages.
            Ui.PumpFor(50)
            Return f
        End Function

        Private Shared Function Sheet(ByVal f As Form) As SheetView
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        ''' <summary>A printer for the dialog's printer lists (this machine has none).</summary>
        Private Shared Sub GivePrinters(ByVal d As Form)
            ' Each of the six printer lists of FRM_DL11_002 gets an entry when empty, so
            ' SelectedIndex 0 always points at an item.
            For Each nm As String In New String() {"cboPrinter_Sei", "cboPrinter_Hikae", "cboPrinter_Juryo", "cboPrinter_Seiq", "cboPrinter_Nouhin_Kari", "cboPrinter_Juryo_Kari"}
                Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, nm)
                If cbo.Items.Count = 0 Then cbo.AddList("TestPrinter", "TestPrinter")
                cbo.SelectedIndex = 0
            Next
        End Sub

        Private Shared Function DenFl(ByVal PI_DataNo As Integer) As Integer
            ' 0 for unissued, 1 for issued; Rows(0) assumes the slip exists for TestEnv.KaiCd.
            Return CInt(TestEnv.Query("SELECT DEN_FL FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo).Rows(0)(0))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL11")
        End Sub

        <Fact>
        Public Sub Search_ListsTheUnissuedBookedSlips()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As DeliveryDocumentPrintForm = OpenAndSearch()
                           Assert.Equal("", drv.AllMessages())
                           ' Both booked slips are unissued after the constructor.
                           Assert.Equal(2, Sheet(f).RowCount)
                           ' Issued slips leave the 未発行 list and show under 発行済.
                           TestEnv.Exec("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE KAISYA_CD = @p0 AND DATA_NO = 1101", TestEnv.KaiCd)
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Assert.Equal(1, Sheet(f).RowCount)
                           Ctl(Of RadioButton)(f, "rdoHakkoAlready").Checked = True
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Assert.Equal(1, Sheet(f).RowCount)
                           ' F10 stays enabled while issued slips are listed.
                           Assert.True(f.btnF10.Enabled)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ReversedRangesAndF10WithoutChecks_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' The four messages come from four actions: this reversed 売上No range,
                           ' the reversed 売上日 range, and two F10 presses.
                           Dim f As DeliveryDocumentPrintForm = OpenAndSearch("1102", "1101")
                           ' Making the number range valid lets the next search reach the date
                           ' check.
                           Ctl(Of Control)(f, "txtDenNoTo").Text = "1102"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261231"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261201"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' Read after the search, so it shows what the search did to the To box.
                           Dim dtTo As String = Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text
                           ' With the full range back, the next search lists both slips and raises
                           ' nothing, so the next message comes from F10.
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261201"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' All six output checks off: the first F10 fails on the output check;
                           ' after btnAllCancel clears the chosen rows, the second reports the
                           ' missing selection instead, so the selection is checked first.
                           For Each nm As String In New String() {"chkInsatuOn_Sei", "chkInsatuOn_Hikae", "chkInsatuOn_Juryo", "chkInsatuOn_Seiq", "chkInsatuOn_NouhiinKari", "chkInsatuOn_JuryoKari"}
                               Ctl(Of CheckBox)(f, nm).Checked = False
                           Next
                           f.btnF10.PerformClick()
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           ' A 売上日 To before From follows From before the check (so December 31 only: no slips).
                           Assert.Equal("20261231", dtTo)
                           Assert.Equal("売上Noの範囲指定が不正です / 集計結果は０件でした。 / 出力チェックのいずれかをONにしてください / 出力対象データが選択されていません　一覧から出力したいデータを選択してください", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_OkStoresTheGuidanceAndSearchesAgain()
            ' A random suffix, so a leftover stored value cannot satisfy the final query.
            Dim annai As String = "毎度ありがとうございます " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As DeliveryDocumentPrintForm = OpenAndSearch()
                           ' Registered before btnSyosai is clicked, so it runs when FRM_DL11_002
                           ' opens.
                           drv.When(Of FRM_DL11_002)(
                               Sub(d)
                                   GivePrinters(d)
                                   Ui.Find(Of Control)(d, "txtAnnai").Text = annai
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           ' The same conditions are searched again after OK, so both slips stay
                           ' listed.
                           Assert.Equal(2, Sheet(f).RowCount)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' DL11 keeps the guidance under the key ANNAI, where DL01 uses GUIDE.
            Assert.Equal(annai, CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL11' AND UNYO_KEY = 'ANNAI'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub Detail_OkWithAReversedOrderNoRange_IsRefusedAndNothingIsKept()
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As DeliveryDocumentPrintForm = OpenAndSearch()
                               drv.When(Of FRM_DL11_002)(
                                   Sub(d)
                                       GivePrinters(d)
                                       ' A reversed 受注No range: OK must refuse it and leave the
                                       ' dialog open, which is why Cancel is pressed next to close
                                       ' it.
                                       Ui.Find(Of Control)(d, "txtJyuNoFr").Text = "5"
                                       Ui.Find(Of Control)(d, "txtJyuNoTo").Text = "3"
                                       Ui.Find(Of Button)(d, "btnOk").PerformClick()
                                       Assert.True(d.Visible)
                                       Ui.Find(Of Button)(d, "btnCancel").PerformClick()
                                   End Sub)
                               Ctl(Of Button)(f, "btnSyosai").PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.True(drv.ScriptsDone)
                               ' Only the range message appears, and the list still holds both
                               ' slips.
                               Assert.Equal("受注Noの範囲指定が不正です", drv.AllMessages())
                               Assert.Equal(2, Sheet(f).RowCount)
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_WithNoStoredOutputForm_ShowsTheKubunAndRegistrationNoPrintsOff()
            ' A new user: no stored 区分記載 or 登録番号 setting, so the dialog shows the defaults (off).
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL11' AND UNYO_KEY IN ('INJI_KUBUN_KISAI', 'INJI_TAXINVOICE_NO')", TestEnv.KaiCd)
            ' Both start True, so a False can only come from reading the dialog's check boxes.
            Dim kubun As Boolean = True
            Dim tourokuNo As Boolean = True
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As DeliveryDocumentPrintForm = OpenAndSearch()
                           drv.When(Of FRM_DL11_002)(
                               Sub(d)
                                   kubun = Ui.Find(Of CheckBox)(d, "chkInjiKubunKisai").Checked
                                   tourokuNo = Ui.Find(Of CheckBox)(d, "chkInjiTaxInvoiceNo").Checked
                                   ' Cancel closes the dialog once the two values are read.
                                   Ui.Find(Of Button)(d, "btnCancel").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Assert.False(kubun)
            Assert.False(tourokuNo)
        End Sub

        <Fact>
        Public Sub F10_PrintsTheCheckedDocumentsAndMarksTheSlipsIssued()
            Dim docs As New List(Of String)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As DeliveryDocumentPrintForm = OpenAndSearch()
                               ' Preview on with 正 and 控 checked: two documents, so two preview
                               ' scripts are registered.
                               Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Hikae").Checked = True
                               ' Each document is previewed on its printer and kept as an Excel file there.
                               For i As Integer = 1 To 2
                                   drv.When(Of FRM_COM01_Preview)(
                                       Sub(pv)
                                           ' Each preview's result must be 0; its title is
                                           ' recorded and the window closed so F10 can move on.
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
            ' Two previews, both slips issued, and the workbook holding the item names of the
            ' lines and a name from the test data.
            Assert.Equal(2, docs.Count)
            Assert.Equal(1, DenFl(1101))
            Assert.Equal(1, DenFl(1102))
            Dim texts As List(Of String) = TestEnv.BookTexts(Path.Combine(FK01.gstrMyTmpDirNm, "納品書.xlsx"))
            Dim all As String = String.Join("|", texts)
            Assert.Contains("コピー用紙A4", all)
            Assert.Contains("電動ドリル", all)
            Assert.Contains("株式会社テスト商店", all)
        End Sub

        <Fact>
        Public Sub Sokuden_ReadsAndPrintsTheCommaListOfDataNosThatF32Passes()
            ' The start mode and its data Nos live in the program's module; put them back for the other tests.
            Dim main As Type = GetType(DeliveryDocumentPrintForm).Assembly.GetType("MiteRio.MDL_DL11_Main")
            Dim joken As Object = main.GetField("m_Joken").GetValue(Nothing)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               ' Written to the program's INI file under the form's section before
                               ' the form is created, so its start reads them; SokudenPreviewOn is
                               ' set to 0, and no preview script is registered.
                               Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "DeliveryDocumentPrintForm", "ZenkaiInsatuOn_Sei", "1")
                               Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "DeliveryDocumentPrintForm", "SokudenPreviewOn", "0")
                               ' F32's 即時納品書 of two slips; the screen stays hidden, prints and closes itself.
                               FK01.gstrAddParam = New String() {"PCF32", "0", "売上即伝", "1101,1102"}
                               Dim f As New DeliveryDocumentPrintForm()
                               ' No button is pressed; the start parameters alone drive the
                               ' screen.
                               f.Show()
                               Ui.PumpFor(200)
                               ' The screen must finish its work without any message.
                               Assert.Equal("", drv.AllMessages())
                               f.Dispose()
                           End Using
                       Finally
                           FK01.gstrAddParam = New String() {""}
                           main.GetField("m_Joken").SetValue(Nothing, joken)
                           main.GetField("m_sokuden").SetValue(Nothing, False)
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Both numbers of the comma list were issued, not just the first.
            Assert.Equal(1, DenFl(1101))
            Assert.Equal(1, DenFl(1102))
        End Sub

        <Fact>
        Public Sub Sokuden_WithWebReportForASlipTheSearchDoesNotFind_StillCloses()
            Dim main As Type = GetType(DeliveryDocumentPrintForm).Assembly.GetType("MiteRio.MDL_DL11_Main")
            Dim joken As Object = main.GetField("m_Joken").GetValue(Nothing)
            Dim msgs As String = ""
            Dim closed As Boolean = False
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                               Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "DeliveryDocumentPrintForm", "SokudenPreviewOn", "0")
                               ' 1199 is not one of the slips the constructor sets up, so the
                               ' search finds nothing.
                               FK01.gstrAddParam = New String() {"PCF32", "0", "売上即伝", "1199"}
                               Dim f As New DeliveryDocumentPrintForm()
                               f.Show()
                               Ui.PumpFor(200)
                               msgs = drv.AllMessages()
                               ' A disposed or hidden form counts as closed; Dispose below covers
                               ' the case where it only hid.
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
            Assert.DoesNotContain("FRM_DL11_001_Load", msgs)
            Assert.True(closed)
        End Sub

        <Fact>
        Public Sub F9_WritesTheChosenSlipsLinesToCsv()
            ' A new file name per run, so File.ReadAllLines cannot pick up an old file.
            Dim csv As String = Path.Combine(FK01.gstrMyTmpDirNm, "dl11_" & Guid.NewGuid().ToString("N") & ".csv")
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As DeliveryDocumentPrintForm = OpenAndSearch("1101", "1101")
                           Dim dlg As Form = Nothing
                           drv.When(Of FRM_FK31_001)(
                               Sub(d)
                                   dlg = d
                                   ' The export dialog is given the target path and its output
                                   ' button is pressed.
                                   Ui.Find(Of TextBox)(d, "txtPath").Text = csv
                                   Ui.Find(Of Button)(d, "btnOut").PerformClick()
                               End Sub)
                           f.btnF9.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           ' The screen leaves its dialog to the finalizer, whose thread upsets Mono's forms.
                           dlg.Dispose()
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Read as Shift_JIS; with another encoding the Japanese item names would not match.
            Dim lines() As String = File.ReadAllLines(csv, Text.Encoding.GetEncoding("shift_jis"))
            ' A header line plus one line for each of the two lines of slip 1101.
            Assert.Equal(3, lines.Length)
            Assert.StartsWith("""DEN_NO"",""DEN_YMD""", lines(0))
            ' Fields are quoted; a line starts with the slip No, its date and the customer code.
            Assert.StartsWith("""1101"",""20261201"",""T1001""", lines(1))
            Assert.Contains("""コピー用紙A4""", lines(1))
            Assert.Contains("""ボールペン黒""", lines(2))
        End Sub

        <Fact>
        Public Sub F7_UploadsTheDeliveryNoteToTheCustomersWebReportUser()
            Ui.Run(Sub()
                       ' The detail dialog lists the printers (the print-server stand-in's).
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari
                               Dim f As DeliveryDocumentPrintForm = OpenAndSearch("1101", "1101")
                               drv.When(Of FRM_DL11_002)(
                                   Sub(d)
                                       GivePrinters(d)
                                       ' The dialog's 正 upload check is ticked and OK pressed
                                       ' before F7, which then uploads.
                                       Ui.Find(Of CheckBox)(d, "chkWrOn_Sei").Checked = True
                                       Ui.Find(Of Button)(d, "btnOk").PerformClick()
                                   End Sub)
                               Ctl(Of Button)(f, "btnSyosai").PerformClick()
                               f.btnF7.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal("電子帳簿「納品書」関連をアップロードしました", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Filtered by document name, so the count of one applies to 納品書 alone.
            Dim chobo As DataTable = TestEnv.Query("SELECT USER_NAME, PG_ID, PG_NM, DATA_NO, DEN_NO, FILE_NAME FROM WR_CHOBO WHERE PG_NM = N'納品書'")
            Assert.Equal(1, chobo.Rows.Count)
            ' User wr_t1001 of customer T1001, program DL11, document name, data No and slip No.
            Assert.Equal("wr_t1001|DL11|納品書|1101|1101", String.Join("|", chobo.Rows(0).ItemArray.Take(5)))
            Assert.True(File.Exists(Path.Combine(FK01.gstrExeDirNm, "WebReport", "wr_t1001", "納品書", CStr(chobo.Rows(0)("FILE_NAME")))))
            ' Uploading also marks the slip issued.
            Assert.Equal(1, DenFl(1101))
        End Sub

    End Class

End Namespace
