Imports System.IO
Imports MiteRio

Namespace M42

    ''' <summary>
    ''' What FkHb_M42.exe has after FK01_Initialize, for tests that run its code in this process
    ''' (company 0001, login 9999, terminal TM42, program M42; settings in a temporary folder), and
    ''' the suppliers the tests work on, put back before each test: T42A (its own payee, monthly
    ''' close at month end, payment method 01, sales staff 9999) and no other T42 code.
    ''' </summary>
    Public Module M42Env

        Public Const CdA As String = "T42A"
        Public Const CdNew As String = "T42N"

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
                m_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M42." & Process.GetCurrentProcess().Id)
                Directory.CreateDirectory(m_work)
            End If
            TestEnv.SetStartValues("TM42", "PCM42", "M42", TestEnv.BinDir, m_work)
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

        Public Sub Seed()
            Init()
            ' The screen opens in the view it was closed in (the program's ini file): each test starts from the detail view.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD LIKE 'T42%'", kai)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
            TestEnv.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_KM, SIRSK_NM1, SIRSK_NM2, SIRSK_RM, KEISYO_NM, SIHSK_CD, POST_NO, ADR1, TELNO, JIGYOU_CD, EIG_TNT_CD," &
                         " KAISYU_CD1, KAISYU_CD_TUDO, SIME_TYPE, SIME_YMD1, TAX_PROC_FL, GENKAKE_FL, TAX_HSU_FL, KNG_HSU_FL, TKA_KAKE_RATE, TKA_KAKE_RATE_RENT," &
                         " SIYO_KBN, OYA_FL, INPMAN, CNTER)" &
                         " VALUES (@p0, @p1, N'ﾃｽﾄｼｲﾚｻｷ', N'テスト仕入先Ａ', N'', N'テストＡ', N'御中', @p1, '100-0042', N'東京都港区4-2', '03-4242-0001', '01', '9999'," &
                         " '01', '01', 0, 99, 1, 1, 0, 0, 100, 100, 1, 1, '9999', 0)", kai, CdA)
        End Sub

        ''' <summary>One column of a saved supplier, or Nothing when the supplier is not there.</summary>
        Public Function Saved(ByVal PI_Cd As String, ByVal PI_Col As String) As Object
            Dim dt As DataTable = TestEnv.Query("SELECT " & PI_Col & " FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD = @p1", TestEnv.KaiCd, PI_Cd)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)(0)
        End Function

        ''' <summary>The test's own suppliers (T42...) removed, the program id given back.</summary>
        Public Sub Leave(ByVal PI_PgID As String)
            If m_ready Then TestEnv.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @p0 AND SIRSK_CD LIKE 'T42%'", TestEnv.KaiCd)
            FK01.gstrPgID = PI_PgID
        End Sub

    End Module

End Namespace
