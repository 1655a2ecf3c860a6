Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports MiteRio

''' <summary>
''' What FkHb_C00.exe (the main menu, part 044) has after FK01_Initialize, for tests that run the
''' menu's code in this process: company 0001, login 9999, a terminal of the tests' own (TMENU, so
''' that its rows of C01_TANMATU / C14_ACTIVE_PG touch no other test), program C00; folders in a
''' temporary folder, where the program folder (gstrExeDirNm) holds stand-in programs
''' FkHb_&lt;PG_ID&gt;.exe (shell scripts that write their arguments to FkHb_&lt;PG_ID&gt;.args);
''' FK01.gcnnMain on the database stand-in named by FkHb.ini (TestEnv, whose Db, Exec and Query
''' the tests use for their own rows and checks). Begin keeps every FK01 global and End puts them
''' back, so other tests in this process see what they set.
''' </summary>
Public Module MenuEnv

    Public Const Tanmatu As String = "TMENU"
    Public Const TanmatuName As String = "PCMENU"
    ''' <summary>A company of the tests' own (switch, delete), removed again by End.</summary>
    Public Const TestKaiCd As String = "0T99"

    Private m_saved As Dictionary(Of FieldInfo, Object)
    Public WorkDir As String
    Public ExeDir As String

    ''' <summary>The menu's program (FkHb_C00.exe) as loaded in this process.</summary>
    Public ReadOnly Property MenuAsm As Assembly
        Get
            Return GetType(frmSysMenu).Assembly
        End Get
    End Property

    ''' <summary>Sets up the menu's globals and folders (keeping the globals that were there).</summary>
    Public Sub Begin()
        m_saved = TestEnv.SaveGlobals()

        WorkDir = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.Menu." & Process.GetCurrentProcess().Id & "." & Guid.NewGuid().ToString("N").Substring(0, 8))
        ExeDir = Path.Combine(WorkDir, "bin")
        Directory.CreateDirectory(ExeDir)
        Directory.CreateDirectory(Path.Combine(WorkDir, "Manual"))
        ' The settings file's password of the delete dialogs (FkHb.ini [MENU] DelPassword).
        File.WriteAllText(Path.Combine(ExeDir, "FkHb.ini"), "[MENU]" & vbCrLf & "DelPassword=@MAGIC@" & vbCrLf)

        TestEnv.SetStartValues(Tanmatu, TanmatuName, "C00", ExeDir, WorkDir)
        FK01.gcnnMain = TestEnv.Connect()
        TestEnv.ReadCompany()

        ' What MDL_Main.Main does before the form: the login's name, the terminal logged in.
        If CInt(CallModule("MDL_Menu_001", "ReadLoginInfo", "")) < 0 Then Throw New InvalidOperationException("ReadLoginInfo")
        If CInt(CallModule("MDL_Menu_001", "TanmatuLogin", "")) < 0 Then Throw New InvalidOperationException("TanmatuLogin")
        ClearRows()
    End Sub

    ''' <summary>Removes the tests' rows and folder and puts the FK01 globals back.</summary>
    Public Sub [End]()
        Try
            ClearRows()
            Exec("DELETE FROM C01_TANMATU WHERE TANMATU = @p0", Tanmatu)
            For Each t As String In New String() {"M02_KAISYA", "M29_TANTO", "M52_HIN", "D01_MIT_HD", "R31_SOUKO_HIN", "C15_UNYO", "C16_OPERATION_LOG", "C01_TANMATU", "C14_ACTIVE_PG"}
                Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0", TestKaiCd)
            Next
            Exec("DELETE FROM M30_KENGEN WHERE TAN_CD = @p0", "0T01")
        Finally
            TestEnv.RestoreGlobals(m_saved)
            Try
                Directory.Delete(WorkDir, True)
            Catch ex As Exception
            End Try
        End Try
    End Sub

    ''' <summary>This terminal's running-program rows and its operation log.</summary>
    Public Sub ClearRows()
        Exec("DELETE FROM C14_ACTIVE_PG WHERE TANID = @p0", Tanmatu)
        Exec("DELETE FROM C16_OPERATION_LOG WHERE TANMATU = @p0", Tanmatu)
    End Sub

    ''' <summary>The test company TestKaiCd (with login 9999 in it).</summary>
    Public Sub AddTestKaisya()
        Exec("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RYK) VALUES (@p0, @p1, @p2)", TestKaiCd, "テスト用会社", "テスト")
        Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, JIGYOU_CD) VALUES (@p0, @p1, @p2, @p3, '', '')", TestKaiCd, InpMan, "テスト管理者", "管理者")
    End Sub

    ''' <summary>
    ''' A stand-in program FkHb_PI_PgID.exe in the program folder: it writes the arguments it
    ''' gets to FkHb_PI_PgID.args beside it.
    ''' </summary>
    Public Function AddProgram(ByVal PI_PgID As String) As String
        Dim exe As String = Path.Combine(ExeDir, "FkHb_" & PI_PgID & ".exe")
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$*"" > """ & Path.Combine(ExeDir, "FkHb_" & PI_PgID & ".args") & ".tmp""" & vbLf &
                               "mv """ & Path.Combine(ExeDir, "FkHb_" & PI_PgID & ".args") & ".tmp"" """ & Path.Combine(ExeDir, "FkHb_" & PI_PgID & ".args") & """" & vbLf)
        Dim chmod As Process = Process.Start(New ProcessStartInfo("chmod", "+x """ & exe & """") With {.UseShellExecute = False})
        chmod.WaitForExit()
        Return exe
    End Function

    ''' <summary>The arguments the stand-in program PI_PgID got ("" while it has not run).</summary>
    Public Function ProgramArgs(ByVal PI_PgID As String) As String
        Dim f As String = Path.Combine(ExeDir, "FkHb_" & PI_PgID & ".args")
        If Not File.Exists(f) Then Return ""
        Return File.ReadAllText(f).Trim()
    End Function

    ''' <summary>
    ''' Plays the started program PI_PgID showing its screen (what FK01_UpdateActivePG records):
    ''' once it has run, its running-program row gets a window and this process, so the menu's
    ''' wait for the screen ends. On a thread of its own with the tests' connection, because the
    ''' menu waits on its UI thread too.
    ''' </summary>
    Public Function ShowScreenWhenStarted(ByVal PI_PgID As String) As Thread
        Dim t As New Thread(Sub()
                                Dim cnn As Com01 = TestEnv.Connect()
                                Try
                                    Dim sw As Stopwatch = Stopwatch.StartNew()
                                    Do While sw.ElapsedMilliseconds < 20000
                                        If ProgramArgs(PI_PgID) <> "" Then
                                            Dim rows As Integer = 0
                                            cnn.RunSql("UPDATE C14_ACTIVE_PG SET HWND = 1, PROCESS_ID = @p0 WHERE TANID = @p1 AND PG_ID = @p2",
                                                       rows, Process.GetCurrentProcess().Id, Tanmatu, PI_PgID)
                                            If rows > 0 Then Exit Do
                                            cnn.RunSql("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID, TANMATU_NM, TAN_CD) VALUES (@p0, @p1, @p2, 1, @p3, @p4, @p5)",
                                                       rows, FK01.gstrKaiCd, Tanmatu, PI_PgID, Process.GetCurrentProcess().Id, TanmatuName, InpMan)
                                            If rows > 0 Then Exit Do
                                        End If
                                        Thread.Sleep(50)
                                    Loop
                                Finally
                                    cnn.Close()
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' A screen shown on this terminal by program PI_PgID: a form of this process whose window is
    ''' recorded in C14_ACTIVE_PG. The caller closes it.
    ''' </summary>
    Public Function ShowScreen(ByVal PI_PgID As String) As Form
        Dim frm As New Form With {.Text = "screen " & PI_PgID, .ShowInTaskbar = False}
        frm.Show()
        Application.DoEvents()
        Exec("INSERT INTO C14_ACTIVE_PG (KAISYA_CD, TANID, PG_ID, HWND, PROCESS_ID, TANMATU_NM, TAN_CD) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
             FK01.gstrKaiCd, Tanmatu, PI_PgID, frm.Handle.ToInt64(), Process.GetCurrentProcess().Id, TanmatuName, InpMan)
        Return frm
    End Function

    ''' <summary>Calls a function of one of the menu's modules (they are Friend).</summary>
    Public Function CallModule(ByVal PI_Module As String, ByVal PI_Name As String, ParamArray PI_Args() As Object) As Object
        Dim m As MethodInfo = MenuAsm.GetType("MiteRio." & PI_Module, True).GetMethod(PI_Name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        If m Is Nothing Then Throw New MissingMethodException(PI_Module, PI_Name)
        Return m.Invoke(Nothing, PI_Args)
    End Function

    ''' <summary>A field of one of the menu's modules.</summary>
    Public Function ModuleField(ByVal PI_Module As String, ByVal PI_Name As String) As Object
        Dim f As FieldInfo = MenuAsm.GetType("MiteRio." & PI_Module, True).GetField(PI_Name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
        If f Is Nothing Then Throw New MissingFieldException(PI_Module, PI_Name)
        Return f.GetValue(Nothing)
    End Function

End Module
