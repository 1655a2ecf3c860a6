Imports MiteRio

Namespace LG02

    ''' <summary>
    ''' The slips the LG02 tests list (names "LG配送…", which the tests' searches ask for), put back
    ''' before each test with dates from today on (the screen lists today onwards) and taken away
    ''' after it: 受注 900201 delivered by the company (配達 2000) on day 1 and picked up on day 5
    ''' (R0002 1台, LG配送現場A), 売上 900201 delivered on day 2 without a delivery address (配達
    ''' 2000, R0003 1台, customer LG配送建設), and no delivery plan (D91_HAISO) yet.
    ''' </summary>
    Public Module LG02Data

        Public Const JyuNo As Integer = 900201
        Public Const UriNo As Integer = 900201
        Public Const NameLike As String = "LG配送"

        ''' <summary>Today + PI_Days as yyyy/MM/dd.</summary>
        Public Function Day(ByVal PI_Days As Integer) As String
            Return Today.AddDays(PI_Days).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Function Ymd(ByVal PI_Days As Integer) As String
            Return Today.AddDays(PI_Days).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Sub Seed()
            LG.LgEnv.Init("LG02")
            Clear()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, START_YMD, HAIT_YMD, HAIT_KBN, HAIT_TIME, END_YMD, HENK_KBN, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, NOUNYU_NM1, ADR1, TELNO, INPMAN)" &
                         " VALUES (@p0, @p1, @p1, @p2, @p3, @p3, '2000', '09:00', @p4, '2000', '000001', N'LG配送建設', '9999', '01', N'LG配送現場A', N'東京都千代田区丸の内1-1', '03-0000-0000', '9999')",
                         kai, JyuNo, Ymd(0), Ymd(1), Ymd(5))
            TestEnv.Exec("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR, SYUKKA_FL) VALUES (@p0, @p1, 1, 1, '410', 'R0002', N'高所作業台', '001', '0001', 1, 0)", kai, JyuNo)
            TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, HAIT_KBN, END_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN)" &
                         " VALUES (@p0, @p1, @p1, @p2, @p3, @p3, '2000', @p4, '000001', N'LG配送建設', '9999', '01', '9999')",
                         kai, UriNo, Ymd(0), Ymd(2), Ymd(20))
            TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, HIN_SYU_CD, SOUKO_CD, SUR) VALUES (@p0, @p1, 1, 1, '510', 'R0003', N'発電機', '001', '0001', 1)", kai, UriNo)
        End Sub

        ''' <summary>Takes the test's slips, their plans and the terminal's running programs away.</summary>
        Public Sub Clear()
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM D91_HAISO WHERE KAISYA_CD = @p0 AND DATA_NO IN (@p1, @p2)", kai, JyuNo, UriNo)
            TestEnv.Exec("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @p0 AND JDATA_NO = @p1", kai, JyuNo)
            TestEnv.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JDATA_NO = @p1", kai, JyuNo)
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", kai, UriNo)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", kai, UriNo)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
        End Sub

    End Module

End Namespace
