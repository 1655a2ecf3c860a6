Imports System.IO
Imports MiteRio

Namespace M52

    ''' <summary>
    ''' What FkHb_M52.exe has after FK01_Initialize, for tests that run its code in this process
    ''' (company 0001, login 9999, terminal TM52, program M52; settings and output in a temporary
    ''' folder), and the products that the tests work on (Seed).
    ''' </summary>
    Public Module M52Env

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
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M52." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TM52", "PCM52", "M52", TestEnv.BinDir, m_work)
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
        ''' The products the tests work on, put back before each test: T52A and T52B (stock-managed,
        ''' of class 01, used by nothing); the codes T52N, T52C and t52a are left free.
        ''' </summary>
        Public Sub Seed()
            Init()
            Dim kai As String = TestEnv.KaiCd
            ' The screen opens in the view it was closed in (ini SyokiGamen); each test starts from none.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD IN ('T52A', 'T52B', 'T52N', 'T52C', 't52a')", kai)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO BETWEEN 952001 AND 952003", kai)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO BETWEEN 952001 AND 952003", kai)
            For Each hin As String() In New String()() {New String() {"T52A", "テスト脚立", "ﾃｽﾄｷﾔﾀﾂ"}, New String() {"T52B", "テスト台車", "ﾃｽﾄﾀﾞｲｼﾔ"}}
                TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, HIN_BNR_CD1, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TANA_HOU, GENKA_HOU, KAZEI_URICD, KAZEI_SIRCD, TANI_NM, HURI_TNK_NUKI, HURI_TNK_KOMI, KNG_HSU_FL, SIYO_KBN, INPMAN)" &
                             " VALUES (@p0, @p1, @p2, @p3, '', @p3, '01', '01', '0001', '001', 4, 1, 1, 1, '110', '210', N'台', 1000, 1100, 0, 1, '9999')", kai, hin(0), hin(2), hin(1))
            Next
            ' T52A lent out (rental slip kind 510) twice in April 2026 and once in May.
            For Each den As Object() In New Object()() {New Object() {952001, "20260403"}, New Object() {952002, "20260420"}, New Object() {952003, "20260511"}}
                TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES (@p0, @p1, @p2)", kai, den(0), den(1))
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_CD, HIN_SYU_CD, DENKU_CD) VALUES (@p0, @p1, 1, 'T52A', '001', '510')", kai, den(0))
            Next
        End Sub

        ''' <summary>One column of a product row (Nothing when the product is not there).</summary>
        Public Function HinValue(ByVal PI_HinCd As String, ByVal PI_Col As String) As Object
            Dim dt As DataTable = TestEnv.Query("SELECT " & PI_Col & " FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD = @p1", TestEnv.KaiCd, PI_HinCd)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>Gives the program id back and removes the tests' products and slips (other parts' tests list all products).</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            FK01.gstrPgID = PI_PgID
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD IN ('T52A', 'T52B', 'T52N', 'T52C', 't52a')", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO BETWEEN 952001 AND 952003", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO BETWEEN 952001 AND 952003", TestEnv.KaiCd)
        End Sub

    End Module

End Namespace
