Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

''' <summary>
''' A list program's screen (LS05, LU05, LU51, LU81, LU82) as its exe shows it after FK01_Initialize:
''' company 0001, login 9999, a terminal of the tests T&lt;PG&gt; / PC&lt;PG&gt;, templates from the build's Xls
''' folder, settings and output in a temporary folder of the program; its controls found by name and
''' a ModalDriver for its messages and dialogs. The program id is given back on Dispose.
''' </summary>
Public MustInherit Class ListScreen(Of TForm As {Form, New})
    Implements IDisposable

    Private Shared s_main As Com01
    Private ReadOnly m_pgId As String = FK01.gstrPgID

    Public ReadOnly Form As TForm
    Public ReadOnly Driver As New ModalDriver

    ''' <summary>FK01's start values of program PI_PgID (PG_NM PI_PgNm); its settings file is new.</summary>
    Public Shared Sub SetUp(ByVal PI_PgID As String, ByVal PI_PgNm As String)
        Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests." & PI_PgID & "." & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(work)
        TestEnv.SetStartValues("T" & PI_PgID, "PC" & PI_PgID, PI_PgID, TestEnv.BinDir, work)
        FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & PI_PgID & ".ini")
        If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
        If s_main Is Nothing Then s_main = TestEnv.Connect()
        FK01.gcnnMain = s_main
        TestEnv.ReadCompany()
        FK01.gstrPgNm = PI_PgNm
    End Sub

    ''' <summary>Shows the screen (after SetUp of PI_PgID unless PI_Init is False).</summary>
    Protected Sub New(ByVal PI_PgID As String, ByVal PI_PgNm As String, ByVal PI_Init As Boolean)
        If PI_Init Then SetUp(PI_PgID, PI_PgNm)
        Form = New TForm()
        Form.Show()
        Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
        Ui.PumpFor(100)
    End Sub

    Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
        Return Ui.Find(Of T)(Form, PI_Name)
    End Function

    Public ReadOnly Property Sheet As SheetView
        Get
            Return Ctl(Of FpSpread)("spdMain").ActiveSheet
        End Get
    End Property

    ''' <summary>True while the list is shown.</summary>
    Public ReadOnly Property Listed As Boolean
        Get
            Return Ctl(Of FpSpread)("spdMain").Visible
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not Form.IsDisposed Then
                Form.Close()
                Ui.PumpFor(50)
                Form.Dispose()
            End If
        Finally
            Driver.Dispose()
            FK01.gstrPgID = m_pgId
        End Try
    End Sub

End Class

''' <summary>What the list programs' tests share: the start from the menu's command line, the save dialog, the slip program.</summary>
Public Module ListPrograms

    ''' <summary>
    ''' Starts bin/FkHb_&lt;PI_PgID&gt;.exe as the menu does ("&lt;KaiCd&gt; &lt;InpMan&gt; &lt;Tanmatu&gt; &lt;TanmatuName&gt;",
    ''' terminal PI_Tanmatu) and fails unless its screen records its window in C14_ACTIVE_PG.
    ''' </summary>
    Public Sub AssertStartsFromTheMenu(ByVal PI_PgID As String, ByVal PI_Tanmatu As String)
        Dim exe As String = Path.Combine(TestEnv.BinDir, "FkHb_" & PI_PgID & ".exe")
        Assert.True(File.Exists(exe), exe)
        TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " " & PI_Tanmatu & " PC" & PI_Tanmatu)
        psi.UseShellExecute = False
        psi.WorkingDirectory = TestEnv.BinDir
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Try
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim shown As Boolean = False
                Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                    If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0", TestEnv.KaiCd, PI_Tanmatu, PI_PgID).Rows.Count > 0 Then
                        shown = True
                        Exit Do
                    End If
                    Threading.Thread.Sleep(200)
                Loop
                Assert.True(shown, exe & " did not show its screen" & If(p.HasExited, " (exited " & p.ExitCode & ")", ""))
            Finally
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(10000)
                TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs PI_Action (on the test's UI thread) answering the save dialog that it opens as a user
    ''' does: the name PI_Path typed and 保存 pressed, or キャンセル when PI_Path is Nothing.
    ''' </summary>
    Public Sub WithSaveDialog(ByVal PI_Path As String, ByVal PI_Action As Action)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                    Dim owner As Object = Ui.Member(Of Object)(f, "owner")
                                    If Not TypeOf owner Is FileDialog Then Continue For
                                    tm.Stop()
                                    If PI_Path Is Nothing Then
                                        Ui.Member(Of Button)(owner, "cancelButton").PerformClick()
                                    Else
                                        Ui.Member(Of ComboBox)(owner, "fileNameComboBox").Text = PI_Path
                                        Ui.Member(Of Button)(owner, "openSaveButton").PerformClick()
                                    End If
                                    Exit For
                                Next
                            End Sub
        tm.Start()
        Try
            PI_Action()
            Ui.PumpFor(100)
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A slip program that is not built here (PI_ExeNm) as a script in a folder of the test's own,
    ''' which writes down the command line that it was started with; returns that folder (the
    ''' command line lands in its args.txt).
    ''' </summary>
    Public Function SlipProgram(ByVal PI_ExeNm As String) As String
        Dim exeDir As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.Exe." & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(exeDir)
        Dim argsFile As String = Path.Combine(exeDir, "args.txt")
        If File.Exists(argsFile) Then File.Delete(argsFile)
        File.WriteAllText(Path.Combine(exeDir, PI_ExeNm), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & argsFile & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(exeDir, PI_ExeNm) & """").WaitForExit()
        Return exeDir
    End Function

    ''' <summary>The command line that the slip program of SlipProgram got (waits for it).</summary>
    Public Function SlipProgramArgs(ByVal PI_ExeDir As String) As String
        Dim argsFile As String = Path.Combine(PI_ExeDir, "args.txt")
        Ui.Pump(Function() File.Exists(argsFile) AndAlso New FileInfo(argsFile).Length > 0, 10000, "the slip program to start")
        Return File.ReadAllText(argsFile).Trim()
    End Function

End Module
