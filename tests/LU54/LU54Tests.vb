Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace LU54

    ''' <summary>
    ''' 伝票リレー一覧表 (LU54) on the rows of db/data.sql: order 7901 of 2025/05/10 (line 1: 10 pens,
    ''' line 2: 5 packs of paper), its sales 7901 (6 of line 1) and 7902 (4 of line 1, line 2), the
    ''' purchase order 7901 for line 2 and its purchase 7901.
    ''' </summary>
    Public NotInheritable Class LU54Screen
        Inherits ListScreen(Of FRM_LU54_001)

        Public Shared Sub Init()
            SetUp("LU54", "受発注状況一覧表")
        End Sub

        ''' <summary>
        ''' Defaults to True. The drill-down test passes False because it runs Init itself before it
        ''' points gstrExeDirNm at its own folder.
        ''' </summary>
        Public Sub New(Optional ByVal PI_Init As Boolean = True)
            MyBase.New("LU54", "受発注状況一覧表", PI_Init)
        End Sub

        ''' <summary>The base slip kind (受注 / 売上 / 発注 / 仕入) and the slip-date range as the user sets them.</summary>
        Public Sub Conditions(ByVal PI_Radio As String, ByVal PI_Fr As String, ByVal PI_To As String)
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Control)("txtDenYmdFr").Text = PI_Fr
            Ctl(Of Control)("txtDenYmdTo").Text = PI_To
        End Sub

        ''' <summary>The relay boxes ticked (受注, 売上, 発注, 仕入).</summary>
        Public Sub Relays(ByVal PI_Jyu As Boolean, ByVal PI_Uri As Boolean, ByVal PI_Htu As Boolean, ByVal PI_Sir As Boolean)
            Ctl(Of CheckBox)("chkJyu").Checked = PI_Jyu
            Ctl(Of CheckBox)("chkUri").Checked = PI_Uri
            Ctl(Of CheckBox)("chkHtu").Checked = PI_Htu
            Ctl(Of CheckBox)("chkSir").Checked = PI_Sir
        End Sub

        ''' <summary>集計 (F1): each grid row as "base slip-line > 受注 > 売上 > 発注 > 仕入" (slip-line of each side).</summary>
        Public Function Search() As String
            Ctl(Of Button)("btnSearch").PerformClick()
            Ui.PumpFor(100)
            Return Rows()
        End Function

        Public Function Rows() As String
            Dim parts As New List(Of String)
            ' When nothing is listed, Rows returns "", so a refused or empty search compares equal
            ' to "".
            If Not Listed Then Return ""
            For r As Integer = 0 To Sheet.RowCount - 1
                Dim row As New List(Of String)
                ' Each grid row has five sides, whose slip-No columns start nine apart: 2 for the
                ' base line, then 受注 (11), 売上 (20), 発注 (29) and 仕入 (38). The column after each
                ' slip No holds its line No.
                For Each c As Integer In New Integer() {2, 11, 20, 29, 38}
                    ' An empty slip cell adds an empty part with no "-", so a side without a slip
                    ' shows as two ">" in a row. For example, 7901 in column 20 and 1 in column 21
                    ' give "7901-1".
                    row.Add(Sheet.Cells(r, c).Text & If(Sheet.Cells(r, c).Text = "", "", "-" & Sheet.Cells(r, c + 1).Text))
                Next
                parts.Add(String.Join(">", row))
            Next
            Return String.Join(" | ", parts)
        End Function

    End Class

    ''' <summary>伝票リレー一覧表 (LU54): one test per job, driven as a user drives it, then the checks before a search.</summary>
    <Collection("LU54")>
    Public Class LU54Tests

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ListPrograms.AssertStartsFromTheMenu("LU54", "ML54")
        End Sub

        <Fact>
        Public Sub Search_ListsTheSlipsThatRelayFromEachBaseLine()
            Ui.Run(Sub()
                       Using s As New LU54Screen
                           ' Orders: each line with the sales made from it and the purchase order placed for it.
                           s.Conditions("radJyu", "20250501", "20250531")
                           s.Relays(False, True, True, False)
                           Assert.Equal("7901-1>>7901-1>> | >>7902-1>> | 7901-2>>7902-2>7901-1>", s.Search())
                           ' What is left to sell of each order line.
                           Assert.Equal("0", s.Sheet.Cells(0, 8).Text)
                           ' Purchases: the order, sale and purchase order that the line stands on.
                           s.Conditions("radSir", "20250501", "20250531")
                           s.Relays(True, True, True, False)
                           Assert.Equal("7901-1>7901-2>7902-2>7901-1>", s.Search())
                           ' Sales by number: 7902 only, with its order lines and, through them, the purchase.
                           s.Conditions("radUri", "20250501", "20250531")
                           s.Relays(True, False, False, True)
                           s.Ctl(Of Control)("txtDenNoFr").Text = "7902"
                           s.Ctl(Of Control)("txtDenNoTo").Text = "7902"
                           Assert.Equal("7902-1>7901-1>>> | 7902-2>7901-2>>>7901-1", s.Search())
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' The search leaves a 集計 entry in the operation log under this program
                           ' and terminal.
                           Assert.True(TestEnv.Query("SELECT 1 FROM C16_OPERATION_LOG WHERE PG_ID = 'LU54' AND TANMATU = 'TLU54' AND SYORI = @p0", "集計").Rows.Count > 0)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub DrillDown_StartsTheSlipProgramOfTheColumnByItsBuiltName()
            Dim exeDir As String = ListPrograms.SlipProgram("FkHb_D11.exe")
            ' The return value is not kept. The 発注 drill-down below still reads its arguments from
            ' exeDir.
            ListPrograms.SlipProgram("FkHb_D21.exe")
            Ui.Run(Sub()
                       ' Setup runs first, then gstrExeDirNm is redirected, and only then is the
                       ' screen built, with False so that setup is not repeated.
                       LU54Screen.Init()
                       Dim binDir As String = FK01.gstrExeDirNm
                       FK01.gstrExeDirNm = exeDir
                       Try
                           Using s As New LU54Screen(False)
                               s.Conditions("radJyu", "20250501", "20250531")
                               s.Relays(False, True, True, False)
                               s.Search()
                               ' Clears this terminal's registrations, so the count of one for D11
                               ' below comes from the double-click alone.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU54'", TestEnv.KaiCd)
                               ' A sale on the second row: 売上入力 on its slip (DATA_NO 79002).
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 1, 20, 0, 0, MouseButtons.Left, False, False))
                               Assert.Equal("0001 9999 TLU54 PCLU54 0 即時修正 79002", ListPrograms.SlipProgramArgs(exeDir))
                               Assert.Equal(1, TestEnv.Query("SELECT PG_ID FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU54' AND PG_ID = 'D11'", TestEnv.KaiCd).Rows.Count)
                               ' The purchase order on the third row: 発注入力 started as FkHb_D21.exe.
                               File.Delete(Path.Combine(exeDir, "args.txt"))
                               ' Moving FkHb_D11.exe aside means any args.txt written after the
                               ' delete above can only come from FkHb_D21.exe. Finally puts the
                               ' file back for the 売上 click that follows.
                               File.Move(Path.Combine(exeDir, "FkHb_D11.exe"), Path.Combine(exeDir, "FkHb_D11.off"))
                               Try
                                   Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 2, 29, 0, 0, MouseButtons.Left, False, False))
                                   Assert.Equal("0001 9999 TLU54 PCLU54 0 即時修正 79001", ListPrograms.SlipProgramArgs(exeDir))
                               Finally
                                   File.Move(Path.Combine(exeDir, "FkHb_D11.off"), Path.Combine(exeDir, "FkHb_D11.exe"))
                               End Try
                               ' 売上入力 already open on this terminal: said so.
                               TestEnv.Exec("UPDATE C14_ACTIVE_PG SET HWND = 1 WHERE KAISYA_CD = @p0 AND TANID = 'TLU54' AND PG_ID = 'D11'", TestEnv.KaiCd)
                               ' Column 20 on the first row is again a sale. With the D11 row
                               ' marked by the UPDATE above, the screen reports that 売上入力 is
                               ' already open.
                               Ui.CallPrivate(s.Form, "spdMain_CellDoubleClick", s.Form, New FarPoint.Win.Spread.CellClickEventArgs(Nothing, 0, 20, 0, 0, MouseButtons.Left, False, False))
                               Assert.Equal("売上入力は表示中です。先に閉じてください", s.Driver.AllMessages())
                           End Using
                       Finally
                           ' Runs whether or not an assertion failed, so the registrations and the
                           ' program folder do not carry over into other tests.
                           TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TLU54'", TestEnv.KaiCd)
                           FK01.gstrExeDirNm = binDir
                       End Try
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WritesTheListAsShown()
            Ui.Run(Sub()
                       Using s As New LU54Screen
                           s.Conditions("radJyu", "20250501", "20250531")
                           s.Relays(False, True, False, False)
                           s.Search()
                           ' A fresh GUID in the name keeps each run from finding an earlier run's
                           ' workbook.
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "リレー_" & Guid.NewGuid().ToString("N") & ".xlsx")
                           ' The export is started with the F11 key on the form. The save dialog
                           ' is answered with outPath.
                           ListPrograms.WithSaveDialog(outPath, Sub() Ui.PressKey(s.Form, Keys.F11))
                           s.Driver.Check()
                           ' The screen's messages become the failure text if no file was written.
                           Assert.True(File.Exists(outPath), s.Driver.AllMessages())
                           Using pkg As New ExcelPackage(New FileInfo(outPath))
                               Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                               Dim all As New List(Of String)
                               ' Flattens every used cell's text, so the checks do not depend on
                               ' where the list starts on the sheet.
                               For r As Integer = 1 To ws.Dimension.End.Row
                                   For c As Integer = 1 To ws.Dimension.End.Column
                                       all.Add(ws.Cells(r, c).Text)
                                   Next
                               Next
                               Assert.Contains("7902", all)
                               ' Only 売上 is ticked, yet both the sale No and the customer name
                               ' reach the workbook.
                               Assert.Contains("リレー建設", all)
                           End Using
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Search_RefusesNoRelayAndReversedRanges()
            Ui.Run(Sub()
                       Using s As New LU54Screen
                           s.Conditions("radJyu", "20250501", "20250531")
                           s.Relays(False, False, False, False)
                           ' No relay box is ticked, so the search is refused and the grid stays
                           ' empty.
                           Assert.Equal("", s.Search())
                           s.Relays(False, True, False, False)
                           s.Ctl(Of Control)("txtDenNoFr").Text = "7902"
                           s.Ctl(Of Control)("txtDenNoTo").Text = "7901"
                           Assert.Equal("", s.Search())
                           ' Clearing the slip-No range leaves the reversed date range at 310 as
                           ' the only fault for the third search.
                           s.Ctl(Of Control)("txtDenNoFr").Text = ""
                           s.Ctl(Of Control)("txtDenNoTo").Text = ""
                           s.Conditions("radJyu", "20250531", "20250501")
                           Assert.Equal("", s.Search())
                           ' The three refusals add their messages in order, joined by " / ".
                           Assert.Equal("リレー表示はどれか１つ以上チェックを付けてください / 伝票Noの範囲指定が不正です / 伝票日付の範囲指定が不正です", s.Driver.AllMessages())
                           ' After the refusals the form is still enabled, so the user can correct
                           ' the conditions.
                           Assert.True(s.Form.Enabled)
                           ' Nothing in the range: said so.
                           s.Conditions("radJyu", "20200101", "20200131")
                           Assert.Equal("", s.Search())
                           ' EndsWith, because the earlier refusal messages are still in the list.
                           Assert.EndsWith("集計結果は０件でした。", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub BaseKind_SwitchesTheRelayBoxesAndTheCodeBoxes()
            Ui.Run(Sub()
                       Using s As New LU54Screen
                           ' Choosing 発注 as the base renames the slip-No title, ticks 受注 and 仕入,
                           ' disables 売上 and makes the customer code read-only.
                           s.Ctl(Of RadioButton)("radHtu").Checked = True
                           Assert.Equal("発注No", s.Ctl(Of Label)("lblDenNo_Title").Text)
                           Assert.True(s.Ctl(Of CheckBox)("chkJyu").Checked AndAlso s.Ctl(Of CheckBox)("chkSir").Checked)
                           Assert.False(s.Ctl(Of CheckBox)("chkUri").Enabled)
                           Assert.True(CType(s.Ctl(Of Control)("txtTokskCd"), Object).ReadOnly)
                           ' Going back to 売上 makes the customer code editable again.
                           s.Ctl(Of RadioButton)("radUri").Checked = True
                           Assert.Equal("売上No", s.Ctl(Of Label)("lblDenNo_Title").Text)
                           Assert.False(CType(s.Ctl(Of Control)("txtTokskCd"), Object).ReadOnly)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
