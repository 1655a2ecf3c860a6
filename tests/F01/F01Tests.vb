Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F01

    ''' <summary>
    ''' マスタインポート (F01): a small file made by the test, imported through the screen as a user
    ''' fills it (master, file, character code, separator, ID line; 実行 = F5), the rows checked in the
    ''' database and removed again; the column list of each master; the import's checks and its cancel.
    ''' </summary>
    <Collection("F01")>
    Public Class F01Tests
        Implements IDisposable

        ''' <summary>
        ''' The globals are saved when each test instance is made and restored in Dispose. Changes
        ''' such as the login code set by the rights test therefore end with that test.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()
        ''' <summary>
        ''' Each instance writes its own temp file. The "N" GUID format gives 32 hex digits without
        ''' hyphens, so parallel or leftover files never clash.
        ''' </summary>
        Private ReadOnly m_file As String = Path.Combine(Path.GetTempPath(), "F01_" & Guid.NewGuid().ToString("N") & ".txt")

        Public Sub New()
            ' The start values are terminal TF01, PC PCF01 and program F01. The work folder is
            ' named per process id.
            TestEnv.SetStartValues("TF01", "PCF01", "F01", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F01." & Process.GetCurrentProcess().Id))
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo also runs before the test. Rows left by an interrupted run would otherwise turn
            ' the expected "追加" counts into "更新".
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            ' File.Delete does not throw when the file was never written, e.g. when a test failed
            ' before Import.
            File.Delete(m_file)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Every code the tests add to a master starts with F01, so LIKE 'F01%' removes them and
        ''' their log rows and leaves the rows of db/data.sql. The set test uses codes from
        ''' db/data.sql and cleans up in its own Finally.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM MR42_SIRSK_LOG WHERE KAISYA_CD = @p0 AND SIRSK_CD LIKE 'F01%'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM MR52_HIN_LOG WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%'", TestEnv.KaiCd)
            ' The C14_ACTIVE_PG row of terminal TF01 is removed as well. It is the table the F02
            ' start test reads to see that a screen is shown.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TF01'", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Writes PI_Lines into the file (Shift_JIS unless PI_Utf8), opens the screen, fills it as a
        ''' user does and presses 実行 (F5); returns the messages.
        ''' </summary>
        Private Function Import(ByVal PI_Master As Integer, ByVal PI_Lines() As String, Optional ByVal PI_Comma As Boolean = False,
                                Optional ByVal PI_Utf8 As Boolean = False, Optional ByVal PI_IdLine As Integer = 1, Optional ByVal PI_Path As String = Nothing,
                                Optional ByVal PI_Drive As Action(Of ModalDriver) = Nothing) As String
            ' UTF8Encoding(False) writes no byte-order mark, so the first line is read as IDs
            ' exactly as written.
            File.WriteAllLines(m_file, PI_Lines, If(PI_Utf8, New Text.UTF8Encoding(False), Text.Encoding.GetEncoding("Shift_JIS")))
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using frm As New FRM_F01_001, drv As New ModalDriver
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           ' Master indexes, as the messages of the tests show: 0 得意先, 1 仕入先, 2
                           ' 商品, 3 得意先単価, 4 期間単価, 5 構成品.
                           Ui.Find(Of ComboBox)(frm, "cboMaster").SelectedIndex = PI_Master
                           ' The character-code choice must match the encoding the file was
                           ' written in: 0 Shift_JIS, 1 UTF-8.
                           Ui.Find(Of ComboBox)(frm, "cboCharactorCode").SelectedIndex = If(PI_Utf8, 1, 0)
                           ' Separator 0 pairs with lines built by T (tab). Separator 1 pairs with
                           ' comma lines, as the Sirsk test passes with PI_Comma.
                           Ui.Find(Of ComboBox)(frm, "cboSeparator").SelectedIndex = If(PI_Comma, 1, 0)
                           Ui.Find(Of NumericUpDown)(frm, "nudIdLine").Value = PI_IdLine
                           ' If(PI_Path, m_file) falls back only when PI_Path is Nothing.
                           ' BlankPath passes "" so that the empty path reaches the screen.
                           Ui.Find(Of TextBox)(frm, "txtFilePath").Text = If(PI_Path, m_file)
                           ' PI_Drive runs before F5, so the answers and form handlers it sets up
                           ' are ready when the import's dialogs appear.
                           If PI_Drive IsNot Nothing Then PI_Drive(drv)
                           Ui.PressKey(frm, Keys.F5)
                           drv.Check()
                           msgs = drv.AllMessages()
                       End Using
                   End Sub)
            ' msgs is filled inside the lambda and read here only after the screen is disposed.
            Return msgs
        End Function

        Private Shared Function T(ParamArray PI_Cols() As String) As String
            ' T("0", "2") gives "0" & vbTab & "2", a line in the tab-separated layout.
            Return String.Join(vbTab, PI_Cols)
        End Function

        Private Shared Function Row(ByVal PI_Sql As String, ParamArray PI_Values() As Object) As String
            Dim tb As DataTable = TestEnv.Query(PI_Sql, PI_Values)
            ' Rows are joined by " / " and columns by ",". Decimals use "0.##", so 1200.00 shows
            ' as "1200" and 12.5 stays "12.5"; other values are trimmed of padding. No rows gives
            ' "", which the "nothing written" assertions compare against.
            Return String.Join(" / ", tb.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), CStr(v).Trim())))))
        End Function

        ''' <summary>A product of tax class A2 (the one whose tax-inclusive prices the import works out).</summary>
        Private Shared Sub AddProductA2()
            ' F01P1 has sales tax class A2 and the F01 prefix, so Undo removes it and its prices.
            TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, JIGYOU_CD, HIN_SYU_CD, KAZEI_URICD, KAZEI_SIRCD, KNG_HSU_FL, SIYO_KBN, INPMAN) VALUES (@p0, 'F01P1', N'取込単価商品', N'取込単価', '01', '002', 'A2', 'Q2', 0, 1, '9999')", TestEnv.KaiCd)
        End Sub

        ' ---- the jobs: one import per master ----

        <Fact>
        Public Sub Toksk_AddsNewCustomersAndUpdatesAStoredOne()
            ' 60 / 62: 与信常備終了日 / 与信臨時終了日 (yyyyMMdd)
            Dim msgs As String = Import(0, {T("0", "1", "2", "5", "60", "62"), T("F01T1", "ﾄﾘｺﾐｲﾁ", "取込得意先一", "取込一", "20271231", "20270630"), T("F01T2", "ﾄﾘｺﾐﾆ", "取込得意先二", "取込二", "", "")})
            Assert.Contains("追加 2 件、更新 0 件", msgs)
            ' The blank 与信 dates of F01T2 come back empty.
            Assert.Equal("F01T1,ﾄﾘｺﾐｲﾁ,取込得意先一,取込一,20271231,20270630 / F01T2,ﾄﾘｺﾐﾆ,取込得意先二,取込二,,",
                         Row("SELECT TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_RM, YSN_T_DAY, YSN_R_DAY FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%' ORDER BY TOKSK_CD", TestEnv.KaiCd))
            ' The second file names only IDs 0 and 2, so only TOKSK_NM1 changes and TOKSK_RM keeps
            ' 取込一.
            msgs = Import(0, {T("0", "2"), T("F01T1", "取込得意先改")})
            Assert.Contains("追加 0 件、更新 1 件", msgs)
            Assert.Equal("取込得意先改,取込一", Row("SELECT TOKSK_NM1, TOKSK_RM FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'F01T1'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub Sirsk_AddsSuppliersFromACommaSeparatedUtf8File()
            ' The file is comma-separated and UTF-8, with the matching choices on the screen.
            Dim msgs As String = Import(1, {"0,2,5", "F01S1,取込仕入先,取込仕"}, PI_Comma:=True, PI_Utf8:=True)
            Assert.Contains("仕入先マスタのインポートが終了しました", msgs)
            Assert.Contains("追加 1 件、更新 0 件", msgs)
            Assert.Equal("取込仕入先,取込仕", Row("SELECT SIRSK_NM1, SIRSK_RM FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F01S1'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub Hin_AddsProductsWithTheStandardDefaults()
            Dim msgs As String = Import(2, {T("0", "2", "61"), T("F01H1", "取込商品", "個")})
            Assert.Contains("追加 1 件、更新 0 件", msgs)
            ' Columns not in the file take the defaults: tax classes A2/Q2 and product kind 001.
            Assert.Equal("取込商品,個,A2,Q2,001", Row("SELECT HIN_NM, TANI_NM, KAZEI_URICD, KAZEI_SIRCD, HIN_SYU_CD FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'F01H1'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub TokskTnk_AddsAPriceWithItsTaxIncludedTwin()
            AddProductA2()
            Dim msgs As String = Import(3, {T("0", "1", "2"), T("T1001", "F01P1", "1200")})
            Assert.Contains("追加 1 件、更新 0 件", msgs)
            ' The file gives only the net price. The stored tax-included price is 1320, 1.1 times
            ' 1200.
            Assert.Equal("1200,1320", Row("SELECT URI_TNK_NUKI, URI_TNK_KOMI FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T1001' AND HIN_CD = 'F01P1'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub KikanTnk_AddsThePeriodPricesAndTheirUpperLine()
            AddProductA2()
            Dim msgs As String = Import(4, {T("0", "1", "2", "3", "4", "5", "7"), T("F01P1", "1", "1", "3日", "0", "3", "1000"), T("F01P1", "2", "1", "1か月", "1", "0", "3000")})
            Assert.Contains("期間単価マスタのインポートが終了しました", msgs)
            Assert.Equal("1,3日,0,3,1000,1100 / 2,1か月,1,0,3000,3300 / 3,,999,999,0,0",
                         Row("SELECT LINE_NO, KIKAN_NM, TO_MON, TO_DAY, TNK_NUKI, TNK_KOMI FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD = 'F01P1' ORDER BY LINE_NO", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub KikanTnk_AfterAFailedImport_ASecondOneOfAnotherProductSucceeds()
            AddProductA2()
            TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, JIGYOU_CD, HIN_SYU_CD, KAZEI_URICD, KAZEI_SIRCD, KNG_HSU_FL, SIYO_KBN, INPMAN) VALUES (@p0, 'F01P2', N'取込単価商品二', N'取込単価二', '01', '002', 'A2', 'Q2', 0, 1, '9999')", TestEnv.KaiCd)
            ' ID 1 is the line No, left blank in the first file below.
            Dim header As String = T("0", "1", "2", "3", "4", "5", "7")
            ' The first file lacks the line No, so it is refused and rolled back.
            Assert.Contains("が指定されていません", Import(4, {header, T("F01P1", "", "1", "3日", "0", "3", "1000")}))
            Dim msgs As String = Import(4, {header, T("F01P2", "1", "1", "3日", "0", "3", "1000")})
            Assert.Contains("期間単価マスタのインポートが終了しました", msgs)
            Assert.Equal("F01P2,1 / F01P2,2", Row("SELECT HIN_CD, LINE_NO FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%' ORDER BY HIN_CD, LINE_NO", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub KouseiHin_MakesASetOfItsComponents()
            ' S0002, A0001 and A0002 are products of db/data.sql, not F01 codes. Finally undoes
            ' the set even when an assertion fails.
            Try
                Dim msgs As String = Import(5, {T("0", "1", "2"), T("S0002", "A0001", "2"), T("S0002", "A0002", "3")})
                Assert.Contains("構成品マスタのインポートが終了しました", msgs)
                ' Component lines are numbered 1, 2 in file order under the set product.
                Assert.Equal("1,A0001,2 / 2,A0002,3", Row("SELECT LINE_NO, HIN_CD, KOUSEI_SUR FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002' ORDER BY LINE_NO", TestEnv.KaiCd))
                ' Importing components marks the set product with SET_OYAKO_FL 1.
                Assert.Equal("1", Row("SELECT SET_OYAKO_FL FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'S0002'", TestEnv.KaiCd))
            Finally
                TestEnv.Exec("DELETE FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002'", TestEnv.KaiCd)
                ' SET_OYAKO_FL goes back to 0 only for S0002. CNTER is reset on all three
                ' products.
                TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = CASE HIN_CD WHEN 'S0002' THEN 0 ELSE SET_OYAKO_FL END, CNTER = 0 WHERE KAISYA_CD = @p0 AND HIN_CD IN ('S0002', 'A0001', 'A0002')", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub KouseiHin_QuotedFields_StillMakeOneSet()
            Try
                ' The quotes around the codes are stripped, so both lines join one set S0002 with
                ' components A0001 and A0002.
                Dim msgs As String = Import(5, {T("0", "1", "2"), T("""S0002""", """A0001""", "2"), T("""S0002""", """A0002""", "3")})
                Assert.Contains("構成品マスタのインポートが終了しました", msgs)
                Assert.Equal("1,A0001,2 / 2,A0002,3", Row("SELECT LINE_NO, HIN_CD, KOUSEI_SUR FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002' ORDER BY LINE_NO", TestEnv.KaiCd))
            Finally
                TestEnv.Exec("DELETE FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0002'", TestEnv.KaiCd)
                TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = CASE HIN_CD WHEN 'S0002' THEN 0 ELSE SET_OYAKO_FL END, CNTER = 0 WHERE KAISYA_CD = @p0 AND HIN_CD IN ('S0002', 'A0001', 'A0002')", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub TokskTnk_AFieldOfOneQuote_IsNamedAsEmpty()
            AddProductA2()
            Dim msgs As String = Import(3, {T("0", "1", "2"), T("T1001", """", "1200")})
            Assert.Contains("2行目", msgs)
            Assert.Contains("が指定されていません", msgs)
            Assert.Equal("", Row("SELECT HIN_CD FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD LIKE 'F01%'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub ColumnList_ShowsTheChosenMastersColumnsWithTheirIds()
            Ui.Run(Sub()
                       Using frm As New FRM_F01_001, drv As New ModalDriver
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           Dim lvw As ListView = Ui.Find(Of ListView)(frm, "lvwItem")
                           Dim cbo As ComboBox = Ui.Find(Of ComboBox)(frm, "cboMaster")
                           ' 得意先 first: its code (ID 0) is not offered, the kana name is ID 1.
                           Assert.Equal("得意先カナ名", lvw.Items(0).Text)
                           Assert.Equal("1", lvw.Items(0).SubItems(1).Text)
                           Assert.DoesNotContain(lvw.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems(1).Text = "0")
                           cbo.SelectedIndex = 3
                           ' For the customer prices (index 3) the list is exactly the four price
                           ' columns, IDs 2 to 5.
                           Assert.Equal("[販売]売上単価(税抜),[販売]売上単価(税込),[ﾚﾝﾀﾙ]売上単価(税抜),[ﾚﾝﾀﾙ]売上単価(税込)", String.Join(",", lvw.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text)))
                           Assert.Equal("2,3,4,5", String.Join(",", lvw.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text)))
                           cbo.SelectedIndex = 4
                           Assert.Equal("期間名", lvw.Items(0).Text)
                           cbo.SelectedIndex = 2
                           ' The product master offers 単位 as ID 61, the ID the Hin test's file
                           ' uses.
                           Assert.Contains(lvw.Items.Cast(Of ListViewItem)(), Function(i) i.Text = "単位" AndAlso i.SubItems(1).Text = "61")
                           ' 構成品 has no list in the module: only its code IDs are named.
                           cbo.SelectedIndex = 5
                           Assert.Equal(0, lvw.Items.Count)
                           ' With no column list, lblKey names the component code with its ID 1.
                           Assert.Contains("1:構成商品コード", Ui.Find(Of Label)(frm, "lblKey").Text)
                           drv.Check()
                       End Using
                   End Sub)
        End Sub

        ' ---- the rules and error paths ----

        <Fact>
        Public Sub BlankPath_IsRefusedBeforeAnythingIsRead()
            ' The empty path is refused with a message that names the chosen master.
            Assert.Contains("得意先マスタインポートのファイルパスが指定されていません", Import(0, {T("0", "2")}, PI_Path:=""))
            Assert.Contains("構成品マスタインポートのファイルパスが指定されていません", Import(5, {T("0", "1", "2")}, PI_Path:=""))
        End Sub

        <Fact>
        Public Sub ShortLine_StopsTheImportAndWritesNothing()
            ' The third line has two fields against three IDs.
            Dim msgs As String = Import(0, {T("0", "2", "5"), T("F01T1", "取込得意先一", "取込一"), T("F01T2", "取込得意先二")})
            ' The line number and the reason are separated by vbCrLf.
            Assert.Contains("3行目" & vbCrLf & "ファイルの項目数が足りません", msgs)
            Assert.DoesNotContain("インポートが終了しました", msgs)
            ' One transaction: the good first line is rolled back with the rest.
            Assert.Equal("", Row("SELECT TOKSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%'", TestEnv.KaiCd))
            ' The set import words the same fault differently.
            Assert.Contains("項目ID行で指定している項目数よりデータ行の項目数が少ないです", Import(5, {T("0", "1", "2"), T("S0002", "A0001")}))
        End Sub

        <Fact>
        Public Sub BlankCodeOrUnknownCode_IsNamedWithItsLine()
            Dim msgs As String = Import(1, {T("0", "2"), T("", "名前だけ")})
            Assert.Contains("2行目", msgs)
            Assert.Contains("が指定されていません", msgs)
            msgs = Import(3, {T("0", "1", "2"), T("T1001", "F01XX", "100")})
            Assert.Contains("2行目", msgs)
            Assert.Equal("", Row("SELECT HIN_CD FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD = 'F01XX'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub WithoutAddAndEditRights_TheImportIsRefused()
            ' User F0T1 gets a rights row with KYOKA_KBN 0 for M52. The message shows that the
            ' product register's add/change rights are then missing.
            TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES (@p0, 'F0T1', 'M52', 0)", TestEnv.KaiCd)
            Try
                ' The login is switched to F0T1. Dispose restores it through RestoreGlobals.
                FK01.gstrInpMan = "F0T1"
                Dim msgs As String = Import(2, {T("0", "2"), T("F01H1", "取込商品")})
                Assert.Contains("商品登録の追加、変更権限がありません", msgs)
                Assert.Equal("", Row("SELECT HIN_CD FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'F01H1'", TestEnv.KaiCd))
            Finally
                TestEnv.Exec("DELETE FROM M30_KENGEN WHERE KAISYA_CD = @p0 AND TAN_CD = 'F0T1'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub IdLine_TheDataFollowsIt_AndABadOneIsNamed()
            ' A title line above the ID line (ID line = 2): the data starts on line 3.
            Dim msgs As String = Import(0, {"得意先の取込", T("0", "2"), T("F01T1", "取込得意先一")}, PI_IdLine:=2)
            Assert.Contains("追加 1 件、更新 0 件", msgs)
            Assert.Contains("項目ID行（5行目）がファイルにありません", Import(0, {T("0", "2"), T("F01T2", "取込得意先二")}, PI_IdLine:=5))
            ' IDs that are not numbers are refused.
            Assert.Contains("項目ID行に数値でない項目IDがあります", Import(0, {T("得意先コード", "得意先名"), T("F01T2", "取込得意先二")}))
            ' Only the first import's F01T1 exists, so neither refused file wrote a row.
            Assert.Equal("F01T1", Row("SELECT TOKSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%'", TestEnv.KaiCd))
        End Sub

        <Fact>
        Public Sub Cancel_StopsTheImportAndRollsItBack()
            Dim lines As New List(Of String) From {T("0", "2")}
            ' 400 customers, F01C001 to F01C400, give the run enough lines to be cancelled while
            ' it works.
            For n As Integer = 1 To 400
                lines.Add(T("F01C" & n.ToString("000"), "中止得意先" & n))
            Next
            Dim msgs As String = Import(0, lines.ToArray(), PI_Drive:=Sub(drv)
                                                                         ' The Yes answer and the handler that clicks
                                                                         ' btnCancel on FRM_COM09_001 are both set before F5
                                                                         ' is pressed.
                                                                         drv.Answer(DialogResult.Yes)
                                                                         drv.When(Of FRM_COM09_001)(Sub(f) Ui.ClickControl(Ui.Find(Of Button)(f, "btnCancel")))
                                                                     End Sub)
            Assert.Contains("処理を中止しました。", msgs)
            ' After the cancel, none of the 400 customers remain.
            Assert.Equal("", Row("SELECT TOKSK_CD FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD LIKE 'F01%'", TestEnv.KaiCd))
        End Sub

    End Class

End Namespace
