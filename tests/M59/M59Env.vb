Imports System.IO
Imports MiteRio

Namespace M59

    ''' <summary>
    ''' What FkHb_M59.exe has after FK01_Initialize, for tests that run its code in this process
    ''' (company 0001, login 9999, terminal TM59, program M59; settings and output in a temporary
    ''' folder), and the rows the tests work on, put back before each test: the sets of db/data.sql
    ''' (S0001 of A0001 x2 and A0002 x1; S0002 free; E0001 made an expense item; R0001 stock-managed).
    ''' </summary>
    Public Module M59Env

        Private m_ready As Boolean
        Private m_work As String
        Private m_saved As Object()

        Public ReadOnly Property WorkDir As String
            Get
                Init()
                Return m_work
            End Get
        End Property

        Public Sub Init()
            If m_work Is Nothing Then
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M59." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TM59", "PCM59", "M59", TestEnv.BinDir, m_work)
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & FK01.gstrPgID & ".ini")
            If m_ready Then
                FK01.gcnnMain = CType(m_saved(0), Com01)
                FK01.gstrKaiRyk = CStr(m_saved(1))
                FK01.gstrFormCaption = CStr(m_saved(2))
                FK01.gstrPgNm = CStr(m_saved(3))
                Exit Sub
            End If
            FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            Dim pg As DataTable = TestEnv.Query("SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = @p0", FK01.gstrPgID)
            If pg.Rows.Count > 0 Then FK01.gstrPgNm = CStr(pg.Rows(0)("PG_NM"))
            m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiRyk, FK01.gstrFormCaption, FK01.gstrPgNm}
            m_ready = True
        End Sub

        ''' <summary>The sets S0001 (A0001 x2, A0002 x1) and nothing for S0002, as db/data.sql has them.</summary>
        Public Sub Seed()
            Init()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
            Restore()
            ' E0001 as an expense item (諸経費), as M52 marks one under 未払オプション (db/data.sql has it off).
            TestEnv.Exec("UPDATE M52_HIN SET SYOKEIHI_FL = 1 WHERE KAISYA_CD = @p0 AND HIN_CD = 'E0001'", kai)
        End Sub

        ''' <summary>The sets and set flags as db/data.sql has them (also after each test: other parts read them).</summary>
        Private Sub Restore()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD IN ('S0001', 'S0002')", kai)
            TestEnv.Exec("DELETE FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD IN ('S0001', 'S0002')", kai)
            TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = 0 WHERE KAISYA_CD = @p0 AND HIN_CD IN ('S0002', 'E0001', 'R0001')", kai)
            TestEnv.Exec("UPDATE M52_HIN SET SYOKEIHI_FL = 0 WHERE KAISYA_CD = @p0 AND HIN_CD = 'E0001'", kai)
            TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = 1 WHERE KAISYA_CD = @p0 AND HIN_CD = 'S0001'", kai)
            TestEnv.Exec("UPDATE M52_HIN SET SET_OYAKO_FL = 2 WHERE KAISYA_CD = @p0 AND HIN_CD IN ('A0001', 'A0002')", kai)
            TestEnv.Exec("INSERT INTO M59_KOUSEI_HIN_H (KAISYA_CD, KANSEIHIN_CD, KOUSEIHIN_FL, INPMAN, CNTER) VALUES (@p0, 'S0001', 2, '9999', 0)", kai)
            TestEnv.Exec("INSERT INTO M60_KOUSEI_HIN_B (KAISYA_CD, KANSEIHIN_CD, LINE_NO, KOUSEIHIN_FL, HIN_CD, KOUSEI_SUR, INPMAN) VALUES" &
                         " (@p0, 'S0001', 1, 2, 'A0001', 2, '9999'), (@p0, 'S0001', 2, 2, 'A0002', 1, '9999')", kai)
        End Sub

        ''' <summary>The saved components of a set as "code x qty" joined by spaces, in line order.</summary>
        Public Function Saved(ByVal PI_SetCd As String) As String
            Dim dt As DataTable = TestEnv.Query("SELECT HIN_CD, KOUSEI_SUR FROM M60_KOUSEI_HIN_B WHERE KAISYA_CD = @p0 AND KANSEIHIN_CD = @p1 ORDER BY LINE_NO",
                                                TestEnv.KaiCd, PI_SetCd)
            Dim parts As New List(Of String)
            For Each dr As DataRow In dt.Rows
                parts.Add(CStr(dr("HIN_CD")) & "x" & CDec(dr("KOUSEI_SUR")).ToString("0"))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>M52_HIN.SET_OYAKO_FL of a product (1 set, 2 component, 0 neither).</summary>
        Public Function OyakoFl(ByVal PI_HinCd As String) As Integer
            Return CInt(TestEnv.Query("SELECT SET_OYAKO_FL FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, PI_HinCd).Rows(0)(0))
        End Function

        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            Restore()
        End Sub

    End Module

End Namespace
