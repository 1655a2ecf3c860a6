Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace DL21

    ''' <summary>
    ''' 注文書／見積依頼書 (DL21): one test per job of FRM_DL21_001 on the purchase order 250001
    ''' (supplier D21S01, two lines) of db/data.sql, then its checks.
    ''' </summary>
    <Collection("DL21")>
    Public Class DL21Tests
        Implements IDisposable

        ''' <summary>
        ''' Keeps the program id held in FK01 as it was before the forms under test ran, so that
        ''' Dispose can write it back.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit builds a new instance for each test, so this constructor sets up the DL21
        ''' environment and resets the seed order before every test.
        ''' </summary>
        Public Sub New()
            SlipEnv.Init("DL21")
            Undo()
        End Sub

        ''' <summary>
        ''' Runs after each test, even one that failed midway, so a test that left the order issued
        ''' or saved options cannot affect the next one.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Puts order 250001 back to not issued with its counter at 1 and deletes all saved DL21
        ''' option rows. Each test then starts from the same seed, whatever an earlier test printed
        ''' or saved.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("UPDATE D21_HTU_HD SET DENHA_FL = 0, CNTER = 1 WHERE KAISYA_CD = @p0 AND HDATA_NO = 250001", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL21'", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Shorthand for finding a control of type T on the form by its name.
        ''' </summary>
        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>
        ''' Opens the list screen, limits it to supplier D21S01 and searches. Callers receive the
        ''' form already holding the seed order, so every test starts from the same list.
        ''' </summary>
        Private Shared Function OpenAndSearch() As FRM_DL21_001
            Dim f As New FRM_DL21_001()
            SlipEnv.Show(f)
            ' The orders of D21S01 only (other parts' seed holds orders of other suppliers).
            Ui.TypeCode(Ctl(Of Ctl_GcCdBox)(f, "txtSirskCd"), "D21S01")
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            ' Gives the search time to fill the grid before the caller reads it.
            Ui.PumpFor(50)
            Return f
        End Function

        ''' <summary>
        ''' The active sheet of the body grid, where the search results are listed.
        ''' </summary>
        Private Shared Function Sheet(ByVal f As Form) As SheetView
            Return Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
        End Function

        ''' <summary>
        ''' Reads the issued flag of order 250001 straight from the header table, so tests can check
        ''' what F10 wrote without going through the screen.
        ''' </summary>
        Private Shared Function DenhaFl() As Integer
            Return CInt(TestEnv.Query("SELECT DENHA_FL FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND HDATA_NO = 250001", TestEnv.KaiCd).Rows(0)(0))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            SlipEnv.AssertStartsFromMenu("DL21")
        End Sub

        <Fact>
        Public Sub Search_ListsTheOrdersByIssueState()
            ' The first search lists the one unissued order, already selected. After the order is
            ' marked issued, a search under the default filter finds nothing. Switching to the
            ' issued filter brings the order back.
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL21_001 = OpenAndSearch()
                           Assert.Equal(1, Sheet(f).RowCount)
                           ' Not issued: the rows come chosen.
                           Assert.Equal(1, Sheet(f).GetSelections().Length)
                           ' Marks the order issued behind the screen's back; Undo resets it after
                           ' the test.
                           TestEnv.Exec("UPDATE D21_HTU_HD SET DENHA_FL = 1 WHERE KAISYA_CD = @p0 AND HDATA_NO = 250001", TestEnv.KaiCd)
                           ' This search still uses the not-issued filter, so it finds no rows and
                           ' raises the single message the test expects.
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(50)
                           Ctl(Of RadioButton)(f, "rdoHakkoAlready").Checked = True
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(50)
                           ' With the issued filter the order is again the only row, and the
                           ' zero-result message from the previous search is the only one
                           ' collected.
                           Assert.Equal(1, Sheet(f).RowCount)
                           Assert.Equal("集計結果は０件でした。", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_ReversedRangesAndF10WithoutChoice_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL21_001 = OpenAndSearch()
                           ' Clearing every choice and pressing F10 gives the "nothing selected"
                           ' message, which is the first of the four expected.
                           Ctl(Of Button)(f, "btnAllCancel").PerformClick()
                           f.btnF10.PerformClick()
                           ' All rows are chosen again but both print checks are turned off, so
                           ' the second F10 fails only on the "turn an output check on" message.
                           Ctl(Of Button)(f, "btnAllChoose").PerformClick()
                           Ctl(Of CheckBox)(f, "chkInsatuOn_Irai").Checked = False
                           Ctl(Of CheckBox)(f, "chkInsatuOn_Chumon").Checked = False
                           f.btnF10.PerformClick()
                           ' A from-number above the to-number makes the search reject the
                           ' order-number range.
                           Ctl(Of Control)(f, "txtHtuNoFr").Text = "000250002"
                           Ctl(Of Control)(f, "txtHtuNoTo").Text = "000250001"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           ' Clearing the number range leaves only the date range wrong on the
                           ' next search, so that search adds the fourth message alone.
                           Ctl(Of Control)(f, "txtHtuNoFr").Text = ""
                           Ctl(Of Control)(f, "txtHtuNoTo").Text = ""
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdFr").Text = "20261231"
                           Ctl(Of Ctl_GcColorDate)(f, "txtChgYmdTo").Text = "20261201"
                           Ctl(Of Button)(f, "btnSearch").PerformClick()
                           Ui.PumpFor(100)
                           ' The expected text lists the four messages in the order the steps
                           ' above raised them.
                           Assert.Equal("出力対象データが選択されていません　一覧から出力したいデータを選択してください / 出力チェックのいずれかをONにしてください / 発注Noの範囲指定が不正です / 更新日の範囲指定が不正です", drv.AllMessages())
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' None of the rejected presses may mark the order issued; this is read after the UI
            ' run has finished.
            Assert.Equal(0, DenhaFl())
        End Sub

        <Fact>
        Public Sub F10_PrintsTheRequestAndTheOrderAndMarksTheOrderIssued()
            ' For each preview, receives its title and the issued flag as it stood while that
            ' preview was open. It is filled on the UI thread and read after Ui.Run returns.
            Dim docs As New List(Of String)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As FRM_DL21_001 = OpenAndSearch()
                               Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Irai").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Chumon").Checked = True
                               ' Two previews are expected, one for the request and one for the
                               ' order, so the same handler is queued twice. Each run adds two
                               ' items, which gives four in all.
                               For i As Integer = 1 To 2
                                   drv.When(Of FRM_COM01_Preview)(
                                       Sub(pv)
                                           ' The test expects 0 from exporting the previewed
                                           ' document. The order workbook checked at the end is
                                           ' read from the temp folder afterwards.
                                           Assert.Equal(0, pv.ExcelOutDirect())
                                           docs.Add(pv.Text)
                                           ' The order is marked issued only after the order sheet.
                                           docs.Add(CStr(DenhaFl()))
                                           pv.Close()
                                       End Sub)
                               Next
                               ' With preview and both print checks on, F10 opens the queued
                               ' previews one after the other.
                               f.btnF10.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                               ' Confirms that both queued preview handlers were used, so neither
                               ' sheet went unprinted.
                               Assert.True(drv.ScriptsDone)
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Items 1 and 3 are the flags read while each preview was open. The flag is still 0
            ' during both previews, and the table holds 1 only after F10 has finished.
            Assert.Equal(4, docs.Count)
            Assert.Equal("0", docs(1))
            Assert.Equal("0", docs(3))
            Assert.Equal(1, DenhaFl())
            ' The cell texts of the order workbook are joined with "|" so that Contains can search
            ' across all cells at once.
            Dim texts As List(Of String) = TestEnv.BookTexts(Path.Combine(FK01.gstrMyTmpDirNm, "注文書.xlsx"))
            Dim all As String = String.Join("|", texts)
            ' The number follows the label padded on the left to nine characters: "250001" becomes
            ' three spaces and then 250001.
            Assert.Contains("注文No. " & "250001".PadLeft(9), all)
            Assert.Contains("ボールペン　黒", all)
            Assert.Contains("発注参照文具株式会社", all)
        End Sub

        <Fact>
        Public Sub Detail_OkKeepsTheSharedPrintOptionsAndSearchesAgain()
            ' A random six-character suffix makes the comment unique to this run, so a matching
            ' saved value can only come from this test.
            Dim comment As String = "よろしくお願いします " & Guid.NewGuid().ToString("N").Substring(0, 6)
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_DL21_001 = OpenAndSearch()
                           drv.When(Of FRM_DL21_002)(
                               Sub(d)
                                   ' A printer combo that is empty gets a fixed entry, so index 0
                                   ' can be chosen even on a machine with no printers.
                                   For Each nm As String In New String() {"cboPrinter_Irai", "cboPrinter_Chumon"}
                                       Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, nm)
                                       If cbo.Items.Count = 0 Then cbo.AddList("TestPrinter", "TestPrinter")
                                       cbo.SelectedIndex = 0
                                   Next
                                   ' Product-code printing is turned off here; it must be saved as
                                   ' INJI_HIN_CD = "0".
                                   Ui.Find(Of CheckBox)(d, "chkInjiHinCd").Checked = False
                                   Ui.Find(Of Control)(d, "txtComment").Text = comment
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           Ctl(Of Button)(f, "btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           drv.Check()
                           Assert.True(drv.ScriptsDone)
                           ' After OK the list again shows the single seed order.
                           Assert.Equal(1, Sheet(f).RowCount)
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' The saved options are read after the UI run. Undo deletes these rows when the test
            ' ends.
            Dim unyo As DataTable = TestEnv.Query("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'DL21'", TestEnv.KaiCd)
            ' Looks up one saved value by its key. The (0) index throws if that key was never
            ' saved, and the test then fails.
            Dim val As Func(Of String, String) = Function(k) CStr(unyo.Select("UNYO_KEY = '" & k & "'")(0)("UNYO_VAL"))
            Assert.Equal(comment, val("COMMENT1"))
            Assert.Equal("0", val("INJI_HIN_CD"))
        End Sub

        ''' <summary>Prints the request only (F10 with preview) and returns the sheet row that holds PI_Text.</summary>
        Private Shared Function PrintRequestAndFindRow(ByVal PI_Text As String) As Integer
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As FRM_DL21_001 = OpenAndSearch()
                               Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Irai").Checked = True
                               ' Only the request is printed, so exactly one preview handler is
                               ' queued.
                               Ctl(Of CheckBox)(f, "chkInsatuOn_Chumon").Checked = False
                               drv.When(Of FRM_COM01_Preview)(
                                   Sub(pv)
                                       Assert.Equal(0, pv.ExcelOutDirect())
                                       pv.Close()
                                   End Sub)
                               f.btnF10.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Scans every used cell of every sheet in the exported workbook for an exact text
            ' match and returns the row of the first match. It returns -1 when no sheet holds the
            ' text.
            Using p As New ExcelPackage(New FileInfo(Path.Combine(FK01.gstrMyTmpDirNm, "注文書.xlsx")))
                For Each ws As ExcelWorksheet In p.Workbook.Worksheets
                    ' A sheet with no cells has no Dimension, so it is skipped instead of being
                    ' read.
                    If ws.Dimension Is Nothing Then Continue For
                    For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                        ' The whole cell text must match, so the product name has to fill a cell
                        ' on its own.
                        If c.Text = PI_Text Then Return c.Start.Row
                    Next
                Next
            End Using
            Return -1
        End Function

        <Fact>
        Public Sub F10_RequestWithoutItsFirstLine_PrintsTheNextLineInTheFirstSlot()
            Dim firstRow As Integer = PrintRequestAndFindRow("ボールペン　黒")
            ' Guards the baseline; a -1 here would make the later comparison meaningless.
            Assert.True(firstRow > 0)
            ' Line 1 becomes a discount (012), which the request leaves out when told so.
            TestEnv.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, UNYO_KEY, UNYO_VAL) VALUES (@p0, 'DL21', 'IRAI_NOT_PRINT_NEBIKI', '1')", TestEnv.KaiCd)
            TestEnv.Exec("UPDATE D22_HTU_BD SET DENKU_CD = '012' WHERE KAISYA_CD = @p0 AND HDATA_NO = 250001 AND LINE_NO = 1", TestEnv.KaiCd)
            Try
                Assert.Equal(firstRow, PrintRequestAndFindRow("コピー用紙　Ａ４"))
            Finally
                TestEnv.Exec("UPDATE D22_HTU_BD SET DENKU_CD = '010' WHERE KAISYA_CD = @p0 AND HDATA_NO = 250001 AND LINE_NO = 1", TestEnv.KaiCd)
            End Try
        End Sub

    End Class

End Namespace
