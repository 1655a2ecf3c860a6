Imports System.IO
Imports MiteRio

Namespace LG

    ''' <summary>
    ''' What a list program of the LG group (LG01..LG04) has after FK01_Initialize, for tests that run
    ''' its code in this process: the menu's start values (company 0001, login 9999, a terminal of the
    ''' tests, the program's id), templates from the build's Xls folder, settings and output in a
    ''' temporary folder, FK01.gcnnMain on the database stand-in, the company and operating settings.
    ''' </summary>
    Public Module LgEnv

        Private m_work As String
        Private m_main As Com01

        Public ReadOnly Property WorkDir As String
            Get
                Return m_work
            End Get
        End Property

        ''' <summary>Sets the start values of program PI_PgID (every call) and, once, the connection.</summary>
        Public Sub Init(ByVal PI_PgID As String)
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LG." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("T" & PI_PgID, "PC" & PI_PgID, PI_PgID, TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & PI_PgID & ".ini")
            If m_main Is Nothing Then m_main = TestEnv.Connect()
            FK01.gcnnMain = m_main
            TestEnv.ReadCompany()
            Dim pg As DataTable = TestEnv.Query("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", PI_PgID)
            If pg.Rows.Count > 0 Then FK01.gstrPgNm = CStr(pg.Rows(0)("PG_NM"))
        End Sub

        ''' <summary>
        ''' Starts bin/FkHb_&lt;PI_PgID&gt;.exe with the menu's four arguments (terminal PI_Tanmatu) and
        ''' PI_More; True when its screen registered its window in C14_ACTIVE_PG within a minute.
        ''' </summary>
        Public Function StartsFromCommandLine(ByVal PI_PgID As String, ByVal PI_Tanmatu As String, Optional ByVal PI_More As String = "") As Boolean
            Dim exe As String = Path.Combine(TestEnv.BinDir, "FkHb_" & PI_PgID & ".exe")
            If Not File.Exists(exe) Then Throw New FileNotFoundException(exe)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
            Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & TestEnv.KaiCd & " " & TestEnv.InpMan & " " & PI_Tanmatu & " PC" & PI_Tanmatu & If(PI_More = "", "", " " & PI_More))
            psi.UseShellExecute = False
            psi.WorkingDirectory = TestEnv.BinDir
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Using p As Process = Process.Start(psi)
                Try
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do While sw.Elapsed.TotalSeconds < 60 AndAlso Not p.HasExited
                        If TestEnv.Query("SELECT HWND FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1 AND PG_ID = @p2 AND HWND <> 0",
                                         TestEnv.KaiCd, PI_Tanmatu, PI_PgID).Rows.Count > 0 Then Return True
                        Threading.Thread.Sleep(200)
                    Loop
                    Return False
                Finally
                    If Not p.HasExited Then p.Kill()
                    p.WaitForExit(10000)
                    TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", TestEnv.KaiCd, PI_Tanmatu)
                End Try
            End Using
        End Function


        ''' <summary>
        ''' Answers the next save-file dialog (the SaveFileDialog of Com08.COM08_ShowOpenFileDialog)
        ''' with PI_Path, as a user types the name and presses 保存: a timer of the UI thread finds the
        ''' dialog's form and fills its file name box.
        ''' </summary>
        Public Sub SaveAs(ByVal PI_Path As String)
            Dim tm As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                        If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                        Dim owner As Object = Ui.Member(Of Object)(f, "owner")
                                        If Not TypeOf owner Is Windows.Forms.FileDialog Then Continue For
                                        tm.Stop()
                                        tm.Dispose()
                                        Ui.Member(Of Windows.Forms.ComboBox)(owner, "fileNameComboBox").Text = PI_Path
                                        Ui.Member(Of Windows.Forms.Button)(owner, "openSaveButton").PerformClick()
                                        Exit For
                                    Next
                                End Sub
            tm.Start()
        End Sub


        ''' <summary>Answers the next colour dialog with PI_Color, as a user picks the colour and presses OK.</summary>
        Public Sub PickColour(ByVal PI_Color As Drawing.Color)
            Dim tm As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                        If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                        Dim owner As Object = Ui.Member(Of Object)(f, "owner")
                                        If Not TypeOf owner Is Windows.Forms.ColorDialog Then Continue For
                                        tm.Stop()
                                        tm.Dispose()
                                        Ui.Member(Of Windows.Forms.Panel)(owner, "selectedColorPanel").BackColor = PI_Color
                                        Ui.Member(Of Windows.Forms.Button)(owner, "okButton").PerformClick()
                                        Exit For
                                    Next
                                End Sub
            tm.Start()
        End Sub

    End Module

End Namespace
