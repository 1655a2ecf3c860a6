Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M21

    ''' <summary>
    ''' 補助分類登録 (M21), the branches that M21JobTests leaves: 地区 with its staff, 商品分類 under
    ''' a parent code, a changed name (F5 update), a code twice in the list, switching masters with
    ''' unregistered input, and F10 without its template. Rows of db/data.sql are read; the rows a
    ''' test writes (codes 9x) are taken away again.
    ''' </summary>
    <Collection("M21")>
    Public Class M21RuleTests
        Implements IDisposable

        ''' <summary>
        ''' Drives the M21 screen through M21Screen on the test's UI thread and checks both what its
        ''' sheet shows and what reaches M31_TOKSK_BNR. The globals are snapshotted when xUnit
        ''' builds each test instance and restored in Dispose. Dispose first deletes the company's
        ''' codes beginning with 9, so every test starts from the seeded rows. Stored values are
        ''' read straight from the table through TokskBnrNm and TestEnv.Query, so a name the sheet
        ''' shows but that was never written fails the test.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        ''' <summary>
        ''' Runs after each test. LIKE '9%' covers the seeded code 91 and also a 93 that was wrongly
        ''' written.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            TestEnv.Exec("DELETE FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD LIKE '9%'", TestEnv.KaiCd)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Gives the stored name for one code of the current company, or Nothing when there is no
        ''' row, so Assert.Null can show that a refused code was never written.
        ''' </summary>
        Private Shared Function TokskBnrNm(ByVal PI_Cd As String) As String
            Dim dt As DataTable = TestEnv.Query("SELECT TOKSK_BNR_NM FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD = @p1", TestEnv.KaiCd, PI_Cd)
            Return If(dt.Rows.Count = 0, Nothing, CStr(dt.Rows(0)(0)))
        End Function

        <Fact>
        Public Sub Region_ShowsTheStaffOfEachArea()
            ' Switching to the DeliveryRadio master lists areas. Row 01 carries its name in column
            ' 3 and its staff code and staff name in columns 4 and 5.
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Pick("DeliveryRadio")
                           Dim r As Integer = s.RowOf("01")
                           Assert.Equal("市内", s.Sheet.Cells(r, 3).Text)
                           Assert.Equal("9999", s.Sheet.Cells(r, 4).Text)
                           Assert.Equal("管理者", s.Sheet.Cells(r, 5).Text)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PickMaster_ItemClass2_ShowsTheClassesUnderTheGivenParent()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Pick("ItemBannerRadio2")
                           Assert.False(Ui.OwnVisible(s.Ctl(Of Control)("spdMaster")))
                           ' 表示 without the parent code says so
                           s.Ctl(Of Button)("DisplayButton").PerformClick()
                           s.WaitIdle()
                           ' The expected text is built from FK01.gstrHIN_BNR1 at run time, not
                           ' from a fixed label.
                           Assert.Equal(FK01.gstrHIN_BNR1 & "を入力して下さい。", s.Driver.AllMessages())
                           ' With parent code 01 given, the second press shows the sheet, and code
                           ' 01 under that parent reads 筆記具.
                           s.Ctl(Of Control)("txtHinBnrCd1").Text = "01"
                           s.Ctl(Of Button)("DisplayButton").PerformClick()
                           s.WaitIdle()
                           Assert.True(Ui.OwnVisible(s.Ctl(Of Control)("spdMaster")))
                           Assert.Equal("筆記具", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Register_AChangedName_IsWrittenAndCounted()
            ' Seeds code 91 directly, so the test edits an existing row. The insert leaves CNTER
            ' to the table; after one F5 the test expects it to read 1.
            TestEnv.Exec("INSERT INTO M31_TOKSK_BNR (KAISYA_CD, TOKSK_BNR_CD, TOKSK_BNR_NM, INPMAN) VALUES (@p0, '91', @p1, '9999')", TestEnv.KaiCd, "試験分類")
            Ui.Run(Sub()
                       Using s As New M21Screen
                           ' Column 3 is the name. It is typed through the form's own editor, and
                           ' F5 then writes it.
                           s.Type(s.RowOf("91"), 3, "改名分類")
                           s.PressF(5)
                           Assert.Equal("改名分類", TokskBnrNm("91"))
                           Assert.Equal(1, CInt(TestEnv.Query("SELECT CNTER FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD = '91'", TestEnv.KaiCd).Rows(0)(0)))
                           Assert.Equal("改名分類", s.Sheet.Cells(s.RowOf("91"), 3).Text)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Register_ANewCodeTwiceInTheList_IsRefused()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           ' NewRow is the blank last row. The test expects a fresh blank row
                           ' after a code is entered, so the name goes into NewRow - 1, the row
                           ' just filled. Doing this twice leaves code 93 on two new rows.
                           s.Type(s.NewRow, 2, "93")
                           s.Type(s.NewRow - 1, 3, "重複")
                           s.Type(s.NewRow, 2, "93")
                           s.Type(s.NewRow - 1, 3, "重複")
                           s.PressF(5)
                           ' StartsWith lets further text follow the message. The duplicate stops
                           ' the whole write, so no 93 row is stored.
                           Assert.StartsWith("指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。", s.Driver.AllMessages())
                           Assert.Null(TokskBnrNm("93"))
                           ' the editor waits on the second code
                           Assert.Same(s.Ctl(Of Control)("txtItiranCd"), Ui.Member(Of Control)(s.Form, "m_curEditor"))
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PickMaster_WithUnregisteredInput_AsksBeforeDiscardingIt()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Type(s.RowOf("01"), 3, "変更中")
                           ' The No answer is queued before the switch, so the discard question it
                           ' raises is declined. The radio stays on BannerRadioTk and row 01 keeps
                           ' 変更中.
                           s.Driver.Answer(DialogResult.No)
                           s.Pick("radTani")
                           Assert.Equal("入力内容は登録されていません。破棄してもよろしいですか？", s.Driver.AllMessages())
                           Assert.True(s.Ctl(Of RadioButton)("BannerRadioTk").Checked)
                           Assert.Equal("変更中", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                           ' Answered Yes, the switch reaches radTani. Its list uses three-digit
                           ' codes such as 001.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Pick("radTani")
                           Assert.True(s.Ctl(Of RadioButton)("radTani").Checked)
                           Assert.Equal("個", s.Sheet.Cells(s.RowOf("001"), 3).Text)
                           s.Driver.Check()
                       End Using
                   End Sub)
            ' Checked after the screen is disposed: row 01 still reads 一般, so the discarded text
            ' was never stored.
            Assert.Equal("一般", TokskBnrNm("01"))
        End Sub

        <Fact>
        Public Sub Excel_WithoutTheTemplate_SaysSo()
            ' Filled inside Ui.Run and asserted outside it, after the screen has closed.
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New M21Screen
                           ' Points the template folder at a NoXls subfolder that nothing here
                           ' creates, so F10 finds no template.
                           FK01.gstrXlsDirNm = Path.Combine(M21Screen.WorkDir, "NoXls")
                           s.PressF(10)
                           msgs = s.Driver.AllMessages()
                       End Using
                   End Sub)
            ' The message puts the missing file on a second line, in parentheses: the folder
            ' followed by FkHb_ListFmtMst.xlsm.
            Assert.Equal("テンプレートファイルがありません" & vbCrLf & "(" & Path.Combine(M21Screen.WorkDir, "NoXls") & "\FkHb_ListFmtMst.xlsm)", msgs)
        End Sub

    End Class

End Namespace
