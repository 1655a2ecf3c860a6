Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F33

    ''' <summary>
    ''' 一括計上処理 (F33): the start as the menu writes it, the posting of the unposted sales slip
    ''' 2601 of db/data.sql with its simultaneous purchase slip, the result list, and the checks of
    ''' the conditions.
    ''' </summary>
    <Collection("F33")>
    Public Class F33Tests
        Implements IDisposable

        ''' <summary>
        ''' Taken by the field initializer, so before the constructor changes any global; Dispose
        ''' passes it back to RestoreGlobals so the next test class starts from the same values.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The process id in the folder name gives each test process its own working folder.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F33." & Process.GetCurrentProcess().Id)
            TestEnv.SetStartValues("TF33", "PCF33", "F33", TestEnv.BinDir, work)
            ' Built from gstrMyRegDirNm as it stands after SetStartValues, so this line must stay
            ' after that call.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_F33.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo runs both here and in Dispose, so each test starts from an unposted slip 2601
            ' even if an earlier run ended before its Dispose.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The slips 2601 back to unposted, as db/data.sql has them.</summary>
        Private Shared Sub Undo()
            ' KEIJO_FL is the column Posted reads: 0 is unposted, 1 is posted. CNTER goes back to
            ' 0 with it.
            TestEnv.Exec("UPDATE D11_URI_HD SET KEIJO_FL = 0, CNTER = 0 WHERE KAISYA_CD = @p0 AND DATA_NO = 2601", TestEnv.KaiCd)
            TestEnv.Exec("UPDATE D31_SIR_HD SET KEIJO_FL = 0, CNTER = 0 WHERE KAISYA_CD = @p0 AND DATA_NO = 2601", TestEnv.KaiCd)
            ' Removes the rows of both test ids: TF33, set by the constructor, and SF33, used by
            ' the command-line start. The start test polls these rows, so an old row could pass it
            ' falsely.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID IN ('TF33', 'SF33')", TestEnv.KaiCd)
        End Sub

        Private Shared Function Open() As FRM_F33_001
            Dim frm As New FRM_F33_001
            frm.Show()
            ' The caller owns the returned form and must dispose it. If it is not visible with a
            ' handle within 10000 ms, the wait fails with the given text.
            Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
            Return frm
        End Function

        ''' <summary>Runs F5 with the conditions given and returns the messages that it showed.</summary>
        Private Shared Function Execute(ByVal PI_DenYmd As Date?, ByVal PI_Fr As String, ByVal PI_To As String) As String
            Dim msgs As String = ""
            Ui.Run(Sub()
                       ' The form and the driver are created and disposed inside Ui.Run, so the
                       ' whole screen lives and dies on the thread that Ui.Run provides.
                       Using frm As FRM_F33_001 = Open(), drv As New ModalDriver
                           Ui.Find(Of Ctl_GcColorDate)(frm, "txtDenYmd").Value = PI_DenYmd
                           Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_Fr").Text = PI_Fr
                           Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_To").Text = PI_To
                           Ui.PressKey(frm, Keys.F5)
                           ' Waits for two things: the form enabled again and at least one
                           ' collected message. Every case in this class ends with a message, an
                           ' error or the result, so reading before both would miss it. The limit
                           ' is 60000 ms.
                           Ui.Pump(Function() frm.Enabled AndAlso drv.Messages.Count > 0, 60000, "the run to end")
                           drv.Check()
                           msgs = drv.AllMessages()
                       End Using
                   End Sub)
            Return msgs
        End Function

        Private Shared Function Posted(ByVal PI_Table As String) As Integer
            ' Rows(0) needs slip 2601 to exist for the company. PI_Table is joined into the SQL as
            ' text, and only the two header table names are passed.
            Return CInt(TestEnv.Query("SELECT KEIJO_FL FROM " & PI_Table & " WHERE KAISYA_CD = @p0 AND DATA_NO = 2601", TestEnv.KaiCd).Rows(0)(0))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The arguments follow the menu's order: company code, input person, then SF33 and
            ' PCSF33. The exe path is quoted because BinDir may contain spaces.
            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(TestEnv.BinDir, "FkHb_F33.exe") & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " SF33 PCSF33")
            psi.UseShellExecute = False
            psi.WorkingDirectory = TestEnv.BinDir
            ' MONO_IOMAP=all lets Mono resolve paths without regard to case or backslashes.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms. It stops once the screen is found, after 60 s, or when
                    ' the process exits.
                    Do While Not shown AndAlso sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' The screen counts as shown once C14_ACTIVE_PG has an SF33/F33 row with a
                        ' nonzero HWND.
                        shown = TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SF33' AND PG_ID = 'F33' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0
                        Threading.Thread.Sleep(200)
                    Loop
                    Assert.True(shown, "FkHb_F33.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Done in Finally so that a failed assertion leaves no process running. The
                    ' wait is capped at 10 s.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Execute_PostsTheSalesSlipAndItsPurchaseSlip()
            ' The customer range is F33T01 to F33T01 on the sales date the test uses for slip
            ' 2601. One sales slip and its one purchase slip are reported.
            Assert.Contains("1件の売上伝票と、1件の仕入伝票を自動更新しました。", Execute(#12/14/2026#, "F33T01", "F33T01"))
            Assert.Equal(1, Posted("D11_URI_HD"))
            Assert.Equal(1, Posted("D31_SIR_HD"))
            ' Read with Text.Encoding.Default, the same encoding the list test uses to write this
            ' file.
            Dim list As String = File.ReadAllText(Path.Combine(FK01.gstrMyTmpDirNm, "一括出荷処理_更新リスト.txt"), Text.Encoding.Default)
            ' The list has a line with slip 2601 and F33T01, and a line with 2601 and F33S01, one
            ' for each slip.
            Assert.Matches("2601\s+F33T01", list)
            Assert.Matches("2601\s+F33S01", list)
            ' Posted slips are not read again.
            Assert.Contains("計上対象となる売上データはありませんでした。", Execute(#12/14/2026#, "F33T01", "F33T01"))
        End Sub

        <Fact>
        Public Sub ListOutput_OpensTheResultFileInNotepad()
            Dim list As String = Path.Combine(FK01.gstrMyTmpDirNm, "一括出荷処理_更新リスト.txt")
            Directory.CreateDirectory(FK01.gstrMyTmpDirNm)
            ' Written first, so that F10 has a list file to open.
            File.WriteAllText(list, "2601 F33T01", Text.Encoding.Default)
            Dim cwd As String = Environment.CurrentDirectory
            Dim pid As Integer = 0
            Try
                ' The current directory is changed only for the F10 run. Finally puts back the
                ' value saved in cwd.
                Environment.CurrentDirectory = Path.Combine(TestEnv.BinDir, "..", "..", "bin")
                Ui.Run(Sub()
                           Using frm As FRM_F33_001 = Open(), drv As New ModalDriver
                               ' F10 is enabled directly, so the key press reaches its handler
                               ' without a run first.
                               frm.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                               Ui.PressKey(frm, Keys.F10)
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                           End Using
                       End Sub)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do While pid = 0 AndAlso sw.Elapsed.TotalSeconds < 20
                    ' Looks through /proc, so this search works only on Linux. Each entry's
                    ' cmdline holds the arguments separated by NUL characters, which become
                    ' spaces.
                    For Each d As String In Directory.GetDirectories("/proc")
                        Dim cmd As String = ""
                        Try
                            ' A process can end or be unreadable between listing and reading. The
                            ' error is ignored, and cmd stays empty, so that entry is skipped.
                            cmd = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                        Catch ex As Exception
                        End Try
                        ' Under /proc the folder name is the process id.
                        If cmd.Contains("NotePad.exe") AndAlso cmd.Contains(list) Then pid = CInt(Path.GetFileName(d))
                    Next
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(pid <> 0, "NotePad.exe was not started with the result list")
            Finally
                Environment.CurrentDirectory = cwd
                ' Only the Notepad process found above is killed.
                If pid <> 0 Then Process.GetProcessById(pid).Kill()
            End Try
        End Sub

        <Fact>
        Public Sub Conditions_AreCheckedBeforeAnySlipIsPosted()
            ' Without a sales date, the date check fires first.
            Assert.Contains("売上日を入力して下さい。", Execute(Nothing, "F33T01", "F33T01"))
            ' F33000 sorts before F33T01, so the range is reversed and rejected.
            Assert.Contains("得意先の範囲指定が不正です。", Execute(#12/14/2026#, "F33T01", "F33000"))
            ' A date one day earlier finds no unposted slip.
            Assert.Contains("計上対象となる売上データはありませんでした。", Execute(#12/13/2026#, "F33T01", "F33T01"))
            ' None of the three runs posted anything, so both flags are still 0.
            Assert.Equal(0, Posted("D11_URI_HD"))
            Assert.Equal(0, Posted("D31_SIR_HD"))
        End Sub

    End Class

End Namespace
