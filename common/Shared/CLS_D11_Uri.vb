Imports System.Text

Partial Public Class CLS_D11_Uri

    Public m_Joken As gtypSearch

#Region "Private Function"

    ''' <summary>
    ''' SELECT文生成
    ''' </summary>
    ''' <param name="PI_GetHdOnly">名細表示しない場合にTrue ※True時、名細系テーブルのデータを含まない</param>
    ''' <returns>SELECT文</returns>
    ''' <remarks>Ver 2.1 名細行を含まないで表示する場合に対応</remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        ' strWhere is built once and reused in the outer WHERE and again inside each of the three
        ' aggregate subqueries below, so the subqueries only aggregate rows that belong to the
        ' same headers the main query returns.
        Dim strWhere As String

        ' One builder is used twice: first to collect the filter conditions, then, after being
        ' emptied, to assemble the full statement.
        Dim SB As System.Text.StringBuilder = New System.Text.StringBuilder()

        Dim strRtn As String

        SB.Length = 0
        With m_Joken

            ' Each optional condition ends in " AND ", so any mix of filters can be chained. The
            ' company-code condition appended last has no AND and closes the chain, so the clause
            ' never ends on a dangling AND. For example, DataNo_Fr = 100 with DataNo_To = 0 gives
            ' "D11.DATA_NO >= 100 AND D11.KAISYA_CD = '…'". For these numeric ranges, 0 means "not
            ' set", so a bound of 0 itself cannot be requested.
            If (.DataNo_Fr <> 0) Then
                SB.AppendLine(" D11.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If

            If (.DataNo_To <> 0) Then
                SB.AppendLine(" D11.DATA_NO <= " & .DataNo_To & " AND ")
            End If

            ' Numeric text is converted with CInt and written unquoted, so "0123" becomes 123.
            ' Decimal text is rounded to a whole number, and text outside the Int32 range makes
            ' CInt throw. Any other text is written as a quoted literal with embedded quotes
            ' doubled.
            If (.DenNo_Fr <> "") Then
                If IsNumeric(.DenNo_Fr) Then
                    SB.AppendLine(" D11.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    SB.AppendLine(" D11.DEN_NO >= '" & Replace(.DenNo_Fr, "'", "''") & "' AND ")
                End If
            End If

            If (.DenNo_To <> "") Then
                If IsNumeric(.DenNo_To) Then
                    SB.AppendLine(" D11.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    SB.AppendLine(" D11.DEN_NO <= '" & Replace(.DenNo_To, "'", "''") & "' AND ")
                End If
            End If

            ' GenkakeFl is treated like the numeric ranges: 0 means "no filter", and any other
            ' value becomes an equality test.
            If (.GenkakeFl <> 0) Then
                SB.AppendLine(" D11.GENKAKE_FL = " & .GenkakeFl & " AND ")
            End If

            If (.JDataNo_Fr <> 0) Then
                SB.AppendLine(" D11.JDATA_NO >= " & .JDataNo_Fr & " AND ")
            End If

            ' With only an upper bound such as JDataNo_To = 500, rows whose JDATA_NO is 0 would
            ' also satisfy "<= 500". The extra test drops those rows from a bounded range.
            If (.JDataNo_To <> 0) Then
                SB.AppendLine(" D11.JDATA_NO <> 0 AND ")        'NULLが上に来る為、追加（ＳＱＬでＩＮＤＥＸ指定した場合、ＮＵＬＬが上に来ない不具合のＲＥＶ）
                SB.AppendLine(" D11.JDATA_NO <= " & .JDataNo_To & " AND ")
            End If

            ' The bound is trimmed and then left-padded with spaces to width 9 before the string
            ' comparison. For example, "45" becomes seven spaces followed by 45. Text already 9 or
            ' more characters long is left unchanged by PadLeft.
            If (.JyuNo_Fr <> "") Then
                SB.AppendLine(" D11.JYU_NO >= '" & Replace(.JyuNo_Fr.Trim.PadLeft(9), "'", "''") & "' AND ")
            End If

            ' Blank or space-only JYU_NO values would sort below any padded number and satisfy the
            ' upper bound. RTRIM(...) <> '' removes them whenever an upper bound is given.
            If (.JyuNo_To <> "") Then
                SB.AppendLine(" RTRIM(D11.JYU_NO) <> '' AND ")        '空白が上に来る為、追加（ＳＱＬでＩＮＤＥＸ指定した場合、ＮＵＬＬが上に来ない不具合のＲＥＶ）
                SB.AppendLine(" D11.JYU_NO <= '" & Replace(.JyuNo_To.Trim.PadLeft(9), "'", "''") & "' AND ")
            End If

            ' A comma anywhere in SeqskCd switches from a single equality test to an IN list built
            ' by MakeInList. The value is then parsed as several codes, not matched as one
            ' literal.
            If (.SeqskCd <> "") Then
                If .SeqskCd.IndexOf(",") >= 0 Then      'カンマ区切り複数セットの場合
                    SB.AppendLine(" D11.SEQSK_CD IN (" & MakeInList(.SeqskCd) & ") AND ")
                Else
                    SB.AppendLine(" D11.SEQSK_CD = '" & Replace(.SeqskCd, "'", "''") & "' AND ")
                End If
            End If

            ' Code and date filters are compared as quoted strings, and both ends of each range
            ' are inclusive. DenYmd, Trk_Ymd and the code fields are written as entered, with only
            ' quotes doubled.
            If (.TokskCd_Fr <> "") Then
                SB.AppendLine(" D11.TOKSK_CD >= '" & Replace(.TokskCd_Fr, "'", "''") & "' AND ")
            End If

            If (.TokskCd_To <> "") Then
                SB.AppendLine(" D11.TOKSK_CD <= '" & Replace(.TokskCd_To, "'", "''") & "' AND ")
            End If

            If (.TanCd <> "") Then
                SB.AppendLine(" D11.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")
            End If

            If (.JigyouCd <> "") Then
                SB.AppendLine(" D11.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
            End If

            If (.DenYmd_Fr <> "") Then
                SB.AppendLine(" D11.DEN_YMD >= '" & Replace(.DenYmd_Fr, "'", "''") & "' AND ")
            End If

            If (.DenYmd_To <> "") Then
                SB.AppendLine(" D11.DEN_YMD <= '" & Replace(.DenYmd_To, "'", "''") & "' AND ")
            End If

            ' SimeType, KeijoFl and ImportFl use -1 as "not set". Unlike GenkakeFl and the numeric
            ' ranges, a value of 0 here is a real filter value.
            If .SimeType <> -1 Then
                SB.AppendLine(" D11.SIME_TYPE = " & .SimeType & " AND ")
            End If

            ' Closing and collection dates are passed through Com06_DDto99 before quoting; the
            ' other dates in this method are not.
            If (.SimeYmd_Fr <> "") Then
                SB.AppendLine(" D11.SIME_YMD >= '" & Replace(Com06_DDto99(.SimeYmd_Fr), "'", "''") & "' AND ")
            End If

            If (.SimeYmd_To <> "") Then
                SB.AppendLine(" D11.SIME_YMD <= '" & Replace(Com06_DDto99(.SimeYmd_To), "'", "''") & "' AND ")
            End If

            If (.KaisyuYmd_Fr <> "") Then
                SB.AppendLine(" D11.KAISYU_YMD >= '" & Replace(Com06_DDto99(.KaisyuYmd_Fr), "'", "''") & "' AND ")
            End If

            If (.KaisyuYmd_To <> "") Then
                SB.AppendLine(" D11.KAISYU_YMD <= '" & Replace(Com06_DDto99(.KaisyuYmd_To), "'", "''") & "' AND ")
            End If

            If .KeijoFl <> -1 Then
                SB.AppendLine(" D11.KEIJO_FL = " & .KeijoFl & " AND ")
            End If

            If .ImportFl <> -1 Then
                SB.AppendLine(" D11.IMPORT_FL = " & .ImportFl & " AND ")
            End If

            If (.Trk_Ymd_Fr <> "") Then
                SB.AppendLine(" D11.TRK_YMD >= '" & Replace(.Trk_Ymd_Fr, "'", "''") & "' AND ")
            End If

            If (.Trk_Ymd_To <> "") Then
                SB.AppendLine(" D11.TRK_YMD <= '" & Replace(.Trk_Ymd_To, "'", "''") & "' AND ")
            End If

            If (.Inpman <> "") Then
                SB.AppendLine(" D11.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            End If

            ' The company condition is always present, so even with no other criteria the query is
            ' limited to one company code. Because it is the final term, it must stay last, with
            ' no trailing AND.
            SB.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The filter text is captured here; from this point the builder holds the statement
            ' itself.
            strWhere = SB.ToString
            SB.Length = 0

            '-------------------------------------------------------------------------------
            '-- Select句生成
            '-------------------------------------------------------------------------------
            SB.AppendLine("SELECT ")
            SB.AppendLine(" D11.KAISYA_CD, ")
            SB.AppendLine(" D11.DATA_NO, ")
            SB.AppendLine(" D11.SETL_YMD, ")
            SB.AppendLine(" D11.MON_SIMYMD, ")
            SB.AppendLine(" D11.DEN_YMD, ")
            SB.AppendLine(" D11.SIYO_NITTEI, ")
            SB.AppendLine(" D11.START_YMD, ")
            SB.AppendLine(" D11.KIKAN_END_YMD, ")	'Ver1.8.1.0
            SB.AppendLine(" D11.HAIT_YMD, ")
            SB.AppendLine(" D11.HAIT_TIME, ")
            SB.AppendLine(" D11.HAIT_KBN, ")
            SB.AppendLine(" D11.HAIT_JOKEN, ")
            SB.AppendLine(" D11.END_YMD, ")
            SB.AppendLine(" D11.HENK_TIME, ")
            SB.AppendLine(" D11.HENK_KBN, ")
            SB.AppendLine(" D11.HENK_JOKEN, ")
            SB.AppendLine(" D11.KIKAN, ")
            SB.AppendLine(" D11.TIKU_CD, ")
            SB.AppendLine(" D11.DEN_NO, ")
            SB.AppendLine(" D11.SEQSK_CD, ")
            SB.AppendLine(" D11.TOKSK_CD, ")
            SB.AppendLine(" D11.TOKSK_NM1, ")
            SB.AppendLine(" D11.TOKSK_NM2, ")
            SB.AppendLine(" D11.UNSOU_CD, ")		 'Ver0.0.1.2
            SB.AppendLine(" D11.SOUFU_CD, ")
            SB.AppendLine(" D11.KOSUU, ")			'Ver0.0.1.9
            SB.AppendLine(" D11.MAISUU, ")			'Ver0.0.1.9
            SB.AppendLine(" D11.GOTANTOU, ")			'Ver0.0.2.7
            SB.AppendLine(" D11.SIME_TYPE, ")		'Ver0.0.1.2
            SB.AppendLine(" D11.GENKAKE_FL, ")
            SB.AppendLine(" D11.TAX_PROC_FL, ")
            SB.AppendLine(" D11.JDATA_NO, ")
            SB.AppendLine(" D11.JYU_NO, ")
            SB.AppendLine(" D11.TOKSK_TNO, ")
            SB.AppendLine(" D11.TAN_CD, ")
            SB.AppendLine(" D11.BUKA_CD, ")
            SB.AppendLine(" D11.JIGYOU_CD, ")
            SB.AppendLine(" D11.KENMEI, ")				'Ver1.9.0.8
            SB.AppendLine(" D11.NOUNYU_CD, ")
            SB.AppendLine(" D11.NOUNYU_NM1, ")
            SB.AppendLine(" D11.NOUNYU_NM2, ")
            SB.AppendLine(" D11.POST_NO, ")
            SB.AppendLine(" D11.ADR1, ")
            SB.AppendLine(" D11.ADR2, ")
            SB.AppendLine(" D11.TELNO, ")
            SB.AppendLine(" D11.SIME_YMD, ")
            SB.AppendLine(" D11.KAISYU_YMD, ")
            SB.AppendLine(" D11.KEIJO_FL, ")
            SB.AppendLine(" D11.TEKI_CD, ")
            SB.AppendLine(" D11.TEKI_NM1, ")
            SB.AppendLine(" D11.TEKI_NM2, ")
            SB.AppendLine(" D11.MEMO, ")
            SB.AppendLine(" D11.TORIHIKI_HOU, ")
            SB.AppendLine(" D11.SIHARAI_CD, ")
            SB.AppendLine(" D11.MOKUTEKI_CD, ")     'Ver1.0.3.0
            SB.AppendLine(" D11.CHECK_FL, ")
            SB.AppendLine(" D11.DEN_FL, ")
            SB.AppendLine(" D11.OKURI_FL, ")
            SB.AppendLine(" D11.RABEL_FL, ")
            SB.AppendLine(" D11.BATCH_JYU_RELAY_FL, ")
            SB.AppendLine(" D11.TENSO_FL, ")
            SB.AppendLine(" D11.SEIQ_FL, ")
            SB.AppendLine(" D11.SYUKKA_KENPIN_FL, ")
            SB.AppendLine(" D11.IMPORT_FL, ")
            SB.AppendLine(" D11.TRK_YMD, ")
            SB.AppendLine(" D11.MNT_YMD, ")
            SB.AppendLine(" D11.CHG_YMD, ")
            SB.AppendLine(" D11.INPMAN, ")
            SB.AppendLine(" D11.CNTER, ")
            ' With PI_GetHdOnly True, the detail columns, the D12 join and every lookup that hangs
            ' off D12 are all omitted. Rows then come from the header table and its header-level
            ' lookups only.
            If PI_GetHdOnly = False Then
                SB.AppendLine(" D12.MEI_SEQ, ")
                SB.AppendLine(" D12.LINE_NO, ")
                SB.AppendLine(" D12.DENKU_CD, ")
                SB.AppendLine(" D12.JDATA_NO AS Bd_JDATA_NO, ")     'Ver 1.8.2.8 項目名の差し替え ※JDataNoは検索テンポラリテーブルのカラムのためそことの重複を避ける
                SB.AppendLine(" D12.JYU_NO AS Bd_JYU_NO, ")
                SB.AppendLine(" D12.JMEI_SEQ, ")
                SB.AppendLine(" D12.SOUKO_CD, ")        'Ver0.0.0.6
                SB.AppendLine(" D12.HIN_CD, ")
                SB.AppendLine(" D12.HIN_NM1, ")
                SB.AppendLine(" D12.KIKAKU, ")
                SB.AppendLine(" D12.HIN_SYU_CD, ")
                SB.AppendLine(" D12.KOUSEIHIN_FL, ")    'Ver0.0.2.2
                SB.AppendLine(" D12.SET_MEI_SEQ, ")    'Ver0.0.2.2
                SB.AppendLine(" D12.KOUSEI_SUR, ")     'Ver0.0.2.2
                SB.AppendLine(" D12.SET_OYAKO_FL, ")    'Ver5.0.0.0⑩
                SB.AppendLine(" D12.KAZEI_CD, ")
                SB.AppendLine(" D12.ZEIRIT, ")
                SB.AppendLine(" D12.SUR, ")
                SB.AppendLine(" D12.TANI_NM, ")
                SB.AppendLine(" D12.TANKA, ")
                SB.AppendLine(" D12.KIN, ")
                SB.AppendLine(" D12.ZEIOFF, ")
                SB.AppendLine(" D12.ZEI, ")
                SB.AppendLine(" D12.IKKATUZEI, ")
                SB.AppendLine(" D12.GENTANKA, ")
                SB.AppendLine(" D12.GENKA, ")
                SB.AppendLine(" D12.GEN_ZEIOFF, ")     'Ver0.0.2.0
                SB.AppendLine(" D12.GEN_ZEI, ")    'Ver0.0.2.0
                SB.AppendLine(" D12.MEI_START_YMD, ")
                SB.AppendLine(" D12.MEI_END_YMD, ")
                ' Detail columns whose names also exist in the header list (KIKAN, TRK_YMD,
                ' MNT_YMD, CHG_YMD, INPMAN, CNTER) get a Bd_ prefix. This keeps the two columns
                ' apart in the result set.
                SB.AppendLine(" D12.KIKAN AS Bd_KIKAN, ")
                SB.AppendLine(" D12.BIKOU, ")
                SB.AppendLine(" D12.BIKOU2, ")
                SB.AppendLine(" D12.SIRSK_CD, ")
                SB.AppendLine(" D12.SIR_DATA_NO, ")
                SB.AppendLine(" D12.CHECK_MK, ")
                SB.AppendLine(" D12.MEI_SYUKKA_KENPIN_FL, ")
                SB.AppendLine(" D12.TRK_YMD AS Bd_TRK_YMD, ")
                SB.AppendLine(" D12.MNT_YMD AS Bd_MNT_YMD, ")
                SB.AppendLine(" D12.CHG_YMD AS Bd_CHG_YMD, ")
                SB.AppendLine(" D12.INPMAN AS Bd_INPMAN, ")
                SB.AppendLine(" D12.CNTER AS Bd_CNTER, ")
                ' Every lookup from here on is a LEFT JOIN, so unmatched rows would yield NULL.
                ' ISNULL substitutes '', 0, -1 or a default from FKDef written into the SQL text,
                ' so readers of the result always get a value.
                SB.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ")
                SB.AppendLine(" ISNULL(C06.TANKA_UPD_FL, " & FKDef.genmTankaUpdFl.Nasi & ") AS TANKA_UPD_FL, ")        'Ver1.0.1.2　単価変更区分追加
                SB.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
                SB.AppendLine(" ISNULL(M50.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")       'Ver2.3.2.8
                SB.AppendLine(" ISNULL(M50.SOUKO_KBN, " & FKDef.genmSoukoKbn.Jisya & ") AS Sou_SOUKO_KBN, ")      'Ver4.3.0.c
                SB.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
                SB.AppendLine(" ISNULL(M62.HIN_SYU_BNR, " & FKDef.genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, ")   'Ver2.3.1.7
                SB.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ")
                SB.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS KAZEI_RM, ")
                ' -1 marks a detail line whose JDATA_NO has no matching D06_2 row. This keeps it
                ' distinguishable from a real counter value.
                SB.AppendLine(" ISNULL(D06_2.CNTER, -1) AS Bd_CNTER_Jyu, ")   '編集時用ＣＮＴＥＲ
                SB.AppendLine(" ISNULL(D07.LINE_NO, 0) AS JLINE_NO, ")   'Ver0.0.1.9
                SB.AppendLine(" ISNULL(D07.SUR, 0) AS JyuSur, ")
                SB.AppendLine(" ISNULL(D07.KIN, 0) AS JyuKin, ")
                SB.AppendLine(" ISNULL(D07.SYUKKA_FL, " & FKDef.genmSyukkaFl.Mi & ") AS SYUKKA_FL, ")
                ' These come from the D08_G aggregate and fall back to 0 when a detail line has no
                ' D08 rows.
                SB.AppendLine(" ISNULL(D08_G.SyukkaCnt, 0) AS SyukkaCnt, ")
                SB.AppendLine(" ISNULL(D08_G.SyukkaSur, 0) AS SyukkaSur, ")
                SB.AppendLine(" ISNULL(D08_G.SyukkaKin, 0) AS SyukkaKin, ")
                ' The return-date bounds fall back to '' and the return quantity total to 0 when a
                ' line has no D13 rows.
                SB.AppendLine(" ISNULL(D13_G.HENK_YMD_Min, '') AS HENK_YMD_Min, ")       'Ver2.2.1.5⑩
                SB.AppendLine(" ISNULL(D13_G.HENK_YMD_Max, '') AS HENK_YMD_Max, ")       'Ver2.2.1.5⑩
                SB.AppendLine(" ISNULL(D13_G.HENK_SUR_Total, 0) AS HENK_SUR_Total, ")       'Ver5.2.1.6②;
                SB.AppendLine(" ISNULL(M52.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")       'Ver2.3.2.8
                SB.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")       'Ver3.5.0.4②　自動税率振替のため売り税区追加
                SB.AppendLine(" ISNULL(M52.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")       'Ver5.0.0.0⑩
                SB.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")       'Ver2.3.3.5
                SB.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_RENT, 0) AS Hin_HGEN_TNK_NUKI_RENT, ")
                SB.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS Hin_MESSON_TNK_NUKI, ")
                SB.AppendLine(" ISNULL(M52.MESSON_TNK_KOMI, 0) AS Hin_MESSON_TNK_KOMI, ")       'Ver5.0.0.0①
                SB.AppendLine(" ISNULL(M52.TANI_JUR, 0) AS Hin_TANI_JUR, ")       'Ver2.3.3.5
                SB.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & FKDef.genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, ")       'Ver4.3.0.E
                SB.AppendLine(" ISNULL(M52.GENKA_HOU, " & FKDef.genmGenkaHou.StandardCost & ") AS Hin_GENKA_HOU, ")       'Ver2.3.3.5
                ' D12_OYA_DENKU_CD is the DENKU_CD of the line in the same DATA_NO whose MEI_SEQ
                ' equals this line's SET_MEI_SEQ and which is flagged as Oya. It is '' when there
                ' is no such line.
                SB.AppendLine(" ISNULL(D12_OYA.DENKU_CD, '') AS D12_OYA_DENKU_CD, ")       '1.9.0.1
            End If
            ' The header-level lookups below are appended in both modes, and the detail block
            ' above ends with a comma. The last column (JIGYOU_RM) carries no comma, so the select
            ' list closes correctly whichever mode is chosen.
            SB.AppendLine(" ISNULL(D06.CNTER, -1) AS CNTER_Jyu, ")   'Ver0.0.1.8   '修正用ＣＮＴＥＲ
            SB.AppendLine(" ISNULL(M27.TIKU_NM, '') AS TIKU_NM, ")
            SB.AppendLine(" ISNULL(M27.TAN_CD, '') AS M27_TAN_CD, ")     'Ver0.0.1.2
            SB.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
            SB.AppendLine(" ISNULL(M32.POST_NO, '') AS M32_POST_NO, ")
            SB.AppendLine(" ISNULL(M32.ADR1, '') AS M32_ADR1, ")
            SB.AppendLine(" ISNULL(M32.ADR2, '') AS M32_ADR2, ")
            SB.AppendLine(" ISNULL(M32.TELNO, '') AS M32_TELNO, ")
            SB.AppendLine(" ISNULL(M32.EIG_TNT_CD, '') AS M32_TAN_CD, ")    'Ver0.0.1.2
            SB.AppendLine(" ISNULL(M32.KNG_HSU_FL, " & FKDef.genmKngHsuFl.Down & ") AS KNG_HSU_FL, ")
            SB.AppendLine(" ISNULL(M32.TAX_HSU_FL, " & FKDef.genmTaxHsuFl.Down & ") AS TAX_HSU_FL, ")      'Ver4.4.1.2
            SB.AppendLine(" ISNULL(M32.CNTER, -1) AS CNTER_Tok, ")       'Ver5.1.0.1③
            SB.AppendLine(" ISNULL(M29.TAN_RM, '') AS TAN_RM, ")
            SB.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ")    'Ver2.4.1.2　入力担当略称
            SB.AppendLine(" ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM ")
            '--
            '-- Ver0.0.1.8
            SB.AppendLine("FROM ")
            SB.AppendLine(" D11_URI_HD AS D11 ")
            If PI_GetHdOnly = False Then
                ' Because D12 is joined with INNER JOIN, a header with no detail lines is missing
                ' from the detail-mode result. The same header still appears when PI_GetHdOnly is
                ' True.
                SB.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
                SB.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
                SB.AppendLine("   D12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
                SB.AppendLine("   C06.DENKU_CD = D12.DENKU_CD AND ")
                SB.AppendLine("   C06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
                SB.AppendLine("   M50.SOUKO_CD = D12.SOUKO_CD AND ")
                SB.AppendLine("   M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
                SB.AppendLine("   M62.HIN_SYU_CD = D12.HIN_SYU_CD AND ")
                SB.AppendLine("   M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
                SB.AppendLine("   M42.SIRSK_CD = D12.SIRSK_CD AND ")
                SB.AppendLine("   M42.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON ")
                ' This is the only join here with no company-code condition; it matches on the tax
                ' code alone.
                SB.AppendLine("   M01.KAZEI = D12.KAZEI_CD  ")    'Ver5.0.0.0⑩
                SB.AppendLine(" LEFT JOIN D06_JYU_HD AS D06_2 ON ")   '編集時用ＣＮＴＥＲ
                SB.AppendLine("   D06_2.JDATA_NO = D12.JDATA_NO AND ")
                SB.AppendLine("   D06_2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")   'Ver0.0.1.9
                SB.AppendLine("   D07.JDATA_NO = D12.JDATA_NO AND ")
                SB.AppendLine("   D07.JMEI_SEQ = D12.JMEI_SEQ AND ")
                SB.AppendLine("   D07.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                ' D08_G aggregates D08 rows for the detail lines of headers that pass strWhere,
                ' grouped by company, JDATA_NO and JMEI_SEQ. For example, if one detail line
                ' matches two D08 rows with URI_SUR 3 and 2, SyukkaCnt is 2 and SyukkaSur is 5.
                ' The subquery aliases its tables D11 and D12 so that strWhere's column references
                ' resolve inside it.
                SB.AppendLine(" LEFT JOIN ")
                SB.AppendLine("  (")
                ' The "---" text is a SQL line comment. It only works because AppendLine ends it
                ' with a line break; without the break, the rest of the subquery would be
                ' commented out.
                SB.AppendLine()
                SB.AppendLine("--- 受注出荷履歴_集計 ")
                SB.AppendLine("SELECT ")
                SB.AppendLine(" D08.KAISYA_CD, D08.JDATA_NO, D08.JMEI_SEQ, ")
                SB.AppendLine(" COUNT(D08.SYUKKA_NO) AS SyukkaCnt, ")
                SB.AppendLine(" SUM(D08.URI_SUR) AS SyukkaSur, ")
                SB.AppendLine(" SUM(D08.URI_KIN) AS SyukkaKin ")
                SB.AppendLine("FROM ")
                SB.AppendLine(" D11_URI_HD AS D11 ")
                SB.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
                SB.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
                SB.AppendLine("   D12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" INNER JOIN D08_JYU_SYUKKA AS D08 ON ")
                SB.AppendLine("   D08.JDATA_NO = D12.JDATA_NO AND ")
                SB.AppendLine("   D08.JMEI_SEQ = D12.JMEI_SEQ AND ")
                SB.AppendLine("   D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine("WHERE ")
                SB.AppendLine(strWhere)
                SB.AppendLine("GROUP BY ")
                SB.AppendLine(" D08.KAISYA_CD, D08.JDATA_NO, D08.JMEI_SEQ ")
                SB.AppendLine()
                SB.AppendLine("  ) AS D08_G ON ")
                SB.AppendLine("   D08_G.JDATA_NO = D12.JDATA_NO AND ")
                SB.AppendLine("   D08_G.JMEI_SEQ = D12.JMEI_SEQ ")
                SB.AppendLine(" LEFT JOIN ")
                SB.AppendLine("  (")
                SB.AppendLine()
                ' D13_G returns, for each DATA_NO and MEI_SEQ, the earliest and latest HENK_YMD
                ' and the total HENK_SUR. It is joined back to each detail line on those two keys.
                SB.AppendLine("--- 売上返却データ_集計 ")
                SB.AppendLine("SELECT ")
                SB.AppendLine(" D13.KAISYA_CD, D13.DATA_NO, D13.MEI_SEQ, ")
                SB.AppendLine(" MIN(D13.HENK_YMD) AS HENK_YMD_Min, ")
                SB.AppendLine(" MAX(D13.HENK_YMD) AS HENK_YMD_Max, ")
                SB.AppendLine(" SUM(D13.HENK_SUR) AS HENK_SUR_Total ")
                SB.AppendLine("FROM ")
                SB.AppendLine(" D11_URI_HD AS D11 ")
                SB.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
                SB.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
                SB.AppendLine("   D12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine(" INNER JOIN D13_URI_HENKYAK AS D13 ON ")
                SB.AppendLine("   D13.DATA_NO = D12.DATA_NO AND ")
                SB.AppendLine("   D13.MEI_SEQ = D12.MEI_SEQ AND ")
                SB.AppendLine("   D13.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine("WHERE ")
                SB.AppendLine(strWhere)
                SB.AppendLine("GROUP BY ")
                SB.AppendLine(" D13.KAISYA_CD, D13.DATA_NO, D13.MEI_SEQ ")
                SB.AppendLine()
                SB.AppendLine("  ) AS D13_G ON ")
                SB.AppendLine("   D13_G.DATA_NO = D12.DATA_NO AND ")
                SB.AppendLine("   D13_G.MEI_SEQ = D12.MEI_SEQ ")
                SB.AppendLine(" LEFT JOIN ")
                SB.AppendLine("  (")
                SB.AppendLine()
                SB.AppendLine("--- セット品親の売上伝区 ")
                ' DISTINCT collapses duplicate rows so the parent lookup adds at most one row per
                ' DATA_NO and MEI_SEQ pair. The join then matches on SET_MEI_SEQ, not on the
                ' line's own MEI_SEQ.
                SB.AppendLine("SELECT DISTINCT ")
                SB.AppendLine(" D12.KAISYA_CD, D12.DATA_NO, D12.MEI_SEQ, ")
                SB.AppendLine(" D12.DENKU_CD ")
                SB.AppendLine("FROM ")
                SB.AppendLine(" D11_URI_HD AS D11 ")
                SB.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
                SB.AppendLine("   D12.DATA_NO = D11.DATA_NO AND ")
                SB.AppendLine("   D12.SET_OYAKO_FL = " & FKDef.genmSetOyakoFl.Oya & " AND ")
                SB.AppendLine("   D12.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                SB.AppendLine("WHERE ")
                SB.AppendLine(strWhere)
                SB.AppendLine()
                SB.AppendLine("  ) AS D12_OYA ON ")
                SB.AppendLine("   D12_OYA.DATA_NO = D12.DATA_NO AND ")
                SB.AppendLine("   D12_OYA.MEI_SEQ = D12.SET_MEI_SEQ ")
                ' M52 is joined on the detail's item code and supplies the Hin_ columns selected
                ' above.
                SB.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
                SB.AppendLine("   M52.HIN_CD = D12.HIN_CD AND ")
                SB.AppendLine("   M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End If
            ' D06 is joined on the header's JDATA_NO and gives CNTER_Jyu. D06_2 is joined on the
            ' detail's JDATA_NO and gives Bd_CNTER_Jyu.
            SB.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")     '修正用ＣＮＴＥＲ
            SB.AppendLine("   D06.JDATA_NO = D11.JDATA_NO AND ")
            SB.AppendLine("   D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SB.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            SB.AppendLine("   M27.TIKU_CD = D11.TIKU_CD AND ")
            SB.AppendLine("   M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SB.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            SB.AppendLine("   M32.TOKSK_CD = D11.TOKSK_CD AND ")
            SB.AppendLine("   M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SB.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            SB.AppendLine("   M29.TAN_CD = D11.TAN_CD AND ")
            SB.AppendLine("   M29.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' M29 is joined twice under different aliases, once on TAN_CD and once on INPMAN. This
            ' lets one row carry both TAN_RM and INPMAN_RM.
            SB.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")  'Ver2.4.1.2　入力担当にする
            SB.AppendLine("   M29_INP.TAN_CD = D11.INPMAN AND ")
            SB.AppendLine("   M29_INP.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            SB.AppendLine("   M20.JIGYOU_CD = D11.JIGYOU_CD AND ")
            SB.AppendLine("   M20.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            '--
            '-- Ver0.0.1.8
            SB.AppendLine("WHERE ")
            ' The outer query applies the same filter text as the three subqueries. Changing
            ' strWhere changes all four places at once.
            SB.AppendLine(strWhere)
            '-------------------------------------------------------------------------------
            '　ORDER BY
            '-------------------------------------------------------------------------------
            SB.AppendLine("ORDER BY ")
            With m_Joken
                ' A non-empty OrderBy is inserted verbatim. It must name only aliases present in
                ' the chosen mode; a D12 column, for example, fails when PI_GetHdOnly is True. The
                ' default orders by DATA_NO, adding LINE_NO only in detail mode.
                If .OrderBy = "" Then     'クライテリアで選択したオーダー文が空白の場合デフォルトのオーダー文を使用
                    SB.AppendLine(" D11.DATA_NO ASC ")
                    If PI_GetHdOnly = False Then
                        SB.AppendLine(" , D12.LINE_NO ASC ")
                    End If
                Else
                    SB.AppendLine(" " & .OrderBy & " ")
                End If
                ' The finished statement is captured inside the With block and returned after it
                ' closes.
                strRtn = SB.ToString

            End With

        End With

        Return strRtn

    End Function

    ''' <summary>
    ''' カンマ区切りの値をIN句用の文字列リテラル一覧に変換
    ''' </summary>
    ''' <param name="PI_List">カンマ区切りの値（引用符付きも可）</param>
    ''' <returns>IN句の中身</returns>
    Private Function MakeInList(ByVal PI_List As String) As String
        ' Each comma-separated item is trimmed, stripped of one surrounding pair of quotes with
        ' its doubled quotes reduced, then re-quoted with every quote doubled. This way both
        ' quoted and bare input end up as valid literals. For example, "A01, 'B''2', C" becomes
        ' 'A01', 'B''2', 'C'.
        Dim lstItems As New System.Collections.Generic.List(Of String)
        For Each strItem As String In PI_List.Split(","c)
            Dim strVal As String = strItem.Trim()
            ' The length check keeps a lone "'" from being treated as a quoted pair. Such an item
            ' is escaped to '''' instead. An empty item, as in "A,,B", becomes ''.
            If strVal.Length >= 2 AndAlso strVal.StartsWith("'") AndAlso strVal.EndsWith("'") Then
                strVal = strVal.Substring(1, strVal.Length - 2).Replace("''", "'")
            End If
            lstItems.Add("'" & strVal.Replace("'", "''") & "'")
        Next
        ' Split always returns at least one element, so the list is never empty. Because the
        ' caller only uses this when a comma is present, it yields at least two literals joined by
        ' ", ".
        Return String.Join(", ", lstItems)
    End Function

#End Region

End Class
