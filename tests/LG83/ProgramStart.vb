Imports System.IO
Imports MiteRio
Imports Xunit

''' <summary>
''' Starts bin/FkHb_&lt;PG_ID&gt;.exe as the menu does ("&lt;KaiCd&gt; &lt;InpMan&gt; &lt;Tanmatu&gt; &lt;TanmatuName&gt;")
''' on the stand-in printer (as start.sh runs them), and waits until its screen records its window
''' in C14_ACTIVE_PG (shared by the part tests).
''' </summary>
Public Module ProgramStart

    ''' <summary>
    ''' Passes only when the exe exists and, within 60 seconds and before the process exits, a row
    ''' for PI_PgID on terminal PI_Tanmatu with a nonzero HWND appears in C14_ACTIVE_PG.
    ''' </summary>
    Public Sub AssertShows(ByVal PI_PgID As String, ByVal PI_Tanmatu As String)
        Dim exe As String = Path.Combine(TestEnv.BinDir, "FkHb_" & PI_PgID & ".exe")
        Assert.True(File.Exists(exe), exe)
        ' Clearing the terminal's rows first means that a row found later can only come from this
        ' start.
        TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " " & PI_Tanmatu & " PC" & PI_Tanmatu)
        psi.UseShellExecute = False
        psi.WorkingDirectory = TestEnv.BinDir
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("CUPS_SERVER") = PrinterStandin.Server
        Using p As Process = Process.Start(psi)
            Try
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim shown As Boolean = False
                ' Polls every 200 ms; an early exit ends the wait, so the failure message can
                ' carry the exit code.
                Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                    If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0", TestEnv.KaiCd, PI_Tanmatu, PI_PgID).Rows.Count > 0 Then
                        shown = True
                        Exit Do
                    End If
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(shown, exe & " did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
            Finally
                ' A program that showed its screen is still running, so it is killed here and its
                ' rows are removed, leaving the terminal free for the next test.
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(10000)
                TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
            End Try
        End Using
    End Sub

End Module
