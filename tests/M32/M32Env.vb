Imports System.IO
Imports MiteRio

Namespace M32

    ''' <summary>
    ''' What FkHb_M32.exe has after FK01_Initialize, for tests that run its code in this process
    ''' (company 0001, login 9999, terminal TM32, program M32; settings and output in a temporary
    ''' folder), and the customers that the tests work on (Seed).
    ''' </summary>
    Public Module M32Env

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
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M32." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TM32", "PCM32", "M32", TestEnv.BinDir, m_work)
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

        ''' <summary>
        ''' The customers the tests work on, put back before each test: T32A and T32B (their own billing
        ''' customers, closing at the month end, collection method 01, sales staff 9999); the codes T32N
        ''' and T32C are left free.
        ''' </summary>
        Public Sub Seed()
            Init()
            Dim kai As String = TestEnv.KaiCd
            ' The screen opens in the view it was closed in (ini SyokiGamen); each test starts from none.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('T32A', 'T32B', 'T32N', 'T32C')", kai)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
            For Each tok As String() In New String()() {New String() {"T32A", "テスト建材株式会社", "テスト建材"}, New String() {"T32B", "テスト設備工業", "テスト設備"}}
                TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, POST_NO, ADR1, TELNO, JIGYOU_CD, EIG_TNT_CD, KAISYU_CD1, KAISYU_CD_TUDO, SIME_TYPE, SIME_YMD1, TAX_PROC_FL, GENKAKE_FL, TAX_HSU_FL, KNG_HSU_FL, NHN_PRN_FL, SIYO_KBN, OYA_FL, INPMAN)" &
                             " VALUES (@p0, @p1, '', @p2, '', @p3, @p1, '100-0001', N'東京都千代田区1-1', '03-0000-0032', '01', '9999', '01', '01', 0, 31, 1, 1, 0, 0, 1, 1, 1, '9999')", kai, tok(0), tok(1), tok(2))
            Next
        End Sub

        ''' <summary>One column of a customer row (Nothing when the customer is not there).</summary>
        Public Function TokskValue(ByVal PI_TokskCd As String, ByVal PI_Col As String) As Object
            Dim dt As DataTable = TestEnv.Query("SELECT " & PI_Col & " FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = @p1", TestEnv.KaiCd, PI_TokskCd)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>Gives the program id back and removes the tests' customers (other parts' tests list all customers).</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD IN ('T32A', 'T32B', 'T32N', 'T32C')", TestEnv.KaiCd)
        End Sub

    End Module

End Namespace
