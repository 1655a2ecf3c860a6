Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M59

    ''' <summary>
    ''' セット品登録 (M59): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M59")>
    Public Class M59JobTests
        Implements IDisposable

        ''' <summary>
        ''' Read when xUnit builds the instance, so Dispose can give M59Env.Leave the program ID as
        ''' it was before the test.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Leave sets the program ID back and restores the db/data.sql sets and flags, since
            ' other tests read them.
            M59Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' Init fills in gstrExeDirNm, where the program is looked for.
            M59Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M59.exe")
            Assert.True(File.Exists(exe), exe)
            ' A stale row for terminal T59 would pass the polling below at once, so it is cleared
            ' first.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T59'", TestEnv.KaiCd)
            ' The program is started under Mono with the company, the login, terminal T59 and PC
            ' name PCT59 on its command line.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T59 PCT59")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all makes Mono ignore case and separator differences in file paths.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' The database is polled every 200 ms for up to 60 s. The loop stops early if
                    ' the process exits; the screen counts as shown once M59 has a nonzero HWND
                    ' for T59.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T59' AND PG_ID = 'M59' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' If the process exited, its exit code is added to the failure text.
                    Assert.True(shown, "FkHb_M59.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' A killed process runs none of its own cleanup, so the test waits up to 10 s
                    ' and then removes the row that the start wrote.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T59'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub ShowSet_LoadsItsComponents()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           s.Driver.Check()
                           ' A clean load shows no messages at all.
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("A0001x2 A0002x1 x1", s.Rows())
                           Assert.Equal("ボールペン　黒", s.Sheet.Cells(0, SetProductForm.enmCol.HinNm).Text)
                           ' The count is of component lines: A0001x2 and A0002x1 give 2, not 3.
                           Assert.Equal("2", s.Ctl(Of Label)("lblBuzaiSu").Text)
                           Assert.True(s.Form.btnF5.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditAndSave_NewSet_WritesItsComponents()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0002")
                           ' S0002 has no components in the seed, so it opens as new.
                           Assert.Equal("新規", s.Mode)
                           s.TypeInCell(0, M59Screen.ColHin, "A0002")
                           s.TypeInCell(0, M59Screen.ColSur, 3)
                           s.TypeInCell(1, M59Screen.ColHin, "R0001")
                           s.TypeInCell(1, M59Screen.ColSur, 1)
                           Assert.Equal("A0002x3 R0001x1 x1", s.Rows())
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' The components are saved in line order.
                           Assert.Equal("A0002x3 R0001x1", M59Env.Saved("S0002"))
                           ' Saving makes S0002 a set (1) and R0001 a component (2); R0001 was 0
                           ' after the seed.
                           Assert.Equal(1, M59Env.OyakoFl("S0002"))
                           Assert.Equal(2, M59Env.OyakoFl("R0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub EditAndSave_DeleteTickedRowAndChangedQuantity()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           s.TypeInCell(0, M59Screen.ColSur, 5)
                           ' The delete tick of the second row (its button column).
                           s.Sheet.Cells(1, M59Screen.ColDel).Value = True
                           ' A Value set from code raises no ButtonClicked, so the handler is
                           ' called as a click on row 1's delete button would call it.
                           Ui.CallPrivate(s.Form, "spdMeisai_ButtonClicked", s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMeisai"), New FarPoint.Win.Spread.EditorNotifyEventArgs(Nothing, Nothing, 1, M59Screen.ColDel))
                           ' The line count drops to 1 before anything is saved.
                           Assert.Equal("1", s.Ctl(Of Label)("lblBuzaiSu").Text)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' Only A0001 remains, with its quantity changed from 2 to 5.
                           Assert.Equal("A0001x5", M59Env.Saved("S0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Discard_F6_GoesBackToSetEntry()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' Changing a quantity gives the discard question something to throw
                           ' away.
                           s.TypeInCell(0, M59Screen.ColSur, 9)
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.Driver.Check()
                           Assert.Contains("表示内容を破棄してよろしいですか？", s.Driver.AllMessages())
                           ' A cleared, editable set code box shows that the screen is back at set
                           ' entry.
                           Assert.Equal("", s.SetCd.Text)
                           Assert.False(s.SetCd.ReadOnly)
                           ' The discarded quantity of 9 never reached the database.
                           Assert.Equal("A0001x2 A0002x1", M59Env.Saved("S0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Delete_F9_RemovesTheSet()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' The Yes is queued for the delete question raised inside F9.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           ' With no lines left, Saved joins an empty list and returns "".
                           Assert.Equal("", M59Env.Saved("S0001"))
                           Assert.Equal(0, TestEnv.Query("SELECT 1 FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = 'S0001'", TestEnv.KaiCd).Rows.Count)
                           ' A0001 belonged to S0001 only, so deleting the set turns its flag back
                           ' to 0.
                           Assert.Equal(0, M59Env.OyakoFl("A0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Output_F10_WritesTheSetList()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Dim outDir As String = Path.Combine(M59Env.WorkDir, "out10")
                       ' The folder is removed first, so Assert.Single counts only the file from
                       ' this run.
                       If Directory.Exists(outDir) Then Directory.Delete(outDir, True)
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' Two steps are given: the first checks the set code, points the output
                           ' folder at outDir and clicks Excel; the second closes the dialog.
                           s.Driver.When(Of FRM_M59_002)(
                               Sub(d)
                                   Assert.Equal("S0001", Ui.Find(Of Ctl_GcCdBox)(d, "txtKanseiHinCd").Text)
                                   Ui.Find(Of Control)(d, "txtOutDir").Text = outDir
                                   Ui.Find(Of Button)(d, "btnExcel").PerformClick()
                               End Sub,
                               Sub(d) d.Close())
                           s.Key(Keys.F10)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the output dialog")
                           s.Driver.Check()
                       End Using
                       ' The folder is read after the screen has been disposed.
                       Dim files() As String = Directory.GetFiles(outDir, "*.xlsx")
                       Assert.Single(files)
                       Using pkg As New ExcelPackage(New FileInfo(files(0)))
                           Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
                           ' Row 5 is the first data row. The set's code is in A5 and its
                           ' components in D5 and D6.
                           Assert.Equal("S0001", CStr(ws.Cells("A5").Value))
                           Assert.Equal("A0001", CStr(ws.Cells("D5").Value))
                           Assert.Equal("A0002", CStr(ws.Cells("D6").Value))
                           ' The set once: no line after its two components.
                           Assert.Null(ws.Cells("D7").Value)
                           ' Column C holds 1 on the set's line and 2 on its component line, like
                           ' SET_OYAKO_FL.
                           Assert.Equal(1, CInt(ws.Cells("C5").Value))
                           Assert.Equal(2, CInt(ws.Cells("C6").Value))
                           ' H5 is 2, A0001's quantity in S0001.
                           Assert.Equal(2D, CDec(ws.Cells("H5").Value))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Copy_F11_ToANewCode_SavesTheCopiedComponents()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           Dim setumei As String = Nothing
                           ' The first step types the new code and presses Enter so the dialog
                           ' checks it. The second step copies only when OK is enabled and closes
                           ' the dialog otherwise; either way setumei holds the dialog's
                           ' explanation.
                           s.Driver.When(Of FRM_M59_004)(
                               Sub(d)
                                   Dim txt As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(d, "txtNewHinCd")
                                   txt.Text = "S0002"
                                   Ui.PressKey(txt, Keys.Enter)
                               End Sub,
                               Sub(d)
                                   setumei = Ui.Find(Of Label)(d, "lblSetumei").Text
                                   If Ui.Find(Of Button)(d, "btnOk").Enabled Then Ui.PressKey(d, Keys.F5) Else d.Close()
                               End Sub)
                           s.Key(Keys.F11)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the copy dialog")
                           ' An empty explanation means the dialog raised nothing against S0002.
                           Assert.Equal("", setumei)
                           Assert.Equal("S0002", s.SetCd.Text)
                           ' The copied lines arrive under the new code as a new set, not yet
                           ' saved.
                           Assert.Equal("新規", s.Mode)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("A0001x2 A0002x1", M59Env.Saved("S0002"))
                           ' The copy leaves the source set's lines as they were.
                           Assert.Equal("A0001x2 A0002x1", M59Env.Saved("S0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Close_WithASetShown_AsksFirst()
            Ui.Run(Sub()
                       M59Env.Seed()
                       Using s As New M59Screen
                           s.Confirm("S0001")
                           ' A No to the quit question must leave the screen open.
                           s.Driver.Answer(DialogResult.No)
                           s.Form.Close()
                           Ui.PumpFor(100)
                           Assert.False(s.Form.IsDisposed)
                           Assert.Contains("終了してよろしいですか？", s.Driver.AllMessages())
                           s.Driver.Answer(DialogResult.Yes)
                           s.Form.Close()
                           Ui.PumpFor(100)
                           ' After a Yes, a disposed form or a hidden one both count as closed.
                           Assert.True(s.Form.IsDisposed OrElse Not s.Form.Visible)
                           s.Driver.Check()
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
