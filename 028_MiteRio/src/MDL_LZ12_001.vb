''' <summary>
''' Builds and runs the SQL behind a stock ledger report: one query lists every stock movement line
''' in a period, and a second gives each warehouse and item's balance before and at the end of that
''' period. Both read their filters from the shared m_Joken condition values, so the caller must
''' fill those in before calling GetData or GetZandaka. GetData joins the result of several branch
''' builders with UNION: purchases and sales always, return and repair movements only for the
''' EigyoZaiko view, and transfer movements only when NskData is set. GetZandaka calls
''' SubMakeSql_Rui twice, for the sums before the period and up to its end, and adds an
''' opening-balance sum to each. Each builder returns SQL text and does not touch the database; only
''' the two Get functions run a query, through gcnnMain.ExecuteAdapter.
''' </summary>
Module MDL_LZ12_001
    Public m_JokenSql As New Text.StringBuilder


#Region "代入する構造体"
    ''' <summary>
    ''' Holds the report conditions read by the SQL builders. Each string filter is skipped when it
    ''' is the empty string, so an all-empty condition set limits rows only by period, company and
    ''' the flag-driven rules. Call Initialize before setting individual fields so that unset
    ''' members have the defaults the builders expect.
    ''' </summary>
    Public Structure Joken
        '・変数
        Dim HinJun As MDL_LZ12_001.HinNarabi
        ''' <summary>
        ''' KikanFr and KikanTo are the inclusive period bounds and are compared as strings against
        ''' the stored date columns, so they must use the same text format as those columns for
        ''' BETWEEN, &lt; and &lt;= to order correctly.
        ''' </summary>
        Dim KikanFr As String
        Dim KikanTo As String
        ''' <summary>
        ''' Exact warehouse code filter; in the transfer branches it is matched against the computed
        ''' warehouse, not the line warehouse.
        ''' </summary>
        Dim SoukoCd As String
        Dim HinCdFr As String
        Dim HinCdTo As String
        ''' <summary>
        ''' Selects the stock view: EigyoZaiko adds the return and repair branches to GetData, while
        ''' CyoboZaiko adds the item-kind exclusion and, in the balance sums, the extra date and
        ''' DEN_BNR_CD limits.
        ''' </summary>
        Dim ZaikoHyoji As MDL_LZ12_001.ZaikoHyouji
        ''' <summary>
        ''' Matched against SO.JIGYOU_CD, the business-unit column of whichever warehouse row each
        ''' branch joins as SO.
        ''' </summary>
        Dim SokJigyouCd As String
        ''' <summary>
        ''' When True, rows whose warehouse class equals genmSoukoKbn.ZaikoNotNeed are left out; the
        ''' transfer branches keep a row if either of their two warehouses passes.
        ''' </summary>
        Dim SoukoKbn_NotChokuso As Boolean
        ''' <summary>
        ''' HinKbn1 to HinKbn5 are exact-match filters on the item master columns HIN_KBN1 to
        ''' HIN_KBN5; each is applied only when non-empty, and all set ones must match.
        ''' </summary>
        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        ''' <summary>
        ''' Chooses the date a purchase or sale row is dated and filtered by; the return, repair and
        ''' transfer branches ignore it and use their own fixed date columns.
        ''' </summary>
        Dim Hiduke As FKDef.genmZaikoKjn
        ''' <summary>
        ''' When True, GetData adds the two transfer branches built from the D41/D42 tables.
        ''' </summary>
        Dim NskData As Boolean
        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_StartZan0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean
        ''' <summary>
        ''' When False, every query keeps only items whose ZAIKO_YOUHI equals genmZaikoYouhi.Need;
        ''' True drops that condition entirely.
        ''' </summary>
        Dim Fukumu_ZaikoYouhi_NotNeed As Boolean

        '初期化用　初期化して使用するので初期値をセットしておく
        Public Sub Initialize()

            ' Defaults give code order, the ledger (CyoboZaiko) view, all warehouses and items,
            ' exclusion of ZaikoNotNeed warehouses, and inclusion of transfer data.
            HinJun = HinNarabi.Cd
            KikanFr = ""
            KikanTo = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            SokJigyouCd = ""
            SoukoKbn_NotChokuso = True
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            ' The date basis starts from the global gunyZAIKO_KJN, which is also what GetZandaka
            ' and SubMakeSql_Rui read directly, so the two queries agree unless the caller
            ' overrides Hiduke.
            Hiduke = gunyZAIKO_KJN
            NskData = True
            Jogai_Hassei0 = False
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = False
            Fukumu_ZaikoYouhi_NotNeed = False
        End Sub
    End Structure
#End Region

#Region "列挙体"
    ''' <summary>
    ''' EigyoZaiko widens GetData to six or eight branches instead of two or four; CyoboZaiko
    ''' narrows the purchase, sale and balance queries as described on the fields.
    ''' </summary>
    Public Enum ZaikoHyouji
        EigyoZaiko            '営業在庫
        CyoboZaiko        '帳簿在庫
    End Enum

    ''' <summary>
    ''' Cd sorts by HIN_CD; Km sorts by HIN_KM, which the builders then fetch from the item master
    ''' with NULL turned into ''.
    ''' </summary>
    Public Enum HinNarabi
        Cd        ' コード順
        Km        ' カナ順
    End Enum
