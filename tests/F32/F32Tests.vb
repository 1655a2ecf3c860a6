Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace F32

    ''' <summary>
    ''' 一括出荷処理 (F32): the screen as the menu starts it, its run (sales slips from the open orders
    ''' of db/data.sql, purchase slips for the direct delivery), the result list, and the checks of
    ''' the conditions.
    ''' </summary>
    <Collection("F32")>
    Public Class F32Tests
        Implements IDisposable

        ''' <summary>
        ''' Saved before the constructor body changes the globals, restored in Dispose.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.F32." & Process.GetCurrentProcess().Id)
            ' The work folder is only passed on here, not created.
            TestEnv.SetStartValues("TF32", "PCF32", "F32", TestEnv.BinDir, work)
            ' The program's ini file lives in the folder the start values set, so stored check
            ' states are read from there.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_F32.ini")
            ' Uses TestEnv.Db directly instead of a connection of its own.
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Runs before each test as well as after, so rows left by an earlier run that stopped
            ' part way do not change the counts.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>The open orders 320001/320002 of db/data.sql back as they were: no slips made from them.</summary>
        Private Shared Sub Undo()
            ' Stock rows are found through the sales headers, so they are deleted while those
            ' headers still exist.
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '5' AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'F32001')", TestEnv.KaiCd)
            ' The same for the purchase stock rows, found through the purchase headers of
            ' 20261221.
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '1' AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F32S01' AND DEN_YMD = '20261221')", TestEnv.KaiCd)
            ' Details go before headers, because each delete's subquery reads D11_URI_HD.
            For Each t As String In New String() {"D12_URI_BD", "D11_URI_HD"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'F32001')", TestEnv.KaiCd)
            Next
            ' Same order for purchases: D32 before D31, whose rows the subquery reads.
            For Each t As String In New String() {"D32_SIR_BD", "D31_SIR_HD"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @p0 AND SIRSK_CD = 'F32S01' AND DEN_YMD = '20261221')", TestEnv.KaiCd)
            Next
            ' The stock that the slips moved (written under the test terminal's PC name).
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND MNT_PC_NM = 'PCF32'", TestEnv.KaiCd)
            ' Clears this terminal's operation log so ListOutput can count exactly one text-output
            ' entry.
            TestEnv.Exec("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND PG_ID = 'F32' AND TANMATU = 'TF32'", TestEnv.KaiCd)
            ' Clears the terminal's active-program row.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TF32'", TestEnv.KaiCd)
            ' Removes the shipment records of the two orders.
            TestEnv.Exec("DELETE FROM D08_JYU_SYUKKA WHERE KAISYA_CD = @p0 AND JDATA_NO IN (320001, 320002)", TestEnv.KaiCd)
            ' SYUKKA_FL back to 0 makes every line of 320001 and 320002 open again for the next
            ' run.
            TestEnv.Exec("UPDATE D07_JYU_BD SET SYUKKA_FL = 0 WHERE KAISYA_CD = @p0 AND JDATA_NO IN (320001, 320002)", TestEnv.KaiCd)
        End Sub

        Private Shared Function Open() As FRM_F32_001
            Dim frm As New FRM_F32_001
            frm.Show()
            ' Waits up to 10,000 ms for the window and handle before the caller touches the
            ' controls.
            Ui.Pump(Function() frm.Visible AndAlso frm.IsHandleCreated, 10000, "the screen to show")
            Return frm
        End Function

        ''' <summary>
        ''' A Nothing sales date leaves txtDenYmd empty, which
        ''' Checks_RefuseReversedRangesAndAMissingSalesDate uses.
        ''' </summary>
        Private Shared Sub SetConditions(ByVal frm As FRM_F32_001, ByVal PI_Fr As Date, ByVal PI_To As Date, ByVal PI_Uri As Date?)
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmd_Fr").Value = PI_Fr
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmd_To").Value = PI_To
            Ui.Find(Of Ctl_GcColorDate)(frm, "txtDenYmd").Value = PI_Uri
            ' Both ends of the customer range are F32001, so only the test customer's orders are
            ' taken.
            Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_Fr").Text = "F32001"
            Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_To").Text = "F32001"
        End Sub

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            Dim exe As String = Path.Combine(TestEnv.BinDir, "FkHb_F32.exe")
            ' Removes any row left for terminal SF32 so the poll below sees only this start.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SF32'", TestEnv.KaiCd)
            ' The menu starts "FkHb_<PG_ID>.exe <KaiCd> <InpMan> <Tanmatu> <TanmatuName>".
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " SF32 PCSF32")
            psi.UseShellExecute = False
            psi.WorkingDirectory = TestEnv.BinDir
            ' MONO_IOMAP=all lets mono match file paths without regard to case or separator style.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 seconds and stops early if the process
                    ' exits.
                    Do While Not shown AndAlso sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        ' A row with a nonzero HWND for SF32 and F32 counts as the screen shown.
                        shown = TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SF32' AND PG_ID = 'F32' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0
                        Threading.Thread.Sleep(200)
                    Loop
                    ' Adds the exit code to the failure text when the process ended on its own.
                    Assert.True(shown, "FkHb_F32.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' Kills the process if it is still running, waits up to 10 seconds, then
                    ' removes its active-program row.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'SF32'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub Start_WithEmptyStoredChecks_KeepsTheDefaultsAndTheScreenUsable()
            ' Stores empty strings for both checks, so the screen reads blank values at start.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_F32_001", "LetDoujiSir", "")
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_F32_001", "LetSokuden", "")
            Ui.Run(Sub()
                       Using drv As New ModalDriver, frm As FRM_F32_001 = Open()
                           ' With the blank values there must be no message box, and both checks
                           ' keep their defaults.
                           drv.Check()
                           Assert.Equal("", drv.AllMessages())
                           Assert.True(Ui.Find(Of Ctl_ColorCheck)(frm, "chkDoujiSir").Checked)
                           Assert.False(Ui.Find(Of Ctl_ColorCheck)(frm, "chkSokuden").Checked)
                           ' F5 stays enabled, so a run can still be started.
                           Assert.True(frm.btnF5.Enabled)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Execute_MakesSalesSlipsAndTheDirectDeliverysPurchaseSlip()
            Ui.Run(Sub()
                       Using frm As FRM_F32_001 = Open(), drv As New ModalDriver
                           SetConditions(frm, #12/20/2026#, #12/20/2026#, #12/21/2026#)
                           ' Checked so the direct delivery also gets its purchase slip.
                           Ui.Find(Of Ctl_ColorCheck)(frm, "chkDoujiSir").Checked = True
                           ' Two OK answers are queued for the message boxes the run raises.
                           drv.Answer(DialogResult.OK, DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           ' Waits up to 60 seconds for the form to be enabled again, which marks
                           ' the end of the run.
                           Ui.Pump(Function() frm.Enabled, 60000, "the run to end")
                           drv.Check()
                           Assert.Contains("2件の売上伝票と、" & vbCrLf & "1件の仕入伝票を自動作成しました。", drv.AllMessages())
                           ' F10 enabled means the result list can be opened.
                           Assert.True(frm.btnF10.Enabled)
                       End Using
                   End Sub)
            ' Only lines with an item code are read, ordered by item, so A0001 comes first.
            Dim uri As DataTable = TestEnv.Query("SELECT H.DEN_YMD, B.HIN_CD, B.SUR, B.KIN FROM D11_URI_HD AS H INNER JOIN D12_URI_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.TOKSK_CD = 'F32001' AND B.HIN_CD <> '' ORDER BY B.HIN_CD", TestEnv.KaiCd)
            Assert.Equal(2, uri.Rows.Count)
            Assert.Equal("20261221", CStr(uri.Rows(0)("DEN_YMD")))
            Assert.Equal("A0001", CStr(uri.Rows(0)("HIN_CD")))
            ' 10 of A0001 for 1000 on the sales slip dated 20261221.
            Assert.Equal(10D, CDec(uri.Rows(0)("SUR")))
            Assert.Equal(1000D, CDec(uri.Rows(0)("KIN")))
            Dim sir As DataTable = TestEnv.Query("SELECT B.HIN_CD, B.SUR, B.TANKA FROM D31_SIR_HD AS H INNER JOIN D32_SIR_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO WHERE H.KAISYA_CD = @p0 AND H.SIRSK_CD = 'F32S01' AND H.DEN_YMD = '20261221' AND B.HIN_CD <> ''", TestEnv.KaiCd)
            ' The direct delivery gives one purchase line: 2 of A0002.
            Assert.Equal(1, sir.Rows.Count)
            Assert.Equal("A0002", CStr(sir.Rows(0)("HIN_CD")))
            Assert.Equal(2D, CDec(sir.Rows(0)("SUR")))
            ' priced at the supplier's 単価種類, 標準仕入単価
            Assert.Equal(350D, CDec(sir.Rows(0)("TANKA")))
            ' No line of the two orders may still be unshipped.
            Assert.Equal(0, TestEnv.Query("SELECT JMEI_SEQ FROM D07_JYU_BD WHERE KAISYA_CD = @p0 AND JDATA_NO IN (320001, 320002) AND SYUKKA_FL = 0", TestEnv.KaiCd).Rows.Count)
            ' The result list is read with Encoding.Default, the same encoding ListOutput uses to
            ' write it.
            Dim list As String = File.ReadAllText(Path.Combine(FK01.gstrMyTmpDirNm, "一括出荷処理_作成リスト.txt"), Text.Encoding.Default)
            Assert.Contains("F32001", list)
        End Sub

        <Fact>
        Public Sub DeliveryNotes_StartsDL11WithTheNewSalesSlips()
            ' DL11 (納品書, another part) is stood in by a script that writes down its command line.
            Dim exeDir As String = Path.Combine(FK01.gstrMyTmpDirNm, "exe")
            Directory.CreateDirectory(exeDir)
            Dim argsFile As String = Path.Combine(exeDir, "args.txt")
            File.Delete(argsFile)
            ' A shell script that writes its arguments to args.txt, so the test can read the
            ' command line the screen used.
            File.WriteAllText(Path.Combine(exeDir, "FkHb_DL11.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & argsFile & "'" & vbLf)
            ' chmod makes the script executable; the test waits for that before going on.
            Process.Start("chmod", "+x """ & Path.Combine(exeDir, "FkHb_DL11.exe") & """").WaitForExit()
            ' The screen looks for the exe in this folder.
            FK01.gstrExeDirNm = exeDir
            Ui.Run(Sub()
                       Using frm As FRM_F32_001 = Open(), drv As New ModalDriver
                           SetConditions(frm, #12/20/2026#, #12/20/2026#, #12/21/2026#)
                           ' Purchases are off and immediate slips on, so only the sales slips are
                           ' made and DL11 is started.
                           Ui.Find(Of Ctl_ColorCheck)(frm, "chkDoujiSir").Checked = False
                           Ui.Find(Of Ctl_ColorCheck)(frm, "chkSokuden").Checked = True
                           drv.Answer(DialogResult.OK)
                           Ui.PressKey(frm, Keys.F5)
                           ' Both conditions are needed: the file shows DL11 ran, and an enabled
                           ' form shows the run is over.
                           Ui.Pump(Function() File.Exists(argsFile) AndAlso frm.Enabled, 60000, "DL11 to be started and the screen to come back")
                           drv.Check()
                           Assert.Contains("2件の売上伝票を自動作成しました。", drv.AllMessages())
                       End Using
                   End Sub)
            ' The new sales data numbers, ascending and joined by commas, as they should appear at
            ' the end of DL11's arguments.
            Dim nos As String = String.Join(",", TestEnv.Query("SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'F32001' ORDER BY DATA_NO", TestEnv.KaiCd).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            ' The fifth argument is any integer, negative allowed, so it is matched with a pattern
            ' and not checked for its value.
            Assert.Matches("^0001 9999 TF32 PCF32 -?[0-9]+ 売上即伝 " & nos & "$", File.ReadAllText(argsFile).Trim())
        End Sub

        <Fact>
        Public Sub ListOutput_OpensTheResultFileInNotepad()
            Dim list As String = Path.Combine(FK01.gstrMyTmpDirNm, "一括出荷処理_作成リスト.txt")
            ' The list is written ahead so F10 has a file to open without a run first.
            File.WriteAllText(list, "F32001 田中電機株式会社", Text.Encoding.Default)
            Dim cwd As String = Environment.CurrentDirectory
            Dim pid As Integer = 0
            Try
                ' The viewer is started by a relative path, so the working directory is moved to
                ' the bin folder; Finally puts it back.
                Environment.CurrentDirectory = Path.Combine(TestEnv.BinDir, "..", "..", "bin")
                Ui.Run(Sub()
                           Using frm As FRM_F32_001 = Open(), drv As New ModalDriver
                               ' F10 starts disabled until a run, so the test enables it directly.
                               frm.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                               Ui.PressKey(frm, Keys.F10)
                               drv.Check()
                               Assert.Equal("", drv.AllMessages())
                           End Using
                       End Sub)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                ' Polls /proc every 200 ms for up to 20 seconds for the viewer process.
                Do While pid = 0 AndAlso sw.Elapsed.TotalSeconds < 20
                    For Each d As String In Directory.GetDirectories("/proc")
                        Dim cmd As String = ""
                        Try
                            ' cmdline separates arguments with NUL characters; they become spaces
                            ' so Contains can match.
                            cmd = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                        Catch ex As Exception
                        End Try
                        ' Needs both the viewer's name and the list path, so another copy of the
                        ' viewer is not taken; the folder name is the pid.
                        If cmd.Contains("NotePad.exe") AndAlso cmd.Contains(list) Then pid = CInt(Path.GetFileName(d))
                    Next
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(pid <> 0, "NotePad.exe was not started with the result list")
                ' Exactly one text-output entry, which works only because Undo cleared the log
                ' first.
                Assert.Equal(1, TestEnv.Query("SELECT NAIYOU FROM C16_OPERATION_LOG WHERE KAISYA_CD = @p0 AND PG_ID = 'F32' AND SYORI = 'テキスト' AND TANMATU = 'TF32'", TestEnv.KaiCd).Rows.Count)
            Finally
                Environment.CurrentDirectory = cwd
                ' Kills the viewer only if it was found.
                If pid <> 0 Then Process.GetProcessById(pid).Kill()
            End Try
        End Sub

        <Fact>
        Public Sub FromFields_ALaterFromIsCarriedToTheTo()
            Ui.Run(Sub()
                       Using frm As FRM_F32_001 = Open()
                           Dim dFr As Ctl_GcColorDate = Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmd_Fr")
                           Dim dTo As Ctl_GcColorDate = Ui.Find(Of Ctl_GcColorDate)(frm, "txtHaitYmd_To")
                           dTo.Value = #12/20/2026#
                           dFr.Value = #12/24/2026#
                           ' Marks the field as changed before the handler is called directly, as
                           ' a real edit would.
                           dFr.Modified = True
                           ' Focus does not move in the test, so the handler is called directly; a
                           ' From after the To (24th vs 20th) moves the To to 24th.
                           Ui.CallPrivate(frm, "txtHaitYmd_Fr_LostFocus", dFr, EventArgs.Empty)
                           Assert.Equal(#12/24/2026#, dTo.Value.Value.Date)
                           Dim cFr As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_Fr")
                           Dim cTo As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_To")
                           cTo.Text = "D11001"
                           cFr.Text = "F32001"
                           cFr.Modified = True
                           ' F32001 sorts after D11001, so the To becomes F32001.
                           Ui.CallPrivate(frm, "txtTokskCd_Fr_Validated", cFr, EventArgs.Empty)
                           Assert.Equal("F32001", cTo.Text)
                           ' An earlier From leaves the To as it is.
                           cFr.Text = "D11002"
                           cFr.Modified = True
                           Ui.CallPrivate(frm, "txtTokskCd_Fr_Validated", cFr, EventArgs.Empty)
                           Assert.Equal("F32001", cTo.Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Checks_RefuseReversedRangesAndAMissingSalesDate()
            Ui.Run(Sub()
                       Using frm As FRM_F32_001 = Open()
                           Dim args() As Object
                           SetConditions(frm, #12/21/2026#, #12/20/2026#, #12/21/2026#)
                           args = New Object() {Nothing, ""}
                           ' The message comes back through args(1), since the call fills the
                           ' array slot; each failed check returns -255.
                           Assert.Equal(-255, CInt(Ui.CallPrivate(frm, "ErrCheck_Joken", args)))
                           Assert.Equal("配達日の範囲指定が不正です。", CStr(args(1)))
                           ' Dates in order again, but no sales date.
                           SetConditions(frm, #12/20/2026#, #12/20/2026#, Nothing)
                           args = New Object() {Nothing, ""}
                           Assert.Equal(-255, CInt(Ui.CallPrivate(frm, "ErrCheck_Joken", args)))
                           Assert.Equal("売上日を入力して下さい。", CStr(args(1)))
                           SetConditions(frm, #12/20/2026#, #12/20/2026#, #12/21/2026#)
                           ' A From of F32002 after a To of F32001 makes the customer range
                           ' reversed.
                           Ui.Find(Of Ctl_GcCdBox)(frm, "txtTokskCd_Fr").Text = "F32002"
                           args = New Object() {Nothing, ""}
                           Assert.Equal(-255, CInt(Ui.CallPrivate(frm, "ErrCheck_Joken", args)))
                           Assert.Equal("得意先の範囲指定が不正です。", CStr(args(1)))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
