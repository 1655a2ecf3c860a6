Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LZ11

    ''' <summary>
    ''' 帳簿在庫一覧表 (LZ11): one test per job of the screen, on the rows of db/data.sql (R0001..R0003
    ''' in warehouse 0001 本社倉庫 with opening stock 5, 3 and 2).
    ''' </summary>
    <Collection("LG")>
    Public Class LZ11JobTests
        Implements IDisposable

        ''' <summary>
        ''' Runs each job of the LZ11 stock-list screen through LZ11Screen against the seeded
        ''' database: search by each report kind, print preview, Excel export, the detail-settings
        ''' dialog, double-clicking into the LZ12 ledger, input errors and the last-purchase price.
        ''' A test opens its own screen, fills the product range and period, clicks 集計, and then
        ''' reads either the spread cells or the workbook that was produced. The FK01 program id
        ''' read when the class is built is kept in m_pgId and put back in Dispose, which xUnit
        ''' calls after each test, so a change made during one test does not reach the next. Rows
        ''' that a test adds to C14_ACTIVE_PG or to the purchase slips are deleted in Finally blocks
        ''' so later tests see only the seeded data.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LZ11", "TZ11")
        End Sub

        <Fact>
        Public Sub Search_ListsTheStockOfEachProduct_ByEachReportKind()
            Ui.Run(Sub()
                       Using s As New LZ11Screen
                           s.Search("R0001", "R0003")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The five cells from column 5 of the first row: code, name, price
                           ' kind, price and opening stock.
                           Assert.Equal("R0001|電動ドリル|最終仕入|15,000.00|5", s.Cells(0, 5, 5))
                           Assert.Equal("R0003", s.Cells(2, 5, 1))
                           ' The company total adds the opening stock of the three.
                           Assert.Equal("10", s.Cells(3, 9, 1))
                           ' Three product rows plus one total row make 4.
                           Assert.Equal(4, s.Sheet.RowCount)
                           ' The search also fills the work table WLZ11_ZAIKO_1 for this terminal,
                           ' checked here for the middle product.
                           Assert.True(TestEnv.Query("SELECT 1 FROM WLZ11_ZAIKO_1 WHERE TANID = @p0 AND HIN_CD = 'R0002'", FK01.gstrTanmatu).Rows.Count > 0)

                           ' Each other report kind lists the same products, grouped its way.
                           For k As Integer = 1 To 2
                               ' For report kinds 1 and 2 the test only checks that they run
                               ' without messages and list at least two rows; their grouping is
                               ' not asserted.
                               s.Ctl(Of Ctl_GcColorCombo)("cboTyohyo").SelectedIndex = k
                               s.Search("R0001", "R0003")
                               s.Driver.Check()
                               Assert.Equal("", s.Driver.AllMessages())
                               Assert.True(s.Sheet.RowCount >= 2, "report kind " & k)
                           Next
                           ' By category 1: the products are listed under theirs (02 レンタル機材).
                           s.Ctl(Of Ctl_GcColorCombo)("cboTyohyo").SelectedIndex = 3
                           ' Unlike the loop above, Driver.Check is not called here; only the
                           ' messages and the row count are asserted.
                           s.Search("R0001", "R0003")
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.True(s.Sheet.RowCount >= 2, "report kind 3")
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Print_FillsTheTemplateAndPreviewsIt()
            Ui.Run(Sub()
                       Using s As New LZ11Screen
                           s.Search("R0001", "R0003")
                           ' The test reads the preview's Excel output from this fixed path, so an
                           ' older file is deleted first and any file read below comes from this
                           ' run.
                           Dim saved As String = Path.Combine(FK01.gstrMyTmpDirNm, "帳簿在庫一覧表.xlsx")
                           If File.Exists(saved) Then File.Delete(saved)
                           ' The preview is modal under F10, so its script must be registered
                           ' before the click.
                           s.Driver.When(Of FRM_COM01_Preview)(Sub(pv) pv.ExcelOutDirect())
                           s.Form.btnF10.PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           ' ScriptsDone confirms that the preview appeared and its script ran,
                           ' and the collected messages serve as the failure text.
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(saved))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               ' Collects every cell of the used range, so the assertions do not
                               ' depend on where the template places the rows.
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               Assert.Contains("R0002", all)
                               Assert.Contains("高所作業台", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LZ11Screen
                           s.Search("R0001", "R0003")
                           ' A fresh GUID in the name keeps a repeated run from finding an older
                           ' export.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "LZ11_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' The save dialog opened by F11 is answered with outPath.
                           ListPrograms.WithSaveDialog(outPath, Sub() s.Form.btnF11.PerformClick())
                           s.Driver.Check()
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim all As New List(Of String)
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                                   all.Add(c.Text)
                               Next
                               ' The name is written in full-width characters, exactly as the list
                               ' shows it.
                               Assert.Contains("発電機　２ｋＶＡ", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DetailSettings_OkSetsTheConditions_AndNeedsAPrinter()
            Ui.Run(Sub()
                       Using s As New LZ11Screen
                           s.Search("R0001", "R0003")
                           ' Without a printer OK keeps the dialog open.
                           s.Driver.When(Of FRM_LZ11_002)(
                               Sub(d) Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter").SelectedIndex = -1,
                               Sub(d) Ui.PressKey(d, Keys.F5),
                               Sub(d)
                                   ' Products with no movement in the period are left out: all three.
                                   Ui.Find(Of CheckBox)(d, "chkJogai_Hassei0").Checked = True
                                   ' After the first two scripts cleared the printer and pressed
                                   ' F5 to draw the message asserted below, this one adds a
                                   ' printer entry so that OK can close the dialog.
                                   Dim cbo As Ctl_GcColorCombo = Ui.Find(Of Ctl_GcColorCombo)(d, "cboPrinter")
                                   cbo.AddList("TestPrinter", "TestPrinter")
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   Ui.PressKey(d, Keys.F5)
                               End Sub)
                           ' Opens the detail-settings dialog that the three registered scripts
                           ' act on.
                           s.Ctl(Of Button)("btnSyosai").PerformClick()
                           Ui.PumpFor(100)
                           s.Driver.Check()
                           Assert.True(s.Driver.ScriptsDone, s.Driver.AllMessages())
                           ' This is the message the first F5 raised while no printer was chosen.
                           Assert.Contains("プリンタを選択してください", s.Driver.AllMessages())
                           ' Joins column 5 of every row; once products without movement are left
                           ' out, R0001 must no longer appear.
                           Assert.DoesNotContain("R0001", String.Join("|", Enumerable.Range(0, s.Sheet.RowCount).Select(Function(r) s.Cells(r, 5, 1))))
                           Dim prt As String = ""
                           ' OK stores the chosen printer in the settings file under the form's
                           ' name, and it is read back here.
                           Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, s.Form.Name, "ZenkaiPrinterName", prt)
                           Assert.Equal("TestPrinter", prt)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DoubleClick_StartsTheItemLedgerOfThatProduct()
            ' The ledger is started as a separate executable from the bin directory, so the
            ' current directory is switched and then restored in Finally.
            Dim cwd As String = Environment.CurrentDirectory
            Dim pid As Integer = 0
            ' Its search is the product's, over the list's period, in every warehouse.
            Const LogSql As String = "SELECT 1 FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND TANMATU = 'TLZ11' AND PG_ID = 'LZ12' AND SYORI = N'集計' AND NAIYOU = N'期間: 20261201 ～ 20261231, 商品コード: R0001 ～ R0001'"
            ' Counting the matching log rows first means only a new 集計 entry written by the
            ' started ledger raises the count.
            Dim logged As Integer = TestEnv.Query(LogSql, TestEnv.KaiCd).Rows.Count
            Try
                Environment.CurrentDirectory = TestEnv.BinDir
                Ui.Run(Sub()
                           Using s As New LZ11Screen
                               s.Search("R0001", "R0003")
                               Dim spd As FarPoint.Win.Spread.FpSpread = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMain")
                               ' A fake active LZ12 row for this terminal makes the first
                               ' double-click refuse with the already-shown message.
                               TestEnv.Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID) VALUES (@p0, @p1, 'LZ12', 1, @p2)",
                                            TestEnv.KaiCd, FK01.gstrTanmatu, Process.GetCurrentProcess().Id)
                               ' Row 0, column 1 is the first product, R0001.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 1, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               Assert.Equal("商品台帳は表示中です。先に閉じてください", s.Driver.AllMessages())
                               ' With the fake row gone, the second double-click starts the ledger
                               ' and must add no message, so the messages still hold only the
                               ' first one.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", spd, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 1, 0, 0, MouseButtons.Left, False, False))
                               Ui.PumpFor(100)
                               s.Driver.Check()
                               Assert.Equal("商品台帳は表示中です。先に閉じてください", s.Driver.AllMessages())
                           End Using
                       End Sub)
                ' FkHb_LZ12.exe shows its screen, searched for R0001 (its 集計 is logged), on this terminal.
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim dt As DataTable
                Do
                    ' Waits up to 60 seconds for the started ledger to register itself with a
                    ' window handle under terminal TLZ11.
                    dt = TestEnv.Query("SELECT PROCESS_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLZ11' AND PG_ID = 'LZ12' AND HWND <> 0", TestEnv.KaiCd)
                    If dt.Rows.Count > 0 OrElse sw.Elapsed.TotalSeconds > 60 Then Exit Do
                    Threading.Thread.Sleep(200)
                Loop
                Assert.Equal(1, dt.Rows.Count)
                ' The process id is kept so that Finally can kill the started ledger.
                pid = CInt(dt.Rows(0)(0))
                Do
                    ' Shares the stopwatch with the first wait, so the two waits together are
                    ' bounded by about 60 seconds.
                    If TestEnv.Query(LogSql, TestEnv.KaiCd).Rows.Count > logged OrElse sw.Elapsed.TotalSeconds > 60 Then Exit Do
                    Threading.Thread.Sleep(200)
                Loop
                Assert.Equal(logged + 1, TestEnv.Query(LogSql, TestEnv.KaiCd).Rows.Count)
            Finally
                Environment.CurrentDirectory = cwd
                If pid <> 0 Then
                    Try
                        Process.GetProcessById(pid).Kill()
                    Catch ex As ArgumentException
                    End Try
                End If
                ' Removes every active-program row of terminal TLZ11, whichever program wrote it.
                TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLZ11'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub Mistakes_GiveTheCodesMessages()
            Ui.Run(Sub()
                       Using s As New LZ11Screen
                           ' Three bad searches, each expected to raise one message: an empty
                           ' period start, a period start after its end, and a product start after
                           ' its end; the messages are joined by " / " in that order.
                           s.Search("R0001", "R0001", "", "2026/12/31")
                           s.Search("R0001", "R0001", "2026/12/31", "2026/12/01")
                           s.Search("R0003", "R0001")
                           Assert.Equal("期間を指定してください / 期間の範囲指定が不正です / 商品の範囲指定が不正です", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_LastPurchasePrice_IsTheSlipOfTheLastPurchaseDate()
            ' An earlier purchase of R0001 (11/05, 9,999) with a higher data No, changed on the same
            ' day as the last one (slip 5301 of 12/01, 15,000).
            Dim copy As Func(Of String, String, String) =
                Function(tbl, sets)
                    ' Builds an INSERT … SELECT that copies the row with data No 53001, putting
                    ' the given SQL value into each column named in sets and the column itself
                    ' into every other one.
                    Dim cols As New List(Of String), vals As New List(Of String)
                    For Each c As DataColumn In TestEnv.Query("SELECT * FROM " & tbl & " WHERE KAISYA_CD = @p0 AND DATA_NO = 53001", TestEnv.KaiCd).Columns
                        cols.Add(c.ColumnName)
                        Dim v As String = c.ColumnName
                        For Each kv As String In sets.Split(","c)
                            ' Column names are compared in upper case, so the keys in sets must be
                            ' upper case, and no value may contain "," or "=".
                            If kv.Split("="c)(0) = c.ColumnName.ToUpper() Then v = kv.Split("="c)(1)
                        Next
                        vals.Add(v)
                    Next
                    Return "INSERT INTO " & tbl & " (" & String.Join(", ", cols) & ") SELECT " & String.Join(", ", vals) & " FROM " & tbl & " WHERE KAISYA_CD = @p0 AND DATA_NO = 53001"
                End Function
            ' For example, DATA_NO=99001 makes the copied header's DATA_NO the literal 99001,
            ' while unnamed columns such as KAISYA_CD stay as in row 53001.
            TestEnv.Exec(copy("D31_SIR_HD", "DATA_NO=99001,DEN_NO=99001,DEN_YMD='20261105'"), TestEnv.KaiCd)
            ' The copied detail has the lower unit price 9,999, and the list must still show
            ' 15,000 from the later slip.
            TestEnv.Exec(copy("D32_SIR_BD", "DATA_NO=99001,TANKA=9999"), TestEnv.KaiCd)
            Try
                Ui.Run(Sub()
                           Using s As New LZ11Screen
                               s.Search("R0001", "R0003")
                               s.Driver.Check()
                               Assert.Equal("R0001|電動ドリル|最終仕入|15,000.00|5", s.Cells(0, 5, 5))
                           End Using
                       End Sub)
            Finally
                ' Details are deleted before their header.
                TestEnv.Exec("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO = 99001", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND DATA_NO = 99001", TestEnv.KaiCd)
            End Try
        End Sub

    End Class

End Namespace