#End Region

    'SQLの文字列リテラル用に引用符を重ねる
    Private Function EscSql(ByVal value As String) As String
        ' Doubles each single quote so a condition value stays inside its quoted SQL literal, for
        ' example ab'c becomes ab''c; every m_Joken string put into SQL goes through this.
        Return Replace(value, "'", "''")
    End Function

#Region "データ取得"
    '備考:在庫表(KZMM121)帳票用のデータを読み込む
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        ' Returns -255 unless the query runs, so both a thrown exception and a failed adapter call
        ' leave the failure code and set PO_ErrMsg; 0 means PO_ds was filled.
        GetData = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            ' The branch queries are wrapped as a derived table so that one ORDER BY can sort the
            ' combined rows by the ZK alias columns.
            strSQL.AppendLine("SELECT ZK.* FROM")
            strSQL.AppendLine(" (")
            strSQL.AppendLine(" (")

            ' The purchase branch comes first, so its column names (SOUKO_CD and so on) become the
            ' names of the combined result; later branches that alias the warehouse as NYUSOUKO_CD
            ' or SYUSOUKO_CD still land in ZK.SOUKO_CD because UNION matches columns by position.
            strSQL.AppendLine(SubMakeSql_GetSir)

            strSQL.AppendLine(") ")
            ' Every branch must return the same 25 columns in the same order and compatible types,
            ' or the UNION fails. UNION also removes fully identical rows, which can only come
            ' from one branch because SORT_KEY and DATA_TYPE differ between most branches.
            strSQL.AppendLine("UNION  (")

            strSQL.AppendLine(SubMakeSql_GetUri)

            strSQL.AppendLine(") ")

            ' Under EigyoZaiko the sales returns, purchase returns and repair receipts and issues
            ' are added; under CyoboZaiko only purchases and sales (plus transfers) are listed.
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetUriHenk)

                strSQL.AppendLine(") ")

                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetSirHenk)

                strSQL.AppendLine(") ")

                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetSyu_Nyuko)

                strSQL.AppendLine(") ")

                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetSyu_Syuko)

                strSQL.AppendLine(") ")

            End If

            ' A 710 line from the transfer tables appears in both branches added here: once as a
            ' receipt in the receiving warehouse and once as an issue from the sending one.
            If m_Joken.NskData Then

                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetNsk_Nyuko)

                strSQL.AppendLine(") ")

                strSQL.AppendLine("UNION  (")

                strSQL.AppendLine(SubMakeSql_GetNsk_Syuko)

                strSQL.AppendLine(") ")

            End If

            ' The closing parenthesis pairs with the first " (" opened above; each branch adds its
            ' own "(" and ") " pair inside it.
            strSQL.AppendLine(" ) AS ZK ")

            ' Rows are grouped by warehouse, then item, then date; within one date SORT_KEY puts
            ' purchases (1) before sales (2), returns (3, 4), repair and transfer receipts (5) and
            ' transfer issues (6), and document and line numbers break remaining ties.
            If m_Joken.HinJun = HinNarabi.Cd Then
                strSQL.AppendLine("ORDER BY ZK.SOUKO_CD, ZK.HIN_CD, ZK.YMD, ZK.SORT_KEY, ZK.DEN_NO, ZK.LINE_NO")
            Else
                strSQL.AppendLine("ORDER BY ZK.SOUKO_CD, ZK.HIN_KM, ZK.YMD, ZK.SORT_KEY, ZK.DEN_NO, ZK.LINE_NO")
            End If


            ' A negative return from ExecuteAdapter is treated as failure; any other value is
            ' success and the result table is left in PO_ds.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました"
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' module's type and GetData after the exception text.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        frame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        frame.GetMethod.Name


        End Try

    End Function

    Public Function SubMakeSql_GetSir() As String

        ' Builds the purchase branch from the purchase header and detail tables, one row per
        ' detail line, with the quantity placed in SIR_SUR.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' SORT_KEY orders rows of the same warehouse, item and date across branches; DATA_TYPE
        ' tells the consumer which branch a row came from ('1' for purchases).
        strSQL.AppendLine(" 1 AS SORT_KEY,")
        strSQL.AppendLine(" '1' AS DATA_TYPE,")
        strSQL.AppendLine(" B.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        ' HIN_KM is fetched only for kana ordering; a missing kana name becomes '' so it sorts
        ' before any other name instead of as NULL.
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If
        ' With HaitYmd each header is dated by HAIT_YMD, falling back to DEN_YMD when HAIT_YMD is
        ' empty; the WHERE clause below uses the same rule so the shown date always lies in the
        ' period.
        If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then '20090228
            strSQL.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")        '年月日
        Else
            strSQL.AppendLine(" H.DEN_YMD AS YMD, ")        '年月日
        End If

        strSQL.AppendLine(" H.DATA_NO,")     'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")       '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,")     'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")       '行No
        strSQL.AppendLine(" DN.DENKU_RM,")     '伝票区分略名
        strSQL.AppendLine(" SK.SIRSK_RM AS SAKI_NM,")        '仕入先
        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        ' Each branch fills exactly one of the five quantity columns and sets the rest to Null, so
        ' a consumer can tell the movement kind from which column is non-null; ZAN_SUR is always
        ' Null in this query.
        strSQL.AppendLine(" B.SUR AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量
        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")       '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" H.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" H.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D31_SIR_HD AS H ")
        ' The inner joins drop any detail line whose item, supplier, warehouse or voucher class
        ' has no master row for this company.
        strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON " & _
                            " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ") '20150327
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON " & _
                            " SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Only voucher classes with a non-zero ZAIK_FUGO are joined, so lines of classes that do
        ' not move stock never reach the report.
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Each optional condition below ends with AND and the mandatory company condition comes
        ' last, which keeps the WHERE clause valid whichever options are set; a new condition must
        ' follow the same pattern and stay above the final line.
        strSQL.AppendLine("WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        ' A header with an empty HAIT_YMD is filtered by DEN_YMD; one with HAIT_YMD set is
        ' filtered only by HAIT_YMD, so it is kept even when its DEN_YMD lies outside the period.
        If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then '20090228
            strSQL.AppendLine(" ((H.HAIT_YMD = '' AND " & _
                               " (H.DEN_YMD  BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "')) OR " & _
                              "(H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "'))) AND ")

        Else
            ' BETWEEN includes both bounds; with both bounds empty only rows with an empty date
            ' would match.
            strSQL.AppendLine(" (H.DEN_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        End If
        ' An empty condition value means no restriction, so the condition is omitted rather than
        ' compared against ''.
        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" B.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        ' The item range is a string comparison and each bound is optional, so giving only HinCdFr
        ' selects every code from it upward.
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If


        ' In the ledger view, lines whose item kind has HIN_SYU_BNR equal to Rent_Ikkatu are
        ' excluded; a line with no item-kind row is treated as Hanbai and therefore kept.
        If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then '20080506
            strSQL.AppendLine(" ISNULL(SB.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")
        End If

        ' The company condition closes the WHERE clause and has no trailing AND.
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetSir = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetUri() As String
        ' Builds the sales branch; it mirrors the purchase branch but reads the sales header and
        ' detail tables, names the customer, and puts the quantity in URI_SUR.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' SORT_KEY 2 lists sales after purchases on the same date; DATA_TYPE '5' marks sales rows.
        strSQL.AppendLine(" 2 AS SORT_KEY,")
        strSQL.AppendLine(" '5' AS DATA_TYPE,")
        strSQL.AppendLine(" B.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If
        If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then '20090228
            strSQL.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")        '年月日
        Else
            strSQL.AppendLine(" H.DEN_YMD AS YMD, ")        '年月日
        End If

        strSQL.AppendLine(" H.DATA_NO,")       'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")       '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,")     'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")       '行No
        strSQL.AppendLine(" DN.DENKU_RM,")     '伝票区分略名
        ' SAKI_NM holds the customer short name here, in the same position where the purchase
        ' branch places the supplier name.
        strSQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")        '得意先
        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" B.SUR AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量
        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")       '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" H.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" H.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS H ")
        strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON " & _
                            " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ") '20150327
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Sales lines whose customer has no master row for this company are dropped by this inner
        ' join.
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON " & _
                            " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then '20090228
            strSQL.AppendLine(" ((H.HAIT_YMD = '' AND " & _
                               " (H.DEN_YMD  BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "')) OR " & _
                              "(H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "'))) AND ")

        Else
            strSQL.AppendLine(" (H.DEN_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        End If
        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" B.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If
        ' Same ledger-view exclusion of Rent_Ikkatu item kinds as the purchase branch, with
        ' missing item kinds kept.
        If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then  '20080508
            strSQL.AppendLine(" ISNULL(SB.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")
        End If
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetUri = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetUriHenk() As String
        ' Builds the sales-return branch from the return records, one row per return record joined
        ' to its sales header and line, with the returned quantity in HENK_SUR. GetData adds it
        ' only for the EigyoZaiko view.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' SORT_KEY 3 places sales returns after sales on the same date; DATA_TYPE '8' marks them.
        strSQL.AppendLine(" 3 AS SORT_KEY,")
        strSQL.AppendLine(" '8' AS DATA_TYPE,")
        strSQL.AppendLine(" B.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If
        '変更 20090218 伝票日付にて
        strSQL.AppendLine(" HEN.HENK_YMD AS YMD,")        '年月日

        ' DATA_NO comes from the return record, while the slip number and line data come from the
        ' matched sales header and line.
        strSQL.AppendLine(" HEN.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")        '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,") 'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        strSQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")           '得意先
        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        ' The returned quantity is reported as stored, in its own column, and is not netted
        ' against URI_SUR.
        strSQL.AppendLine(" HEN.HENK_SUR AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量
        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" H.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" H.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine(" FROM ")
        ' Each return record must match a sales header by DATA_NO and a sales line by DATA_NO and
        ' MEI_SEQ, or it is dropped.
        strSQL.AppendLine(" D13_URI_HENKYAK AS HEN ")
        strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON  ")
        strSQL.AppendLine(" H.DATA_NO = HEN.DATA_NO")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
        strSQL.AppendLine(" B.DATA_NO = HEN.DATA_NO ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" B.MEI_SEQ = HEN.MEI_SEQ")
        strSQL.AppendLine(" AND")
        strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON  JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ") '20150327
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HNB1.KAISYA_CD= '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.ZAIK_FUGO <> 0 ")
        strSQL.AppendLine(" AND ")
        ' The voucher class is fixed at '810' instead of following the line's own class, so every
        ' return row carries that class's short name; if that class is missing or has ZAIK_FUGO 0,
        ' the branch returns no rows.
        strSQL.AppendLine(" DN.DENKU_CD = '810' ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        ''変更　20090218
        strSQL.AppendLine("(HEN.HENK_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        ' Return rows are dated and filtered by HENK_YMD whatever Hiduke says, and this branch has
        ' no item-kind exclusion.
        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" B.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        ' Closes the WHERE clause with the company of the sales header.
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        SubMakeSql_GetUriHenk = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetSirHenk() As String
        ' Builds the purchase-return branch from the purchase return records, joined to their
        ' purchase header and line and shown against the supplier. GetData adds it only for the
        ' EigyoZaiko view.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        strSQL.AppendLine(" 4 AS SORT_KEY,")
        ' The SQL concatenation yields the DATA_TYPE text 8_SIR, which separates purchase returns
        ' from sales returns that share the '8' prefix.
        strSQL.AppendLine(" '8'+'_SIR' AS DATA_TYPE,")
        strSQL.AppendLine(" B.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If

        ''変更 20090218 伝票日付にて()
        strSQL.AppendLine(" HEN.HENK_YMD AS YMD,")        '年月日

        strSQL.AppendLine(" HEN.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")        '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,") 'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        strSQL.AppendLine(" SR.SIRSK_RM AS SAKI_NM,")           '仕入先
        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        ' The returned quantity is negated and reported as a purchase, for example a return of 3
        ' gives SIR_SUR -3, so summing SIR_SUR nets returns against purchases.
        strSQL.AppendLine(" (HEN.HENK_SUR * -1) AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量
        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" H.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" H.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine(" D33_SIR_HENKYAK AS HEN ")
        strSQL.AppendLine(" INNER JOIN D31_SIR_HD AS H ON  ")
        strSQL.AppendLine(" H.DATA_NO = HEN.DATA_NO")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
        strSQL.AppendLine(" B.DATA_NO = HEN.DATA_NO ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" B.MEI_SEQ = HEN.MEI_SEQ")
        strSQL.AppendLine(" AND")
        strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON  JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ") '20150327
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SR ON ")
        strSQL.AppendLine(" SR.SIRSK_CD = H.SIRSK_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" SR.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
        strSQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.ZAIK_FUGO <> 0 ")
        strSQL.AppendLine(" AND ")
        ' The voucher class is fixed at '830' for every row, so all rows show that class's short
        ' name and depend on its ZAIK_FUGO being non-zero.
        strSQL.AppendLine(" DN.DENKU_CD = '830' ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        ''変更　20090218
        strSQL.AppendLine("(HEN.HENK_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        ' As with sales returns, the period is matched on HENK_YMD and no item-kind exclusion
        ' applies.
        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" B.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetSirHenk = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetSyu_Nyuko() As String
        ' Builds the repair-receipt branch from the repair table, one row per repair record, with
        ' SR.SUR in NYU_SUR. GetData adds it only for the EigyoZaiko view.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' SORT_KEY 5 is shared with the repair-issue and transfer-receipt branches, so on the same
        ' date those rows are ordered only by slip and line number.
        strSQL.AppendLine(" 5 AS SORT_KEY,")
        strSQL.AppendLine(" 'A11' AS DATA_TYPE,")
        strSQL.AppendLine(" SR.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" SR.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If

        ''変更 20090218
        strSQL.AppendLine(" SR.END_YMD AS YMD, ")        '年月日

        strSQL.AppendLine(" SR.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" SR.DEN_NO,")        '伝票No
        ' Repair records have no lines, so MEI_SEQ is fixed at 0 and LINE_NO at 1, and the order
        ' number, remark and item-kind columns are empty strings.
        strSQL.AppendLine(" 0 AS MEI_SEQ,") 'MEI SEQ
        strSQL.AppendLine(" 1 AS LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        strSQL.AppendLine(" SR.SYRSK_NM1 AS SAKI_NM, ")           '仕入先・得意先
        strSQL.AppendLine(" Null AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        ' The receipt is dated by END_YMD, the same column the period filter below uses.
        strSQL.AppendLine(" SR.SUR AS NYU_SUR,")        '入庫数量
        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" '' AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" SR.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" SR.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" '' AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" '' AS JYU_NO_LINE_NO,") '20150327
        strSQL.AppendLine(" '' AS BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D61_SYURI AS SR ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = SR.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = SR.SOUKO_CD AND SO.KAISYA_CD= '" & gstrKaiCd & "' ")
        ' SO_SYU joins the same warehouse code as SO; this branch reads no column from it.
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                            " SO_SYU.SOUKO_CD = SR.SOUKO_CD AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        ' Voucher class 'A11' is used only for its short name and must have a non-zero ZAIK_FUGO,
        ' or no repair receipts are returned.
        strSQL.AppendLine(" DN.DENKU_CD = 'A11' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        ' Only repair records with URI_DEN_NO 0 are listed.
        strSQL.AppendLine(" SR.URI_DEN_NO = 0 AND ")
        ''変更　20090218
        strSQL.AppendLine(" SR.SYURI_STATE NOT IN ('" & FKDef.genmSyuriState.Yoyaku & "','" & _
                                                        FKDef.genmSyuriState.Syuri & "','" & _
                                                        FKDef.genmSyuriState.Maintenance & "') AND")
        ' Repair records whose state is Yoyaku, Syuri or Maintenance are skipped, and the rest are
        ' listed on their END_YMD.
        strSQL.AppendLine(" (SR.END_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" SR.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" SR.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" SR.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" SR.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetSyu_Nyuko = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetSyu_Syuko() As String
        ' Builds the repair-issue branch: the same repair records as the receipt branch, but dated
        ' by START_YMD and with SR.SUR in SYU_SUR.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' Shares SORT_KEY 5 with repair receipts; DATA_TYPE 'A12' tells them apart.
        strSQL.AppendLine(" 5 AS SORT_KEY,")
        strSQL.AppendLine(" 'A12' AS DATA_TYPE,")
        strSQL.AppendLine(" SR.SOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" SR.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If
        ''変更 20090218
        strSQL.AppendLine(" SR.START_YMD AS YMD, ")        '年月日

        strSQL.AppendLine(" SR.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" SR.DEN_NO,")        '伝票No
        strSQL.AppendLine(" 0 AS MEI_SEQ,") 'MEI SEQ
        strSQL.AppendLine(" 1 AS LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        strSQL.AppendLine(" SR.SYRSK_NM1 AS SAKI_NM, ")           '仕入先・得意先
        strSQL.AppendLine(" Null AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量
        ' The issued quantity is positive here; telling issue from receipt depends on the column,
        ' not on a sign.
        strSQL.AppendLine(" SR.SUR AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" '' AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" SR.START_YMD AS MEI_START_YMD,") '20090310
        strSQL.AppendLine(" SR.END_YMD AS MEI_END_YMD,") '20090310
        strSQL.AppendLine(" '' AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" '' AS JYU_NO_LINE_NO,") '20150327
        strSQL.AppendLine(" '' AS BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D61_SYURI AS SR ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = SR.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = SR.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                            " SO_SYU.SOUKO_CD = SR.SOUKO_CD AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = 'A12' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("WHERE")
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            ' The warehouse-class filter reads SO_SYU, which is joined on the same warehouse code
            ' as SO.
            strSQL.AppendLine(" SO_SYU.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If

        strSQL.AppendLine(" SR.URI_DEN_NO = 0 AND ")
        ''変更　20090218
        strSQL.AppendLine(" SR.SYURI_STATE <> " & FKDef.genmSyuriState.Yoyaku & " AND")
        ' Issues are filtered by START_YMD, so a repair that starts inside the period and ends
        ' after it shows an issue without a matching receipt.
        strSQL.AppendLine(" (SR.START_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")

        If m_Joken.SoukoCd <> "" Then
            strSQL.AppendLine(" SR.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" SR.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" SR.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" SR.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetSyu_Syuko = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetNsk_Nyuko() As String
        ' Builds the transfer-receipt branch from the transfer header and detail tables for line
        ' classes 710 and 711, with B.SUR in NYU_SUR. GetData adds it only when NskData is True.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        strSQL.AppendLine(" 5 AS SORT_KEY,")
        strSQL.AppendLine(" '711' AS DATA_TYPE,")
        ' When the header class is '714' the line's own warehouse is used, otherwise the header's
        ' receiving warehouse; the alias name does not matter because the combined result takes
        ' its names from the first branch.
        strSQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END AS NYUSOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If

        strSQL.AppendLine(" H.DEN_YMD AS YMD, ")        '年月日

        strSQL.AppendLine(" H.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")        '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,")        'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        ' The partner text is a label, not a partner name: '714' headers read as a stock transfer,
        ' 710 lines name the sending warehouse (short name, or empty when it has no row) as the
        ' source, and other lines read as a plain receipt.
        strSQL.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
        strSQL.AppendLine(" (CASE B.DENKU_CD  WHEN '710' THEN " & _
                            "'（' + IsNull(SO_SYU.SOUKO_RM, '') +'から入庫）' " & _
                              " ELSE " & _
                              "'（入庫）' END) END AS SAKI_NM, ")           '仕入先・得意先

        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" B.SUR AS NYU_SUR,")        '入庫数量

        strSQL.AppendLine(" Null AS SYU_SUR,")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        ' Transfer rows carry no start or end dates or order number, so these columns are empty
        ' strings.
        strSQL.AppendLine(" '' AS MEI_START_YMD,")        '開始年月日
        strSQL.AppendLine(" '' AS MEI_END_YMD,")        '終了年月日
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" '' AS JYU_NO_LINE_NO,") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D41_NYUSYU_HD AS H ")
        strSQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                            " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' SO is the header's receiving warehouse, SO2 the line's warehouse, and SO_SYU the sending
        ' warehouse used only for the label; all are left joins, so a missing warehouse row does
        ' not drop the line by itself.
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = H.NYUSOUKO_CD AND SO.KAISYA_CD = H.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO2 ON " & _
                            " SO2.SOUKO_CD = B.SOUKO_CD AND SO2.KAISYA_CD = B.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                            " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("WHERE")
        ' Only lines of class 710 or 711 count as receipts in this branch.
        strSQL.AppendLine(" (B.DENKU_CD= '710' OR ")
        strSQL.AppendLine("  B.DENKU_CD= '711') AND ")

        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        ' The row is kept if either the receiving warehouse or the line warehouse is not of the
        ' excluded class; when both left joins find no row, both comparisons are unknown and the
        ' row is dropped.
        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" (SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " OR")
            strSQL.AppendLine(" SO2.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & ") AND")
        End If

        strSQL.AppendLine(" (H.DEN_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")
        If m_Joken.SoukoCd <> "" Then
            ' The warehouse filter repeats the CASE used for the output column, so it matches the
            ' warehouse the row is reported under.
            strSQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END ='" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            ' The business-unit filter reads SO, the header's receiving warehouse, even for '714'
            ' headers whose reported warehouse is the line's.
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetNsk_Nyuko = strSQL.ToString

    End Function

    Public Function SubMakeSql_GetNsk_Syuko() As String
        ' Builds the transfer-issue branch for line classes 710, 712 and 713, with B.SUR in
        ' SYU_SUR and the sending warehouse as the reported warehouse. GetData adds it only when
        ' NskData is True.
        Dim strSQL As New System.Text.StringBuilder

        '商品台帳(C01_ShouhinDaityou)からデータを取得
        strSQL.Length = 0
        strSQL.AppendLine("SELECT")                                     '伝票ヘッダー
        ' SORT_KEY 6 puts transfer issues last on a given date, after receipts; DATA_TYPE '712'
        ' marks them.
        strSQL.AppendLine(" 6 AS SORT_KEY,")
        strSQL.AppendLine(" '712' AS DATA_TYPE,")
        ' '714' headers use the line warehouse; others use the header's sending warehouse.
        strSQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END AS SYUSOUKO_CD, ")        '倉庫コード
        strSQL.AppendLine(" B.HIN_CD, ")        '商品コード
        If m_Joken.HinJun = HinNarabi.Cd Then
            strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
        Else
            strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
        End If
        strSQL.AppendLine(" H.DEN_YMD AS YMD, ")        '年月日

        strSQL.AppendLine(" H.DATA_NO,")        'DATA NO
        strSQL.AppendLine(" H.DEN_NO,")        '伝票No
        strSQL.AppendLine(" B.MEI_SEQ,")        'MEI SEQ
        strSQL.AppendLine(" B.LINE_NO,")        '行No
        strSQL.AppendLine(" DN.DENKU_RM,")        '伝票区分略名
        strSQL.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
        ' Outside '714' headers, 710 lines name the receiving warehouse as the destination, 712
        ' lines read as a plain issue, and anything else (only 713 passes the WHERE clause) reads
        ' as a stocktake difference.
        strSQL.AppendLine(" (CASE B.DENKU_CD " & _
                            " WHEN '710' THEN " & _
                            "'（' + IsNull(SO_NYU.SOUKO_RM,'') +'へ出庫）' " & _
                            " WHEN '712' THEN " & _
                            "'（出庫）' " & _
                              " ELSE " & _
                              "'（棚卸差異）' END) END AS SAKI_NM, ")           '仕入先・得意先
        strSQL.AppendLine(" B.TANKA AS TANKA,")        '単価
        strSQL.AppendLine(" Null AS SIR_SUR,")        '仕入数量
        strSQL.AppendLine(" Null AS URI_SUR,")        '売上数量
        strSQL.AppendLine(" Null AS HENK_SUR,")        '返品数量
        strSQL.AppendLine(" Null AS NYU_SUR,")        '入庫数量

        strSQL.AppendLine(" B.SUR AS SYU_SUR, ")        '出庫数量
        strSQL.AppendLine(" Null AS ZAN_SUR,")        '累計在庫数量
        strSQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,") '品種コード
        strSQL.AppendLine(" '' AS MEI_START_YMD,")        '開始年月日
        strSQL.AppendLine(" '' AS MEI_END_YMD,")        '終了年月日
        strSQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,") '品種略名
        strSQL.AppendLine(" '' AS JYU_NO_LINE_NO, ") '20150327
        strSQL.AppendLine(" B.BIKOU ")        '備考(明瞭摘要)
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D41_NYUSYU_HD AS H ")
        strSQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                            " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = H.SYUSOUKO_CD AND SO.KAISYA_CD = B.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO2 ON " & _
                            " SO2.SOUKO_CD = B.SOUKO_CD AND SO2.KAISYA_CD = B.KAISYA_CD ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
                            " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ''2013/09/11 カナ品種追加
        strSQL.AppendLine("  LEFT OUTER JOIN M62_HIN_SYU AS SB ON")
        strSQL.AppendLine("  B.HIN_SYU_CD = SB.HIN_SYU_CD AND ")
        strSQL.AppendLine("  SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("WHERE")
        ' A 710 line is listed here from the sending warehouse and in the receipt branch for the
        ' receiving one, so one transfer line produces two rows.
        strSQL.AppendLine(" (B.DENKU_CD= '710' OR ")
        strSQL.AppendLine("  B.DENKU_CD= '712' OR ")
        strSQL.AppendLine("  B.DENKU_CD= '713') AND ")

        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        ' Same either-warehouse rule as the receipt branch, with SO now the sending warehouse and
        ' SO2 the line warehouse.
        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" (SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " OR")
            strSQL.AppendLine(" SO2.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & ") AND")
        End If

        strSQL.AppendLine(" (H.DEN_YMD BETWEEN '" & EscSql(m_Joken.KikanFr) & "' AND '" & EscSql(m_Joken.KikanTo) & "') AND")
        If m_Joken.SoukoCd <> "" Then
            ' The filter uses the same CASE as the reported warehouse, so a warehouse filter keeps
            ' only issues out of that warehouse.
            strSQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END ='" & EscSql(m_Joken.SoukoCd) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" B.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" B.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSql_GetNsk_Syuko = strSQL.ToString

    End Function
#End Region

#Region "残高取得"
    '機能:倉庫、品目ごとの残高データを取得する（SOUKO_HINテーブル）20081003
    '引数:
    '   ByRef PO_ds 取得データの再設定をするDataSet
    '   ByRef PO_ErrMsg エラーの場合のエラーメッセージ格納用
    '戻り値:
    '   0: 正常終了
    '   0以外: 異常終了
    Public Function GetZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        ' Same return contract as GetData: -255 for any failure with PO_ErrMsg set, 0 when PO_ds
        ' was filled.
        GetZandaka = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.Length = 0
            ' Returns one row per warehouse and item that had any R31_SOUKO_HIN record up to the
            ' period end, with the opening stock (start balance), the closing stock (end balance)
            ' and the two cumulative sums they are built from.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" MAIN.SOUKO_CD, MAIN.HIN_CD, ")
            If m_Joken.HinJun = HinNarabi.Cd Then
                strSQL.AppendLine(" '' AS HIN_KM, ")        'カナ名
            Else
                strSQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")        'カナ名
            End If
            strSQL.AppendLine(" SO.SOUKO_RM, HN.HIN_NM, HN.HIN_RM, HN.HIN_NM2 AS KIKAKU, ")
            ' Adds the global stock start date as a constant column without an alias.
            strSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "', ") '20101118
            ' With an opening sum ST of 10, a pre-period sum B of 4 and a sum to the end C of 9,
            ' START_ZAN_SUR is 14 and END_ZAN_SUR is 19; a missing ST, B or C counts as 0.
            strSQL.AppendLine(" IsNull((IsNull(ST.SUR, 0) + IsNull(B.SUR, 0)),0) AS START_ZAN_SUR, ")
            ' END_ZAN_SUR adds ST as START_ZAN_SUR does; RUI_SUR_TO comes from C alone.
            strSQL.AppendLine(" IsNull((IsNull(ST.SUR, 0) + IsNull(C.SUR, 0)),0) AS END_ZAN_SUR, ")
            strSQL.AppendLine(" IsNull(B.SUR, 0) AS RUI_SUR_FR, ")
            strSQL.AppendLine(" IsNull(C.SUR, 0) AS RUI_SUR_TO ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" ( ")
            ' MAIN lists each company, warehouse and item pair that appears up to KikanTo; pairs
            ' with no movement in the sums below still get a row with zero sums.
            strSQL.AppendLine("  SELECT DISTINCT ")
            strSQL.AppendLine("  KAISYA_CD,SOUKO_CD,HIN_CD  ")
            strSQL.AppendLine("  FROM R31_SOUKO_HIN  ")
            strSQL.AppendLine("  WHERE  ")
            ' The date column is chosen by the global gunyZAIKO_KJN, not m_Joken.Hiduke, matching
            ' the choice made in SubMakeSql_Rui.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                strSQL.AppendLine("  INOUT_YMD <= '" & EscSql(m_Joken.KikanTo) & "' AND ")
            Else
                strSQL.AppendLine("  DEN_YMD <= '" & EscSql(m_Joken.KikanTo) & "' AND ")
            End If
            strSQL.AppendLine("  KAISYA_CD= '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS MAIN ")
            strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                                " SO.SOUKO_CD = MAIN.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                                " HN.HIN_CD = MAIN.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
            strSQL.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
            strSQL.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
            strSQL.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' ST sums the rows with an empty DEN_BNR_CD and DATA_NO 0 for each warehouse and item,
            ' with no date limit, and serves as the opening balance added to both totals.
            strSQL.AppendLine("  LEFT JOIN ")
            strSQL.AppendLine("  ( ")
            strSQL.AppendLine("  SELECT ")
            strSQL.AppendLine("  KAISYA_CD, ")
            strSQL.AppendLine("  SOUKO_CD, ")
            strSQL.AppendLine("  HIN_CD, ")
            strSQL.AppendLine("  SUM(SUR) AS SUR ")
            strSQL.AppendLine("  FROM R31_SOUKO_HIN ")
            strSQL.AppendLine("  WHERE ")
            strSQL.AppendLine("  DEN_BNR_CD ='' AND DATA_NO =0 AND KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY  ")
            strSQL.AppendLine("  KAISYA_CD,SOUKO_CD,HIN_CD ")
            strSQL.AppendLine(" ) AS ST ON ")
            strSQL.AppendLine("  ST.SOUKO_CD = MAIN.SOUKO_CD AND  ")
            strSQL.AppendLine("  ST.HIN_CD = MAIN.HIN_CD AND  ")
            strSQL.AppendLine("  ST.KAISYA_CD = MAIN.KAISYA_CD ")
            ' B is the cumulative sum before the period (GetTo False) and C the sum up to the
            ' period end (GetTo True); both are left joins, so pairs missing from a sum get 0
            ' above.
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_Rui(False) & ") AS B ON B.SOUKO_CD = MAIN.SOUKO_CD AND B.HIN_CD = MAIN.HIN_CD ")
            strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_Rui(True) & ") AS C ON C.SOUKO_CD = MAIN.SOUKO_CD AND C.HIN_CD = MAIN.HIN_CD ")
            ' The WHERE clause follows the same trailing-AND pattern as the branch builders,
            ' closed by the company condition on MAIN.
            strSQL.AppendLine("WHERE")
            If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
                strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
            End If

            If m_Joken.SoukoKbn_NotChokuso Then
                strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine(" MAIN.SOUKO_CD = '" & EscSql(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.SokJigyouCd <> "" Then
                strSQL.AppendLine(" SO.JIGYOU_CD = '" & EscSql(m_Joken.SokJigyouCd) & "' AND")
            End If
            If m_Joken.HinCdFr <> "" Then
                strSQL.AppendLine(" MAIN.HIN_CD >= '" & EscSql(m_Joken.HinCdFr) & "' AND")
            End If
            If m_Joken.HinCdTo <> "" Then
                strSQL.AppendLine(" MAIN.HIN_CD <= '" & EscSql(m_Joken.HinCdTo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN1 = '" & EscSql(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN2 = '" & EscSql(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN3 = '" & EscSql(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN4= '" & EscSql(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN5 = '" & EscSql(m_Joken.HinKbn5) & "' AND")
            End If
            strSQL.AppendLine(" MAIN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The balance rows use the same warehouse-then-item order as the ledger rows, so both
            ' result sets line up when read in parallel.
            If m_Joken.HinJun = HinNarabi.Cd Then
                strSQL.AppendLine("ORDER BY MAIN.SOUKO_CD, MAIN.HIN_CD ")
            Else
                strSQL.AppendLine("ORDER BY MAIN.SOUKO_CD, HN.HIN_KM ")
            End If
            ' A negative adapter result sets the balance error message and keeps the -255 return.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高の取得に失敗しました"
                Exit Function
            End If

            GetZandaka = 0

        Catch ex As Exception

            Dim frame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        frame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        frame.GetMethod.Name

        End Try

    End Function

    Public Function SubMakeSql_Rui(ByVal PI_GetTo As Boolean) As String

        ' Builds a per-warehouse, per-item sum of R31_SOUKO_HIN.SUR for one date window;
        ' GetZandaka calls it with False for the movements before the period and with True for
        ' those up to its end.
        Dim strSQL As New System.Text.StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" RUI.SOUKO_CD, ")
        strSQL.AppendLine(" RUI.HIN_CD, ")
        strSQL.AppendLine(" SUM(RUI.SUR) AS SUR ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" R31_SOUKO_HIN AS RUI ")

        ' The voucher class join only filters out classes with ZAIK_FUGO 0; SUR is summed as
        ' stored, so any sign must already be in the SUR values.
        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                           " DN.ZAIK_FUGO <> " & 0 & " AND ")
        strSQL.AppendLine(" DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Item, warehouse and item-kind rows are left joined, but the WHERE conditions on them
        ' below drop rows with no match whenever those conditions are applied.
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = RUI.HIN_CD  AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = RUI.SOUKO_CD  AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        strSQL.AppendLine(" RUI.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("WHERE")
        ' The pre-period window is strictly before KikanFr, so a movement dated on KikanFr counts
        ' only in the end sum. Under CyoboZaiko it also starts strictly after gunyZAIKO_KAISI_YMD;
        ' under EigyoZaiko it has no lower bound.
        If PI_GetTo = False Then
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.DenYmd Then
                If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then        '20090305　追加
                    strSQL.AppendLine("RUI.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                End If
                strSQL.AppendLine("RUI.DEN_YMD < '" & EscSql(m_Joken.KikanFr) & "' AND ")
            Else
                If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then  '20090305　追加
                    strSQL.AppendLine("RUI.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                End If
                strSQL.AppendLine("RUI.INOUT_YMD < '" & EscSql(m_Joken.KikanFr) & "' AND ")
            End If
        Else
            ' The end window always runs from strictly after gunyZAIKO_KAISI_YMD through KikanTo
            ' inclusive, in either view, so a movement dated exactly on the start date is left out
            ' of both sums.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.DenYmd Then
                strSQL.AppendLine("RUI.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                strSQL.AppendLine("RUI.DEN_YMD <= '" & EscSql(m_Joken.KikanTo) & "' AND ")
            Else
                strSQL.AppendLine("RUI.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                strSQL.AppendLine("RUI.INOUT_YMD <= '" & EscSql(m_Joken.KikanTo) & "' AND ")
            End If
        End If


        ' Same item and warehouse-class rules as the ledger branches, so the balances cover the
        ' same items and warehouses as the listed movements.
        If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND")
        End If

        If m_Joken.SoukoKbn_NotChokuso Then
            strSQL.AppendLine(" SO.SOUKO_KBN <> " & FKDef.genmSoukoKbn.ZaikoNotNeed & " AND")
        End If
        ' The ledger view removes Rent_Ikkatu item kinds, keeping records with no item-kind row,
        ' and records whose DEN_BNR_CD is 'A'.
        If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then '20081003　修正
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")
            strSQL.AppendLine(" RUI.DEN_BNR_CD <> 'A' AND ")
        End If
        strSQL.AppendLine(" RUI.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping by warehouse and item gives at most one row per pair, which GetZandaka joins to
        ' MAIN on those two columns.
        strSQL.AppendLine("GROUP BY RUI.SOUKO_CD, RUI.HIN_CD")
        SubMakeSql_Rui = strSQL.ToString

    End Function
#End Region


End Module
