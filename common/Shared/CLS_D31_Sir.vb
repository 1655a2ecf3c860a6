Imports System.Text

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' Search conditions read by MakeSqlRead and set by the caller beforehand. For numeric fields,
    ''' zero means no condition; for text fields, an empty string means no condition. KeijoFl and
    ''' ImportFl use -1 instead. DataNoLst is read through .Count without a Nothing check, so it
    ''' must always hold a list.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
    ''' ab'c becomes ab''c. Nothing is returned unchanged. Callers supply the surrounding quotes
    ''' themselves.
    ''' </summary>
    Private Shared Function QuoteLiteralText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the whole SELECT text and returns it without running it. With PI_GetHdOnly True, the
    ''' result has one row per D31 header, with header and lookup columns only. With False, D32 is
    ''' inner-joined, so there is one row per detail line, plus extra detail lookups and two
    ''' aggregate subqueries. The filter is built once as strJoken and reused in the outer WHERE and
    ''' in both subqueries, so the aggregates only cover rows that pass the same conditions.
    ''' </summary>
    Private Function MakeSqlRead(
                Optional PI_GetHdOnly As Boolean = False) As String

        Dim strSQL As New StringBuilder()
        Dim strJoken As String
        strSQL.Length = 0

        'WHERE句
        With m_Joken

            ' Each fragment ends in " AND " so any combination of them can be chained; the
            ' company-code condition appended last has no trailing AND and closes the chain, so it
            ' must stay at the end. The bounds are independent: DataNo_Fr 100 with DataNo_To 0
            ' gives only DATA_NO >= 100.
            If .DataNo_Fr <> 0 Then
                strSQL.AppendLine(" D31.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If

            If .DataNo_To <> 0 Then
                strSQL.AppendLine(" D31.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            ' The first item seeds the list so commas fall only between items, and values go in
            ' unquoted. For example {5, 7, 9} gives " D31.DATA_NO IN (5, 7, 9) AND ". The list is
            ' ANDed with any range bounds above.
            If .DataNoLst.Count > 0 Then
                Dim strIn As String = " D31.DATA_NO IN (" & .DataNoLst(0)

                For i As Integer = 1 To .DataNoLst.Count - 1
                    strIn = strIn & ", " & .DataNoLst(i)
                Next
                strIn = strIn & ") AND "

                strSQL.AppendLine(strIn)
            End If

            If .DenNo_Fr <> "" Then
                ' Numeric text is compared as an integer and anything else as a quoted string; for
                ' example "0012" becomes 12 unquoted, while "A12" stays a text literal. Numeric
                ' text outside the Integer range makes CInt throw.
                If IsNumeric(.DenNo_Fr) Then
                    strSQL.AppendLine(" D31.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    strSQL.AppendLine(" D31.DEN_NO >= '" & QuoteLiteralText(.DenNo_Fr) & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) Then
                    strSQL.AppendLine(" D31.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    strSQL.AppendLine(" D31.DEN_NO <= '" & QuoteLiteralText(.DenNo_To) & "' AND ")
                End If
            End If

            ' Because zero means no condition, rows whose GENKAKE_FL is zero cannot be selected by
            ' value here.
            If .GenkakeFl <> 0 Then
                strSQL.AppendLine(" D31.GENKAKE_FL = " & .GenkakeFl & " AND ")
            End If

            If .HDataNo_Fr <> 0 Then
                strSQL.AppendLine(" D31.HDATA_NO >= " & .HDataNo_Fr & " AND ")
            End If
            ' With an upper bound, rows with HDATA_NO 0 are excluded as well, since 0 would
            ' otherwise satisfy every "<= To". A lower bound above zero already excludes them.
            If .HDataNo_To <> 0 Then
                strSQL.AppendLine(" D31.HDATA_NO <> 0 AND ")
                strSQL.AppendLine(" D31.HDATA_NO <= " & .HDataNo_To & " AND ")
            End If

            If .HtuNo_Fr <> "" Then
                ' The bound is trimmed and left-padded with spaces to 9 characters before the text
                ' comparison; for example "123" becomes six spaces followed by 123. PadLeft never
                ' shortens longer input.
                strSQL.AppendLine(" D31.HTU_NO >= '" & QuoteLiteralText(.HtuNo_Fr.Trim.PadLeft(9)) & "' AND ")
            End If
            If .HtuNo_To <> "" Then
                ' Blank numbers would compare below any padded bound as text, so they are excluded
                ' whenever an upper bound is given.
                strSQL.AppendLine(" RTRIM(D31.HTU_NO) <> '' AND ")
                strSQL.AppendLine(" D31.HTU_NO <= '" & QuoteLiteralText(.HtuNo_To.Trim.PadLeft(9)) & "' AND ")
            End If

            If .JDataNo_Fr <> 0 Then
                strSQL.AppendLine(" D31.JDATA_NO >= " & .JDataNo_Fr & " AND ")
            End If
            If .JDataNo_To <> 0 Then
                strSQL.AppendLine(" D31.JDATA_NO <> 0 AND ")
                strSQL.AppendLine(" D31.JDATA_NO <= " & .JDataNo_To & " AND ")
            End If

            If .JyuNo_Fr <> "" Then
                strSQL.AppendLine(" D31.JYU_NO >= '" & QuoteLiteralText(.JyuNo_Fr.Trim.PadLeft(9)) & "' AND ")
            End If
            If .JyuNo_To <> "" Then
                strSQL.AppendLine(" RTRIM(D31.JYU_NO) <> '' AND ")
                strSQL.AppendLine(" D31.JYU_NO <= '" & QuoteLiteralText(.JyuNo_To.Trim.PadLeft(9)) & "' AND ")
            End If

            If .SihskCd <> "" Then
                ' Text containing a comma is placed into the IN list as it stands, so the caller
                ' must pass items already quoted, for example 'A1','B2'. A single code is quoted
                ' here instead.
                If .SihskCd.IndexOf(",") >= 0 Then
                    strSQL.AppendLine(" D31.SIHSK_CD IN (" & .SihskCd & ") AND ")
                Else
                    strSQL.AppendLine(" D31.SIHSK_CD = '" & QuoteLiteralText(.SihskCd) & "' AND ")
                End If
            End If

            If .SirskCd <> "" Then
                strSQL.AppendLine(" D31.SIRSK_CD = '" & QuoteLiteralText(.SirskCd) & "' AND ")
            End If

            If .TanCd <> "" Then
                strSQL.AppendLine(" D31.TAN_CD = '" & QuoteLiteralText(.TanCd) & "' AND ")
            End If

            If .DenYmd_Fr <> "" Then
                ' Dates are compared as strings, so bounds only order correctly when they have the
                ' same format and width as the column values.
                strSQL.AppendLine(" D31.DEN_YMD >= '" & QuoteLiteralText(.DenYmd_Fr) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                strSQL.AppendLine(" D31.DEN_YMD <= '" & QuoteLiteralText(.DenYmd_To) & "' AND ")
            End If

            If .SimeYmd_Fr <> "" Then
                ' Closing-date bounds pass through Com06_DDto99 before quoting, unlike the other
                ' date bounds in this method.
                strSQL.AppendLine(" D31.SIME_YMD >= '" & QuoteLiteralText(Com06_DDto99(.SimeYmd_Fr)) & "' AND ")
            End If
            If .SimeYmd_To <> "" Then
                strSQL.AppendLine(" D31.SIME_YMD <= '" & QuoteLiteralText(Com06_DDto99(.SimeYmd_To)) & "' AND ")
            End If

            ' Here -1 means no condition, so 0 is a value that can be searched for, unlike
            ' GenkakeFl.
            If .KeijoFl <> -1 Then
                strSQL.AppendLine(" D31.KEIJO_FL = " & .KeijoFl & " AND ")
            End If

            If .Inpman <> "" Then
                strSQL.AppendLine(" D31.INPMAN = '" & QuoteLiteralText(.Inpman) & "' AND ")
            End If

            If .ImportFl <> -1 Then
                strSQL.AppendLine(" D31.IMPORT_FL = " & .ImportFl & " AND ")
            End If

            If .Trk_Ymd_Fr <> "" Then
                strSQL.AppendLine(" D31.TRK_YMD >= '" & QuoteLiteralText(.Trk_Ymd_Fr) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                strSQL.AppendLine(" D31.TRK_YMD <= '" & QuoteLiteralText(.Trk_Ymd_To) & "' AND ")
            End If

            If .DenkuCd <> "" Then
                ' Header-only mode has no D32 in its FROM, so the detail condition becomes an
                ' EXISTS over lines of the same header and company. A header is returned if any
                ' one of its lines matches. In full mode, only the matching lines are returned.
                If PI_GetHdOnly Then
                    strSQL.AppendLine(" EXISTS (SELECT * FROM D32_SIR_BD AS D32 WHERE D32.DATA_NO = D31.DATA_NO AND D32.KAISYA_CD = '" & gstrKaiCd & "' AND D32.DENKU_CD = " & .DenkuCd & ") AND ")
                Else
                    strSQL.AppendLine(" D32.DENKU_CD = " & .DenkuCd & " AND ")
                End If
            End If

            ' This condition is always present, so strJoken is never empty and every WHERE that
            ' receives it has a complete predicate.
            strSQL.AppendLine(" D31.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The filter text is kept, and the builder is cleared so it can be reused for the full
            ' statement.
            strJoken = strSQL.ToString()
            strSQL.Length = 0
        End With

        ' Every column line ends with a comma except the final lookup column, so the optional
        ' detail columns can be inserted in the middle without breaking the list.
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D31.KAISYA_CD, ")
        strSQL.AppendLine(" D31.DATA_NO, ")
        strSQL.AppendLine(" D31.SETL_YMD, ")
        strSQL.AppendLine(" D31.MON_SIMYMD, ")
        strSQL.AppendLine(" D31.DEN_YMD, ")
        strSQL.AppendLine(" D31.SIYO_NITTEI, ")
        strSQL.AppendLine(" D31.START_YMD, ")
        strSQL.AppendLine(" D31.HAIT_YMD, ")
        strSQL.AppendLine(" D31.HAIT_TIME, ")
        strSQL.AppendLine(" D31.HAIT_KBN, ")
        strSQL.AppendLine(" D31.HAIT_JOKEN, ")
        strSQL.AppendLine(" D31.END_YMD, ")
        strSQL.AppendLine(" D31.HENK_TIME, ")
        strSQL.AppendLine(" D31.HENK_KBN, ")
        strSQL.AppendLine(" D31.HENK_JOKEN, ")
        strSQL.AppendLine(" D31.KIKAN, ")
        strSQL.AppendLine(" D31.TIKU_CD, ")
        strSQL.AppendLine(" D31.DEN_NO, ")
        strSQL.AppendLine(" D31.SIHSK_CD, ")
        strSQL.AppendLine(" D31.SIRSK_CD, ")
        strSQL.AppendLine(" D31.GOTANTOU, ")
        strSQL.AppendLine(" D31.GENKAKE_FL, ")
        strSQL.AppendLine(" D31.TAX_PROC_FL, ")
        strSQL.AppendLine(" D31.JDATA_NO, ")
        strSQL.AppendLine(" D31.JYU_NO, ")
        strSQL.AppendLine(" D31.HDATA_NO, ")
        strSQL.AppendLine(" D31.HTU_NO, ")
        strSQL.AppendLine(" D31.TAN_CD, ")
        strSQL.AppendLine(" D31.BUKA_CD, ")
        strSQL.AppendLine(" D31.JIGYOU_CD, ")
        strSQL.AppendLine(" D31.KENMEI, ")
        strSQL.AppendLine(" D31.CHOKUSO_CD, ")
        strSQL.AppendLine(" D31.CHOKUSO_NM1, ")
        strSQL.AppendLine(" D31.CHOKUSO_NM2, ")
        strSQL.AppendLine(" D31.POST_NO, ")
        strSQL.AppendLine(" D31.ADR1, ")
        strSQL.AppendLine(" D31.ADR2, ")
        strSQL.AppendLine(" D31.TELNO, ")
        strSQL.AppendLine(" D31.SIME_YMD, ")
        strSQL.AppendLine(" D31.KEIJO_FL, ")
        strSQL.AppendLine(" D31.TEKI_CD, ")
        strSQL.AppendLine(" D31.TEKI_NM1, ")
        strSQL.AppendLine(" D31.TEKI_NM2, ")
        strSQL.AppendLine(" D31.MEMO, ")
        strSQL.AppendLine(" D31.TORIHIKI_HOU, ")
        strSQL.AppendLine(" D31.FILE_PATH, ")
        strSQL.AppendLine(" D31.CHECK_FL, ")
        strSQL.AppendLine(" D31.DEN_FL, ")
        strSQL.AppendLine(" D31.TENSO_FL, ")
        strSQL.AppendLine(" D31.SIH_FL, ")
        strSQL.AppendLine(" D31.IMPORT_FL, ")
        strSQL.AppendLine(" D31.TRK_YMD, ")
        strSQL.AppendLine(" D31.MNT_YMD, ")
        strSQL.AppendLine(" D31.CHG_YMD, ")
        strSQL.AppendLine(" D31.INPMAN, ")
        strSQL.AppendLine(" D31.CNTER, ")

        ' Detail columns are added only in full mode. D32 columns that share a name with D31
        ' columns get a Bd_ alias, so readers can tell header values from line values by name.
        If PI_GetHdOnly = False Then

            strSQL.AppendLine(" D32.MEI_SEQ, ")
            strSQL.AppendLine(" D32.LINE_NO, ")
            strSQL.AppendLine(" D32.DENKU_CD, ")

            strSQL.AppendLine(" D32.JDATA_NO AS Bd_JDATA_NO, ")
            strSQL.AppendLine(" D32.JYU_NO AS Bd_JYU_NO, ")
            strSQL.AppendLine(" D32.JMEI_SEQ, ")

            strSQL.AppendLine(" D32.HDATA_NO AS Bd_HDATA_NO, ")
            strSQL.AppendLine(" D32.HTU_NO AS Bd_HTU_NO, ")
            strSQL.AppendLine(" D32.HMEI_SEQ, ")

            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            strSQL.AppendLine(" D32.HIN_NM1, ")
            strSQL.AppendLine(" D32.KIKAKU, ")
            strSQL.AppendLine(" D32.HIN_SYU_CD, ")
            strSQL.AppendLine(" D32.KOUSEIHIN_FL, ")
            strSQL.AppendLine(" D32.KAZEI_CD, ")
            strSQL.AppendLine(" D32.ZEIRIT, ")
            strSQL.AppendLine(" D32.SUR, ")
            strSQL.AppendLine(" D32.TANI_NM, ")
            strSQL.AppendLine(" D32.TANKA, ")
            strSQL.AppendLine(" D32.TANKA_ZEIOFF, ")
            strSQL.AppendLine(" D32.KIN, ")
            strSQL.AppendLine(" D32.ZEIOFF, ")
            strSQL.AppendLine(" D32.ZEI, ")
            strSQL.AppendLine(" D32.IKKATUZEI, ")
            strSQL.AppendLine(" D32.KAIK_IKKATUZEI, ")
            strSQL.AppendLine(" D32.MIHA_IKKATUZEI, ")
            strSQL.AppendLine(" D32.MEI_START_YMD, ")
            strSQL.AppendLine(" D32.MEI_END_YMD, ")
            strSQL.AppendLine(" D32.KIKAN AS Bd_KIKAN, ")
            strSQL.AppendLine(" D32.BIKOU, ")
            strSQL.AppendLine(" D32.BIKOU2, ")
            strSQL.AppendLine(" D32.SEI_DATA_NO, ")
            strSQL.AppendLine(" D32.CHECK_MK, ")
            strSQL.AppendLine(" D32.TRK_YMD AS Bd_TRK_YMD, ")
            strSQL.AppendLine(" D32.MNT_YMD AS Bd_MNT_YMD, ")
            strSQL.AppendLine(" D32.CHG_YMD AS Bd_CHG_YMD, ")
            strSQL.AppendLine(" D32.INPMAN AS Bd_INPMAN, ")
            strSQL.AppendLine(" D32.CNTER AS Bd_CNTER, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
            ' Every column from a LEFT JOIN is wrapped in ISNULL, because an unmatched row yields
            ' NULL. Text defaults to '', amounts and flags to 0, and counters to -1.
            strSQL.AppendLine(" ISNULL(C06.TANKA_UPD_FL, " & 0 & ") AS TANKA_UPD_FL, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(M62.HIN_SYU_BNR, " & 0 & ") AS HIN_SYU_BNR, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(D21_2.CNTER, -1) AS Bd_CNTER_Htu, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(D22.LINE_NO, " & 0 & ") AS HLINE_NO, ")
            ' These values come from the ordering line matched by HDATA_NO and HMEI_SEQ; they are
            ' 0 when the purchase line has no such link.
            strSQL.AppendLine(" ISNULL(D22.SUR, " & 0 & ") AS HtuSur, ")
            strSQL.AppendLine(" ISNULL(D22.KIN, " & 0 & ") AS HtuKin, ")
            strSQL.AppendLine(" ISNULL(D22.NYUUKA_FL, " & 0 & ") AS NYUUKA_FL, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(D23_G.NyuukaCnt, " & 0 & ") AS NyuukaCnt, ")
            ' These come from the D23_G aggregate for the line's HDATA_NO and HMEI_SEQ; count,
            ' quantity and amount are all 0 when no D23 rows exist.
            strSQL.AppendLine(" ISNULL(D23_G.NyuukaSur, " & 0 & ") AS NyuukaSur, ")
            strSQL.AppendLine(" ISNULL(D23_G.NyuukaKin, " & 0 & ") AS NyuukaKin, ")

            'Bd追加する場合
            strSQL.AppendLine(" ISNULL(D33_G.HENK_YMD_Min, '') AS HENK_YMD_Min, ")
            ' These come from the D33_G aggregate; the min and max default to '' and the total to
            ' 0 when the line has no D33 rows.
            strSQL.AppendLine(" ISNULL(D33_G.HENK_YMD_Max, '') AS HENK_YMD_Max, ")
            strSQL.AppendLine(" ISNULL(D33_G.HENK_SUR_Total, 0) AS HENK_SUR_Total, ")

            'Bd追加する場合
            'また、Joinは親のマスタから。
            strSQL.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            ' Item values are looked up by the line's HIN_CD.
            strSQL.AppendLine(" ISNULL(M52.SYOKEIHI_FL, " & 0 & ") AS Hin_SYOKEIHI_FL, ")
            strSQL.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            strSQL.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
            strSQL.AppendLine(" ISNULL(M52.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, ")
            strSQL.AppendLine(" ISNULL(M52.TANI_JUR, " & 0 & ") AS Hin_TANI_JUR, ")
            strSQL.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")

            'D07_JYU_BD:JLINE_NO
            strSQL.AppendLine(" ISNULL(D07.LINE_NO, 0) AS JLINE_NO, ")
        End If

        '付属情報
        strSQL.AppendLine(" ISNULL(D21.CNTER, -1) AS CNTER_Htu, ")
        ' CNTER_Htu and CNTER_Jyu are -1 when the header's linked record is missing. CNTER_Htu
        ' uses the header's HDATA_NO, while Bd_CNTER_Htu uses the line's.
        strSQL.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")
        strSQL.AppendLine(" ISNULL(M27.TIKU_NM, '') AS TIKU_NM, ")
        strSQL.AppendLine(" ISNULL(M27.TAN_CD, '') AS M27_TAN_CD, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_NM1, '') AS SIRSK_NM1, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_NM2, '') AS SIRSK_NM2, ")
        strSQL.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")
        strSQL.AppendLine(" ISNULL(M42.EIG_TNT_CD, '') AS M42_TAN_CD, ")
        strSQL.AppendLine(" ISNULL(M42.KNG_HSU_FL, " & 0 & ") AS KNG_HSU_FL, ")
        strSQL.AppendLine(" ISNULL(M42.TAX_HSU_FL, " & 0 & ") AS TAX_HSU_FL, ")
        strSQL.AppendLine(" ISNULL(M42.CNTER, -1) AS CNTER_Sir, ")
        strSQL.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
        strSQL.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")
        ' The last column carries no comma because FROM follows directly.
        strSQL.AppendLine(" ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM ")

        '抽出元テーブル
        strSQL.AppendLine("FROM ")

        strSQL.AppendLine(" D31_SIR_HD AS D31 ")

        If PI_GetHdOnly = False Then

            ' As an inner join, this drops headers with no lines in full mode; header-only mode
            ' still returns them.
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("   D32.DATA_NO = D31.DATA_NO AND ")
            strSQL.AppendLine("   D32.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("   C06.DENKU_CD = D32.DENKU_CD AND ")
            strSQL.AppendLine("   C06.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("   M50.SOUKO_CD = D32.SOUKO_CD AND ")
            strSQL.AppendLine("   M50.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("   M62.HIN_SYU_CD = D32.HIN_SYU_CD AND ")
            strSQL.AppendLine("   M62.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This lookup has no company condition, matching a kind table keyed by KAZEI alone.
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
            strSQL.AppendLine("   M01.KAZEI = D32.KAZEI_CD  ")

            ' D21_HTU_HD is joined twice under two aliases: here on the line's HDATA_NO, and later
            ' as D21 on the header's HDATA_NO.
            strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS D21_2 ON ")
            strSQL.AppendLine("   D21_2.HDATA_NO = D32.HDATA_NO AND ")
            strSQL.AppendLine("   D21_2.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS D22 ON ")
            ' Joining on both keys matches at most the single line identified by HDATA_NO and
            ' HMEI_SEQ, assuming that pair is unique.
            strSQL.AppendLine("   D22.HDATA_NO = D32.HDATA_NO AND ")
            strSQL.AppendLine("   D22.HMEI_SEQ = D32.HMEI_SEQ AND ")
            strSQL.AppendLine("   D22.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine("  (")

            'D23_HTU_NYUUKAの集計
            strSQL.AppendLine()
            ' This SQL comment ends at the line break from AppendLine; using Append instead would
            ' comment out the SELECT that follows.
            strSQL.AppendLine("--- 発注入荷履歴_集計 ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D23.HDATA_NO, D23.HMEI_SEQ, ")
            strSQL.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            strSQL.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            strSQL.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D23_HTU_NYUUKA AS D23 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("   D23.KAISYA_CD = '" & gstrKaiCd & "' AND ")
            ' The EXISTS limits the aggregation to D23 rows referenced by some D32 line whose
            ' header passes strJoken, rather than the whole table. It declares its own D31 and D32
            ' aliases, because strJoken refers to those names. strJoken follows the last AND and
            ' closes this WHERE.
            strSQL.AppendLine(" EXISTS (SELECT * FROM D31_SIR_HD AS D31 ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("   D32.DATA_NO = D31.DATA_NO AND ")
            strSQL.AppendLine("   D32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("   D32.HDATA_NO = D23.HDATA_NO AND ")
            strSQL.AppendLine("   D32.HMEI_SEQ = D23.HMEI_SEQ AND ")
            strSQL.AppendLine(strJoken)
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D23.HDATA_NO, D23.HMEI_SEQ ")
            strSQL.AppendLine()

            ' As a LEFT JOIN, this keeps lines that have no D23 rows; the ISNULL defaults above
            ' then apply.
            strSQL.AppendLine("  ) AS D23_G ON ")
            strSQL.AppendLine("   D32.HDATA_NO = D23_G.HDATA_NO AND ")
            strSQL.AppendLine("   D32.HMEI_SEQ = D23_G.HMEI_SEQ  ")

            strSQL.AppendLine(" LEFT JOIN ")
            strSQL.AppendLine("  (")

            '仕入返却データ_集計
            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入返却データ_集計 ")
            ' Groups D33 rows per DATA_NO and MEI_SEQ into the earliest and latest HENK_YMD and
            ' the summed HENK_SUR. The inner joins give strJoken its D31 and D32 aliases.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("  D33.DATA_NO, D33.MEI_SEQ, ")
            strSQL.AppendLine(" MIN(D33.HENK_YMD) AS HENK_YMD_Min, ")
            strSQL.AppendLine(" MAX(D33.HENK_YMD) AS HENK_YMD_Max, ")
            strSQL.AppendLine(" SUM(D33.HENK_SUR) AS HENK_SUR_Total ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D31_SIR_HD AS D31 ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            strSQL.AppendLine("   D32.DATA_NO = D31.DATA_NO AND ")
            strSQL.AppendLine("   D32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN D33_SIR_HENKYAK AS D33 ON ")
            strSQL.AppendLine("   D33.DATA_NO = D32.DATA_NO AND ")
            strSQL.AppendLine("   D33.MEI_SEQ = D32.MEI_SEQ AND ")
            strSQL.AppendLine("   D33.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(strJoken)
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D33.DATA_NO, D33.MEI_SEQ ")
            strSQL.AppendLine()

            strSQL.AppendLine("  ) AS D33_G ON ")
            ' Joined back per purchase line; lines with no D33 rows keep the ISNULL defaults.
            strSQL.AppendLine("   D33_G.DATA_NO = D32.DATA_NO AND ")
            strSQL.AppendLine("   D33_G.MEI_SEQ = D32.MEI_SEQ ")


            'Bd追加する場合
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            ' Item lookup by the line's HIN_CD, giving the Hin_ columns.
            strSQL.AppendLine("   M52.HIN_CD = D32.HIN_CD AND ")
            strSQL.AppendLine("   M52.KAISYA_CD = '" & gstrKaiCd & "' ")

            'Bd追加する場合
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            ' Provides JLINE_NO from the line identified by the line's JDATA_NO and JMEI_SEQ; the
            ' column is 0 when there is no match.
            strSQL.AppendLine("   D07.JDATA_NO = D32.JDATA_NO AND ")
            strSQL.AppendLine("   D07.JMEI_SEQ = D32.JMEI_SEQ AND ")
            strSQL.AppendLine("   D07.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        '付属情報

        'D21_HTU_HD:CNTER(発注伝票HDから検索)
        strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
        ' Looked up from the header's HDATA_NO for CNTER_Htu, in both modes.
        strSQL.AppendLine("   D21.HDATA_NO = D31.HDATA_NO AND ")
        strSQL.AppendLine("   D21.KAISYA_CD = '" & gstrKaiCd & "' ")

        'D06_JYU_HD:CNTER(受注伝票HDから検索)
        strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
        strSQL.AppendLine("   D06.JDATA_NO = D31.JDATA_NO AND ")
        strSQL.AppendLine("   D06.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
        strSQL.AppendLine("   M27.TIKU_CD = D31.TIKU_CD AND ")
        strSQL.AppendLine("   M27.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
        strSQL.AppendLine("   M42.SIRSK_CD = D31.SIRSK_CD AND ")
        strSQL.AppendLine("   M42.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSQL.AppendLine("   M29.TAN_CD = D31.TAN_CD AND ")
        strSQL.AppendLine("   M29.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        ' M29_TANTO is joined a second time on INPMAN under the alias M29_INP, so TAN_RM and
        ' INPMAN_RM can both be returned.
        strSQL.AppendLine("   M29_INP.TAN_CD = D31.INPMAN AND ")
        strSQL.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        strSQL.AppendLine("   M20.JIGYOU_CD = D31.JIGYOU_CD AND ")
        strSQL.AppendLine("   M20.KAISYA_CD = '" & gstrKaiCd & "' ")

        'WHERE句
        strSQL.AppendLine("WHERE ")
        ' This is the same filter text used inside both subqueries.
        strSQL.AppendLine(strJoken)

        'ORDER BY句
        strSQL.AppendLine("ORDER BY ")

        With m_Joken

            ' With no OrderBy, rows sort by DATA_NO and, in full mode, then by LINE_NO. Otherwise
            ' the text replaces the default as it stands, so it may only name aliases present in
            ' the current mode (D32 exists only in full mode).
            If .OrderBy = "" Then
                strSQL.AppendLine(" D31.DATA_NO ASC ")

                If PI_GetHdOnly = False Then
                    strSQL.AppendLine(" , D32.LINE_NO ASC ")
                End If
            Else
                strSQL.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return strSQL.ToString()

    End Function

End Class
