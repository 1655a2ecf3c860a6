Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL15

    ''' <summary>
    ''' 領収書 (DL15): one test per job of ReceiptIssueForm on the slips of db/data.sql (1101 and 1102
    ''' in December 2026, 1103 numbered 999999999 that no list shows), then its error paths.
    ''' </summary>
    <Collection("DL15")>
    Public Class DL15Tests
        Implements IDisposable

        ''' <summary>
        ''' xUnit builds a new instance for each test, so each test keeps the program id as it was
        ''' before that test ran. Dispose puts that value back.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs after every test, whether it passed or failed. The program id a test leaves in
            ' FK01.gstrPgID therefore does not carry over into later tests.
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Finds a control by its name on the form and returns it as T. Every caller below passes a
        ''' name that must exist on the screen or dialog.
        ''' </summary>
        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>Opens the screen, puts the sale dates of December 2026 and searches.</summary>
        Private Shared Function OpenAndSearch(ByVal drv As ModalDriver, Optional ByVal PI_Fr As String = "20261201", Optional ByVal PI_To As String = "20261231") As ReceiptIssueForm
            ' Init comes before the form is created, so the start values, folders, connection and
            ' program name it sets are already in place when the form is built.
            SlipEnv.Init("DL15")
            Dim f As New ReceiptIssueForm()
            SlipEnv.Show(f)
            ' Dates are given as yyyyMMdd text. The defaults, 20261201 to 20261231, cover the
            ' December 2026 slips 1101 and 1102.
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = PI_Fr
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = PI_To
            ' The customers of these tests' slips only (other programs' tests add slips of their own).
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdFr").Text = "T1001"
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdTo").Text = "T1002"
            ' The search runs inside PerformClick. The short pump afterwards lets the screen
            ' settle before callers read the list.
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Ui.PumpFor(50)
            Return f
        End Function

        ''' <summary>
        ''' Returns the active sheet of the list grid. Row and column indexes in the asserts below
        ''' refer to this sheet.
        ''' </summary>
        Private Shared Function Sheet(ByVal f As Form) As SheetView
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL15")
        End Sub

        <Fact>
        Public Sub Search_ListsTheSlipsOfTheRange_NewestFirst()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv)
                           ' AllMessages joins the captured messages with " / ", as the expected
                           ' text in the reversed-range test shows. An empty string means no
                           ' message box appeared during the search.
                           Assert.Equal("", drv.AllMessages())
                           ' Only two rows appear: the customer range shuts out other programs'
                           ' slips, and 1103 is numbered 999999999, which no list shows.
                           Assert.Equal(2, Sheet(f).RowCount)
                           ' Column 1 holds the slip number. 1102 in row 0 above 1101 in row 1 is
                           ' the newest-first order.
                           Assert.Equal("1102", Sheet(f).Cells(0, 1).Text)
                           Assert.Equal("1101", Sheet(f).Cells(1, 1).Text)
                           Assert.Equal("山田工務店 資材部", Sheet(f).Cells(0, 2).Text)
                           Assert.Equal("コピー用紙A4", Sheet(f).Cells(1, 7).Text)
                           ' The count label is the row count followed by " 件". With two rows that
                           ' gives "2 件".
                           Assert.Equal("2 件", Ctl(Of Label)(f, "lblDataCnt").Text)
                           Assert.True(f.btnF10.Enabled)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ReversedRangesOrNoHits_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' The first search starts with reversed sale dates (20261231 to
                           ' 20261201), which yields the sale date range message.
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv, "20261231", "20261201")
                           ' January 2026 holds no slips, so this search gives the zero-hits
                           ' message.
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20260101"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20260131"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' Restores the end date so the dates are valid again. The customer
                           ' codes are then reversed, T1002 to T1001, for the customer range
                           ' message.
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
                           Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdFr").Text = "T1002"
                           Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdTo").Text = "T1001"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' Clearing the customer start removes the customer error. The update
                           ' dates are then reversed, so the fourth search gives the update date
                           ' message.
                           Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdFr").Text = ""
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdFr").Text = "20261210"
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdTo").Text = "20261201"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           ' Four clicks give four messages in click order, so each search
                           ' produced exactly one.
                           Assert.Equal("売上日の範囲指定が不正です / 集計結果は０件でした。 / 得意先の範囲指定が不正です / 更新日の範囲指定が不正です", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_NoHitsAfterAList_LeavesNothingToPrint()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv)
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20260101"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20260131"
                           ' This search finds nothing, which empties the list from the first
                           ' search.
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' The list of the first search is gone, so F10 has nothing to print.
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           ' Only the zero-hits message shows because PerformClick does nothing on
                           ' a disabled button. F10 was already disabled, so it raised no message
                           ' of its own.
                           Assert.Equal("集計結果は０件でした。", drv.AllMessages())
                           Assert.False(f.btnF10.Enabled)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_OkNarrowsTheSlipNosAndStoresTheNotice()
            ' A random six-character suffix makes the stored notice unique to this run. The
            ' database check at the end cannot pass on a value left by an earlier run.
            Dim annai As String = "お品代として " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv)
                           ' The two scripts act on the detail dialog in turn. The first enters
                           ' the reversed slip range 1102 to 1101 and gets the range message. The
                           ' second enters 1101 to 1101 with the notice text and confirms.
                           drv.When(Of FRM_DL15_002)(
                               Sub(d)
                                   ' This machine has no printer: the list gets one, as on the users' machines.
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter_Nouhin")
                                   ' The entry is added only when the list is empty, so index 0
                                   ' always exists when it is selected next.
                                   If cbo.Items.Count = 0 Then cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = 0
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "1102"
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "1101"
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub,
                               Sub(d)
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "1101"
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "1101"
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtAnnai").Text = annai
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           ' (Before it, on this machine without printers, the dialog says that no printer driver is installed.)
                           Assert.Equal("売上Noの範囲指定が不正です", drv.Messages.Last())
                           ' The valid range 1101 to 1101 narrows the list to the single slip
                           ' 1101.
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("1101", Sheet(f).Cells(0, 1).Text)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Checked after the screen has been closed. The notice must be stored in C15_UNYO
            ' under key ANNAI for this company and DL15.
            Assert.Equal(annai, CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL15' AND UNYO_KEY = 'ANNAI'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub F10_PrintsOneReceiptPerSelectedSlip()
            ' Declared outside Ui.Run so the workbook path set inside the lambda can be read after
            ' the screen is closed.
            Dim saved As String = Nothing
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv)
                           ' With preview checked, F10 opens FRM_COM01_Preview. The registered
                           ' script asserts that ExcelOutDirect returns 0 and then closes the
                           ' preview.
                           Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                           drv.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   Assert.Equal(0, pv.ExcelOutDirect())
                                   pv.Close()
                               End Sub)
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("", drv.AllMessages())
                           ' ScriptsDone fails the test if the preview never opened and its script
                           ' never ran.
                           Assert.True(drv.ScriptsDone)
                           ' The workbook is expected in the temporary folder under the receipt
                           ' title as its file name.
                           saved = Path.Combine(FK01.gstrMyTmpDirNm, "領収書.xlsx")
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' The saved workbook is read back as a list of its cell texts for the content checks
            ' below.
            Dim texts As List(Of String) = TestEnv.BookTexts(saved)
            ' 1102 first (newest), then 1101: 10,000 + tax 1,000; 1101's 591 line adds nothing.
            Assert.True(texts.IndexOf("伝票番号：1102") >= 0 AndAlso texts.IndexOf("伝票番号：1102") < texts.IndexOf("伝票番号：1101"), String.Join("|", texts))
            Assert.Contains("\11,000 －", texts)
            ' The second amount belongs to slip 1101's receipt.
            Assert.Contains("\5,500 －", texts)
            ' Checks the addressee line ending in 御中, the company name from the test data, and the
            ' customer code in parentheses.
            Assert.Contains("株式会社テスト商店 御中", texts)
            Assert.Contains("サンプル商事株式会社", texts)
            Assert.Contains("( T1001 )", texts)
        End Sub

        <Fact>
        Public Sub F10_WithoutSelectionOrTemplate_GivesTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As ReceiptIssueForm = OpenAndSearch(drv)
                           ' Cancel-all clears every selection, so the first F10 stops at the
                           ' no-selection message.
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF10.PerformClick()
                           ' Selecting all again passes the selection check. The missing template
                           ' name then makes the second F10 fail on the design file.
                           Ctl(Of Button)(f, "btnAllChoose").PerformClick()
                           f.m_ExcelTemplateNm = "FkHb_ListFmtDL15_none.xlsx"
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           ' Exactly two messages, one per F10. Only the start of the design file
                           ' message is compared, so any text after it is not checked.
                           Assert.Equal(2, drv.Messages.Count)
                           Assert.Equal("出力対象データが選択されていません　一覧から出力したいデータを選択してください", drv.Messages(0))
                           Assert.StartsWith("デザインファイルがありません", drv.Messages(1))
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
