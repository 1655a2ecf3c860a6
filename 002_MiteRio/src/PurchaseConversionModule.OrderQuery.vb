' Builds the SQL text that reads open order lines together with their order header, customer and
' billing-party master data, product data and shipment totals, and copies the customer,
' billing-party and closing/collection fields of one result row into output structures.
' MakeSqlRead defines column aliases such as M32_TOKSK_NM1, M32S_SIME_TYPE and M32S_KAISYU_CD1,
' and SetTokskStruct reads exactly those names from a DataRow, so the two are coupled. A row given
' to SetTokskStruct must come from this query's column layout, and renaming an alias in one method
' requires the same change in the other.
Imports System.Text
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Module PurchaseConversionModule

#Region "SQL文作成"
    ''' <summary>
    ''' データを読み込むSQL文の作成
    ''' </summary>
    ''' <param name="PI_SijiJoken"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByVal PI_SijiJoken As gtypSijiJoken) As String

        ' Builds one SELECT that returns one row per open order line, with its order header,
        ' customer and billing-party master data, product master data and shipment totals. Every
        ' table is tied to the company code in FK01.gstrKaiCd, and the optional filters in
        ' PI_SijiJoken narrow the result.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        ' AppendLine ends every fragment with a line break, which separates tokens even where a
        ' fragment has no trailing space, as in the GROUP BY entry for D06.KIKAN_END_YMD.
        strSQL.AppendLine("SELECT ")

        ' The query aggregates shipment rows, so every non-aggregated column listed here must also
        ' appear in the GROUP BY list further down. Adding or removing a column in one list
        ' without the other makes the statement invalid.
        strSQL.AppendLine(" D06.KAISYA_CD, ")         '会社コード
        strSQL.AppendLine(" D06.JDATA_NO, ")          '受注伝票№
        strSQL.AppendLine(" D06.JYU_NO, ")            '受注番号
        strSQL.AppendLine(" D06.SETL_YMD, ")          '締日付
        strSQL.AppendLine(" D06.DEN_YMD, ")           '伝票日付
        strSQL.AppendLine(" D06.SIYO_NITTEI, ")       '仕様日程
        strSQL.AppendLine(" D06.START_YMD, ")         '期間開始年月日
        strSQL.AppendLine(" D06.KIKAN_END_YMD, ")     '期間終了年月日
        strSQL.AppendLine(" D06.HAIT_YMD, ")          '配布日
        strSQL.AppendLine(" D06.HAIT_TIME, ")         '配布時間
        strSQL.AppendLine(" D06.HAIT_KBN, ")          '配布区分
        strSQL.AppendLine(" D06.HAIT_JOKEN, ")        '配布条件
        strSQL.AppendLine(" D06.END_YMD, ")           '最終返却年月日
        strSQL.AppendLine(" D06.HENK_TIME, ")         '返却時間
        strSQL.AppendLine(" D06.HENK_KBN, ")          '返却区分
        strSQL.AppendLine(" D06.HENK_JOKEN, ")        '返却条件
        strSQL.AppendLine(" D06.KIKAN, ")             '日数
        strSQL.AppendLine(" D06.TIKU_CD, ")           '地区コード
        strSQL.AppendLine(" D06.TOKSK_TNO, ")         '得意先担当者
        strSQL.AppendLine(" D06.SEQSK_CD, ")          '請求先コード
        strSQL.AppendLine(" D06.TOKSK_CD, ")          '得意先コード
        strSQL.AppendLine(" D06.TOKSK_NM1, ")         '得意先名１
        strSQL.AppendLine(" D06.TOKSK_NM2, ")         '得意先名２
        strSQL.AppendLine(" D06.GOTANTOU, ")          '御担当
        strSQL.AppendLine(" D06.SIME_TYPE, ")         '締タイプ
        strSQL.AppendLine(" D06.GENKAKE_FL, ")        '現掛区分
        strSQL.AppendLine(" D06.TAX_PROC_FL, ")       '税処理区分
        strSQL.AppendLine(" D06.TAN_CD, ")            '担当者コード
        strSQL.AppendLine(" D06.BUKA_CD, ")           '部課コード
        strSQL.AppendLine(" D06.JIGYOU_CD, ")         '事業コード
        strSQL.AppendLine(" D06.KENMEI, ")            '件名
        strSQL.AppendLine(" D06.NOUNYU_CD, ")         '納品先コード
        strSQL.AppendLine(" D06.NOUNYU_NM1, ")        '納品先名１
        strSQL.AppendLine(" D06.NOUNYU_NM2, ")        '納品先名２
        strSQL.AppendLine(" D06.POST_NO, ")           '郵便番号
        strSQL.AppendLine(" D06.ADR1, ")              '住所１
        strSQL.AppendLine(" D06.ADR2, ")              '住所２
        strSQL.AppendLine(" D06.TELNO, ")             '電話番号
        strSQL.AppendLine(" D06.TEKI_CD, ")           '摘要コード
        strSQL.AppendLine(" D06.TEKI_NM1, ")          '摘要名１
        strSQL.AppendLine(" D06.TEKI_NM2, ")          '摘要名２
        strSQL.AppendLine(" D06.MEMO, ")              'メモ
        strSQL.AppendLine(" D06.TORIHIKI_HOU, ")      '取引方法
        strSQL.AppendLine(" D06.SIHARAI_CD, ")        '支払先コード
        strSQL.AppendLine(" D06.MOKUTEKI_CD, ")       '目的コード
        strSQL.AppendLine(" D06.CHECK_FL, ")          'チェックフラグ
        strSQL.AppendLine(" D06.DENHA_FL, ")          '伝発フラグ
        strSQL.AppendLine(" D06.TRK_YMD, ")           '登録年月日
        strSQL.AppendLine(" D06.MNT_YMD, ")           '変更年月日
        strSQL.AppendLine(" D06.CHG_YMD, ")           '変更年月日
        strSQL.AppendLine(" D06.INPMAN, ")            '入力者
        strSQL.AppendLine(" D06.CNTER, ")             'カウンター
        ' M27 is LEFT JOINed, so an order whose area code has no M27 row still appears. ISNULL
        ' then returns an empty string here instead of NULL. GROUP BY uses the raw M27.TAN_CD,
        ' which is valid because ISNULL is applied on top of a grouped column.
        strSQL.AppendLine(" ISNULL(M27.TAN_CD, '') AS M27_TAN_CD, ")                        '担当者コード
        ' Customer master columns get an M32_ prefix because D06 carries columns with the same
        ' names (TOKSK_NM1, POST_NO, ADR1, TELNO, CNTER). This keeps the order's own copies and
        ' the master's current values apart in the result.
        strSQL.AppendLine(" M32.TOKSK_NM1 AS M32_TOKSK_NM1, ")                              '得意先名１
        strSQL.AppendLine(" M32.TOKSK_NM2 AS M32_TOKSK_NM2, ")                              '得意先名２
        strSQL.AppendLine(" M32.TOKSK_RM AS M32_TOKSK_RM, ")                                '得意先略称
        strSQL.AppendLine(" M32.POST_NO AS M32_POST_NO, ")                                  '郵便番号
        strSQL.AppendLine(" M32.ADR1 AS M32_ADR1, ")                                        '住所１
        strSQL.AppendLine(" M32.ADR2 AS M32_ADR2, ")                                        '住所２
        strSQL.AppendLine(" M32.TELNO AS M32_TELNO, ")                                      '電話番号
        ' EIG_TNT_CD is exposed under the alias M32_TAN_CD, so readers must use the alias and not
        ' the master column name.
        strSQL.AppendLine(" M32.EIG_TNT_CD AS M32_TAN_CD, ")                                '担当者コード
        strSQL.AppendLine(" M32.NHN_PRN_FL AS M32_NHN_PRN_FL, ")                            '納品書区分
        strSQL.AppendLine(" M32.KNG_HSU_FL AS M32_KNG_HSU_FL, ")                            '金額端数区分
        strSQL.AppendLine(" M32.TAX_HSU_FL AS M32_TAX_HSU_FL, ")                            '消費税端数区分
        strSQL.AppendLine(" M32.CNTER AS M32_CNTER, ")                                      'カウンター
        ' M32S is the same customer table joined a second time, keyed on the order's billing code.
        ' The M32S_ prefix separates billing-party values from the customer values read through
        ' M32.
        strSQL.AppendLine(" M32S.TOKSK_NM1 AS M32S_TOKSK_NM1, ")                            '請求先名１
        strSQL.AppendLine(" M32S.TOKSK_NM2 AS M32S_TOKSK_NM2, ")                            '請求先名２
        strSQL.AppendLine(" M32S.TOKSK_RM AS M32S_TOKSK_RM, ")                              '請求先略称
        strSQL.AppendLine(" M32S.SIME_TYPE AS M32S_SIME_TYPE, ")                            '締タイプ
        strSQL.AppendLine(" M32S.SEK_PRN_FL AS M32S_SEK_PRN_FL, ")                          '請求書区分
        strSQL.AppendLine(" M32S.SEIQ_SIM_YMD AS M32S_SEIQ_SIM_YMD, ")                      '請求締日付
        strSQL.AppendLine(" M32S.SEIQ_FL AS M32S_SEIQ_FL, ")                                '請求区分
        strSQL.AppendLine(" M32S.SIME_TYPE AS M32S_SIME_TYPE, ")                            '締タイプ
        ' These collection-schedule columns are what SetTokskStruct copies into the closing-date
        ' check arguments: the monthly-total code, schedule 1, and the mid-small and main-body
        ' month/code pairs.
        strSQL.AppendLine(" M32S.KAISYU_CD_TUDO AS M32S_KAISYU_CD_TUDO, ")                  '月度計用回収予定日１
        strSQL.AppendLine(" M32S.SIME_YMD1 AS M32S_SIME_YMD1, ")                            '回収予定日１-締日
        strSQL.AppendLine(" M32S.KAISYU_CD1 AS M32S_KAISYU_CD1, ")                          '回収予定日１-回収予定コード
        strSQL.AppendLine(" M32S.CHUKET_MD AS M32S_CHUKET_MD, ")                            '回収予定日(中小)-月度
        strSQL.AppendLine(" M32S.CHUKET_KAISYU_CD AS M32S_CHUKET_KAISYU_CD, ")              '回収予定日(中小)-回収予定コード
        strSQL.AppendLine(" M32S.HONKET_MD AS M32S_HONKET_MD, ")                            '回収予定日(本体)-月度
        strSQL.AppendLine(" M32S.HONKET_KAISYU_CD AS M32S_HONKET_KAISYU_CD, ")              '回収予定日(本体)-回収予定コード
        ' From here the columns come from the order line, so each result row describes one line
        ' with its header data repeated.
        strSQL.AppendLine(" D07.JMEI_SEQ, ")          '受注明細シーケンス
        strSQL.AppendLine(" D07.LINE_NO, ")           '行No
        strSQL.AppendLine(" D07.DENKU_CD, ")          '伝票区分
        strSQL.AppendLine(" D07.SYUKKA_FL, ")         '出荷済フラグ
        strSQL.AppendLine(" D07.SOUKO_CD, ")          '倉庫コード
        strSQL.AppendLine(" D07.HIN_CD, ")            '品名コード
        strSQL.AppendLine(" D07.HIN_NM1, ")           '品名１
        strSQL.AppendLine(" D07.KIKAKU, ")            '規格
        strSQL.AppendLine(" D07.HIN_SYU_CD, ")        '取引形態
        strSQL.AppendLine(" D07.KOUSEIHIN_FL, ")      '構成品区分
        strSQL.AppendLine(" D07.SET_OYAKO_FL, ")      'セット親子区分
        strSQL.AppendLine(" D07.KOUSEI_SUR, ")        '構成数量
        strSQL.AppendLine(" D07.KAZEI_CD, ")          '課税コード
        strSQL.AppendLine(" D07.ZEIRIT, ")            '税率
        strSQL.AppendLine(" D07.SUR, ")               '数量
        strSQL.AppendLine(" D07.TANI_NM, ")           '単位名
        strSQL.AppendLine(" D07.TANKA, ")             '単価
        strSQL.AppendLine(" D07.KIN, ")               '金額
        strSQL.AppendLine(" D07.ZEIOFF, ")            '税抜金額
        strSQL.AppendLine(" D07.ZEI, ")               '消費税
        strSQL.AppendLine(" D07.IKKATUZEI, ")         '一括税区分
        strSQL.AppendLine(" D07.GENTANKA, ")          '原単価
        strSQL.AppendLine(" D07.GENKA, ")             '原価
        strSQL.AppendLine(" D07.GEN_ZEIOFF, ")        '原価（税抜）
        strSQL.AppendLine(" D07.GEN_ZEI, ")           '原価（税額）
        strSQL.AppendLine(" D07.MEI_START_YMD, ")     '期間開始年月日
        strSQL.AppendLine(" D07.MEI_END_YMD, ")       '期間終了年月日
        ' The alias Bd_KIKAN is needed because D06.KIKAN is also selected, and both would
        ' otherwise come back under the same name. The GROUP BY list uses the plain D07.KIKAN.
        strSQL.AppendLine(" D07.KIKAN AS Bd_KIKAN, ") '期間
        strSQL.AppendLine(" D07.BIKOU, ")             '備考１
        strSQL.AppendLine(" D07.BIKOU2, ")            '備考２
        strSQL.AppendLine(" D07.SIRSK_CD, ")          '仕入先コード
        strSQL.AppendLine(" D07.HDATA_NO, ")          '発注伝票Ｎｏ
        strSQL.AppendLine(" D07.HTU_NO, ")            '発注通番
        strSQL.AppendLine(" D07.CHECK_MK, ")          'チェックマーク

        ' M52 is LEFT JOINed, so a line whose product code has no product row still appears. Its
        ' text code then becomes an empty string and its unit prices become 0 instead of NULL.
        strSQL.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS M52_KAZEI_URICD, ")                  '課税売上コード
        strSQL.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI, 0) AS M52_HGEN_TNK_NUKI, ")               '販売原単価（売上）抜
        strSQL.AppendLine(" ISNULL(M52.HGEN_TNK_KOMI, 0) AS M52_HGEN_TNK_KOMI, ")               '販売原単価（売上）込
        strSQL.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_RENT, 0) AS M52_HGEN_TNK_NUKI_RENT, ")     '販売原単価（レンタル売上）抜 
        strSQL.AppendLine(" ISNULL(M52.HGEN_TNK_KOMI_RENT, 0) AS M52_HGEN_TNK_KOMI_RENT, ")     '販売原単価（レンタル売上）込 
        strSQL.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS M52_MESSON_TNK_NUKI, ")           '目標粗利単価（売上使用）抜
        strSQL.AppendLine(" ISNULL(M52.MESSON_TNK_KOMI, 0) AS M52_MESSON_TNK_KOMI, ")           '目標粗利単価（売上使用）込
        ' The enum member is concatenated into the SQL as the fallback value. A line with no
        ' product row therefore reports the NotNeed stock setting and the StandardCost cost
        ' method.
        strSQL.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, " & FKDef.genmZaikoYouhi.NotNeed & ") AS M52_ZAIKO_YOUHI, ")             '在庫用品
        strSQL.AppendLine(" ISNULL(M52.GENKA_HOU, " & FKDef.genmGenkaHou.StandardCost & ") AS M52_GENKA_HOU, ")             '原価計算区分
        ' The product-type classification falls back to the Hanbai member when the line's
        ' HIN_SYU_CD has no M62 row for this company.
        strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR, " & FKDef.genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, ")        '品種分類

        ' COUNT over the LEFT JOINed shipment number counts only matched shipment rows, so a line
        ' with none gets 0. SUM over no matches is NULL, which ISNULL turns into 0. For example,
        ' two shipments with quantities 3 and 2 give SyukkaCnt 2 and SyukkaSur 5.
        strSQL.AppendLine(" ISNULL(COUNT(D08.SYUKKA_NO), 0) AS SyukkaCnt, ")                    '出荷伝票件数
        strSQL.AppendLine(" ISNULL(SUM(D08.URI_SUR), 0) AS SyukkaSur, ")                        '売上数量
        strSQL.AppendLine(" ISNULL(SUM(D08.URI_KIN), 0) AS SyukkaKin ")                         '売上金額

        strSQL.AppendLine("FROM ")
        ' The order header is the base table, and every other table hangs off it or off its lines.
        strSQL.AppendLine(" D06_JYU_HD AS D06 ")

        ' The company condition sits in the ON clause rather than WHERE. A missing area row then
        ' yields NULL columns instead of removing the order.
        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
        strSQL.AppendLine("   M27.TIKU_CD = D06.TIKU_CD AND ")
        strSQL.AppendLine("   M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' This is an INNER JOIN, so an order whose customer code has no M32 row for this company
        ' is left out of the result entirely.
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("   M32.TOKSK_CD = D06.TOKSK_CD AND ")
        strSQL.AppendLine("   M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32S ON ")
        strSQL.AppendLine("   M32S.TOKSK_CD = D06.SEQSK_CD AND ")
        strSQL.AppendLine("   M32S.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' This INNER JOIN produces one row per order line before grouping. A header without lines
        ' does not appear.
        strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS D07 ON ")
        strSQL.AppendLine("   D07.JDATA_NO = D06.JDATA_NO AND ")
        strSQL.AppendLine("   D07.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("   M52.HIN_CD = D07.HIN_CD AND ")
        strSQL.AppendLine("   M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '取り込もうとしている出荷伝票の出荷が「すでに取り込んでいるかどうか分からない」ので、
        '取れた出荷伝票を残してデータを作ることとする。
        strSQL.AppendLine(" LEFT JOIN D08_JYU_SYUKKA AS D08 ON ")
        ' Matching on both the order slip number and the line sequence attaches each shipment only
        ' to its own line. Several shipments for one line multiply that line's row until GROUP BY
        ' folds them back into one.
        strSQL.AppendLine("   D08.JDATA_NO = D07.JDATA_NO AND ")
        strSQL.AppendLine("   D08.JMEI_SEQ = D07.JMEI_SEQ AND ")
        strSQL.AppendLine("   D08.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        ' The product-type table supplies only HIN_SYU_BNR, and it is joined without affecting
        ' which lines are returned.
        strSQL.AppendLine("   D07.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        strSQL.AppendLine("WHERE ")

        ' Lines whose shipped flag equals the All member are excluded, so only lines not fully
        ' shipped are read.
        strSQL.AppendLine(" D07.SYUKKA_FL <> " & FKDef.genmSyukkaFl.All & " AND ")
        ' Only lines numbered below FK01.gunyTAX_LAST_LINE_NO are read. Lines at or above
        ' that number never appear in the result.
        strSQL.AppendLine(" D07.LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")

        ' Each optional filter is added only when its criterion is non-empty, and it ends with
        ' AND. The unconditional company condition below always closes the WHERE clause, so a
        ' trailing AND is never left dangling. Replace doubles embedded quotes so the value stays
        ' inside its literal. For example, a From of "A10" with an empty To yields only TOKSK_CD
        ' >= 'A10'.
        If PI_SijiJoken.TOKSK_CD_Fr <> "" Then
            strSQL.AppendLine(" D06.TOKSK_CD >= '" & PI_SijiJoken.TOKSK_CD_Fr.Replace("'", "''") & "' AND ")
        End If

        If PI_SijiJoken.TOKSK_CD_To <> "" Then
            strSQL.AppendLine(" D06.TOKSK_CD <= '" & PI_SijiJoken.TOKSK_CD_To.Replace("'", "''") & "' AND ")
        End If

        ' Business and staff codes are exact matches, unlike the customer code and delivery date,
        ' which are ranges.
        If PI_SijiJoken.JIGYOU_CD <> "" Then
            strSQL.AppendLine(" D06.JIGYOU_CD = '" & PI_SijiJoken.JIGYOU_CD.Replace("'", "''") & "' AND ")
        End If

        If PI_SijiJoken.TAN_CD <> "" Then
            strSQL.AppendLine(" D06.TAN_CD = '" & PI_SijiJoken.TAN_CD.Replace("'", "''") & "' AND ")
        End If

        ' Both delivery-date bounds are inclusive, and either side may be omitted to leave that
        ' end open.
        If PI_SijiJoken.HAIT_YMD_Fr <> "" Then
            strSQL.AppendLine(" D06.HAIT_YMD >= '" & PI_SijiJoken.HAIT_YMD_Fr.Replace("'", "''") & "' AND ")
        End If

        If PI_SijiJoken.HAIT_YMD_To <> "" Then
            strSQL.AppendLine(" D06.HAIT_YMD <= '" & PI_SijiJoken.HAIT_YMD_To.Replace("'", "''") & "' AND ")
        End If

        ' This condition is always present and is the last one, so the query is always limited to
        ' the logged-in company code held in FK01.gstrKaiCd.
        strSQL.AppendLine(" D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' Grouping on every selected header, master and line column leaves one row per order line,
        ' and the D08 aggregates summarise that line's shipments.
        strSQL.AppendLine("GROUP BY ")

        strSQL.AppendLine(" D06.KAISYA_CD, ")         '会社コード
        strSQL.AppendLine(" D06.JDATA_NO, ")          '受注伝票№
        strSQL.AppendLine(" D06.JYU_NO, ")            '受注番号
        strSQL.AppendLine(" D06.SETL_YMD, ")          '締日付
        strSQL.AppendLine(" D06.DEN_YMD, ")           '伝票日付
        strSQL.AppendLine(" D06.SIYO_NITTEI, ")       '仕様日程
        strSQL.AppendLine(" D06.START_YMD, ")         '期間開始年月日
        strSQL.AppendLine(" D06.KIKAN_END_YMD,")      '期間終了年月日
        strSQL.AppendLine(" D06.HAIT_YMD, ")          '配布日
        strSQL.AppendLine(" D06.HAIT_TIME, ")         '配布時間
        strSQL.AppendLine(" D06.HAIT_KBN, ")          '配布区分
        strSQL.AppendLine(" D06.HAIT_JOKEN, ")        '配布条件
        strSQL.AppendLine(" D06.END_YMD, ")           '最終返却年月日
        strSQL.AppendLine(" D06.HENK_TIME, ")         '返却時間
        strSQL.AppendLine(" D06.HENK_KBN, ")          '返却区分
        strSQL.AppendLine(" D06.HENK_JOKEN, ")        '返却条件
        strSQL.AppendLine(" D06.KIKAN, ")             '日数
        strSQL.AppendLine(" D06.TIKU_CD, ")           '地区コード
        strSQL.AppendLine(" D06.TOKSK_TNO, ")         '得意先担当者
        strSQL.AppendLine(" D06.SEQSK_CD, ")          '請求先コード
        strSQL.AppendLine(" D06.TOKSK_CD, ")          '得意先コード
        strSQL.AppendLine(" D06.TOKSK_NM1, ")         '得意先名１
        strSQL.AppendLine(" D06.TOKSK_NM2, ")         '得意先名２
        strSQL.AppendLine(" D06.GOTANTOU, ")          '御担当
        strSQL.AppendLine(" D06.SIME_TYPE, ")         '締タイプ
        strSQL.AppendLine(" D06.GENKAKE_FL, ")        '現掛区分
        strSQL.AppendLine(" D06.TAX_PROC_FL, ")       '税処理区分
        strSQL.AppendLine(" D06.TAN_CD, ")            '担当者コード
        strSQL.AppendLine(" D06.BUKA_CD, ")           '部課コード
        strSQL.AppendLine(" D06.JIGYOU_CD, ")         '事業コード
        strSQL.AppendLine(" D06.KENMEI, ")            '件名
        strSQL.AppendLine(" D06.NOUNYU_CD, ")         '納品先コード
        strSQL.AppendLine(" D06.NOUNYU_NM1, ")        '納品先名１
        strSQL.AppendLine(" D06.NOUNYU_NM2, ")        '納品先名２
        strSQL.AppendLine(" D06.POST_NO, ")           '郵便番号
        strSQL.AppendLine(" D06.ADR1, ")              '住所１
        strSQL.AppendLine(" D06.ADR2, ")              '住所２
        strSQL.AppendLine(" D06.TELNO, ")             '電話番号
        strSQL.AppendLine(" D06.TEKI_CD, ")           '摘要コード
        strSQL.AppendLine(" D06.TEKI_NM1, ")          '摘要名１
        strSQL.AppendLine(" D06.TEKI_NM2, ")          '摘要名２
        strSQL.AppendLine(" D06.MEMO, ")              'メモ
        strSQL.AppendLine(" D06.TORIHIKI_HOU, ")      '取引方法
        strSQL.AppendLine(" D06.SIHARAI_CD, ")        '支払先コード
        strSQL.AppendLine(" D06.MOKUTEKI_CD, ")       '目的コード
        strSQL.AppendLine(" D06.CHECK_FL, ")          'チェックフラグ
        strSQL.AppendLine(" D06.DENHA_FL, ")          '伝発フラグ
        strSQL.AppendLine(" D06.TRK_YMD, ")           '登録年月日
        strSQL.AppendLine(" D06.MNT_YMD, ")           '変更年月日
        strSQL.AppendLine(" D06.CHG_YMD, ")           '変更年月日
        strSQL.AppendLine(" D06.INPMAN, ")            '入力者
        strSQL.AppendLine(" D06.CNTER, ")             'カウンター

        ' The raw column is grouped, not the ISNULL expression, and SQL Server accepts this
        ' because the SELECT expression is built only from the grouped column.
        strSQL.AppendLine(" M27.TAN_CD, ")

        strSQL.AppendLine(" M32.TOKSK_NM1, ")         '得意先名１
        strSQL.AppendLine(" M32.TOKSK_NM2, ")         '得意先名２
        strSQL.AppendLine(" M32.TOKSK_RM, ")          '得意先略称
        strSQL.AppendLine(" M32.POST_NO, ")           '郵便番号
        strSQL.AppendLine(" M32.ADR1, ")              '住所１
        strSQL.AppendLine(" M32.ADR2, ")              '住所２
        strSQL.AppendLine(" M32.TELNO, ")             '電話番号
        ' The master column name is grouped here, even though the SELECT exposes it as M32_TAN_CD.
        strSQL.AppendLine(" M32.EIG_TNT_CD, ")

        strSQL.AppendLine(" M32.NHN_PRN_FL, ")        '納品書区分
        strSQL.AppendLine(" M32.KNG_HSU_FL, ")        '金額端数区分
        strSQL.AppendLine(" M32.TAX_HSU_FL, ")        '消費税端数区分
        strSQL.AppendLine(" M32.CNTER, ")             'カウンター

        strSQL.AppendLine(" M32S.TOKSK_NM1, ")        '請求先名１
        strSQL.AppendLine(" M32S.TOKSK_NM2, ")        '請求先名２
        strSQL.AppendLine(" M32S.TOKSK_RM, ")         '請求先略称
        strSQL.AppendLine(" M32S.SIME_TYPE, ")        '締タイプ
        strSQL.AppendLine(" M32S.SEK_PRN_FL, ")       '請求書区分
        strSQL.AppendLine(" M32S.SEIQ_SIM_YMD, ")     '請求締日付
        strSQL.AppendLine(" M32S.SEIQ_FL, ")          '請求区分

        strSQL.AppendLine(" M32S.SIME_TYPE, ")                       '締タイプ
        strSQL.AppendLine(" M32S.KAISYU_CD_TUDO, ")                  '月度計用回収予定日１
        strSQL.AppendLine(" M32S.SIME_YMD1, ")                       '回収予定日１-締日
        strSQL.AppendLine(" M32S.KAISYU_CD1, ")                      '回収予定日１-回収予定コード
        strSQL.AppendLine(" M32S.CHUKET_MD, ")                       '回収予定日(中小)-月度
        strSQL.AppendLine(" M32S.CHUKET_KAISYU_CD, ")                '回収予定日(中小)-回収予定コード
        strSQL.AppendLine(" M32S.HONKET_MD, ")                       '回収予定日(本体)-月度
        strSQL.AppendLine(" M32S.HONKET_KAISYU_CD, ")                '回収予定日(本体)-回収予定コード

        strSQL.AppendLine(" D07.JMEI_SEQ, ")          '受注明細シーケンス
        strSQL.AppendLine(" D07.LINE_NO, ")           '行No
        strSQL.AppendLine(" D07.DENKU_CD, ")          '伝票区分
        strSQL.AppendLine(" D07.SYUKKA_FL, ")         '出荷済フラグ
        strSQL.AppendLine(" D07.SOUKO_CD, ")          '倉庫コード
        strSQL.AppendLine(" D07.HIN_CD, ")            '品名コード
        strSQL.AppendLine(" D07.HIN_NM1, ")           '品名１
        strSQL.AppendLine(" D07.KIKAKU, ")            '規格
        strSQL.AppendLine(" D07.HIN_SYU_CD, ")        '取引形態
        strSQL.AppendLine(" D07.KOUSEIHIN_FL, ")      '構成品区分
        strSQL.AppendLine(" D07.SET_OYAKO_FL, ")      'セット親子区分
        strSQL.AppendLine(" D07.KOUSEI_SUR, ")        '構成数量
        strSQL.AppendLine(" D07.KAZEI_CD, ")          '課税コード
        strSQL.AppendLine(" D07.ZEIRIT, ")            '税率
        strSQL.AppendLine(" D07.SUR, ")               '数量
        strSQL.AppendLine(" D07.TANI_NM, ")           '単位名
        strSQL.AppendLine(" D07.TANKA, ")             '単価
        strSQL.AppendLine(" D07.KIN, ")               '金額
        strSQL.AppendLine(" D07.ZEIOFF, ")            '税抜金額
        strSQL.AppendLine(" D07.ZEI, ")               '消費税
        strSQL.AppendLine(" D07.IKKATUZEI, ")         '一括税区分
        strSQL.AppendLine(" D07.GENTANKA, ")          '原単価
        strSQL.AppendLine(" D07.GENKA, ")             '原価
        strSQL.AppendLine(" D07.GEN_ZEIOFF, ")        '原価（税抜）
        strSQL.AppendLine(" D07.GEN_ZEI, ")           '原価（税額）
        strSQL.AppendLine(" D07.MEI_START_YMD, ")     '期間開始年月日
        strSQL.AppendLine(" D07.MEI_END_YMD, ")       '期間終了年月日
        strSQL.AppendLine(" D07.KIKAN, ")             '期間
        strSQL.AppendLine(" D07.BIKOU, ")             '備考１
        strSQL.AppendLine(" D07.BIKOU2, ")            '備考２
        strSQL.AppendLine(" D07.SIRSK_CD, ")          '仕入先コード
        strSQL.AppendLine(" D07.HDATA_NO, ")          '発注伝票Ｎｏ
        strSQL.AppendLine(" D07.HTU_NO, ")            '発注通番
        strSQL.AppendLine(" D07.CHECK_MK, ")          'チェックマーク

        ' The raw HNS and M52 columns are grouped because the SELECT wraps them in ISNULL. Each of
        ' those expressions depends only on the grouped column.
        strSQL.AppendLine(" HNS.HIN_SYU_BNR, ")
        strSQL.AppendLine(" M52.KAZEI_URICD, ")
        strSQL.AppendLine(" M52.HGEN_TNK_NUKI, ")
        strSQL.AppendLine(" M52.HGEN_TNK_KOMI, ")
        strSQL.AppendLine(" M52.HGEN_TNK_NUKI_RENT, ")
        strSQL.AppendLine(" M52.HGEN_TNK_KOMI_RENT, ")
        strSQL.AppendLine(" M52.MESSON_TNK_NUKI, ")
        strSQL.AppendLine(" M52.MESSON_TNK_KOMI, ")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI, ")
        strSQL.AppendLine(" M52.GENKA_HOU ")

        ' Sorting by delivery date, slip date and slip number keeps each order's lines together.
        ' Line number and line sequence then put those lines in entry order.
        strSQL.AppendLine("ORDER BY ")
        strSQL.AppendLine(" D06.HAIT_YMD, D06.DEN_YMD, D06.JDATA_NO, ")
        strSQL.AppendLine(" D07.LINE_NO, D07.JMEI_SEQ ")
        Return strSQL.ToString

    End Function
#End Region

#Region "明細取得時の処理"
    ''' <summary>
    ''' 得意先情報の設定
    ''' </summary>
    ''' <param name="PI_dr"></param>
    ''' <param name="PO_Toksk"></param>
    ''' <param name="PO_Seqsk"></param>
    ''' <param name="PO_SimeYmdChkArgs"></param>
    ''' <remarks></remarks>
    Private Sub SetTokskStruct(ByRef PI_dr As DataRow, ByRef PO_Toksk As typToksk, ByRef PO_Seqsk As BillingCustomerInfo _
                             , ByRef PO_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs)

        ' Initialize clears the caller's structure before filling it. The parameters are ByRef, so
        ' the caller's variables are overwritten, and nothing from a previous row survives in
        ' fields this method does not set.
        PO_Toksk.Initialize()
        ' The customer code comes from the order header, while the names and short name come from
        ' the M32 master aliases, not from the names stored on the order. Trim drops padding from
        ' fixed-width columns.
        PO_Toksk.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim              '得意先コード
        PO_Toksk.TOKSK_NM1 = CStr(PI_dr("M32_TOKSK_NM1")).Trim        '名称１
        PO_Toksk.TOKSK_NM2 = CStr(PI_dr("M32_TOKSK_NM2")).Trim        '名称２
        PO_Toksk.TOKSK_RM = CStr(PI_dr("M32_TOKSK_RM")).Trim          '略称
        ' The stored value is converted directly to the enum, so the column must hold a number
        ' matching a genmNhnPrnFl member.
        PO_Toksk.NHN_PRN_FL = CType(PI_dr("M32_NHN_PRN_FL"), FKDef.genmNhnPrnFl)       '納品書区分

        '請求先・取引先
        PO_Seqsk.Initialize()
        ' The billing code comes from the order header, and all other billing-party fields come
        ' from the second master join (M32S).
        PO_Seqsk.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim               '請求先コード
        PO_Seqsk.SEQSK_NM1 = CStr(PI_dr("M32S_TOKSK_NM1")).Trim        '請求名１
        PO_Seqsk.SEQSK_NM2 = CStr(PI_dr("M32S_TOKSK_NM2")).Trim        '請求名２
        PO_Seqsk.SEQSK_RM = CStr(PI_dr("M32S_TOKSK_RM")).Trim          '請求略称
        ' The closing type is read into both the billing-party structure and the check arguments
        ' below, so both see the same value.
        PO_Seqsk.SIME_TYPE = CType(PI_dr("M32S_SIME_TYPE"), FKDef.genmSimeType)              '締タイプ
        PO_Seqsk.SEK_PRN_FL = CType(PI_dr("M32S_SEK_PRN_FL"), FKDef.genmSekPrnFl)            '請求書区分
        PO_Seqsk.SEIQ_SIM_YMD = CStr(PI_dr("M32S_SEIQ_SIM_YMD")).Trim          '請求締日付
        PO_Seqsk.SEIQ_FL = CType(PI_dr("M32S_SEIQ_FL"), FKDef.genmSeiqFl)                  '請求区分

        ' The check arguments use indexed slots. Slot 0 holds the monthly-total collection code,
        ' slot 1 holds schedule 1, and slots 2 and 3 are the mid-small and main-body entries.
        PO_SimeYmdChkArgs.Initialize()
        PO_SimeYmdChkArgs.SIME_TYPE = CType(PI_dr("M32S_SIME_TYPE"), FKDef.genmSimeType)   '締タイプ

        '月度計用締日最優先の回収予定日
        PO_SimeYmdChkArgs.KAISYU_CD(0) = CStr(PI_dr("M32S_KAISYU_CD_TUDO")).Trim                    '月度計用回収予定日-回収予定コード
        ' Collection names are left empty here because the query returns only codes, not names.
        PO_SimeYmdChkArgs.KAISYU_NM(0) = ""                                                            '月度計用回収予定日-回収予定名称

        ' The closing day is read as an integer and zero-padded to two characters. For example, 5
        ' becomes "05", 31 stays "31", and 0 becomes "00". A value above 99 keeps all its digits.
        PO_SimeYmdChkArgs.SIME_YMD(1) = CStr(CInt(PI_dr("M32S_SIME_YMD1"))).PadLeft(2, "0"c)           '回収予定日１-締日
        PO_SimeYmdChkArgs.KAISYU_CD(1) = CStr(PI_dr("M32S_KAISYU_CD1")).Trim                        '回収予定日１-回収予定コード
        PO_SimeYmdChkArgs.KAISYU_NM(1) = ""                                                            '回収予定日１-回収予定名称

        ' Slots 2 and 3 are filled with "00" and empty codes regardless of the row. The mid-small
        ' and main-body month/code pairs go into the KET arrays instead.
        PO_SimeYmdChkArgs.SIME_YMD(2) = "00"                                                           '中０
        PO_SimeYmdChkArgs.KAISYU_CD(2) = ""                                                            '中小計用回収予定コード
        PO_SimeYmdChkArgs.KAISYU_NM(2) = ""                                                            '中小計用回収予定名称

        PO_SimeYmdChkArgs.SIME_YMD(3) = "00"                                                           '本０
        PO_SimeYmdChkArgs.KAISYU_CD(3) = ""                                                            '本体計用回収予定コード
        PO_SimeYmdChkArgs.KAISYU_NM(3) = ""                                                            '本体計用回収予定名

        ' KET index 0 takes the mid-small month and collection code, and index 1 takes the
        ' main-body pair, both trimmed, with names left empty.
        PO_SimeYmdChkArgs.KET_MD(0) = CStr(PI_dr("M32S_CHUKET_MD")).Trim
        PO_SimeYmdChkArgs.KET_KAISYU_CD(0) = CStr(PI_dr("M32S_CHUKET_KAISYU_CD")).Trim
        PO_SimeYmdChkArgs.KET_KAISYU_NM(0) = ""
        PO_SimeYmdChkArgs.KET_MD(1) = CStr(PI_dr("M32S_HONKET_MD")).Trim
        PO_SimeYmdChkArgs.KET_KAISYU_CD(1) = CStr(PI_dr("M32S_HONKET_KAISYU_CD")).Trim
        PO_SimeYmdChkArgs.KET_KAISYU_NM(1) = ""

    End Sub
#End Region

End Module
