Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M63

    ''' <summary>
    ''' 請求先残高登録 (M63): the list of the billing customers' balances, the import of a tab-separated
    ''' Shift_JIS file through F8 and FRM_M63_003 as a user fills it, only the ticked items written,
    ''' and the import's checks (no file, no item, a short line, an unknown code, a bad date), after
    ''' which nothing is written.
    ''' </summary>
    <Collection("M63")>
    Public Class M63Tests
        Implements IDisposable

        ''' <summary>
        ''' The globals are captured before the constructor changes them and are restored in
        ''' Dispose.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()
        ''' <summary>
        ''' The import file has a unique name per test object and is deleted in Dispose.
        ''' </summary>
        Private ReadOnly m_file As String = Path.Combine(Path.GetTempPath(), "M63_" & Guid.NewGuid().ToString("N") & ".txt")

        Public Sub New()
            TestEnv.SetStartValues("TM63", "PCM63", "M63", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M63." & Process.GetCurrentProcess().Id))
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_M63.ini")
            ' Any settings file from an earlier test is removed, so the screen starts from its
            ' defaults.
            File.Delete(FK01.gstrMyPgIniFullPath)
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            File.Delete(m_file)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        Private Shared Sub Undo()
            ' All balances of the company are removed, not just the codes used in a test, so each
            ' test starts from an empty table.
            TestEnv.Exec("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TM63'", TestEnv.KaiCd)
        End Sub

        ''' <summary>
        ''' Joins the two dates and two amounts of one customer with single spaces, and formats
        ''' amounts as whole numbers, so 120000 reads as 120000. A date stored empty leaves two
        ''' spaces in a row. The result is an empty string when the customer has no row.
        ''' </summary>
        Private Shared Function Zan(ByVal PI_Cd As String) As String
            Dim t As DataTable = TestEnv.Query("SELECT ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @p0 AND SEQSK_CD = @p1", TestEnv.KaiCd, PI_Cd)
            If t.Rows.Count = 0 Then Return ""
            Return CStr(t.Rows(0)(0)) & " " & CDec(t.Rows(0)(1)).ToString("0") & " " & CStr(t.Rows(0)(2)) & " " & CDec(t.Rows(0)(3)).ToString("0")
        End Function

        ''' <summary>
        ''' Opens the screen, writes PI_Lines into the file, presses F8 and fills the dialog as a user
        ''' does (path, 2行目から, the ticked items), presses 実行 (F5); returns the messages.
        ''' </summary>
        Private Function Import(ByVal PI_Lines() As String, ByVal PI_Header As Boolean, ByVal PI_Items() As String, Optional ByVal PI_Path As String = Nothing) As String
            ' The lines are written in Shift_JIS, the encoding the import reads.
            File.WriteAllLines(m_file, PI_Lines, Text.Encoding.GetEncoding("Shift_JIS"))
            Dim msgs As String = ""
            Ui.Run(Sub()
                       ' Each call opens its own screen and driver, so messages never carry over
                       ' from one call to the next.
                       Using frm As New FRM_M63_001, drv As New ModalDriver
                           frm.Show()
                           Ui.Pump(Function() frm.Visible, 10000, "the screen")
                           ' This script runs when the import dialog appears. It ticks each of the
                           ' four items only when its name is in PI_Items, presses F5 and closes
                           ' the dialog if a refusal left it open, so that F8 can return.
                           drv.When(Of FRM_M63_003)(Sub(f)
                                                         Ui.Find(Of Ctl_GcColorText)(f, "txtFilePath").Text = If(PI_Path, m_file)
                                                         Ui.Find(Of Ctl_ColorCheck)(f, "chkFrom2").Checked = PI_Header
                                                         For Each chk As String In {"chkUrznYmd", "chkUrznKin", "chkSeznYmd", "chkSeznKin"}
                                                             Ui.Find(Of Ctl_ColorCheck)(f, chk).Checked = PI_Items.Contains(chk)
                                                         Next
                                                         Ui.PressKey(f, Keys.F5)
                                                         If f.Visible Then f.Close()
                                                     End Sub)
                           ' F8 opens the dialog that the script above fills in.
                           Ui.PressKey(frm, Keys.F8)
                           ' The pump waits until the dialog script has run, with a limit of
                           ' 20000.
                           Ui.Pump(Function() drv.ScriptsDone, 20000, "the import dialog")
                           drv.Check()
                           msgs = drv.AllMessages()
                           ' After a successful import, the grid must also show T1001 with
                           ' something other than "0" in its fourth column.
                           If PI_Items.Length > 0 AndAlso msgs.Contains("インポートしました") Then
                               Dim grd As DataGridView = Ui.Find(Of DataGridView)(frm, "grdZan")
                               Assert.Contains(grd.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(0).Value) = "T1001" AndAlso CStr(r.Cells(3).Value) <> "0")
                           End If
                       End Using
                   End Sub)
            Return msgs
        End Function

        ''' <summary>
        ''' All four item check boxes, for tests that import every column.
        ''' </summary>
        Private Shared ReadOnly All() As String = {"chkUrznYmd", "chkUrznKin", "chkSeznYmd", "chkSeznKin"}

        <Fact>
        Public Sub Import_WritesTheBalancesAndTheListShowsThem()
            ' The header line is skipped because 2行目から is ticked. The quoted amount is accepted,
            ' and T1002's empty billing fields come back as an empty date and 0.
            Dim msgs As String = Import({"請求先コード" & vbTab & "売掛残高日" & vbTab & "売掛残高" & vbTab & "請求残高日" & vbTab & "請求残高",
                                         "T1001" & vbTab & "20260331" & vbTab & "120000" & vbTab & "20260331" & vbTab & """110000""",
                                         "T1002" & vbTab & "20260315" & vbTab & "-5000" & vbTab & "" & vbTab & ""}, True, All)
            ' Only data lines are counted, so three lines with a header give two.
            Assert.Contains("2行　インポートしました", msgs)
            Assert.Equal("20260399 120000 20260399 110000", Zan("T1001"))
            Assert.Equal("20260315 -5000  0", Zan("T1002"))
        End Sub

        <Fact>
        Public Sub Import_WritesOnlyTheTickedItems()
            ' The existing row shows which columns the import leaves untouched.
            TestEnv.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN) VALUES (@p0, 'T1001', '20251231', 1, '20251231', 2)", TestEnv.KaiCd)
            ' With only the billing items ticked, the date and amount after the code fill those
            ' two items in order, and the receivable columns keep 1 and its date.
            Assert.Contains("1行　インポートしました", Import({"T1001" & vbTab & "20260331" & vbTab & "7000"}, False, {"chkSeznYmd", "chkSeznKin"}))
            Assert.Equal("20251231 1 20260399 7000", Zan("T1001"))
        End Sub

        <Fact>
        Public Sub Import_RefusesBadInputAndWritesNothing()
            ' Each call opens a fresh screen, and each refusal is checked on its own.
            Assert.Contains("指定されたファイルがありません", Import({"T1001"}, False, All, "/nonexistent/zan.txt"))
            Assert.Contains("１つ以上のインポートする項目をチェックONにしてください", Import({"T1001"}, False, {}))
            ' The first line is valid and the second is short. Since nothing is written, the whole
            ' file is checked before any row is saved.
            Assert.Contains("2行目 項目数が足りません", Import({"T1001" & vbTab & "20260331" & vbTab & "1" & vbTab & "20260331" & vbTab & "1", "T1002" & vbTab & "20260331"}, False, All))
            Assert.Contains("請求先コード[NOSUCH]が未登録です", Import({"NOSUCH" & vbTab & "20260331" & vbTab & "1" & vbTab & "20260331" & vbTab & "1"}, False, All))
            Assert.Contains("売掛残高日が日付として正しくありません[20261332]", Import({"T1001" & vbTab & "20261332" & vbTab & "1" & vbTab & "20260331" & vbTab & "1"}, False, All))
            ' After five refused imports, T1001 still has no balance row.
            Assert.Equal("", Zan("T1001"))
        End Sub

    End Class

End Namespace
