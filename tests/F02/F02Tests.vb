Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F02

    ''' <summary>
    ''' 開始在庫登録 (F02): its start from the menu's command line, the list (F5) and the registration
    ''' (F9) on the screen, then the rules they rest on.
    ''' </summary>
    <Collection("F02")>
    Public Class F02Tests
        Implements IDisposable

        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()
        ' The opening stock of db/data.sql, which the other programs' tests read: put back after each test.
        Private ReadOnly m_opening As DataTable = TestEnv.Query("SELECT SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, HIN_SYU_CD, SUR, INPMAN FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '' AND DATA_NO = 0", TestEnv.KaiCd)

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Restoring clears every opening row first, then inserts the snapshot back with
            ' DEN_BNR_CD '' and DATA_NO 0.
            F02Screen.ClearOpening()
            For Each r As DataRow In m_opening.Rows
                TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN) VALUES (@p0, @p1, @p2, @p3, @p4, '', 0, @p5, @p6, @p7)",
                             TestEnv.KaiCd, r("SOUKO_CD"), r("HIN_CD"), r("DEN_YMD"), r("INOUT_YMD"), r("HIN_SYU_CD"), r("SUR"), r("INPMAN"))
            Next
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init runs first. The exe path is then built from FK01.gstrExeDirNm.
            F02Screen.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_F02.exe")
            ' A stale C14_ACTIVE_PG row of terminal T02 with a nonzero HWND would count as shown,
            ' so it is removed first.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T02'", TestEnv.KaiCd)
            ' The arguments are company, login, terminal T02 and PC PCT02, and the exe runs under
            ' mono. MONO_IOMAP=all lets mono match paths regardless of case and separators.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T02 PCT02")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' The row is checked every 200 ms for up to 60 seconds. The loop ends early
                    ' when the process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T02' AND PG_ID = 'F02' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' The exit code is added to the failure when the process ended on its own.
                    Assert.True(shown, "FkHb_F02.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed and waited for, and its C14 row removed, whatever the
                    ' assertion did.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T02'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Display_ListsEveryStockProductOfTheWarehouseWithItsOpeningStock()
            F02Screen.ClearOpening()
            F02Screen.AddOpening("0001", "A0002", 25)
            Ui.Run(Sub()
                       Using s As New F02Screen
                           s.Search("0001", "")
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           ' Every stocked product of warehouse 0001 is listed. Products with no
                           ' opening row show 0, and only A0002 shows its 25.
                           Assert.Equal("0001/A0001=0 0001/A0002=25 0001/R0001=0 0001/R0002=0 0001/R0003=0", s.Rows())
                           ' A successful list enables F9.
                           Assert.True(s.Form.btnF9.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Register_WritesTheChangedQuantitiesAndZeroRemovesTheRow()
            F02Screen.ClearOpening()
            F02Screen.AddOpening("0001", "A0002", 25)
            Ui.Run(Sub()
                       Using s As New F02Screen
                           s.Search("", "")
                           ' A0001 has no opening row, so 12.5 is a new one. Setting A0002 to 0
                           ' must remove its row.
                           s.TypeSur("A0001", "12.5")
                           s.TypeSur("A0002", "0")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Equal("登録してよろしいですか？ / 登録しました。", s.Driver.AllMessages())
                       End Using
                   End Sub)
            ' Only A0001 is left, as 12.5.
            Assert.Equal("0001/A0001=12.5", F02Screen.Opening())
            Dim r As DataRow = TestEnv.Query("SELECT DEN_YMD, INOUT_YMD, INPMAN FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = 'A0001' AND DEN_BNR_CD = '' AND DATA_NO = 0", TestEnv.KaiCd).Rows(0)
            ' The written row carries 20250301 for both dates and the login 9999.
            Assert.Equal("20250301 20250301 9999", CStr(r("DEN_YMD")) & " " & CStr(r("INOUT_YMD")) & " " & CStr(r("INPMAN")))
        End Sub

        <Fact>
        Public Sub Register_TwiceReplacesTheRowAndNothingChangedSaysSo()
            F02Screen.ClearOpening()
            Ui.Run(Sub()
                       Using s As New F02Screen
                           s.Search("0001", "R0001")
                           s.TypeSur("R0001", "3")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.TypeSur("R0001", "4")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           ' The third F9 has no edits, so no Yes is queued and the only message
                           ' is 変更されたデータがありません。
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Equal("登録してよろしいですか？ / 登録しました。 / 登録してよろしいですか？ / 登録しました。 / 変更されたデータがありません。", s.Driver.AllMessages())
                       End Using
                   End Sub)
            ' There is one row holding 4, so the second registration replaced the first rather
            ' than adding to it.
            Assert.Equal("0001/R0001=4", F02Screen.Opening())
        End Sub

        <Fact>
        Public Sub Display_UnknownCodesAndNothingFound_GiveTheirMessages()
            F02Screen.ClearOpening()
            Ui.Run(Sub()
                       Using s As New F02Screen
                           s.Search("0009", "")
                           ' Each failing search adds its own message, so the three show up in
                           ' this order.
                           s.Search("", "X9999")
                           ' Only rows with data, in a warehouse with none: the query finds nothing (15).
                           s.Search("0001", "", True)
                           s.Driver.Check()
                           Assert.Equal("入力された倉庫コードは存在しません。 / 入力された商品コードは在庫管理する商品にありません。 / 該当するデータがありません。", s.Driver.AllMessages())
                           ' After a search that found nothing, F9 stays disabled.
                           Assert.False(s.Form.btnF9.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub OnlyRowsWithData_AppliesOnlyWhenAWarehouseIsSet()
            F02Screen.ClearOpening()
            F02Screen.AddOpening("0001", "R0002", 7)
            Ui.Run(Sub()
                       Using s As New F02Screen
                           ' With a warehouse set, only rows with opening data are listed, here
                           ' R0002.
                           s.Search("0001", "", True)
                           Assert.Equal("0001/R0002=7", s.Rows())
                           s.Search("", "", True)
                           ' every stocked product in each of the two warehouses of db/data.sql
                           Assert.Equal(10, s.Grid.Rows.Count)
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Write_AFailingRowRollsBackTheRowsBefore()
            ' The data module is called without a screen. Init still points FK01.gcnnMain at the
            ' connection.
            F02Screen.Init()
            F02Screen.ClearOpening()
            F02Screen.AddOpening("0001", "A0001", 5)
            ' The table has the columns the grid's rows carry: SOUKO_CD, HIN_CD, SUR.
            Dim dt As New DataTable
            dt.Columns.Add("SOUKO_CD", GetType(String))
            dt.Columns.Add("HIN_CD", GetType(String))
            dt.Columns.Add("SUR", GetType(Decimal))
            ' The first row would change A0001 from 5 to 9.
            dt.Rows.Add("0001", "A0001", 9D)
            ' A warehouse code longer than the column: the insert of the second row fails.
            dt.Rows.Add("000011", "A0002", 1D)
            ' The data module is Friend in FkHb_F02.exe: called through its assembly.
            Dim args() As Object = {dt, ""}
            Dim m As Reflection.MethodInfo = GetType(FRM_F02_001).Assembly.GetType("MiteRio.StockDataAccess").GetMethod("Write_R31_SOUKO_HIN")
            ' The failed write returns -255.
            Assert.Equal(-255, CInt(m.Invoke(Nothing, args)))
            Assert.StartsWith("在庫登録ﾃﾞｰﾀの追加に失敗しました。", CStr(args(1)))
            ' A0001 is still 5, so the first row's change was undone together with the failing
            ' insert.
            Assert.Equal("0001/A0001=5", F02Screen.Opening())
        End Sub

    End Class

End Namespace
