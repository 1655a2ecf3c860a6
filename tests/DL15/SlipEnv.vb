Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

''' <summary>
''' What the slip print programs (DL15, DL16, DL11, DL01) have after FK01_Initialize, for tests that
''' run their code in this process: the menu's start values on a terminal of the program's own, the
''' folders (templates from the build's Xls folder, settings and output in a temporary folder),
''' FK01.gcnnMain on the database stand-in, company and program name; and the start from the menu's
''' command line, which every one of these programs takes the same way.
''' </summary>
Public Module SlipEnv

    Private m_work As String
    Private m_main As Com01

    Public Sub Init(ByVal PI_PgID As String)
        If m_work Is Nothing Then
            m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.Slip." & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(m_work)
        End If
        TestEnv.SetStartValues("T" & PI_PgID, "PC" & PI_PgID, PI_PgID, TestEnv.BinDir, m_work)
        FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & PI_PgID & ".ini")
        If m_main Is Nothing Then
            m_main = TestEnv.Connect()
        End If
        FK01.gcnnMain = m_main
        TestEnv.ReadCompany()
        FK01.gstrPgNm = CStr(TestEnv.Query("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", PI_PgID).Rows(0)("PG_NM"))
        TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, FK01.gstrTanmatu)
    End Sub

    ''' <summary>Starts bin/FkHb_PG.exe as the menu does and waits until its screen records its window.</summary>
    Public Sub AssertStartsFromMenu(ByVal PI_PgID As String)
        Init(PI_PgID)
        Dim exe As String = Path.Combine(FK01.gstrExeDirNm, "FkHb_" & PI_PgID & ".exe")
        Assert.True(File.Exists(exe), exe)
        Dim tan As String = "S" & PI_PgID
        TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " " & tan & " PC" & tan)
        psi.UseShellExecute = False
        psi.WorkingDirectory = FK01.gstrExeDirNm
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Try
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim shown As Boolean = False
                Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                    If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0", TestEnv.KaiCd, tan, PI_PgID).Rows.Count > 0 Then
                        shown = True
                        Exit Do
                    End If
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(shown, "FkHb_" & PI_PgID & ".exe did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
            Finally
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(10000)
                TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, tan)
            End Try
        End Using
    End Sub

    ''' <summary>Shows PI_Form on the tests' UI thread and waits until it is up.</summary>
    Public Sub Show(ByVal PI_Form As Form)
        PI_Form.Show()
        Ui.Pump(Function() PI_Form.Visible AndAlso PI_Form.IsHandleCreated, 10000, "the screen to show")
        Ui.PumpFor(100)
    End Sub

    ''' <summary>Closes and disposes the screen (its closing writes only settings).</summary>
    Public Sub Close(ByVal PI_Form As Form)
        If PI_Form.IsDisposed Then Exit Sub
        PI_Form.Close()
        Ui.PumpFor(50)
        PI_Form.Dispose()
    End Sub

End Module
