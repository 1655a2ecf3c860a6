Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL16

    ''' <summary>
    ''' 得意先ご案内 (DL16): one test per job of CustomerNoticeForm on the slips of db/data.sql (1101 of
    ''' T1001, 1102 of T1002 in December 2026), then its error paths.
    ''' </summary>
    <Collection("DL16")>
    Public Class DL16Tests
        Implements IDisposable

        ''' <summary>
        ''' A new instance is built for each test, so this copy is the program id from before the
        ''' test. Dispose restores it.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Runs after each test whether it passed or not, so DL16's program id does not leak
            ' into tests of other collections.
            FK01.gstrPgID = m_pgId
        End Sub

        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        Private Shared Function OpenAndSearch(Optional ByVal PI_Fr As String = "20261201", Optional ByVal PI_To As String = "20261231") As CustomerNoticeForm
            ' Init runs before the form is constructed, so the form finds DL16's start values,
            ' folders, connection and program name already set.
            SlipEnv.Init("DL16")
            Dim f As New CustomerNoticeForm()
            SlipEnv.Show(f)
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = PI_Fr
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = PI_To
            ' The customers of these tests' slips only (other programs' tests add slips of their own).
            Ui.TypeCode(Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdFr"), "T1001")
            Ui.TypeCode(Ctl(Of Ctl_GcCdBox)(f, "txtTokskCdTo"), "T1002")
            ' Searches December 2026 for customers T1001 to T1002. The list holds 1101 of T1001
            ' and 1102 of T1002.
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Ui.PumpFor(50)
            Return f
        End Function

        Private Shared Function Sheet(ByVal f As Form) As SheetView
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL16")
        End Sub

        <Fact>
        Public Sub Search_ListsTheSlipsByCustomer()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As CustomerNoticeForm = OpenAndSearch()
                           Assert.Equal("", drv.AllMessages())
                           Assert.Equal(2, Sheet(f).RowCount)
                           ' Column 0 holds the customer code and column 3 the slip number. Rows
                           ' follow the customer order, T1001 before T1002.
                           Assert.Equal("T1001", Sheet(f).Cells(0, 0).Text)
                           Assert.Equal("1101", Sheet(f).Cells(0, 3).Text)
                           Assert.Equal("T1002", Sheet(f).Cells(1, 0).Text)
                           ' A list with rows enables F10.
                           Assert.True(f.btnF10.Enabled)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ReversedRangesOrNoHits_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           ' Reversed sale dates make the first search give the sale date range
                           ' message.
                           Dim f As CustomerNoticeForm = OpenAndSearch("20261231", "20261201")
                           ' January 2026 has no slips, so the second search gives the zero-hits
                           ' message.
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20260101"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20260131"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
                           ' With the end date restored, the delivery dates are reversed (20261210
                           ' to 20261201), which gives the delivery date range message.
                           Ctl(Of Ctl_GcColorDate)(f, "txtHaitYmdFr").Text = "20261210"
                           Ctl(Of Ctl_GcColorDate)(f, "txtHaitYmdTo").Text = "20261201"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           ' Three searches give three messages in click order.
                           Assert.Equal("売上日の範囲指定が不正です / 集計結果は０件でした。 / 納品日の範囲指定が不正です", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ThenASearchWithNoHits_ClearsTheListAndDisablesPrint()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As CustomerNoticeForm = OpenAndSearch()
                           ' F10 is enabled while the first list is on screen, so turning it off
                           ' below comes from the empty search.
                           Assert.True(f.btnF10.Enabled)
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20260101"
                           Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20260131"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           Assert.Equal("集計結果は０件でした。", drv.AllMessages())
                           ' RowCount 0 shows that the empty search also removes the rows of the
                           ' earlier list.
                           Assert.Equal(0, Sheet(f).RowCount)
                           Assert.False(f.btnF10.Enabled)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_OkNarrowsTheSlipNosAndStoresTheQuantitySetting()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As CustomerNoticeForm = OpenAndSearch()
                           ' The first script enters the reversed range 1102 to 1101 and gets the
                           ' range message. The second enters 1102 to 1102, picks rdoSurZero and
                           ' confirms.
                           drv.When(Of FRM_DL16_002)(
                               Sub(d)
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "1102"
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "1101"
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub,
                               Sub(d)
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "1102"
                                   Ui.Find(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "1102"
                                   Ui.Find(Of RadioButton)(d, "rdoSurZero").Checked = True
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("売上Noの範囲指定が不正です", drv.Messages.Last())
                           ' Only slip 1102 stays in the list, in row 0.
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("1102", Sheet(f).Cells(0, 3).Text)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' Choosing rdoSurZero is stored as "1" under SUR_INJI_DEC_ZERO for DL16. This is
            ' checked after the screen has closed.
            Assert.Equal("1", CStr(TestEnv.Query("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL16' AND UNYO_KEY = 'SUR_INJI_DEC_ZERO'", TestEnv.KaiCd).Rows(0)(0)))
        End Sub

        <Fact>
        Public Sub F10_PrintsOneNoticePerCustomerWithItsLines()
            ' Declared outside Ui.Run so the workbook path set inside can be read once the screen
            ' is closed.
            Dim saved As String = Nothing
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As CustomerNoticeForm = OpenAndSearch()
                           Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                           ' The notice text typed here must come back as a cell text of the saved
                           ' workbook.
                           Ctl(Of Ctl_GcColorText)(f, "txtAnnai1").Text = "いつもご利用ありがとうございます"
                           ' The preview script asserts that ExcelOutDirect returns 0 and closes
                           ' the preview. ScriptsDone below confirms the preview actually opened.
                           drv.When(Of FRM_COM01_Preview)(
                               Sub(pv)
                                   Assert.Equal(0, pv.ExcelOutDirect())
                                   pv.Close()
                               End Sub)
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.Equal("", drv.AllMessages())
                           Assert.True(drv.ScriptsDone)
                           ' The workbook is expected in the temporary folder under the notice
                           ' title as its file name.
                           saved = Path.Combine(FK01.gstrMyTmpDirNm, "得意先ご案内.xlsx")
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            Dim texts As List(Of String) = TestEnv.BookTexts(saved)
            Dim all As String = String.Join("|", texts)
            ' T1001's page first (its two lines, the 591 line left out), then T1002's.
            Assert.True(texts.IndexOf("( T1001 )") >= 0 AndAlso texts.IndexOf("( T1001 )") < texts.IndexOf("( T1002 )"), all)
            Assert.Contains("コピー用紙A4", texts)
            Assert.Contains("ボールペン黒", texts)
            ' No cell may read （値引）, which is the 591 line that the comment above leaves out.
            Assert.DoesNotContain("（値引）", texts)
            Assert.Contains("電動ドリル", texts)
            Assert.Contains("いつもご利用ありがとうございます", texts)
            ' The period sentence comes from the searched range 20261201 to 20261231, written in
            ' 年月日 form with ～ between the dates.
            Assert.Contains("下記は、2026年12月01日～2026年12月31日までのご利用実績です", texts)
        End Sub

        <Fact>
        Public Sub F10_WithoutSelectionOrTemplate_GivesTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As CustomerNoticeForm = OpenAndSearch()
                           ' Cancel-all leaves nothing selected, so this F10 gives the
                           ' no-selection message.
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF10.PerformClick()
                           Ctl(Of Button)(f, "btnAllChoose").PerformClick()
                           ' With everything selected again, a template name with no file behind
                           ' it makes the second F10 fail on the design file.
                           f.m_ExcelTemplateNm = "FkHb_ListFmtDL16_none.xlsx"
                           f.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           ' Exactly two messages, one per F10. Only the start of the second one
                           ' is compared.
                           Assert.Equal(2, drv.Messages.Count)
                           Assert.Equal("出力対象データが選択されていません　一覧から出力したいデータを選択してください", drv.Messages(0))
                           Assert.StartsWith("デザインファイルがありません", drv.Messages(1))
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
