Imports MiteRio

Namespace M61

    ''' <summary>
    ''' The rows the M61 tests work on, put back before each test: three products of their own (T61A
    ''' with period prices, T61B with period rates, T61C with none; sales tax kind 110, 10 %), the
    ''' set registered without a product code, and no running-program row of the test terminal.
    ''' </summary>
    Public Module M61Data

        Public Const HinTnk As String = "T61A"
        Public Const HinRit As String = "T61B"
        Public Const HinNone As String = "T61C"

        ''' <summary>The set without a product code as the tests found it (db/data.sql's), put back by PutBack.</summary>
        Private m_found As DataTable

        Public Sub Seed()
            M61Env.Init()
            Dim kai As String = TestEnv.KaiCd
            If m_found Is Nothing Then m_found = Query("SELECT * FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD = ''", kai)
            Clear()
            Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)

            Exec("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_NM, KAZEI_RM, ZEIBUN, SIYO_KBN) SELECT '110', N'課税売上（標準10%）', N'標準10%', 1, 1" &
                 " WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_HD WHERE KAZEI = '110')")
            Exec("INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, END_YMD, ZEIRIT) SELECT '110', '20191001', '99991231', 10" &
                 " WHERE NOT EXISTS (SELECT 1 FROM M01_KAZEI_BD WHERE KAZEI = '110' AND SEKOU = '20191001')")

            For Each hin As String() In New String()() {
                    New String() {HinTnk, "テスト投光器", "LED 50W"},
                    New String() {HinRit, "テスト足場", "幅 1.8m"},
                    New String() {HinNone, "テスト発電機", "2kVA"}}
                Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, KAZEI_URICD, KAZEI_SIRCD, KNG_HSU_FL, SIYO_KBN, INPMAN)" &
                     " VALUES (@p0, @p1, @p2, @p3, @p4, @p3, '110', '210', 0, 1, @p5)", kai, hin(0), hin(0), hin(1), hin(2), TestEnv.InpMan)
            Next

            ' T61A: prices (flag 1); T61B: rates (flag 0); '': the rates for every product without a set.
            AddRow(HinTnk, 1, 1, "3日", 0, 3, 0, 1000, 1100)
            AddRow(HinTnk, 1, 2, "1週間", 0, 7, 0, 2000, 2200)
            AddRow(HinTnk, 1, 3, "1か月", 1, 0, 0, 5000, 5500)
            AddRow(HinTnk, 1, 4, "上限", 999, 999, 0, 8000, 8800)
            AddRow(HinRit, 0, 1, "1日", 0, 1, 100, 0, 0)
            AddRow(HinRit, 0, 2, "1週間", 0, 7, 300, 0, 0)
            AddRow(HinRit, 0, 3, "1か月", 1, 0, 600, 0, 0)
            AddRow(HinRit, 0, 4, "上限", 999, 999, 1000, 0, 0)
            AddRow("", 0, 1, "1日", 0, 1, 100, 0, 0)
            AddRow("", 0, 2, "上限", 999, 999, 500, 0, 0)
        End Sub

        Private Sub AddRow(ByVal PI_Hin As String, ByVal PI_Fl As Integer, ByVal PI_LineNo As Integer, ByVal PI_Nm As String,
                           ByVal PI_Mon As Integer, ByVal PI_Day As Integer, ByVal PI_Rit As Decimal, ByVal PI_Nuki As Decimal, ByVal PI_Komi As Decimal)
            Exec("INSERT INTO M61_KIKAN_TNK (KAISYA_CD, HIN_CD, KIKAN_TNK_FL, LINE_NO, KIKAN_NM, TO_MON, TO_DAY, KAKERIT, TNK_NUKI, TNK_KOMI, INPMAN, CNTER)" &
                 " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, 0)",
                 TestEnv.KaiCd, PI_Hin, PI_Fl, PI_LineNo, PI_Nm, PI_Mon, PI_Day, PI_Rit, PI_Nuki, PI_Komi, TestEnv.InpMan)
        End Sub

        Private Sub Clear()
            Exec("DELETE FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD IN (@p1, @p2, @p3, '')", TestEnv.KaiCd, HinTnk, HinRit, HinNone)
            Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD IN (@p1, @p2, @p3)", TestEnv.KaiCd, HinTnk, HinRit, HinNone)
        End Sub

        ''' <summary>After a test that seeded: its products out, the set without a product code as found.</summary>
        Public Sub PutBack()
            If m_found Is Nothing Then Return
            Clear()
            For Each dr As DataRow In m_found.Rows
                AddRow("", CInt(dr("KIKAN_TNK_FL")), CInt(dr("LINE_NO")), CStr(dr("KIKAN_NM")), CInt(dr("TO_MON")), CInt(dr("TO_DAY")), CDec(dr("KAKERIT")), CDec(dr("TNK_NUKI")), CDec(dr("TNK_KOMI")))
            Next
        End Sub

        ''' <summary>The saved periods of a product as "line:name:mon/day" joined by spaces, in line order.</summary>
        Public Function Saved(ByVal PI_Hin As String) As String
            Dim dt As DataTable = Query("SELECT LINE_NO, KIKAN_NM, TO_MON, TO_DAY FROM M61_KIKAN_TNK WHERE KAISYA_CD = @p0 AND HIN_CD = @p1 ORDER BY LINE_NO",
                                        TestEnv.KaiCd, PI_Hin)
            Dim parts As New List(Of String)
            For Each dr As DataRow In dt.Rows
                parts.Add(CStr(dr("LINE_NO")) & ":" & CStr(dr("KIKAN_NM")) & ":" & CStr(dr("TO_MON")) & "/" & CStr(dr("TO_DAY")))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>The saved rows of a product, in line order.</summary>
        Public Function SavedRows(ByVal PI_Hin As String) As DataTable
            Return Query("SELECT LINE_NO, KIKAN_NM, TO_MON, TO_DAY, KAKERIT, TNK_NUKI, TNK_KOMI, KIKAN_TNK_FL, INPMAN FROM M61_KIKAN_TNK" &
                         " WHERE KAISYA_CD = @p0 AND HIN_CD = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_Hin)
        End Function

    End Module

End Namespace
