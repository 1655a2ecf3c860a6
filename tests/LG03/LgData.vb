Imports MiteRio

Namespace LG

    ''' <summary>
    ''' The rental rows the LG01/LG03/LG04 tests look at, put back before each test and taken away
    ''' after it (other tests change the shared products, slips and opening stock, and list them): three rental products of their own named
    ''' "LG試験…" (LG001 5 in stock, LG002 3, LG003 2 at warehouse 0001), customer LG0001, and in
    ''' December 2026: 受注 910001 (LG001 2台, 12/03～12/10, not shipped = 受残), 売上 910001 (LG002
    ''' 1台, 12/01～12/15, 貸中), 売上 910002 (LG001 1台, 12/02～12/05, returned 12/05 = 返済), 修理
    ''' 910001 (LG003 1台, 12/04～12/08, 修中).
    ''' </summary>
    Public Module LgData

        ''' <summary>
        ''' Product-name filter of the three seeded products. LG04Screen.Search types it into the
        ''' name box, so a search lists only LG001..LG003, whatever else the database holds.
        ''' </summary>
        Public Const NameLike As String = "LG試験"

        ''' <summary>
        ''' Clear runs first, so rows left by an earlier or failed run are gone before the same
        ''' codes and data numbers 910001/910002 are inserted again. The masters (customer,
        ''' products, opening stock) go in before the slips that name them.
        ''' </summary>
        Public Sub Seed()
            Dim kai As String = TestEnv.KaiCd
            Clear()

            ' Only the company code is a parameter; the customer's code, names and other values
            ' are fixed, and Clear removes the row by TOKSK_CD 'LG0001'.
            TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, OYA_FL, JIGYOU_CD, EIG_TNT_CD, SIYO_KBN, INPMAN) VALUES (@p0, 'LG0001', N'LG試験建設', N'', N'LG試験建設', 'LG0001', 1, '01', '9999', 1, '9999')", kai)
            ' Each entry is code, name, second name and opening quantity as text. The last is
            ' turned into a number with CDec when the stock row is written.
            For Each hin As String() In New String()() {
                    New String() {"LG001", "LG試験ドリル", "充電式", "5"},
                    New String() {"LG002", "LG試験作業台", "1.5m", "3"},
                    New String() {"LG003", "LG試験発電機", "2kVA", "2"}}
                ' @p1 fills both HIN_CD and HIN_KM, and @p2 fills both HIN_NM and HIN_RM; every
                ' product is put at warehouse 0001.
                TestEnv.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, JIGYOU_CD, SOUKO_CD, HIN_SYU_CD, HAN_BNR_FL, ZAIKO_YOUHI, TUISEKI_FL, KAZEI_URICD, KAZEI_SIRCD, KNG_HSU_FL, SIYO_KBN, INPMAN)" &
                             " VALUES (@p0, @p1, @p1, @p2, @p3, @p2, '01', '0001', '001', 4, 1, 1, '110', '210', 0, 1, @p4)", kai, hin(0), hin(1), hin(2), TestEnv.InpMan)
                ' One opening movement per product, dated 11/01, before any December period, with
                ' DATA_NO 0 and an empty DEN_BNR_CD; for LG001 the quantity is CDec("5") = 5.
                TestEnv.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, HIN_SYU_CD, SUR, INPMAN)" &
                             " VALUES (@p0, '0001', @p1, '20261101', '20261101', '', 0, '001', @p2, @p3)", kai, hin(0), CDec(hin(3)), TestEnv.InpMan)
            Next

            TestEnv.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN)" &
                         " VALUES (@p0, 910001, 910001, '20261201', '20261203', '20261203', '20261210', 'LG0001', N'LG試験建設', '9999', '01', '9999')", kai)
            ' SYUKKA_FL 0 keeps the 2 units of LG001 an open order balance rather than a shipment.
            TestEnv.Exec("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, SYUKKA_FL, MEI_END_YMD)" &
                         " VALUES (@p0, 910001, 1, 1, '410', 'LG001', '001', '0001', 2, 0, '20261210')", kai)
            ' Each entry is data number, start date, end date and product; the start date also
            ' serves as the slip date and HAIT_YMD.
            For Each uri As Object() In New Object()() {
                    New Object() {910001, "20261201", "20261215", "LG002"},
                    New Object() {910002, "20261202", "20261205", "LG001"}}
                TestEnv.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, START_YMD, HAIT_YMD, END_YMD, TOKSK_CD, TOKSK_NM1, TAN_CD, JIGYOU_CD, INPMAN)" &
                             " VALUES (@p0, @p1, @p1, @p2, @p2, @p2, @p3, 'LG0001', N'LG試験建設', '9999', '01', '9999')", kai, uri(0), uri(1), uri(2))
                ' One line of quantity 1 per sales slip, with its MEI_END_YMD equal to the
                ' header's end date.
                TestEnv.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_SYU_CD, SOUKO_CD, SUR, MEI_END_YMD)" &
                             " VALUES (@p0, @p1, 1, 1, '510', @p2, '001', '0001', 1, @p3)", kai, uri(0), uri(3), uri(2))
            Next
            TestEnv.Exec("INSERT INTO D13_URI_HENKYAK (KAISYA_CD, HENK_DATA_NO, DATA_NO, MEI_SEQ, HENK_YMD, HENK_SUR, INPMAN) VALUES (@p0, 910001, 910002, 1, '20261205', 1, '9999')", kai)
            TestEnv.Exec("INSERT INTO D61_SYURI (KAISYA_CD, DATA_NO, DEN_NO, HIN_CD, SOUKO_CD, SUR, START_YMD, HAIT_YMD, END_YMD, SYURI_STATE, SYRSK_NM1, JIGYOU_CD, TAN_CD)" &
                         " VALUES (@p0, 910001, 910001, 'LG003', '0001', 1, '20261204', '20261204', '20261208', 1, N'修理センター', '01', '9999')", kai)
        End Sub

        ''' <summary>Takes the test's products, customer, slips and stock away again (other tests list every product).</summary>
        Public Sub Clear()
            ' Lines are deleted before their headers and stock rows before their products, the
            ' reverse of Seed's order; every delete is limited to the seeded codes and numbers.
            Dim kai As String = TestEnv.KaiCd
            TestEnv.Exec("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @p0 AND JDATA_NO = 910001", kai)
            TestEnv.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JDATA_NO = 910001", kai)
            TestEnv.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO IN (910001, 910002)", kai)
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND DATA_NO IN (910001, 910002)", kai)
            TestEnv.Exec("DELETE FROM D13_URI_HENKYAK WHERE KAISYA_CD = @p0 AND HENK_DATA_NO = 910001", kai)
            TestEnv.Exec("DELETE FROM D61_SYURI WHERE KAISYA_CD = @p0 AND DATA_NO = 910001", kai)
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND HIN_CD IN ('LG001', 'LG002', 'LG003')", kai)
            TestEnv.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = @p0 AND HIN_CD IN ('LG001', 'LG002', 'LG003')", kai)
            TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'LG0001'", kai)
            ' Also drops the window registrations of the current terminal, so a registration left
            ' by one test does not carry into the next.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
        End Sub

    End Module

End Namespace
