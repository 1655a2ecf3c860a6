Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace C22

    ''' <summary>
    ''' 伝票インポート (C22): its start, the import of a file into slips of each kind (受注, 売上, 発注,
    ''' 仕入) and the bulk delete of imported slips, then the refusals: a file without data, a quantity
    ''' that is no number, a 伝区 that is not one.
    ''' </summary>
    <Collection("C22")>
    Public Class C22Tests
        Implements IDisposable

        ''' <summary>
        ''' Saved before C22Screen.Init changes the FK01 globals, and restored in Dispose.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Removes every slip with IMPORT_FL 1 after each test, so counts in the next test
            ' start from zero.
            ClearImported()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The sales slips that an import made (IMPORT_FL 1) removed.</summary>
        Private Shared Sub ClearImported()
            ' Stock rows are deleted first, while the headers that select them still exist;
            ' DEN_BNR_CD 5 goes with the sales headers and 1 with the purchase headers.
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '5' AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '1' AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            ' In each pair the details go before their header, because the subquery finds them
            ' through the header rows.
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd)
            ' Order and purchase order slips link header and detail through JDATA_NO and HDATA_NO
            ' instead of DATA_NO.
            TestEnv.Exec("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @p0 AND JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D22_HTU_BD WHERE KAISYA_CD = @p0 AND HDATA_NO IN (SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1)", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Captions from clbKoumoku for a sales slip, in the column order of the test files; the
        ''' files' own header lines use different names such as 数量.
        ''' </summary>
        Private Shared ReadOnly SalesColumns() As String = {"売上日", "得意先コード", "開始日", "商品コード", "倉庫コード", "売上数量", "売上単価"}

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Called only for the FK01 globals, among them the exe folder; this test builds no
            ' screen in its own process.
            C22Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_C22.exe")
            ' Terminal T22's row is cleared first, so only a row written by the launched process
            ' can satisfy the poll.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T22'", TestEnv.KaiCd)
            ' The arguments are the company, the input person, terminal T22 and its terminal name.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T22 PCT22")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 seconds, and leaves the loop as soon as the
                    ' row appears or the process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T22' AND PG_ID = 'C22' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_C22.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed if still running and given up to 10 seconds to exit,
                    ' and its C14_ACTIVE_PG row is removed afterwards as well.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T22'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Kind_ListsItsColumnsWithoutTheHiddenCommonOnes()
            ' Filled inside the UI run and checked after it ends.
            Dim items As New List(Of String)
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Ctl(Of RadioButton)("radSir").Checked = True
                           ' The list is read after a 50 ms pump that follows the change of slip
                           ' kind.
                           Ui.PumpFor(50)
                           For Each it As Object In s.Ctl(Of CheckedListBox)("clbKoumoku").Items
                               items.Add(it.ToString())
                           Next
                       End Using
                   End Sub)
            ' With automatic numbering (db/data.sql) the slip number is no column of the file.
            Assert.Equal("仕入日", items(0))
            Assert.DoesNotContain("伝票No", items)
            Assert.Contains("仕入金額", items)
            ' 部課ｺｰﾄﾞ stands in for the common columns that the list leaves out.
            Assert.DoesNotContain("部課ｺｰﾄﾞ", items)
        End Sub

        <Fact>
        Public Sub Import_MakesASalesSlipOfTheFilesLines()
            C22Screen.Init()
            ' Clears imported slips first, so the query below sees only this file's lines.
            ClearImported()
            ' The first line is a header; the two data lines that follow are 3 × 100 and 2 × 500.
            Dim f As String = C22Screen.WriteFile("uri.csv", "売上日,得意先コード,開始日,商品コード,倉庫コード,数量,単価", "20261210,D11001,20261210,A0001,0001,3,100", "20261210,D11001,20261210,A0002,0001,2,500")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radUri", SalesColumns)
                           msgs = s.Import(f)
                       End Using
                   End Sub)
            Assert.True(msgs.Contains("データを取り込みました"), msgs)
            ' Ordered by MEI_SEQ, so the first detail row is the file's first data line.
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.TANKA, B.KIN FROM D11_URI_HD H JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.IMPORT_FL = 1 ORDER BY B.MEI_SEQ", TestEnv.KaiCd)
            Assert.True(bd.Rows.Count >= 2, bd.Rows.Count.ToString())
            Assert.Equal("A0001", CStr(bd.Rows(0)("HIN_CD")))
            ' KIN is quantity times unit price: 3 × 100 = 300.
            Assert.Equal(300D, CDec(bd.Rows(0)("KIN")))
        End Sub

        <Fact>
        Public Sub Import_MakesAnOrderSlip()
            C22Screen.Init()
            Dim f As String = C22Screen.WriteFile("jyu.csv", "受注日,得意先コード,開始日,配達日,商品コード,倉庫コード,数量,単価", "20261210,D11001,20261212,20261212,R0001,0001,2,1000")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           ' The captions must follow the file's column order: order date,
                           ' customer, start, delivery date, item, warehouse, quantity, price.
                           s.Choose("radJyu", "受注日", "得意先コード", "開始日", "配達日", "商品コード", "倉庫コード", "受注数量", "受注単価")
                           msgs = s.Import(f)
                       End Using
                   End Sub)
            Assert.True(msgs.Contains("データを取り込みました"), msgs)
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR FROM D06_JYU_HD H JOIN D07_JYU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO WHERE H.KAISYA_CD = @p0 AND H.IMPORT_FL = 1", TestEnv.KaiCd)
            Assert.Equal("R0001", CStr(bd.Rows(0)("HIN_CD")))
            ' SUR 2 is taken straight from the file's quantity column.
            Assert.Equal(2D, CDec(bd.Rows(0)("SUR")))
        End Sub

        <Fact>
        Public Sub Import_MakesAPurchaseOrderSlip()
            C22Screen.Init()
            ' One purchase order line of 4 pieces at 350.
            Dim f As String = C22Screen.WriteFile("htu.csv", "発注日,仕入先コード,開始日,商品コード,倉庫コード,数量,単価", "20261210,F32S01,20261212,A0002,0001,4,350")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radHtu", "発注日", "仕入先コード", "開始日", "商品コード", "倉庫コード", "発注数量", "発注単価")
                           msgs = s.Import(f)
                       End Using
                   End Sub)
            Assert.True(msgs.Contains("データを取り込みました"), msgs)
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.KIN FROM D21_HTU_HD H JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO WHERE H.KAISYA_CD = @p0 AND H.IMPORT_FL = 1 ORDER BY B.HMEI_SEQ", TestEnv.KaiCd)
            Assert.Equal("A0002", CStr(bd.Rows(0)("HIN_CD")))
            ' The amount is computed from quantity and price: 4 × 350 = 1400.
            Assert.Equal(1400D, CDec(bd.Rows(0)("KIN")))
        End Sub

        <Fact>
        Public Sub Import_MakesAPurchaseSlip()
            C22Screen.Init()
            ' This file gives an amount instead of a unit price: 10 pieces for 3500.
            Dim f As String = C22Screen.WriteFile("sir.csv", "仕入日,仕入先コード,開始日,商品コード,倉庫コード,数量,金額", "20261210,F32S01,20261210,A0002,0001,10,3500")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radSir", "仕入日", "仕入先コード", "開始日", "商品コード", "倉庫コード", "仕入数量", "仕入金額")
                           msgs = s.Import(f)
                       End Using
                   End Sub)
            Assert.True(msgs.Contains("データを取り込みました"), msgs)
            Dim bd As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.KIN FROM D31_SIR_HD H JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.IMPORT_FL = 1 ORDER BY B.MEI_SEQ", TestEnv.KaiCd)
            Assert.Equal("A0002", CStr(bd.Rows(0)("HIN_CD")))
            ' The stored amount is the file's 3500, unchanged.
            Assert.Equal(3500D, CDec(bd.Rows(0)("KIN")))
        End Sub

        <Fact>
        Public Sub BulkDelete_RemovesTheImportedSalesSlipsAndThenFindsNone()
            C22Screen.Init()
            Dim f As String = C22Screen.WriteFile("uri2.csv", "売上日,得意先コード,開始日,商品コード,倉庫コード,数量,単価", "20261211,D11001,20261211,A0001,0001,1,100")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radUri", SalesColumns)
                           ' The import messages are not checked here; the header count on the
                           ' next line shows that the import worked.
                           s.Import(f)
                           Assert.Equal(1, TestEnv.Query("SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd).Rows.Count)
                           ' F9 is pressed twice, answered Yes each time; the first press deletes
                           ' and the second finds nothing, and both message sets end up in msgs.
                           msgs = s.Key(Keys.F9, DialogResult.Yes)
                           msgs &= " // " & s.Key(Keys.F9, DialogResult.Yes)
                       End Using
                   End Sub)
            Assert.Equal(0, TestEnv.Query("SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd).Rows.Count)
            Assert.Contains("売上伝票を一括削除しました。", msgs)
            Assert.Contains("指定した条件に一致する一括削除対象の売上伝票が存在しません。", msgs)
        End Sub

        <Fact>
        Public Sub Import_RefusesAFileWithoutDataANonNumericQuantityAndABad伝区()
            C22Screen.Init()
            ' This file has a header line only, with no data lines.
            Dim empty As String = C22Screen.WriteFile("empty.csv", "売上日,得意先コード,開始日,商品コード,倉庫コード,数量,単価")
            Dim bad As String = C22Screen.WriteFile("bad.csv", "売上日,得意先コード,開始日,商品コード,倉庫コード,数量,伝区,単価", "20261210,D11001,20261210,A0001,0001,abc,510,100", "20261210,D11001,20261210,A0001,0001,1,999,100")
            Dim msgs1 As String = "", msgs2 As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radUri", SalesColumns)
                           msgs1 = s.Import(empty)
                           ' Chosen again so that 伝区コード is the seventh column, matching the layout
                           ' of the bad file.
                           s.Choose("radUri", "売上日", "得意先コード", "開始日", "商品コード", "倉庫コード", "売上数量", "伝区コード", "売上単価")
                           msgs2 = s.Import(bad)
                       End Using
                   End Sub)
            Assert.Contains("指定されたファイルには、有効な取込データがありません。", msgs1)
            Assert.Contains("取込データにエラーがありました。", msgs2)
            ' Joins every C22_ErrLog_ file in the log folder, oldest first, read as code page 932,
            ' so the messages are found whichever file holds them.
            Dim log As String = String.Join(vbLf, Directory.GetFiles(FK01.gstrMyLogDirNm, "C22_ErrLog_*").OrderBy(Function(x) File.GetLastWriteTime(x)).Select(Function(x) File.ReadAllText(x, Text.Encoding.GetEncoding(932))).ToArray())
            Assert.Contains("2行目：数量が数値ではないため、インポートできません。", log)
            Assert.Contains("3行目：伝区コードが不正です。", log)
            Assert.DoesNotContain("2行目：伝区コードが不正です。", log)
            ' No sales header is imported when the file has errors.
            Assert.Equal(0, TestEnv.Query("SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd).Rows.Count)
        End Sub

        <Fact>
        Public Sub Import_PurchaseOrderWithAnAmountAndNoQuantity_FlagsTheRow()
            C22Screen.Init()
            ' The quantity is empty and the amount is 1400, so no unit price can be derived from
            ' them.
            Dim f As String = C22Screen.WriteFile("htu0.csv", "発注日,仕入先コード,開始日,商品コード,倉庫コード,数量,金額", "20261210,F32S01,20261212,A0002,0001,,1400")
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New C22Screen
                           s.Choose("radHtu", "発注日", "仕入先コード", "開始日", "商品コード", "倉庫コード", "発注数量", "発注金額")
                           msgs = s.Import(f)
                       End Using
                   End Sub)
            Assert.Contains("取込データにエラーがありました。", msgs)
            Dim log As String = String.Join(vbLf, Directory.GetFiles(FK01.gstrMyLogDirNm, "C22_ErrLog_*").OrderBy(Function(x) File.GetLastWriteTime(x)).Select(Function(x) File.ReadAllText(x, Text.Encoding.GetEncoding(932))).ToArray())
            Assert.Contains("2行目：数量が0のため、単価を算出できません。", log)
            ' The flagged row produces no purchase order header.
            Assert.Equal(0, TestEnv.Query("SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND IMPORT_FL = 1", TestEnv.KaiCd).Rows.Count)
        End Sub

    End Class

End Namespace
