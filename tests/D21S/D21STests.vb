Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D21S

    ''' <summary>
    ''' 発注参照 (D21S): its start with the caller's command line (window handle, data number),
    ''' the order shown (db/data.sql: order 250001 now, and 250002 deleted, from its log), the
    ''' memo, and the refusals of the start.
    ''' </summary>
    <Collection("D21S")>
    Public Class D21STests
        Implements IDisposable

        ''' <summary>
        ''' Shared by every test of the class and created once per process on the first Init.
        ''' </summary>
        Private Shared m_work As String
        ''' <summary>
        ''' xUnit makes a new instance for each test, so each test takes its own snapshot of the
        ''' globals, and Dispose puts it back after that test.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub Dispose() Implements IDisposable.Dispose
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>FK01 as FK01_Initialize leaves it for "... TD21 PCD21 0 PI_DataNo".</summary>
        Private Shared Sub Init(ByVal PI_DataNo As String)
            ' The work folder is created only once; later calls reuse it.
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.D21S." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            ' Terminal TD21 and PC PCD21 are the values that the caller's command line passes to
            ' the screen.
            TestEnv.SetStartValues("TD21", "PCD21", "D21S", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_D21S.ini")
            ' Without a data number only the PC name is passed. Otherwise the PC name, "0" and the
            ' number are passed, mirroring the arguments that follow the company and person on the
            ' command line.
            FK01.gstrAddParam = If(PI_DataNo Is Nothing, New String() {"PCD21"}, New String() {"PCD21", "0", PI_DataNo})
            ' This opens a connection of its own through TestEnv.Connect, where the D21 and D31
            ' tests reuse the shared TestEnv.Db.
            FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
        End Sub

        ''' <summary>Every cell text of the detail grid, joined.</summary>
        Private Shared Function GridText(ByVal PI_Form As Form) As String
            ' Reads whichever sheet of spd1 is active.
            Dim sh As SheetView = Ui.Find(Of FpSpread)(PI_Form, "spd1").ActiveSheet
            Dim parts As New List(Of String)
            For r As Integer = 0 To sh.RowCount - 1
                For c As Integer = 0 To sh.ColumnCount - 1
                    ' Empty cells are skipped, so "|8|本|" matches only where the quantity and its
                    ' unit are neighbouring non-empty cells in row-by-row order.
                    If sh.Cells(r, c).Text <> "" Then parts.Add(sh.Cells(r, c).Text)
                Next
            Next
            Return String.Join("|", parts)
        End Function

        Private Shared Function Lbl(ByVal PI_Form As Form, ByVal PI_Name As String) As String
            Return Ui.Find(Of Control)(PI_Form, PI_Name).Text
        End Function

        <Fact>
        Public Sub Start_WithTheCallersCommandLine_ShowsTheOrder()
            Init("250001")
            ' The real executable is started as its caller would start it, not the form created
            ' in-process.
            Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_D21S.exe")
            ' Rows of terminal T21 left by an earlier run are removed first; otherwise the wait
            ' below could succeed on an old row.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21'", TestEnv.KaiCd)
            ' Arguments in order: company, person, terminal T21, PC PCT21, "0", data number
            ' 250001. The executable runs under mono.
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " T21 PCT21 0 250001")
            psi.UseShellExecute = False
            psi.WorkingDirectory = FK01.gstrExeDirNm
            ' MONO_IOMAP=all makes Mono match file paths without regard to case or separator.
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Dim shown As Boolean = False
                    ' Polls every 200 ms for up to 60 s. It stops when a D21S row with a nonzero
                    ' window handle appears for T21, or when the process exits.
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21' AND PG_ID = 'D21S' AND HWND <> 0", TestEnv.KaiCd).Rows.Count > 0 Then
                            shown = True
                            Exit Do
                        End If
                        Threading.Thread.Sleep(200)
                    Loop
                    ' When the process has already exited, the failure message includes its exit
                    ' code.
                    Assert.True(shown, "FkHb_D21S.exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
                Finally
                    ' The process is killed if it is still running, then waited on for 10000 ms,
                    ' and its rows are removed so later runs start clean.
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'T21'", TestEnv.KaiCd)
                End Try
            End Using
        End Sub

        <Fact>
        Public Sub QuickDisplay_ShowsTheOrderAsItIsNow()
            Init("250001")
            Ui.Run(Sub()
                       Using d As New ModalDriver, f As New OrderReferenceForm()
                           f.Show()
                           ' 300 ms of pumping lets the screen load the order before any
                           ' assertion.
                           Ui.PumpFor(300)
                           d.Check()
                           Assert.Equal("", d.AllMessages())
                           Assert.Equal("250001", Lbl(f, "txtHtuNo"))
                           Assert.Equal("D21S01", Lbl(f, "lblSirskCd"))
                           Assert.Equal("発注参照文具株式会社", Lbl(f, "lblSirskNm").Trim())
                           ' Order 250001 now has a line of quantity 8 in 本 and product A0002.
                           Assert.Contains("|8|本|", GridText(f))
                           Assert.Contains("A0002", GridText(f))
                           ' For an order that still exists, the deleted-order notice is hidden.
                           Assert.False(Ui.OwnVisible(Ui.Find(Of Control)(f, "lblNotice")))
                           f.Close()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub QuickDisplay_OfADeletedOrder_ShowsItsLastVersionMarkedDeleted()
            ' Order 250002 is deleted, so the screen takes it from the log.
            Init("250002")
            Ui.Run(Sub()
                       Using d As New ModalDriver, f As New OrderReferenceForm()
                           f.Show()
                           Ui.PumpFor(300)
                           d.Check()
                           Assert.Equal("", d.AllMessages())
                           Assert.Equal("250002", Lbl(f, "txtHtuNo"))
                           ' The last logged version has quantity 5, and the notice is shown.
                           Assert.Contains("|5|本|", GridText(f))
                           Assert.True(Ui.OwnVisible(Ui.Find(Of Control)(f, "lblNotice")))
                           f.Close()
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Memo_ShowsTheOrdersMemo()
            Init("250001")
            ' Filled in on the UI thread and asserted after Ui.Run returns.
            Dim memo As String = Nothing
            Ui.Run(Sub()
                       Using d As New ModalDriver, f As New OrderReferenceForm()
                           f.Show()
                           Ui.PumpFor(300)
                           ' When the memo form opens, its text is read and the form is closed
                           ' with Cancel, so the memo button's click returns.
                           d.When(Of PurchaseOrderMemoForm)(Sub(m)
                                                                memo = Ui.Find(Of Label)(m, "lblMemo").Text
                                                                Ui.Find(Of Button)(m, "btnCancel").PerformClick()
                                                            End Sub)
                           Ui.Find(Of Button)(f, "btnMemo").PerformClick()
                           Ui.PumpFor(100)
                           d.Check()
                           f.Close()
                       End Using
                   End Sub)
            ' Order 250001's memo is 至急.
            Assert.Equal("至急", memo)
        End Sub

        <Fact>
        Public Sub Start_WithoutADataNumberOrWithOneThatIsNot_SaysSo()
            ' Two cases: no data number at all, and number 259999, which matches no order.
            For Each no As String In New String() {Nothing, "259999"}
                Init(no)
                Dim msgs As String = ""
                Ui.Run(Sub()
                           Using d As New ModalDriver, f As New OrderReferenceForm()
                               f.Show()
                               Ui.PumpFor(300)
                               ' Check is not called here, because these messages are the expected
                               ' outcome; only their text is asserted.
                               msgs = d.AllMessages()
                               f.Close()
                           End Using
                       End Sub)
                ' Each case has its own refusal text.
                If no Is Nothing Then
                    Assert.Contains("起動引数（データNo）を指定せずにこの画面を呼出されました。", msgs)
                Else
                    Assert.Contains("指定された発注伝票は存在しません。", msgs)
                End If
            Next
        End Sub

    End Class

End Namespace
