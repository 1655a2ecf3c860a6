Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M21

    ''' <summary>
    ''' 補助分類登録 (M21): its start from the menu's command line, picking a master (by its button,
    ''' by F8 対象変更, 商品分類 by its parent code), registering new, changed and deleted rows (F5),
    ''' reloading (F6), the Excel list (F10), and the checks and questions that guard them. Rows of
    ''' db/data.sql are read; the rows a test writes (codes 9x) are taken away again.
    ''' </summary>
    <Collection("M21")>
    Public Class M21Tests
        Implements IDisposable

        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub Dispose() Implements IDisposable.Dispose
            TestEnv.Exec("DELETE FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD LIKE '9%'", TestEnv.KaiCd)
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        Private Shared Function TokskBnrNm(ByVal PI_Cd As String) As String
            Dim dt As DataTable = TestEnv.Query("SELECT TOKSK_BNR_NM FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD = @p1", TestEnv.KaiCd, PI_Cd)
            Return If(dt.Rows.Count = 0, Nothing, CStr(dt.Rows(0)(0)))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            M21Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M21.exe")
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21M'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T21M PCT21M")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21M' AND PG_ID = 'M21' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_M21.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21M'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub PickMaster_ByItsButton_ShowsThatMastersRows()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           ' 得意先分類 first, with a blank row for a new one
                           Assert.Equal("一般", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                           Assert.Equal("業者", s.Sheet.Cells(s.RowOf("02"), 3).Text)
                           Assert.Equal("", s.Sheet.Cells(s.NewRow, 2).Text)
                           ' 地区: its own sheet, with the staff code and short name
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
        Public Sub PickMaster_ByF8_ShowsTheChosenMaster()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Driver.When(Of FRM_M21_002)(Sub(d)
                                                             Ui.Find(Of RadioButton)(d, "radKeisyo").Checked = True
                                                             Ui.Find(Of Button)(d, "btnOK").PerformClick()
                                                         End Sub)
                           s.PressF(8)
                           s.WaitIdle()
                           Assert.True(s.Ctl(Of RadioButton)("radKeisyo").Checked)
                           Assert.Equal("様", s.Sheet.Cells(s.RowOf("001"), 3).Text)
                           Assert.Equal("御中", s.Sheet.Cells(s.RowOf("002"), 3).Text)
                           s.Driver.Check()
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
                           Assert.Equal(FK01.gstrHIN_BNR1 & "を入力して下さい。", s.Driver.AllMessages())
                           s.Ctl(Of Control)("txtHinBnrCd1").Text = "01"
                           s.Ctl(Of Button)("DisplayButton").PerformClick()
                           s.WaitIdle()
                           Assert.True(Ui.OwnVisible(s.Ctl(Of Control)("spdMaster")))
                           Assert.Equal("筆記具", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Register_AddsChangesAndDeletesRows()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           ' a new class
                           Dim r As Integer = s.NewRow
                           s.Type(r, 2, "91")
                           s.Type(r, 3, "試験分類")
                           Assert.True(s.Ctl(Of Button)("btnF5").Enabled)
                           s.PressF(5)
                           s.WaitIdle()
                           Assert.Equal("試験分類", TokskBnrNm("91"))
                           ' its name changed
                           r = s.RowOf("91")
                           Assert.NotEqual("", s.Sheet.Cells(r, 4).Text)
                           s.Type(r, 3, "改名分類")
                           s.PressF(5)
                           s.WaitIdle()
                           Assert.Equal("改名分類", TokskBnrNm("91"))
                           Assert.Equal(1, CInt(TestEnv.Query("SELECT CNTER FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD = '91'", TestEnv.KaiCd).Rows(0)(0)))
                           ' and deleted
                           s.TickDelete(s.RowOf("91"))
                           s.PressF(5)
                           s.WaitIdle()
                           Assert.Null(TokskBnrNm("91"))
                           Assert.Equal(-1, s.RowOf("91"))
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Register_ABlankNameOrACodeInUse_IsRefusedAndNothingIsWritten()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           Dim r As Integer = s.NewRow
                           s.Type(r, 2, "92")
                           s.PressF(5)
                           Assert.Equal("得意先分類名を入力して下さい。", s.Driver.AllMessages())
                           Assert.Null(TokskBnrNm("92"))
                           ' the editor waits on the name
                           Assert.Same(s.Ctl(Of Control)("txtItiranNm"), Ui.Member(Of Control)(s.Form, "m_curEditor"))

                           s.Driver.Messages.Clear()
                           s.Type(r, 2, "01")
                           s.Type(r, 3, "重複")
                           s.PressF(5)
                           Assert.StartsWith("指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & "同じｺｰﾄﾞで登録する事は出来ません。", s.Driver.AllMessages())
                           Assert.Equal("一般", TokskBnrNm("01"))

                           ' the same new code twice in the list
                           s.Driver.Messages.Clear()
                           s.Type(r, 2, "93")
                           r = s.NewRow
                           s.Type(r, 2, "93")
                           s.Type(r, 3, "重複")
                           s.PressF(5)
                           Assert.StartsWith("指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。", s.Driver.AllMessages())
                           Assert.Null(TokskBnrNm("93"))
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Reload_AsksThenDiscardsTheInput()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Type(s.RowOf("01"), 3, "変更中")
                           ' No keeps the input
                           s.Driver.Answer(DialogResult.No)
                           s.PressF(6)
                           Assert.Equal("変更中", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                           ' Yes reads the list again
                           s.Driver.Answer(DialogResult.Yes)
                           s.PressF(6)
                           Assert.Equal("入力内容を破棄し、再読み込みを行います。よろしいですか？ / 入力内容を破棄し、再読み込みを行います。よろしいですか？", s.Driver.AllMessages())
                           Assert.Equal("一般", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                           Assert.False(s.Ctl(Of Button)("btnF5").Enabled)
                           Assert.Equal("一般", TokskBnrNm("01"))
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub PickMaster_WithUnregisteredInput_AsksBeforeDiscardingIt()
            Ui.Run(Sub()
                       Using s As New M21Screen
                           s.Type(s.RowOf("01"), 3, "変更中")
                           s.Driver.Answer(DialogResult.No)
                           s.Pick("radTani")
                           Assert.Equal("入力内容は登録されていません。破棄してもよろしいですか？", s.Driver.AllMessages())
                           Assert.True(s.Ctl(Of RadioButton)("BannerRadioTk").Checked)
                           Assert.Equal("変更中", s.Sheet.Cells(s.RowOf("01"), 3).Text)
                           s.Driver.Answer(DialogResult.Yes)
                           s.Pick("radTani")
                           Assert.True(s.Ctl(Of RadioButton)("radTani").Checked)
                           Assert.Equal("個", s.Sheet.Cells(s.RowOf("001"), 3).Text)
                           s.Driver.Check()
                       End Using
                   End Sub)
            Assert.Equal("一般", TokskBnrNm("01"))
        End Sub

        <Fact>
        Public Sub Excel_SavesTheListAsASheet()
            Dim file As String = Nothing
            Ui.Run(Sub()
                       Using s As New M21Screen
                           file = Path.Combine(M21Screen.WorkDir, "得意先分類リスト.xlsx")
                           If IO.File.Exists(file) Then IO.File.Delete(file)
                           LG.LgEnv.SaveAs(file)
                           ' (opening the saved sheet afterwards fails here: no program for .xlsx)
                           s.PressF(10)
                       End Using
                   End Sub)
            Assert.True(IO.File.Exists(file), "no sheet saved")
            Using p As New ExcelPackage(New FileInfo(file))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                Dim cells As New List(Of String)
                For r As Integer = 1 To ws.Dimension.End.Row
                    For c As Integer = 1 To ws.Dimension.End.Column
                        cells.Add(CStr(ws.Cells(r, c).Value))
                    Next
                Next
                Assert.Contains("01", cells)
                Assert.Contains("一般", cells)
                Assert.Contains("業者", cells)
            End Using
            Assert.Equal(file, Com05Ini("XlsPath"))
        End Sub

        Private Shared Function Com05Ini(ByVal PI_Key As String) As String
            Dim v As String = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "AuxClassificationForm", PI_Key, v)
            Return v
        End Function

        <Fact>
        Public Sub Excel_WithoutTheTemplate_SaysSo()
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using s As New M21Screen
                           FK01.gstrXlsDirNm = Path.Combine(M21Screen.WorkDir, "NoXls")
                           s.PressF(10)
                           msgs = s.Driver.AllMessages()
                       End Using
                   End Sub)
            Assert.Equal("テンプレートファイルがありません" & vbCrLf & "(" & Path.Combine(M21Screen.WorkDir, "NoXls") & "\FkHb_ListFmtMst.xlsm)", msgs)
        End Sub

    End Class

End Namespace
