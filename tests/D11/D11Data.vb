Imports MiteRio

Namespace D11

    ''' <summary>
    ''' The rows the D11 tests work on, put back before each test: the customers of db/data.sql
    ''' (D11001 credit, month-end closing; D11002 cash, per-slip closing), product A0001 (100 yen,
    ''' tax 110), no slips of these customers and no running-program row of the test terminal.
    ''' </summary>
    Public Module D11Data

        Public Const Toksk As String = "D11001"
        Public Const TokskTudo As String = "D11002"
        Public Const Hin As String = "A0001"
        ''' <summary>The data and slip No of a copy of a slip of db/data.sql that a test changes (the seed stays as other tests read it).</summary>
        Public Const SeedCopy As Integer = 911101

        Public Sub Seed()
            D11Env.Init()
            Clear()
        End Sub

        ''' <summary>Takes the test customers' slips (with what their save wrote) and the terminal's running programs away.</summary>
        Public Sub Clear()
            Dim kai As String = TestEnv.KaiCd
            DeleteSlip(SeedCopy)
            For Each t As String In New String() {"D12_URI_BD", "R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG", "R13_KAISYU_YOTEI"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD IN (@p1, @p2))", kai, Toksk, TokskTudo)
            Next
            ' The stock that their saves moved (written under the test terminal's PC name).
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND MNT_PC_NM = 'PCD11'", kai)
            TestEnv.Exec("DELETE FROM D91_HAISO WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '5' AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD IN (@p1, @p2))", kai, Toksk, TokskTudo)
            TestEnv.Exec("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @p0 AND DEN_BNR_CD = '5' AND DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD IN (@p1, @p2))", kai, Toksk, TokskTudo)
            For Each t As String In New String() {"R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE", "R13_KAISYU_YOTEI"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND SEQSK_CD IN (@p1, @p2)", kai, Toksk, TokskTudo)
            Next
            TestEnv.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD IN (@p1, @p2)", kai, Toksk, TokskTudo)
            ' Totals of these customers that other programs' tests (slip import) left behind.
            For Each t As String In New String() {"R11_URINYUKN", "R12_SEIQ", "R13_KAISYU_YOTEI", "R14_URINYUKNMAE"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND SEQSK_CD IN (@p1, @p2)", kai, Toksk, TokskTudo)
            Next
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = @p1", kai, FK01.gstrTanmatu)
            TestEnv.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = @p0 AND PG_ID = 'D11'", kai)
        End Sub

        ''' <summary>Takes one slip away, with what its save wrote under its data No.</summary>
        Public Sub DeleteSlip(ByVal PI_DataNo As Integer)
            For Each t As String In New String() {"D12_URI_BD", "R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG", "R13_KAISYU_YOTEI", "D91_HAISO", "D11_URI_HD"}
                TestEnv.Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo)
            Next
        End Sub

        ''' <summary>Copies the head and lines of a slip of db/data.sql, as they stand there, under the data and slip No SeedCopy.</summary>
        Public Sub CopySeedSlip(ByVal PI_DataNo As Integer)
            For Each t As String In New String() {"D11_URI_HD", "D12_URI_BD"}
                For Each r As DataRow In TestEnv.Query("SELECT * FROM " & t & " WHERE KAISYA_CD = @p0 AND DATA_NO = @p1", TestEnv.KaiCd, PI_DataNo).Rows
                    Dim cols As New List(Of String)
                    Dim vals As New List(Of Object)
                    For Each c As DataColumn In r.Table.Columns
                        If r.IsNull(c) Then Continue For
                        vals.Add(If(c.ColumnName.ToUpper() = "DATA_NO" OrElse c.ColumnName.ToUpper() = "DEN_NO", CObj(SeedCopy), r(c)))
                        cols.Add(c.ColumnName)
                    Next
                    TestEnv.Exec("INSERT INTO " & t & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", Enumerable.Range(0, cols.Count).Select(Function(i) "@p" & i)) & ")", vals.ToArray())
                Next
            Next
        End Sub

        ''' <summary>The slips of the test customers, newest first (DATA_NO, DEN_NO, TOKSK_CD, DEN_YMD, TOTAL_KIN, MEMO).</summary>
        Public Function Slips() As DataTable
            Return TestEnv.Query("SELECT DATA_NO, DEN_NO, TOKSK_CD, DEN_YMD, TOTAL_KIN, MEMO FROM D11_URI_HD WHERE KAISYA_CD = @p0 AND TOKSK_CD IN (@p1, @p2) ORDER BY DATA_NO DESC", TestEnv.KaiCd, Toksk, TokskTudo)
        End Function

        Public Function Lines(ByVal PI_DataNo As Integer) As DataTable
            Return TestEnv.Query("SELECT HIN_CD, SUR, TANKA, KIN, ZEIOFF, KAZEI_CD, ZEIRIT FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND DATA_NO = @p1 ORDER BY LINE_NO", TestEnv.KaiCd, PI_DataNo)
        End Function

    End Module

End Namespace
