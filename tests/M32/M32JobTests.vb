Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M32

    ''' <summary>
    ''' 得意先登録 (M32): one test per job of the screen, driven as a user drives it (keys, the
    ''' questions answered, its dialogs) on the database stand-in.
    ''' </summary>
    <Collection("M32")>
    Public Class M32JobTests
        Implements IDisposable

        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub Dispose() Implements IDisposable.Dispose
            M32Env.Leave(m_pgId)
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            M32Env.Init()
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_M32.exe")
            Assert.True(File.Exists(exe), exe)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32'", TestEnv.KaiCd)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T32 PCT32")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32' AND PG_ID = 'M32' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_M32.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T32'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Detail_ShowAndUpdate_WritesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32A")
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("修正", s.Mode)
                           Assert.Equal("テスト建材株式会社", s.Text("txtNm1"))
                           s.SetText("txtTelno", "03-9999-0032")
                           Assert.True(s.Form.btnF5.Enabled, "a change enables 更新")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("03-9999-0032", CStr(M32Env.TokskValue("T32A", "TELNO")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_NewCustomer_IsRegistered()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32N")
                           Assert.Equal("新規", s.Mode)
                           s.SetText("txtNm1", "テスト新規商会")
                           s.SetText("txtRm", "新規商会")
                           s.SetText("txtEigTntCd", "9999")
                           s.Ctl(Of CheckBox)("chkOyaFl").Checked = True
                           s.SetText("txtKaisyuCd1", "01")
                           s.SetText("txtKaisyuCdTudo", "01")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("テスト新規商会", CStr(M32Env.TokskValue("T32N", "TOKSK_NM1")))
                           Assert.Equal("T32N", CStr(M32Env.TokskValue("T32N", "SEQSK_CD")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Detail_Delete_F9_RemovesTheCustomer()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32B")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F9)
                           s.Driver.Check()
                           Assert.Contains("表示中の得意先を削除してもよろしいですか？", s.Driver.AllMessages())
                           Assert.Null(M32Env.TokskValue("T32B", "TOKSK_NM1"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub List_F8_SearchShowsTheCustomers()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Key(Keys.F8)
                           s.Ctl(Of RadioButton)("radSearchCd").Checked = True
                           s.SetText("txtJoken", "T32")
                           s.Ctl(Of Button)("btnHyoji").PerformClick()
                           s.WaitIdle("the list")
                           s.Driver.Check()
                           Dim sh As FarPoint.Win.Spread.SheetView = s.Ctl(Of FarPoint.Win.Spread.FpSpread)("spdMaster").ActiveSheet
                           Dim codes As New List(Of String)
                           For r As Integer = 0 To sh.RowCount - 1
                               codes.Add(sh.Cells(r, CustomerMasterForm.enmCol.Cd).Text)
                           Next
                           Assert.Contains("T32A", codes)
                           Assert.Contains("T32B", codes)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Output_F10_TextList_WritesTheCustomer()
            Dim outDir As String = Path.Combine(M32Env.WorkDir, "out10")
            Ui.Run(Sub()
                       M32Env.Seed()
                       If Directory.Exists(outDir) Then Directory.Delete(outDir, True)
                       Using s As New M32Screen
                           s.Confirm("T32A")
                           s.Driver.When(Of FRM_M32_002)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txtTokskCd").Text = "T32A"
                                   Ui.Find(Of Control)(d, "txtOutDir").Text = outDir
                                   Ui.Find(Of Button)(d, "btnText").PerformClick()
                               End Sub,
                               Sub(d) d.Close())
                           s.Key(Keys.F10)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the output dialog")
                           s.Driver.Check()
                       End Using
                   End Sub)
            Dim lines() As String = File.ReadAllLines(Directory.GetFiles(outDir, "*.txt").Single(), Text.Encoding.GetEncoding(932))
            Assert.Equal(2, lines.Length)
            Assert.StartsWith("T32A" & vbTab & "テスト建材株式会社", lines(1))
        End Sub

        <Fact>
        Public Sub Detail_Copy_F11_ToANewCode()
            Ui.Run(Sub()
                       M32Env.Seed()
                       Using s As New M32Screen
                           s.Confirm("T32A")
                           s.Driver.When(Of FRM_M32_004)(
                               Sub(d)
                                   Ui.Find(Of Control)(d, "txtNewTokskCd").Text = "T32C"
                                   Ui.Find(Of Button)(d, "btnOk").PerformClick()
                               End Sub)
                           s.Key(Keys.F11)
                           Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the copy dialog")
                           Assert.Equal("新規", s.Mode)
                           Assert.Equal("T32C", s.Text("txtCd"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.True(s.Driver.Messages.Count = 0, s.Driver.AllMessages())
                           Assert.Equal("テスト建材株式会社", CStr(M32Env.TokskValue("T32C", "TOKSK_NM1")))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
