Option Strict Off
Option Explicit On

''' <summary>
''' Shared state for the delivery schedule. Deliveries and m_allData live for the whole session and
''' are replaced by each call to GetData.
''' </summary>
Module DeliveryData
    ''' <summary>
    ''' GetData creates this DataSet only when it is Nothing, so the same object is kept across
    ''' searches. GetData_Denpyo loads the "Moto" table into it, and GetData then adds the "AllData"
    ''' table built from "Moto".
    ''' </summary>
    Public Deliveries As DataSet
    ''' <summary>
    ''' Rows in delivery date order. This is set only after the sorted copy has been added to
    ''' Deliveries.
    ''' </summary>
    Public m_allData As DataTable

    Public m_dtMeisai As DataTable

    ''' <summary>
    ''' Fills Deliveries with the raw "Moto" result, then adds a sorted copy named "AllData" and
    ''' points m_allData at it. Returns Ret_Normal, or Ret_Err with PO_ErrMsg set.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Any Exit Try leaves this at Ret_Err.
        Dim RtnInt As Integer = Com01Rtn.C_ERROR

        Try
            PO_ErrMsg = ""
            ' The DataSet has to exist before GetData_Denpyo runs, because that method hands
            ' Deliveries to ExecuteAdapter as the target for the "Moto" table.
            If Deliveries Is Nothing Then Deliveries = New DataSet

            ' On failure, GetData_Denpyo has already set PO_ErrMsg, so it is passed through
            ' unchanged.
            If GetData_Denpyo(PO_ErrMsg) < 0 Then Exit Try

            ' One of the two branches below always fills this, so the empty starting value never
            ' reaches Select.
            Dim strSort As String = ""

            ' Clone copies the columns without rows. This assumes the table just filled under the
            ' name "Moto" is Tables(0).
            Dim dt As DataTable = Deliveries.Tables(0).Clone
            ' The name "AllData" lets m_allData look the table up after it is added, and keeps the
            ' copy apart from the "Moto" table it was cloned from.
            dt.TableName = "AllData"

            ' chkKaiPage is read from MDL_LG02_Main.m_Joken and not from a parameter, so the
            ' search conditions must be set before GetData is called.
            If MDL_LG02_Main.m_Joken.chkKaiPage = False Then
                ' '00' sorts before '01', so delivery and pickup rows come before other rows on
                ' the same date. HAISO_YMD and SORT_NO are strings and sort as text.
                strSort = "HAISO_YMD ASC, SORT_NO ASC, HAISO_NO ASC, HAISO_SORT_NO ASC, HAISO_TIME ASC, HAIT_YMD ASC, HENK_YMD ASC, DATA_NO ASC  "
            Else
                ' With page breaks per destination, HAISO_TAN_CD is placed directly after
                ' HAISO_NO, so each driver's rows are grouped together within a delivery number.
                strSort = "HAISO_YMD ASC, SORT_NO ASC, HAISO_NO ASC, HAISO_TAN_CD ASC, HAISO_SORT_NO ASC, HAISO_TIME ASC, HAIT_YMD ASC, HENK_YMD ASC, DATA_NO ASC  "
            End If

            ' Select returns rows that still belong to "Moto". They are only references until
            ' ImportRow copies them into the new table.
            Dim Rows() As DataRow
            ' An empty filter keeps every row, and only the order changes. For example, two rows
            ' with the same HAISO_YMD and SORT_NO '01' and '00' come back with the '00' row first.
            ' If SORT_NO also ties, HAISO_NO 1 comes before HAISO_NO 2.
            Rows = Deliveries.Tables(0).Select("", strSort)

            ' The selected rows are already in sort order, and ImportRow appends them in that
            ' order. The order of AllData is therefore the print order.
            For i As Integer = 0 To Rows.Length - 1
                ' ImportRow copies the values into dt, which has the same columns as "Moto"
                ' because it was cloned from it. The source rows stay in "Moto".
                dt.ImportRow(Rows(i))
            Next
            Deliveries.Tables.Add(dt)

            ' Tables("AllData") is the same table object as dt once Add has run, so later edits
            ' through m_allData are edits to the table inside Deliveries.
            m_allData = Deliveries.Tables("AllData")

            ' This line runs only when GetData_Denpyo succeeded and the copy, sort and Add steps
            ' raised no exception.
            RtnInt = Com01Rtn.C_NORMAL

        Catch ex As Exception
            ' Frame 0 is this method, so the message names GetData and its declaring type.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' The message puts the exception text first, then a blank line, then the declaring
            ' type and the method name, each on its own line.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
        & sf.GetMethod.Name()
        End Try
        ' Callers compare the result with Com01Rtn.C_NORMAL. Every exit other than the success
        ' line above returns C_ERROR.
        Return RtnInt
    End Function


    ''' <summary>
    ''' Builds one UNION query over eight branches: orders, purchase orders, sales and purchases,
    ''' each once outgoing and once incoming or returned. Every branch yields one row per slip line,
    ''' with delivery fields taken from D91_HAISO when a row exists and defaults otherwise. The
    ''' result is loaded into Deliveries as "Moto".
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ErrMsg As String) As Integer
        ' One builder holds the whole UNION statement. Because AppendLine ends every fragment with
        ' a line break, tokens from separate appends never run together.
        Dim sql As New System.Text.StringBuilder
        Dim RtnInt As Integer = Com01Rtn.C_ERROR

        Try
            PO_ErrMsg = ""

            ' The builder was just created and is already empty here. Setting Length to 0 is the
            ' usual way this module clears a builder before reuse.
            sql.Length = 0
            ' The eight branches are wrapped in a derived table named DATA. This lets the outer
            ' WHERE filter on computed columns such as HAISO_YMD and HAISO_TAN_CD, which a
            ' branch's own WHERE cannot refer to by alias.
            sql.AppendLine("SELECT DATA.* ")
            sql.AppendLine(" FROM (")

            '********************************
            ' 受注（在庫＋得意先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            ' Every branch carries KAISYA_CD out, so the outer query can test DATA.KAISYA_CD as
            ' its last condition.
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' Key format is DEN_BNR_CD-DATA_NO-OUT_IN_KBN. For example, JDATA_NO 123 gives
            ' '4-123-0' here and '4-123-1' in the incoming order branch, so the same slip can
            ' appear once per direction without a key clash.
            sql.AppendLine(" '4' + '-' + CONVERT(varchar, H.JDATA_NO) + '-' + '0' AS DEN_KEY, ")
            ' HAIT_KBN '2000' marks a delivery or pickup slip throughout this query. HAI_HIKI_KBN
            ' is 1 for such slips and 0 otherwise, and the name and SORT_NO columns after it use
            ' the same test.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            ' ISNULL turns the DATA_NO of a missing D91 row into 0, so NEW_KBN is 1 exactly when
            ' the LEFT JOIN found nothing. Kosin_D91_HAISO later inserts lines with NEW_KBN 1 and
            ' updates all others. A stored row whose DATA_NO is 0 would also count as missing.
            sql.AppendLine(" CASE WHEN ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            ' DATA_NO, OUT_IN_KBN and DEN_BNR_CD together are the key that Kosin_D91_HAISO uses to
            ' insert or update this line's D91_HAISO row.
            sql.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            ' RTRIM removes trailing padding from the slip number for display. JYUHTU_NO further
            ' down carries the same number without trimming.
            sql.AppendLine(" RTRIM(H.JYU_NO) AS DEN_NO, ")
            sql.AppendLine(" 0 AS OUT_IN_KBN, ")
            sql.AppendLine(" '4' AS DEN_BNR_CD, ")
            ' OUT_IN_NM is the direction label for display: '出' here. The other branches use '引',
            ' '入' or '返'.
            sql.AppendLine(" '出' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            ' IsNull gives an empty name when M37_HAIHEN has no entry for this HAIT_KBN under the
            ' flag this branch joins with.
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '受注' AS DEN_SYU_NM, ")
            ' For a delivery or pickup row, an existing D91 row's date wins even when that date is
            ' blank. Without a D91 row the header date is used. All other rows always show the
            ' header date.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_YMD ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.HAIT_YMD END AS HAISO_YMD, ")
            ' HAISO_NO and HAISO_SORT_NO default to 1 for delivery or pickup rows and are 0 for
            ' all other rows. These values must match DeliveryRow.Initialize so that an unsaved
            ' line keeps its position after saving.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            ' Within the stored-row case, ISNULL(D91.HAISO_NO, 1) keeps the default of 1 when the
            ' saved row has a NULL number. A new line and a saved line with a NULL number
            ' therefore sort the same way.
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")
            ' This setting only affects lines that have no D91 row yet. Once a row is saved, its
            ' stored time is always shown.
            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                ' HAIT_TIME from the header is the default only for delivery or pickup lines
                ' without a D91 row. All other lines get an empty time under either setting.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_TIME ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            ' Default driver for lines without a D91 row: none, the slip's TAN_CD (FromDenpyo), or
            ' otherwise the district's staff member from M27_TIKU, falling back to the customer's
            ' EIG_TNT_CD when the district has none.
            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                ' The FromDenpyo setting uses the slip's own staff code, H.TAN_CD, as the default
                ' driver.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.TAN_CD ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                ' TIK_TN is the staff record for the district's TAN_CD. ISNULL treats a missing
                ' district, a district without staff and an unmatched staff code the same way, and
                ' the next WHEN is taken.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN TIK_TN.TAN_CD  ")
                ' TK.EIG_TNT_CD is used without ISNULL. When the customer has no master row,
                ' HAISO_TAN_CD is NULL for such a line rather than an empty string.
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN TK.EIG_TNT_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            ' The name column must follow the same setting and the same fallback order as
            ' HAISO_TAN_CD above, or the shown name will not belong to the shown code.
            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                ' The stored driver's name comes through HAI_TN, which is joined on
                ' D91.HAISO_TAN_CD and not on the slip's staff member.
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                ' DEN_TN is joined on H.TAN_CD, so under FromDenpyo this name belongs to the same
                ' code that the HAISO_TAN_CD column chose.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN ISNULL(TIK_TN.TAN_NM,'')   ")
                ' TOK_TN is joined on TK.EIG_TNT_CD. This pairs the name with the customer's staff
                ' code, which the code column uses when the district has no staff.
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN ISNULL(TOK_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            ' The header's HAIT_JOKEN becomes the first memo of a new delivery or pickup line. The
            ' second memo has no header default and starts empty until the line is saved.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_JOKEN ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            ' JYUHTU_NO keeps the order number as stored, padding included, next to the trimmed
            ' DEN_NO.
            sql.AppendLine(" H.JYU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' END_YMD is exposed as HENK_YMD, one of the later tie-breaking keys in GetData's
            ' sort, after HAISO_TIME and HAIT_YMD.
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            ' The customer master is used as the destination only when the concatenated NOUNYU_CD,
            ' NOUNYU_NM1, ADR1, ADR2, TELNO and POST_NO of the header trim to an empty string.
            ' Under default null concatenation, a NULL in any of them makes the test fail, and the
            ' header's own values are used. The same test is repeated for the address, phone and
            ' postal code columns below, and must stay identical so that all four columns come
            ' from the same source.
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            ' The '[得]' prefix marks a value taken from the customer side. In HAISO_NM the name
            ' comes from the header's own TOKSK_NM1 and TOKSK_NM2, while the address, phone and
            ' postal code below come from the M32_TOKSK row TK.
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) ELSE ")
            ' Both name parts are trimmed and joined with one space, so a blank NOUNYU_NM2 leaves
            ' a trailing space in HAISO_NM.
            sql.AppendLine(" (RTRIM(LTRIM(H.NOUNYU_NM1)) + ' ' + RTRIM(LTRIM(H.NOUNYU_NM2))) END AS HAISO_NM, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            ' If TK has no row, TK.ADR1 and TK.ADR2 are NULL. Under default null concatenation the
            ' whole prefixed address then becomes NULL.
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(TK.ADR1)) + ' ' + RTRIM(LTRIM(TK.ADR2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.ADR1)) + ' ' + RTRIM(LTRIM(H.ADR2))) END AS HAISO_ADR, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.TELNO)) ELSE ")
            sql.AppendLine(" RTRIM(LTRIM(H.TELNO)) END AS HAISO_TEL, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.POST_NO)) ELSE ")
            sql.AppendLine("  RTRIM(LTRIM(H.POST_NO)) END AS HAISO_POST_NO, ")
            ' TOKSK_CD and TOKSK_NM always describe the customer, whichever source the HAISO_
            ' destination columns took.
            sql.AppendLine(" H.TOKSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) AS TOKSK_NM, ")
            ' Unlike HAISO_TEL, the customer phone is wrapped in IsNull, so TOKSK_TEL is at least
            ' '[得]' even without a master row.
            sql.AppendLine(" '[得]' + IsNull(TK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            ' TAN_RM is the slip staff member's TAN_RM from DEN_TN. HAISO_TAN_RM above is filled
            ' from TAN_NM columns instead.
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' HIN_SYU_BNR comes out as 0 when the item type has no M62_HIN_SYU row. The last four
            ' branches keep only rows where the joined value is 101.
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' Quantity still to ship: ordered minus already shipped. For example, 10 ordered and 4
            ' shipped gives 6. A line with no shipments keeps its full quantity.
            sql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            ' H is the order header and B is its body, so the branch yields one row per qualifying
            ' body line, with the header values repeated on each.
            sql.AppendLine("  D06_JYU_HD AS H ")
            ' Because this is an INNER JOIN, an order header with no qualifying body line produces
            ' no rows at all.
            sql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            ' Lines flagged SYUKKA_FL = 1 are left out, as are lines whose DENKU_CD is not in the
            ' list.
            sql.AppendLine("  B.SYUKKA_FL <> 1 AND ")
            ' The DENKU_CD test sits in the join condition. With an INNER JOIN this has the same
            ' effect as placing it in WHERE.
            sql.AppendLine(" (B.DENKU_CD = '410' OR ")
            sql.AppendLine("  B.DENKU_CD = '420' OR ")
            sql.AppendLine("  B.DENKU_CD = '491') AND ")
            ' Here only the body's company code is tested. The header's company code is tested at
            ' the end of this branch's WHERE.
            sql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' DEN_TN is the slip's own staff member. It feeds TAN_RM and the FromDenpyo default
            ' name.
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The join uses the slip number without any line number, so one D91 row serves every
            ' line of the slip. All lines of one order in one direction share one date, number,
            ' time, driver and memo.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91 ON ")
            sql.AppendLine("  D91.DEN_BNR_CD = '4' AND ")
            sql.AppendLine("  D91.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91.DATA_NO = H.JDATA_NO AND D91.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '0' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' HAI_TN is reached only through D91.HAISO_TAN_CD, so it is empty whenever D91 is. It
            ' supplies the stored driver's name.
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' M27 and TIK_TN form a two-step lookup: from the header's district code to the
            ' district's TAN_CD, then from that code to a staff record. If either step finds
            ' nothing, the TIK_TN columns are NULL.
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' TK supplies the customer master's address, phone and postal code, and its
            ' EIG_TNT_CD, which is the last fallback for the default driver.
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = TK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Warehouse and item type are looked up for each body line through B, so lines of one
            ' slip can show different warehouses and item types.
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            ' Shipped quantities are summed per order line before the join, so each body line
            ' matches at most one row and is not repeated once per shipment.
            sql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            sql.AppendLine("  ) AS SYUKKA ON ")
            ' The match uses both the order number and the line sequence, so shipments of other
            ' lines of the same order are not subtracted from this line.
            sql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' m_Joken is read directly, so its fields must be filled before the search. Each
            ' optional condition ends with AND because the company test always closes the WHERE.
            With m_Joken
                If .JigyouCd <> "" Then
                    ' JigyouCd can be edited by the user, so single quotes are doubled before it
                    ' goes inside the literal. An empty code adds no condition and lists every
                    ' office.
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                ' Applying the '2000' test per branch removes non-delivery slips before any
                ' default or inherited value is computed for them.
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                If Not .chkGetOut Then
                    ' The two company conditions here can only both hold if the company code is
                    ' itself 'ZZZZZ', so when outgoing lines are not wanted this branch returns no
                    ' rows. The branch still stays inside the UNION, so the column list never
                    ' changes.
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                ' This is the header's company code. Every join above already ties its table to
                ' the same code.
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            ' UNION, not UNION ALL, removes rows that are identical in every column across
            ' branches. Rows from different branches always differ in DEN_BNR_CD or OUT_IN_KBN.
            sql.AppendLine("UNION ")

            '********************************
            ' 発注（在庫＋仕入先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The key suffix '1' matches OUT_IN_KBN 1 of this branch. The return branch for
            ' purchase orders uses '0' for the same HDATA_NO.
            sql.AppendLine(" '0' + '-' + CONVERT(varchar, H.HDATA_NO) + '-' + '1' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            ' NEW_KBN here looks at the purchase order's pickup row: D91 with DEN_BNR_CD '0' and
            ' OUT_IN_KBN 1.
            sql.AppendLine(" CASE WHEN ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            ' The purchase order's HDATA_NO lands in DATA_NO, the column Kosin_D91_HAISO writes as
            ' part of the D91 key.
            sql.AppendLine(" H.HDATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.HTU_NO) AS DEN_NO, ")
            sql.AppendLine(" 1 AS OUT_IN_KBN, ")
            sql.AppendLine(" '0' AS DEN_BNR_CD, ")
            ' '引' labels the pickup direction. The branch is gated by chkGetIn because its rows
            ' carry OUT_IN_KBN 1.
            sql.AppendLine(" '引' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '発注' AS DEN_SYU_NM, ")
            ' Pickup lines take their default date from HAIT_YMD, the same column the outgoing
            ' order branch uses.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_YMD ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.HAIT_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")

            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                ' Pickup lines use the header's HAIT_TIME as the default time, as the outgoing
                ' branches do.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_TIME ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.TAN_CD ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN TIK_TN.TAN_CD  ")
                ' The last fallback here is the supplier's EIG_TNT_CD from M42_SIRSK, in place of
                ' the customer's.
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN SK.EIG_TNT_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN ISNULL(TIK_TN.TAN_NM,'')   ")
                ' In the supplier branches TOK_TN is joined on SK.EIG_TNT_CD, so this name still
                ' matches the code chosen in the HAISO_TAN_CD column.
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN ISNULL(TOK_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HAIT_JOKEN ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.HTU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            ' Supplier lines always use the supplier master for name, address, phone and postal
            ' code, with the '[仕]' prefix. If there is no master row, the prefix plus NULL gives
            ' NULL.
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS HAISO_NM, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.ADR1)) + ' ' + RTRIM(LTRIM(SK.ADR2))) AS HAISO_ADR, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.TELNO)) AS HAISO_TEL, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.POST_NO)) AS HAISO_POST_NO, ")
            ' The supplier code is placed in TOKSK_CD so that all UNION branches keep the same
            ' column names and order.
            sql.AppendLine(" H.SIRSK_CD AS TOKSK_CD, ")
            ' TOKSK_NM repeats the supplier name with the '[仕]' prefix, so one column holds the
            ' counterparty name whichever kind of slip the row comes from.
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS TOKSK_NM, ")
            ' IsNull keeps TOKSK_TEL at least '[仕]' even without a supplier master row, unlike
            ' HAISO_TEL above.
            sql.AppendLine(" '[仕]' + IsNull(SK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' Quantity still to receive: for example, 12 ordered and 5 received gives 7.
            sql.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            ' Purchase order headers and bodies replace the order tables here. Otherwise the
            ' branch keeps the shape of the order branch, so the UNION lines up.
            sql.AppendLine("  D21_HTU_HD AS H ")
            sql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            ' Lines flagged NYUUKA_FL = 1 are left out. The quantity below subtracts the amounts
            ' already received.
            sql.AppendLine("  B.NYUUKA_FL <> 1 AND ")
            ' Only purchase order lines with DENKU_CD '010' or '020' are listed.
            sql.AppendLine(" (B.DENKU_CD = '010' OR ")
            sql.AppendLine("  B.DENKU_CD = '020') AND ")
            sql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The pickup D91 row for a purchase order is keyed by DEN_BNR_CD '0', OUT_IN_KBN 1 and
            ' the HDATA_NO.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91 ON ")
            sql.AppendLine("  D91.DEN_BNR_CD = '0' AND ")
            sql.AppendLine("  D91.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91.DATA_NO = H.HDATA_NO AND D91.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '2' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' In the supplier branches SK takes the place of TK. Its name, address, phone, postal
            ' code and EIG_TNT_CD play the roles that TK's fields play for customers.
            sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sql.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = SK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            ' Received quantities are summed per purchase order line. A line received in three
            ' parts of 2, 2 and 1 therefore has 5 subtracted once, and the join does not repeat
            ' the line.
            sql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            sql.AppendLine("  ) AS NYUUKA ON ")
            sql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' Only purchase order headers with HTU_STATE 0 are listed.
            sql.AppendLine(" H.HTU_STATE = 0 AND ")
            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                ' chkGetIn gates this branch, not chkGetOut, because every row here has OUT_IN_KBN
                ' 1.
                If Not .chkGetIn Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")

            '********************************
            ' 売上（在庫＋得意先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The key uses prefix '5' and suffix '0'. The incoming sale branch builds '5-…-1' for
            ' the same DATA_NO, so both rows can coexist.
            sql.AppendLine(" '5' + '-' + CONVERT(varchar, H.DATA_NO) + '-' + '0' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            ' NEW_KBN looks only at the sale's own D91 row, even when the shown values were
            ' inherited from the order's row. Saving such a line inserts a new row under
            ' DEN_BNR_CD '5' and leaves the order's row unchanged.
            sql.AppendLine(" CASE WHEN ISNULL(D91_URI.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            ' The sale's own DATA_NO is its D91 key. Its JDATA_NO is used only to find the order's
            ' D91 row for inherited values.
            sql.AppendLine(" H.DATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.DEN_NO) AS DEN_NO, ")
            sql.AppendLine(" 0 AS OUT_IN_KBN, ")
            sql.AppendLine(" '5' AS DEN_BNR_CD, ")
            sql.AppendLine(" '出' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '売上' AS DEN_SYU_NM, ")
            ' Precedence for a sale's delivery date: the sale's own D91 row first, then the D91
            ' row of the order it came from (D91_JYU, matched on H.JDATA_NO), and only then the
            ' header date. A delivery planned on the order therefore carries over to its sale
            ' until the sale gets its own row.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            ' For example, an order saved with date X and a sale without its own row shows X. Once
            ' the sale is saved with date Y, Y is shown, whatever the order's row later holds.
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_YMD ELSE ISNULL(D91_JYU.HAISO_YMD, '') END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.HAIT_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            ' The inner CASE has its own ISNULL default of 1, so the inherited number is 1 when
            ' the order's row holds a NULL HAISO_NO.
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_SORT_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")
            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_TIME ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.TAN_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                ' The district-then-customer fallback applies only when the order has no D91 row
                ' either. An existing order row supplies its driver even when that driver is
                ' empty.
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN TIK_TN.TAN_CD ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN TK.EIG_TNT_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'')　 ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                ' HAI_TN is joined on the sale's own D91 row and HAI_TN_JYU on the order's row.
                ' Each name must come from the same D91 row as the code it is shown with.
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                ' DEN_TN here is the sale slip's own staff record, which pairs this name with the
                ' H.TAN_CD chosen in the code column under FromDenpyo.
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'')  END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN ISNULL(TIK_TN.TAN_NM,'') ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN ISNULL(TOK_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            ' An inherited first memo comes from the order's D91 row. HAIT_JOKEN is used only when
            ' neither the sale nor the order has a row.
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  H.HAIT_JOKEN ELSE ISNULL(D91_JYU.HAISO_MEMO1, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  ''  ELSE ISNULL(D91_JYU.HAISO_MEMO2, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.JYU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.NOUNYU_NM1)) + ' ' + RTRIM(LTRIM(H.NOUNYU_NM2))) END AS HAISO_NM, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(TK.ADR1)) + ' ' + RTRIM(LTRIM(TK.ADR2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.ADR1)) + ' ' + RTRIM(LTRIM(H.ADR2))) END AS HAISO_ADR, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.TELNO)) ELSE ")
            sql.AppendLine(" RTRIM(LTRIM(H.TELNO)) END AS HAISO_TEL, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.POST_NO)) ELSE ")
            sql.AppendLine("  RTRIM(LTRIM(H.POST_NO)) END AS HAISO_POST_NO, ")
            sql.AppendLine(" H.TOKSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[得]' + IsNull(TK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' Sales lines show their full quantity; no shipped amount is subtracted here.
            sql.AppendLine(" B.SUR AS SUR ")
            sql.AppendLine("FROM ")
            ' Sales bodies are filtered only by DENKU_CD '510', '520' or '591'. No completion flag
            ' is tested, unlike the order and purchase order branches.
            sql.AppendLine("  D11_URI_HD AS H ")
            sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sql.AppendLine(" (B.DENKU_CD = '510' OR ")
            sql.AppendLine("  B.DENKU_CD = '520' OR ")
            sql.AppendLine("  B.DENKU_CD = '591') AND ")
            sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' D91_URI is the sale's own row under DEN_BNR_CD '5'. It decides NEW_KBN and is the
            ' row a save writes to.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_URI ON ")
            sql.AppendLine("  D91_URI.DEN_BNR_CD = '5' AND ")
            sql.AppendLine("  D91_URI.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91_URI.DATA_NO = H.DATA_NO AND D91_URI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '0' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            ' HAI_TN is joined on the sale's own row, so it names the driver shown when D91_URI
            ' exists.
            sql.AppendLine("  HAI_TN.TAN_CD = D91_URI.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The order's D91 row is found through the sale header's JDATA_NO with the same
            ' OUT_IN_KBN. A sale with no source order finds nothing and falls back to its header
            ' values.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_JYU ON ")
            sql.AppendLine("  D91_JYU.DEN_BNR_CD = '4' AND ")
            sql.AppendLine("  D91_JYU.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91_JYU.DATA_NO = H.JDATA_NO AND D91_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' HAI_TN_JYU is joined on the order's row, so it names the driver when the sale
            ' inherits from its order.
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN_JYU ON ")
            sql.AppendLine("  HAI_TN_JYU.TAN_CD = D91_JYU.HAISO_TAN_CD AND HAI_TN_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = TK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("WHERE ")
            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                ' Outgoing sales are gated by chkGetOut, like outgoing orders.
                If Not .chkGetOut Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")

            '********************************
            ' 仕入（在庫＋仕入先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The key '1-…-1' marks a purchase in the pickup direction. The return branch builds
            ' '1-…-0' for the same DATA_NO.
            sql.AppendLine(" '1' + '-' + CONVERT(varchar, H.DATA_NO) + '-' + '1' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            ' The alias D91_URI is reused here for the purchase's own row, so the CASE expressions
            ' below read the same as in the sales branch.
            sql.AppendLine(" CASE WHEN ISNULL(D91_URI.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            sql.AppendLine(" H.DATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.DEN_NO) AS DEN_NO, ")
            sql.AppendLine(" 1 AS OUT_IN_KBN, ")
            sql.AppendLine(" '1' AS DEN_BNR_CD, ")
            sql.AppendLine(" '引' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '仕入' AS DEN_SYU_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_YMD ELSE ISNULL(D91_JYU.HAISO_YMD, '') END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.HAIT_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_SORT_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")
            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_TIME ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.TAN_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN TIK_TN.TAN_CD ")
                ' The fallback is SK.EIG_TNT_CD, the supplier's staff member, as in the purchase
                ' order branches.
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN SK.EIG_TNT_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'')　 ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'')  END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN ISNULL(TIK_TN.TAN_NM,'') ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN ISNULL(TOK_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_JOKEN ELSE ISNULL(D91_JYU.HAISO_MEMO1, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  ''  ELSE ISNULL(D91_JYU.HAISO_MEMO2, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            ' Purchases fill JYUHTU_NO from the header's HTU_NO.
            sql.AppendLine(" H.HTU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS HAISO_NM, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.ADR1)) + ' ' + RTRIM(LTRIM(SK.ADR2))) AS HAISO_ADR, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.TELNO)) AS HAISO_TEL, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.POST_NO)) AS HAISO_POST_NO, ")
            sql.AppendLine(" H.SIRSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[仕]' + IsNull(SK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' Purchase pickup lines show the full quantity, and no return is subtracted in this
            ' branch.
            sql.AppendLine(" B.SUR AS SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine("  D31_SIR_HD AS H ")
            sql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            ' Only purchase lines with DENKU_CD '110' or '120' are listed.
            sql.AppendLine(" (B.DENKU_CD = '110' OR ")
            sql.AppendLine("  B.DENKU_CD = '120') AND ")
            sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' For a purchase, D91_URI is the purchase's own row under DEN_BNR_CD '1', and D91_JYU
            ' below is the purchase order's row, found through H.HDATA_NO.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_URI ON ")
            sql.AppendLine("  D91_URI.DEN_BNR_CD = '1' AND ")
            sql.AppendLine("  D91_URI.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91_URI.DATA_NO = H.DATA_NO AND D91_URI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '2' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91_URI.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The purchase inherits from the purchase order's D91 row in the same way a sale
            ' inherits from its order.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_JYU ON ")
            sql.AppendLine("  D91_JYU.DEN_BNR_CD = '0' AND ")
            sql.AppendLine("  D91_JYU.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91_JYU.DATA_NO = H.HDATA_NO AND D91_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN_JYU ON ")
            sql.AppendLine("  HAI_TN_JYU.TAN_CD = D91_JYU.HAISO_TAN_CD AND HAI_TN_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sql.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = SK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("WHERE ")
            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                ' Gated by chkGetIn, because the rows here carry OUT_IN_KBN 1.
                If Not .chkGetIn Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")

            '********************************
            ' 受注（在庫集計品／得意先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The suffix '1' keeps this key apart from the outgoing order's '4-…-0', although both
            ' rows come from the same order.
            sql.AppendLine(" '4' + '-' + CONVERT(varchar, H.JDATA_NO) + '-' + '1' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            sql.AppendLine(" CASE WHEN ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            sql.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.JYU_NO) AS DEN_NO, ")
            sql.AppendLine(" 1 AS OUT_IN_KBN, ")
            sql.AppendLine(" '4' AS DEN_BNR_CD, ")
            ' '入' labels the incoming direction of an order or a sale.
            sql.AppendLine(" '入' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '受注' AS DEN_SYU_NM, ")
            ' Incoming lines use END_YMD as their date, where outgoing lines use HAIT_YMD.
            ' HENK_YMD still carries END_YMD so the sort order is unchanged.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.END_YMD ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_YMD, '') ")
            ' Rows that are not delivery or pickup rows also show END_YMD here, so for them the
            ' outer period test checks END_YMD rather than HAIT_YMD.
            sql.AppendLine(" ELSE H.END_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")

            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                ' Incoming lines take HENK_TIME as the default time, in place of HAIT_TIME.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HENK_TIME ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.TAN_CD ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN TIK_TN.TAN_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN TK.EIG_TNT_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN ISNULL(TIK_TN.TAN_NM,'')   ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN ISNULL(TOK_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            ' The default first memo for incoming lines comes from HENK_JOKEN.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HENK_JOKEN ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.JYU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.NOUNYU_NM1)) + ' ' + RTRIM(LTRIM(H.NOUNYU_NM2))) END AS HAISO_NM, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(TK.ADR1)) + ' ' + RTRIM(LTRIM(TK.ADR2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.ADR1)) + ' ' + RTRIM(LTRIM(H.ADR2))) END AS HAISO_ADR, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.TELNO)) ELSE ")
            sql.AppendLine(" RTRIM(LTRIM(H.TELNO)) END AS HAISO_TEL, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.POST_NO)) ELSE ")
            sql.AppendLine("  RTRIM(LTRIM(H.POST_NO)) END AS HAISO_POST_NO, ")
            sql.AppendLine(" H.TOKSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[得]' + IsNull(TK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' The remaining quantity uses the same expression as the outgoing order branch:
            ' ordered minus shipped.
            sql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine("  D06_JYU_HD AS H ")
            sql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            ' The body filter is the same as in the outgoing order branch. Lines with the shipped
            ' flag and other DENKU_CD values are left out.
            sql.AppendLine("  B.SYUKKA_FL <> 1 AND ")
            sql.AppendLine(" (B.DENKU_CD = '410' OR ")
            sql.AppendLine("  B.DENKU_CD = '420' OR ")
            sql.AppendLine("  B.DENKU_CD = '491') AND ")
            sql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91 ON ")
            sql.AppendLine("  D91.DEN_BNR_CD = '4' AND ")
            ' OUT_IN_KBN 1 keeps the incoming D91 row of an order separate from its outgoing row,
            ' which is joined with OUT_IN_KBN 0.
            sql.AppendLine("  D91.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91.DATA_NO = H.JDATA_NO AND D91.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            ' Each branch reads the HAIHEN_NM name from the M37_HAIHEN set with its own HAIHEN_FL:
            ' '0' in the outgoing branches, '1' in the incoming order and sale branches, '2' in
            ' the purchase order and purchase pickup branches, and '3' in the return branches.
            sql.AppendLine("  M37.HAIHEN_FL = '1' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = TK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            sql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            sql.AppendLine("  ) AS SYUKKA ON ")
            sql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' Because this WHERE condition tests a column from a LEFT JOIN, lines with no
            ' M62_HIN_SYU match are excluded just as with an inner join. Only lines whose item
            ' type has HIN_SYU_BNR = 101 reach the incoming order branch.
            sql.AppendLine("  M62.HIN_SYU_BNR = 101 AND ")

            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                ' Incoming order rows carry OUT_IN_KBN 1 and are therefore gated by chkGetIn.
                If Not .chkGetIn Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")

            '********************************
            ' 売上（在庫集計品／得意先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            sql.AppendLine(" '5' + '-' + CONVERT(varchar, H.DATA_NO) + '-' + '1' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            sql.AppendLine(" CASE WHEN ISNULL(D91_URI.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            sql.AppendLine(" H.DATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.DEN_NO) AS DEN_NO, ")
            sql.AppendLine(" 1 AS OUT_IN_KBN, ")
            sql.AppendLine(" '5' AS DEN_BNR_CD, ")
            sql.AppendLine(" '入' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '売上' AS DEN_SYU_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            ' Incoming sales default to END_YMD, both for delivery rows that have no D91 row on
            ' either side and for all other rows.
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.END_YMD ELSE ISNULL(D91_JYU.HAISO_YMD, '') END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.END_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_SORT_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")
            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                ' HENK_TIME is the default time only when neither the sale nor the order has an
                ' incoming D91 row.
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HENK_TIME ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.TAN_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN TIK_TN.TAN_CD ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN TK.EIG_TNT_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'')　 ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'')  END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN ISNULL(TIK_TN.TAN_NM,'') ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN ISNULL(TOK_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            ' With no D91 row on either side, this branch takes the first memo from HAIT_JOKEN.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  H.HAIT_JOKEN ELSE ISNULL(D91_JYU.HAISO_MEMO1, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  ''  ELSE ISNULL(D91_JYU.HAISO_MEMO2, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.JYU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.NOUNYU_NM1)) + ' ' + RTRIM(LTRIM(H.NOUNYU_NM2))) END AS HAISO_NM, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(TK.ADR1)) + ' ' + RTRIM(LTRIM(TK.ADR2))) ELSE ")
            sql.AppendLine(" (RTRIM(LTRIM(H.ADR1)) + ' ' + RTRIM(LTRIM(H.ADR2))) END AS HAISO_ADR, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.TELNO)) ELSE ")
            sql.AppendLine(" RTRIM(LTRIM(H.TELNO)) END AS HAISO_TEL, ")
            sql.AppendLine(" CASE WHEN RTRIM(H.NOUNYU_CD) + RTRIM(LTRIM(H.NOUNYU_NM1)) + RTRIM(LTRIM(H.NOUNYU_NM1)) ")
            sql.AppendLine(" + RTRIM(LTRIM(H.ADR1)) + RTRIM(LTRIM(H.ADR2)) + RTRIM(LTRIM(H.TELNO)) + RTRIM(LTRIM(H.POST_NO)) = '' THEN ")
            sql.AppendLine(" '[得]' + RTRIM(LTRIM(TK.POST_NO)) ELSE ")
            sql.AppendLine("  RTRIM(LTRIM(H.POST_NO)) END AS HAISO_POST_NO, ")
            sql.AppendLine(" H.TOKSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[得]' + (RTRIM(LTRIM(H.TOKSK_NM1)) + ' ' + RTRIM(LTRIM(H.TOKSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[得]' + IsNull(TK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' Returned quantities from D13_URI_HENKYAK are subtracted. They are summed per DATA_NO
            ' and MEI_SEQ before the join so each line matches at most one row.
            sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine("  D11_URI_HD AS H ")
            sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sql.AppendLine(" (B.DENKU_CD = '510' OR ")
            sql.AppendLine("  B.DENKU_CD = '520' OR ")
            sql.AppendLine("  B.DENKU_CD = '591') AND ")
            sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The incoming sale's own row uses OUT_IN_KBN 1, so saving it never touches the
            ' outgoing sale's row for the same DATA_NO.
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_URI ON ")
            sql.AppendLine("  D91_URI.DEN_BNR_CD = '5' AND ")
            sql.AppendLine("  D91_URI.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91_URI.DATA_NO = H.DATA_NO AND D91_URI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '1' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91_URI.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_JYU ON ")
            sql.AppendLine("  D91_JYU.DEN_BNR_CD = '4' AND ")
            ' The incoming sale inherits from the order's incoming D91 row (OUT_IN_KBN 1), not
            ' from its outgoing one.
            sql.AppendLine("  D91_JYU.OUT_IN_KBN = 1 AND ")
            sql.AppendLine("  D91_JYU.DATA_NO = H.JDATA_NO AND D91_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN_JYU ON ")
            sql.AppendLine("  HAI_TN_JYU.TAN_CD = D91_JYU.HAISO_TAN_CD AND HAI_TN_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = TK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D13_URI_HENKYAK ")
            sql.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sql.AppendLine("  ) AS HENK ON ")
            ' The match uses DATA_NO and MEI_SEQ, so returns of other lines of the same sale are
            ' not subtracted from this line.
            sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' As in the incoming order branch, only lines of item-type group 101 are listed, and
            ' lines without an item type drop out.
            sql.AppendLine("  M62.HIN_SYU_BNR = 101 AND ")

            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                If Not .chkGetIn Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")


            '********************************
            ' 発注（在庫集計品／仕入先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The key '0-…-0' differs from the pickup branch's '0-…-1' for the same HDATA_NO, so
            ' the purchase order can appear in both directions.
            sql.AppendLine(" '0' + '-' + CONVERT(varchar, H.HDATA_NO) + '-' + '0' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            sql.AppendLine(" CASE WHEN ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            sql.AppendLine(" H.HDATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.HTU_NO) AS DEN_NO, ")
            ' This branch lists purchase order lines as OUT_IN_KBN 0, labelled '返', so it is gated
            ' by chkGetOut below, unlike the pickup branch for the same purchase orders.
            sql.AppendLine(" 0 AS OUT_IN_KBN, ")
            sql.AppendLine(" '0' AS DEN_BNR_CD, ")
            sql.AppendLine(" '返' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '発注' AS DEN_SYU_NM, ")
            ' The date defaults to END_YMD, as in the incoming order and sale branches, and not to
            ' HAIT_YMD.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.END_YMD ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.END_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN 1 ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")

            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else

                ' HENK_TIME supplies the default time for a return line that has no D91 row.
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HENK_TIME ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.TAN_CD ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN TIK_TN.TAN_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN SK.EIG_TNT_CD  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''  THEN ISNULL(TIK_TN.TAN_NM,'')   ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''  THEN ISNULL(TOK_TN.TAN_NM,'')  ")
                sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            ' HENK_JOKEN supplies the default first memo for a return line that has no D91 row.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN H.HENK_JOKEN ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) = 0 THEN '' ")
            sql.AppendLine("      WHEN H.HAIT_KBN = '2000' AND ISNULL(D91.DATA_NO, 0) <> 0 THEN ISNULL(D91.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.HTU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS HAISO_NM, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.ADR1)) + ' ' + RTRIM(LTRIM(SK.ADR2))) AS HAISO_ADR, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.TELNO)) AS HAISO_TEL, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.POST_NO)) AS HAISO_POST_NO, ")
            sql.AppendLine(" H.SIRSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[仕]' + IsNull(SK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            ' The same expression as the pickup branch: ordered minus already received.
            sql.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine("  D21_HTU_HD  AS H ")
            sql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            sql.AppendLine("  B.NYUUKA_FL <> 1 AND ")
            sql.AppendLine(" (B.DENKU_CD = '010' OR ")
            sql.AppendLine("  B.DENKU_CD = '020') AND ")
            sql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91 ON ")
            sql.AppendLine("  D91.DEN_BNR_CD = '0' AND ")
            ' OUT_IN_KBN 0 separates this D91 row from the pickup row (OUT_IN_KBN 1) of the same
            ' purchase order.
            sql.AppendLine("  D91.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91.DATA_NO = H.HDATA_NO AND D91.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '3' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sql.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = SK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            sql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            sql.AppendLine("  ) AS NYUUKA ON ")
            sql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' Only lines of item-type group 101 on purchase orders with HTU_STATE 0 reach this
            ' branch.
            sql.AppendLine("  M62.HIN_SYU_BNR = 101 AND ")
            sql.AppendLine(" H.HTU_STATE = 0 AND ")

            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                ' chkGetOut gates this branch because its rows carry OUT_IN_KBN 0.
                If Not .chkGetOut Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            sql.AppendLine("UNION ")

            '********************************
            ' 仕入（在庫集計品／仕入先）
            '********************************
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" H.KAISYA_CD AS KAISYA_CD, ")
            ' The key '1-…-0' marks a purchase in the return direction, apart from the pickup key
            ' '1-…-1'.
            sql.AppendLine(" '1' + '-' + CONVERT(varchar, H.DATA_NO) + '-' + '0' AS DEN_KEY, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END AS HAI_HIKI_KBN, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '[配達・引取]' ELSE '[配達・引取以外]' END AS HAI_HIKI_KBN_NM, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' THEN '00' ELSE '01' END AS SORT_NO, ")
            ' NEW_KBN tests the purchase's own return row, which is D91 with DEN_BNR_CD '1' and
            ' OUT_IN_KBN 0.
            sql.AppendLine(" CASE WHEN ISNULL(D91_URI.DATA_NO, 0) = 0 THEN 1 ELSE 0 END AS NEW_KBN, ")
            sql.AppendLine(" H.DATA_NO AS DATA_NO, ")
            sql.AppendLine(" RTRIM(H.DEN_NO) AS DEN_NO, ")
            ' Purchase lines with OUT_IN_KBN 0 are labelled '返' and gated by chkGetOut.
            sql.AppendLine(" 0 AS OUT_IN_KBN, ")
            sql.AppendLine(" '1' AS DEN_BNR_CD, ")
            sql.AppendLine(" '返' AS OUT_IN_NM, ")
            sql.AppendLine(" H.HAIT_KBN AS HAIHEN_KBN, ")
            sql.AppendLine(" IsNull(M37.HAIHEN_NM, '') AS HAIHEN_NM, ")
            sql.AppendLine(" '仕入' AS DEN_SYU_NM, ")
            ' When neither row exists the date defaults to END_YMD. When only the purchase order's
            ' return row exists, that row's date is inherited.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.END_YMD ELSE ISNULL(D91_JYU.HAISO_YMD, '') END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_YMD, '') ")
            sql.AppendLine(" ELSE H.END_YMD END AS HAISO_YMD, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_NO, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN 1 ELSE ISNULL(D91_JYU.HAISO_SORT_NO, 1)  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_SORT_NO, 1) ")
            sql.AppendLine(" ELSE 0 END AS HAISO_SORT_NO, ")
            If FK01.gunyHAISO_SET_DEFAULT_TIME = FKDef.genmHaisoDefaultTime.None Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HENK_TIME ELSE ISNULL(D91_JYU.HAISO_TIME,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TIME,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TIME, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.TAN_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN TIK_TN.TAN_CD ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN SK.EIG_TNT_CD ELSE ISNULL(D91_JYU.HAISO_TAN_CD,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_TAN_CD,'')　 ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_CD, ")
            End If

            If FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.Nasi Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN '' ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            ElseIf FK01.gunyHAISO_SET_DEFAULT_TANTO = FKDef.genmHaisoDefaultTanto.FromDenpyo Then
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN ISNULL(DEN_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'')  END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            Else
                sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
                sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') <> ''　THEN ISNULL(TIK_TN.TAN_NM,'') ")
                sql.AppendLine("    　　　WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 AND ISNULL(TIK_TN.TAN_CD,'') = ''　THEN ISNULL(TOK_TN.TAN_NM,'') ELSE ISNULL(HAI_TN_JYU.TAN_NM,'') END) ")
                sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(HAI_TN.TAN_NM,'') ")
                sql.AppendLine(" ELSE '' END AS HAISO_TAN_RM, ")
            End If

            ' With no D91 row on either side, the first memo falls back to HAIT_JOKEN in this
            ' branch.
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN H.HAIT_JOKEN ELSE ISNULL(D91_JYU.HAISO_MEMO1, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO1, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO1, ")
            sql.AppendLine(" CASE WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) = 0 THEN ")
            sql.AppendLine("    (CASE WHEN ISNULL(D91_JYU.DATA_NO, 0) = 0 THEN  ''  ELSE ISNULL(D91_JYU.HAISO_MEMO2, '')  END) ")
            sql.AppendLine(" WHEN H.HAIT_KBN = '2000' AND ISNULL(D91_URI.DATA_NO, 0) <> 0 THEN ISNULL(D91_URI.HAISO_MEMO2, '') ")
            sql.AppendLine(" ELSE '' END AS HAISO_MEMO2, ")
            sql.AppendLine(" H.HTU_NO AS JYUHTU_NO, ")
            sql.AppendLine(" H.DEN_YMD AS DEN_YMD, ")
            sql.AppendLine(" H.START_YMD AS START_YMD, ")
            sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sql.AppendLine(" H.END_YMD AS HENK_YMD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS HAISO_NM, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.ADR1)) + ' ' + RTRIM(LTRIM(SK.ADR2))) AS HAISO_ADR, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.TELNO)) AS HAISO_TEL, ")
            sql.AppendLine(" '[仕]' + RTRIM(LTRIM(SK.POST_NO)) AS HAISO_POST_NO, ")
            sql.AppendLine(" H.SIRSK_CD AS TOKSK_CD, ")
            sql.AppendLine(" '[仕]' + (RTRIM(LTRIM(SK.SIRSK_NM1)) + ' ' + RTRIM(LTRIM(SK.SIRSK_NM2))) AS TOKSK_NM, ")
            sql.AppendLine(" '[仕]' + IsNull(SK.TELNO, '') AS TOKSK_TEL, ")
            sql.AppendLine(" H.KENMEI AS KENMEI, ")
            sql.AppendLine(" IsNull(DEN_TN.TAN_RM, '') AS TAN_RM, ")
            sql.AppendLine(" B.LINE_NO AS LINE_NO, ")
            sql.AppendLine(" B.HIN_CD AS HIN_CD, ")
            sql.AppendLine(" B.HIN_NM1 AS HIN_NM1, ")
            sql.AppendLine(" B.KIKAKU AS KIKAKU, ")
            sql.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sql.AppendLine(" IsNull(M62.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine("  D31_SIR_HD AS H ")
            sql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            sql.AppendLine(" (B.DENKU_CD = '110' OR ")
            sql.AppendLine("  B.DENKU_CD = '120') AND ")
            sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS DEN_TN ON ")
            sql.AppendLine("  DEN_TN.TAN_CD = H.TAN_CD AND DEN_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_URI ON ")
            ' D91_URI here is the purchase's own return row, under DEN_BNR_CD '1' with OUT_IN_KBN
            ' 0.
            sql.AppendLine("  D91_URI.DEN_BNR_CD = '1' AND ")
            sql.AppendLine("  D91_URI.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91_URI.DATA_NO = H.DATA_NO AND D91_URI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M37_HAIHEN AS M37 ON ")
            sql.AppendLine("  M37.HAIHEN_FL = '3' AND ")
            sql.AppendLine("  M37.HAIHEN_CD = H.HAIT_KBN AND M37.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN ON ")
            sql.AppendLine("  HAI_TN.TAN_CD = D91_URI.HAISO_TAN_CD AND HAI_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN D91_HAISO AS D91_JYU ON ")
            sql.AppendLine("  D91_JYU.DEN_BNR_CD = '0' AND ")
            ' The purchase order's return row (OUT_IN_KBN 0) is the one inherited here.
            sql.AppendLine("  D91_JYU.OUT_IN_KBN = 0 AND ")
            sql.AppendLine("  D91_JYU.DATA_NO = H.HDATA_NO AND D91_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS HAI_TN_JYU ON ")
            sql.AppendLine("  HAI_TN_JYU.TAN_CD = D91_JYU.HAISO_TAN_CD AND HAI_TN_JYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
            sql.AppendLine("  M27.TIKU_CD = H.TIKU_CD AND M27.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TIK_TN ON ")
            sql.AppendLine("  TIK_TN.TAN_CD = M27.TAN_CD AND TIK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sql.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M29_TANTO AS TOK_TN ON ")
            sql.AppendLine("  TOK_TN.TAN_CD = SK.EIG_TNT_CD AND TOK_TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            sql.AppendLine("  M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine("  M62.HIN_SYU_CD = B.HIN_SYU_CD AND M62.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine(" LEFT JOIN (")
            ' Returned purchase quantities are subtracted. For example, 8 bought and 3 returned
            ' gives 5.
            sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D33_SIR_HENKYAK ")
            sql.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sql.AppendLine("  ) AS HENK ON ")
            sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sql.AppendLine("WHERE ")
            ' Only lines whose item type has HIN_SYU_BNR = 101 reach this branch. As elsewhere, a
            ' line with no M62_HIN_SYU match is excluded.
            sql.AppendLine("  M62.HIN_SYU_BNR = 101 AND ")

            With m_Joken
                If .JigyouCd <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .chkGetHaisoOnly Then
                    sql.AppendLine(" H.HAIT_KBN = '2000' AND ")
                End If
                If Not .chkGetOut Then
                    sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
                End If
                sql.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            End With
            ' Every branch must produce the same columns in the same order, because the outer
            ' WHERE and the sort use them by name.
            sql.AppendLine(" ) AS DATA ")

            ' The outer WHERE sees the columns after every default and inherited value has been
            ' resolved, so it filters on what the user will see, not on stored values.
            sql.AppendLine("WHERE ")
            ' The period test is a string comparison on trimmed text, so kikanFr and kikanTo must
            ' use the same fixed-width format as the stored dates for the range to hold. Rows with
            ' a blank date always pass this test. A NULL date passes neither test and drops out.
            sql.AppendLine(" (RTRIM(DATA.HAISO_YMD) = '' OR ")
            ' For example, when kikanFr, kikanTo and the stored dates are all eight-character
            ' digit strings, a character-by-character comparison orders them correctly. A value of
            ' another width or format would compare incorrectly. Both bounds are inclusive.
            sql.AppendLine(" (RTRIM(DATA.HAISO_YMD) >= '" & Replace(m_Joken.kikanFr, "'", "''") & "' AND ")
            sql.AppendLine("  RTRIM(DATA.HAISO_YMD) <= '" & Replace(m_Joken.kikanTo, "'", "''") & "')) AND ")

            With m_Joken
                ' An empty HaisoTanCd adds no driver condition. The test compares against the
                ' trimmed derived code, so trailing spaces in the stored code do not matter.
                If .HaisoTanCd <> "" Then
                    ' This filters on the derived driver code, so defaults from the slip, the
                    ' district or the customer count as well as stored drivers.
                    sql.AppendLine(" RTRIM(DATA.HAISO_TAN_CD) = '" & Replace(.HaisoTanCd, "'", "''") & "' AND ")
                End If

                ' An empty HaisoNm_Like adds no name condition. The % on both sides makes this a
                ' contains match anywhere in the prefixed name.
                If .HaisoNm_Like <> "" Then
                    ' Only single quotes are escaped, so % and _ typed by the user act as LIKE
                    ' wildcards. The match runs against HAISO_NM including its '[得]' or '[仕]'
                    ' prefix.
                    sql.AppendLine(" DATA.HAISO_NM LIKE '%" & Replace(.HaisoNm_Like, "'", "''") & "%'  AND ")
                End If

                If .chkGetHaisoOnly Then
                    ' Every branch has already been limited to HAIT_KBN '2000' when this flag is
                    ' set, so this is the same rule as the Else branch: a delivery or pickup row
                    ' with no date is dropped unless SkipDeliveryDatePriority keeps it in every
                    ' period.
                    If Not .SkipDeliveryDatePriority Then
                        sql.AppendLine(" RTRIM(DATA.HAISO_YMD) <> '' AND ")
                    End If
                Else
                    If Not .SkipDeliveryDatePriority Then
                        ' Rows that are not delivery or pickup rows keep their header date and are
                        ' never dropped for a blank date. Only '2000' rows need a date once
                        ' SkipDeliveryDatePriority is off.
                        sql.AppendLine(" ( (DATA.HAIHEN_KBN = '2000' AND RTRIM(DATA.HAISO_YMD) <> '') OR DATA.HAIHEN_KBN <> '2000') AND ")
                    End If
                End If
            End With

            ' The outer query ends with the company condition, so every optional filter above can
            ' end with AND.
            sql.AppendLine(" DATA.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            '# 検索実行
            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), Deliveries, "Moto") < 0 Then
                ' On a load error, PO_ErrMsg carries this fixed text instead of the exception
                ' text.
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            ' This line is reached only when ExecuteAdapter returned a value that is not negative.
            RtnInt = Com01Rtn.C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
        & sf.GetMethod.Name()
        End Try
        Return RtnInt
    End Function

    ''' <summary>
    ''' 配送データの更新（複数）
    ''' </summary>
    Public Function Kosin_D91_HAISO(ByRef PI_List As List(Of DeliveryRow), ByRef PO_ErrMsg As String) As Integer
        ' Writes the edited delivery fields of each line to D91_HAISO. Lines with NEW_KBN 1 are
        ' inserted and all other lines are updated. Returns Ret_Normal only after Commit;
        ' otherwise returns Ret_Err with PO_ErrMsg set.
        Dim sql As New System.Text.StringBuilder
        ' Holds the result of BeginTrans and of each RunSql call, compared with the Com01Err
        ' codes.
        Dim Rtn As Com01Def.Com01Err
        ' Holds the result of Exist_D91_HAISO or Lock_D91_HAISO for the current line.
        Dim RtnChk As Integer
        Dim RtnInt As Integer = Com01Rtn.C_ERROR

        ' True only between a successful BeginTrans and the return of Commit. Finally uses it to
        ' decide whether a rollback is needed.
        Dim blnTrn As Boolean

        Try
            PO_ErrMsg = ""

            '# トランザクション開始
            Rtn = FK01.gcnnMain.BeginTrans
            ' If the transaction cannot be started, nothing is written and blnTrn stays False, so
            ' no rollback is attempted.
            If Rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans succeeded, so Finally never rolls back a transaction that
            ' was never opened.
            blnTrn = True

            ' The whole list is saved in one transaction. The first failing line stops the loop,
            ' PO_ErrMsg names it through MESSAGE, and nothing from the list is kept. An empty list
            ' commits an empty transaction and returns success.
            For i As Integer = 0 To PI_List.Count - 1
                ' NEW_KBN comes from the search: it is 1 when no D91 row existed for this key at
                ' that time.
                If PI_List(i).NEW_KBN = 1 Then
                    ' A new line may only be inserted when the check returns C_ERROR_NOTFOUND.
                    ' C_NORMAL is reported as another terminal having inserted the row since the
                    ' search; any other value is reported as a read error.
                    RtnChk = Exist_D91_HAISO(PI_List(i), PO_ErrMsg)
                    ' Exist_D91_HAISO has already cleared or set PO_ErrMsg. Each outcome below
                    ' writes its own message before leaving, so that text is never shown.
                    If RtnChk = Com01Rtn.C_NORMAL Then
                        PO_ErrMsg = PI_List(i).MESSAGE & "のデータは作業中に他の端末より同時更新されました。" & vbCrLf & "再検索して値を再設定してから更新してください。"
                        Exit Try
                    ElseIf RtnChk <> Com01Rtn.C_ERROR_NOTFOUND Then
                        PO_ErrMsg = "配送データの読込でエラーが発生しました"
                        Exit Try
                    End If

                    '# 入力内容の登録
                    sql.Length = 0
                    ' The column list and the VALUES list must stay in the same order, because
                    ' each value line fills the column at the same position.
                    sql.AppendLine("INSERT INTO D91_HAISO (")
                    sql.AppendLine(" KAISYA_CD, ")
                    sql.AppendLine(" DEN_BNR_CD, ")
                    sql.AppendLine(" DATA_NO, ")
                    sql.AppendLine(" OUT_IN_KBN, ")
                    sql.AppendLine(" HAISO_YMD, ")
                    sql.AppendLine(" HAISO_NO, ")
                    sql.AppendLine(" HAISO_SORT_NO, ")
                    sql.AppendLine(" HAISO_TIME, ")
                    sql.AppendLine(" HAISO_TAN_CD, ")
                    sql.AppendLine(" HAISO_MEMO1, ")
                    sql.AppendLine(" HAISO_MEMO2, ")
                    sql.AppendLine(" TRK_YMD, ")
                    sql.AppendLine(" MNT_YMD, ")
                    sql.AppendLine(" INPMAN ")
                    sql.AppendLine(") VALUES (")
                    '更新ヘッダー情報
                    sql.AppendLine(" '" & FK01.gstrKaiCd & "',")
                    ' DEN_BNR_CD is an Integer in DeliveryRow but is written as a quoted string,
                    ' matching the '0', '1', '4', '5' literals the query compares against.
                    sql.AppendLine(" '" & PI_List(i).DEN_BNR_CD & "',")
                    ' DATA_NO, OUT_IN_KBN, HAISO_NO and HAISO_SORT_NO are numeric and written
                    ' without quotes.
                    sql.AppendLine(" " & PI_List(i).DATA_NO & ",")
                    sql.AppendLine(" " & PI_List(i).OUT_IN_KBN & ",")
                    ' HAISO_YMD is stored as text exactly as given. The period filter compares it
                    ' as a string, so it must use the same fixed-width format as kikanFr and
                    ' kikanTo.
                    sql.AppendLine(" '" & Replace(PI_List(i).HAISO_YMD, "'", "''") & "',")
                    ' HAISO_NO and HAISO_SORT_NO are the sort keys right after HAISO_YMD and
                    ' SORT_NO in GetData, so the values saved here set the print order within a
                    ' date.
                    sql.AppendLine(" " & PI_List(i).HAISO_NO & ",")
                    sql.AppendLine(" " & PI_List(i).HAISO_SORT_NO & ",")
                    sql.AppendLine(" '" & Replace(PI_List(i).HAISO_TIME, "'", "''") & "',")
                    sql.AppendLine(" '" & Replace(PI_List(i).HAISO_TAN_CD, "'", "''") & "',")
                    ' The N prefix makes the memo literals Unicode so Japanese text is kept. The
                    ' date, time and driver fields are written without it.
                    sql.AppendLine(" N'" & Replace(PI_List(i).HAISO_MEMO1, "'", "''") & "',")
                    sql.AppendLine(" N'" & Replace(PI_List(i).HAISO_MEMO2, "'", "''") & "',")
                    ' TRK_YMD and MNT_YMD take the server's time, not the client's. Each column
                    ' calls GetSvrTime separately.
                    sql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "', ")
                    sql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "', ")
                    ' INPMAN records the session's input user from FK01.gstrInpMan, on insert here
                    ' and again on update below.
                    sql.AppendLine(" '" & FK01.gstrInpMan & "' ")

                    sql.AppendLine(") ")

                    '# 更新SQL実行
                    Rtn = FK01.gcnnMain.RunSql(sql.ToString, 0)

                    '# 実行結果確認
                    If Rtn = Com01Def.Com01Err.PrKeyErr Then
                        ' PrKeyErr means a row with the same key was inserted after the existence
                        ' check passed, by this or another terminal.
                        PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                    "(" & PI_List(i).MESSAGE & ")"
                        Exit Try
                    ElseIf Rtn = Com01Def.Com01Err.LockErr Then
                        ' LockErr is reported as another process working on the same data. Like
                        ' every failure in the loop, it ends the save, and Finally rolls back
                        ' every line written so far.
                        PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                    "(" & PI_List(i).MESSAGE & ")"
                        Exit Try
                    ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                        ' Any other result that is not Ok is reported as a generic insert failure,
                        ' still naming the line through MESSAGE.
                        PO_ErrMsg = "配送データの追加に失敗しました。" & vbCrLf & _
                                    "(" & PI_List(i).MESSAGE & ")"
                        Exit Try
                    End If
                Else
                    '# 存在確認（配送）
                    RtnChk = Exist_D91_HAISO(PI_List(i), PO_ErrMsg)
                    ' C_ERROR_NOTFOUND means the row read at search time has since been deleted.
                    ' Any value other than C_NORMAL (the row exists) stops the save.
                    If RtnChk <> Com01Rtn.C_NORMAL Then
                        If RtnChk = Com01Rtn.C_ERROR_NOTFOUND Then
                            PO_ErrMsg = PI_List(i).MESSAGE & "のデータは他の端末より削除されました。" & vbCrLf & "再検索して値を再設定してから更新してください。"
                        Else
                            PO_ErrMsg = "配送データの読込でエラーが発生しました"
                        End If
                        Exit Try
                    End If

                    '# ロック
                    RtnChk = Lock_D91_HAISO(PI_List(i), PO_ErrMsg)
                    ' Lock_D91_HAISO sets PO_ErrMsg itself, so its message is passed on unchanged
                    ' when the lock fails.
                    If RtnChk < 0 Then Exit Try

                    '# 明細データの更新
                    sql.Length = 0
                    ' The UPDATE rewrites every editable field from the list entry, whether or not
                    ' it changed. TRK_YMD is not touched, so the original registration time stays.
                    sql.AppendLine("UPDATE D91_HAISO SET ")
                    sql.AppendLine(" HAISO_YMD = '" & Replace(PI_List(i).HAISO_YMD, "'", "''") & "', ")
                    sql.AppendLine(" HAISO_NO = " & PI_List(i).HAISO_NO & ", ")
                    sql.AppendLine(" HAISO_SORT_NO = " & PI_List(i).HAISO_SORT_NO & ", ")
                    sql.AppendLine(" HAISO_TIME = '" & Replace(PI_List(i).HAISO_TIME, "'", "''") & "', ")
                    sql.AppendLine(" HAISO_TAN_CD = '" & Replace(PI_List(i).HAISO_TAN_CD, "'", "''") & "', ")
                    sql.AppendLine(" HAISO_MEMO1 = N'" & Replace(PI_List(i).HAISO_MEMO1, "'", "''") & "', ")
                    sql.AppendLine(" HAISO_MEMO2 = N'" & Replace(PI_List(i).HAISO_MEMO2, "'", "''") & "', ")
                    ' MNT_YMD is refreshed with the server time on every update.
                    sql.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
                    sql.AppendLine(" INPMAN = '" & FK01.gstrInpMan & "' ")
                    sql.AppendLine("WHERE ")
                    ' The row is matched on the same four key columns as the existence check, the
                    ' lock and the query's D91 joins.
                    sql.AppendLine(" DEN_BNR_CD = '" & PI_List(i).DEN_BNR_CD & "' AND")
                    sql.AppendLine(" DATA_NO = " & PI_List(i).DATA_NO & " AND")
                    sql.AppendLine(" OUT_IN_KBN = " & PI_List(i).OUT_IN_KBN & " AND")
                    sql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                    '# 更新SQL実行
                    Rtn = FK01.gcnnMain.RunSql(sql.ToString, 0)

                    '# 実行結果確認
                    If Rtn < Com01Def.Com01Err.Ok Then
                        ' On this path only a result below Ok stops the save. The insert path
                        ' rejects every result other than Ok.
                        PO_ErrMsg = "配送データの更新に失敗しました"
                        Exit Try
                    End If
                End If
            Next

            '# コミット
            FK01.gcnnMain.Commit()
            ' This is cleared only after Commit returns. If Commit throws, the flag is still True
            ' and the Finally block rolls back.
            blnTrn = False

            ' Success is returned only after every line was written and Commit returned without an
            ' exception.
            RtnInt = Com01Rtn.C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                        & sf.GetMethod.Name()

        Finally
            ' Rollback happens only while a transaction is open and the method has not succeeded.
            ' That covers every Exit Try after BeginTrans and any exception, including one thrown
            ' by Commit.
            If RtnInt <> Com01Rtn.C_NORMAL And blnTrn Then
                '# ロールバック
                FK01.gcnnMain.RollBack()
                blnTrn = False
            End If
        End Try
        Return RtnInt
    End Function

    ''' <summary>
    ''' 配送データの存在チェック
    ''' </summary>
    Public Function Exist_D91_HAISO(ByRef PI_List As DeliveryRow, ByRef PO_ErrMsg As String) As Integer
        ' Reads the D91_HAISO row keyed by DEN_BNR_CD, DATA_NO, OUT_IN_KBN and the company code.
        ' The DataSet is always disposed in Finally.
        Dim RtnInt As Integer = Com01Rtn.C_ERROR
        Dim Rtn As Com01Def.Com01Err
        ' The key values are Integers from DeliveryRow, so only DEN_BNR_CD and the company code
        ' are placed inside quotes.
        Dim strSql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '# 存在チェック（D91_HAISO）
            strSql = ""
            strSql += "SELECT"
            strSql += " D91.* "
            strSql += "FROM"
            strSql += " D91_HAISO AS D91 "
            strSql += "WHERE"
            ' DEN_BNR_CD is quoted while DATA_NO and OUT_IN_KBN are not, the same way the INSERT,
            ' the UPDATE and the lock statement write them.
            strSql += " D91.DEN_BNR_CD = '" & PI_List.DEN_BNR_CD & "' AND"
            strSql += " D91.DATA_NO = " & PI_List.DATA_NO & " AND"
            strSql += " D91.OUT_IN_KBN = " & PI_List.OUT_IN_KBN & " AND"
            strSql += " D91.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' A new DataSet is used for each call, so rows from an earlier check cannot be counted
            ' in this one.
            ds = New DataSet
            ' An empty table name is passed, and the result is read back by position as Tables(0).
            Rtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")

            ' Result mapping: Ok with at least one row gives C_NORMAL. Inv gives C_ERROR_NOTFOUND.
            ' Ok with no rows, any other error and an exception all leave C_ERROR.
            Select Case Rtn
                Case Com01Def.Com01Err.Ok
                    If ds.Tables(0).Rows.Count > 0 Then
                        RtnInt = Com01Rtn.C_NORMAL
                        ' Exit Try still runs Finally, which disposes ds before the return.
                        Exit Try
                    End If
                Case Com01Def.Com01Err.Inv
                    RtnInt = Com01Rtn.C_ERROR_NOTFOUND
            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
        & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
        & sf.GetMethod.Name()
        Finally
            ' Errors from Dispose are swallowed here, so they cannot replace the result that was
            ' already decided.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtnInt
    End Function

    ''' <summary>
    ''' 配送データのロック
    ''' </summary>
    Private Function Lock_D91_HAISO(ByRef PI_List As DeliveryRow, ByRef PO_ErrMsg As String) As Integer
        ' Called only from Kosin_D91_HAISO, inside its transaction, so the lock taken by WITH
        ' (UPDLOCK) lasts until that transaction commits or rolls back. The row is matched on the
        ' same four key columns as the UPDATE.
        Dim Rtn As Com01Def.Com01Err
        Dim sql As New System.Text.StringBuilder
        Dim RtnInt As Integer = Com01Rtn.C_ERROR
        Dim DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            ' UPDLOCK holds an update lock on the matched row until the surrounding transaction
            ' ends. A second terminal saving the same key waits or fails instead of updating it at
            ' the same time.
            sql.AppendLine("SELECT CNTER FROM D91_HAISO AS D91 WITH (UPDLOCK) ")
            sql.AppendLine("WHERE ")
            sql.AppendLine("D91.DEN_BNR_CD = '" & PI_List.DEN_BNR_CD & "' AND ")
            sql.AppendLine("D91.DATA_NO = " & PI_List.DATA_NO & " AND ")
            sql.AppendLine("D91.OUT_IN_KBN = " & PI_List.OUT_IN_KBN & " AND ")
            sql.AppendLine("D91.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")

            DS = New DataSet
            ' LockErr is checked first so that it gets its own message, separate from other
            ' failures.
            Rtn = FK01.gcnnMain.ExecuteAdapter(sql.ToString, DS, "")

            If Rtn = Com01Def.Com01Err.LockErr Then
                ' RtnInt stays C_ERROR, so Kosin_D91_HAISO stops and its Finally block rolls back.
                PO_ErrMsg = "他の処理で処理中のためロックできません"
            ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                ' Inv, meaning no row was found, counts as success even though no lock is held.
                ' Only LockErr and other errors stop the save.
                If Rtn = Com01Def.Com01Err.Inv Then
                    RtnInt = Com01Rtn.C_NORMAL
                Else
                    PO_ErrMsg = "ロックに失敗しました。"
                End If
            Else
                ' DS is cleared after disposing here, so the Finally block skips a second Dispose.
                DS.Dispose()
                DS = Nothing
                RtnInt = Com01Rtn.C_NORMAL
            End If


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod.ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod.Name()

        Finally
            Try
                ' This runs only when DS was not disposed on the Ok path: after LockErr, Inv,
                ' another error or an exception.
                If DS IsNot Nothing Then DS.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return RtnInt

    End Function

    ''' <summary>
    ''' Search conditions shared by the query. The string fields are quoted into SQL with single
    ''' quotes doubled.
    ''' </summary>
    Public Structure Joken

        ''' <summary>
        ''' Lower bound of the text comparison on HAISO_YMD. Set it through SetKikanFr so that
        ''' dateKikanFr stays in step.
        ''' </summary>
        Public kikanFr As String '処理期間FROM
        ''' <summary>
        ''' Upper bound of the same text comparison. It is inclusive because the query uses &lt;=.
        ''' </summary>
        Public kikanTo As String '処理期間TO(EDIT属性に指定)

        ''' <summary>
        ''' An empty string means no office filter. Initialize fills it from the login office only
        ''' when the setting asks for that.
        ''' </summary>
        Public JigyouCd As String      '事業所CD(EDIT属性に指定)
        ''' <summary>
        ''' Compared with the trimmed derived HAISO_TAN_CD. Empty means any driver.
        ''' </summary>
        Public HaisoTanCd As String    '配送担当者CD
        ''' <summary>
        ''' Matched with LIKE '%…%' against HAISO_NM, including its '[得]' or '[仕]' prefix.
        ''' </summary>
        Public HaisoNm_Like As String    '配送名 LIKE検索用文字列

        ''' <summary>
        ''' Gates every OUT_IN_KBN 0 branch, both the outgoing and the return branches.
        ''' </summary>
        Public chkGetOut As Boolean    '出を含む  CHECK属性に指定)
        ''' <summary>
        ''' Gates every OUT_IN_KBN 1 branch, both the pickup and the incoming branches.
        ''' </summary>
        Public chkGetIn As Boolean     '引を含む CHECK属性に指定)
        ''' <summary>
        ''' Adds HAIT_KBN = '2000' to every branch and to the outer date rule, so only delivery or
        ''' pickup slips are listed.
        ''' </summary>
        Public chkGetHaisoOnly As Boolean  '配達・引取のみ CHECK属性に指定)
        ''' <summary>
        ''' When True, the outer query adds no date-presence condition, so a line with a blank
        ''' delivery date is listed in every period.
        ''' </summary>
        Public SkipDeliveryDatePriority As Boolean   '配送日未確定を全ての処理期間に印字する CHECK属性に指定)
        ''' <summary>
        ''' GetData reads this flag, not the query. It inserts HAISO_TAN_CD into the sort right
        ''' after HAISO_NO.
        ''' </summary>
        Public chkKaiPage As Boolean    '配送先で改頁()

        ''' <summary>
        ''' Date form of kikanFr, kept in step by SetKikanFr. The query itself uses only the string.
        ''' </summary>
        Public dateKikanFr As Date
        ''' <summary>
        ''' Date form of kikanTo, kept in step by SetKikanTo.
        ''' </summary>
        Public dateKikanTo As Date

        Public chkHaiso As Boolean
        Public chkSyaryo As Boolean


        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            ' Only the period strings are cleared here. dateKikanFr and dateKikanTo keep their
            ' earlier values until a setter runs.
            kikanFr = ""
            kikanTo = ""
            '事業所CD
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            HaisoTanCd = ""
            HaisoNm_Like = ""
            ' By default both directions are listed and lines without a date appear in every
            ' period.
            chkGetOut = True
            chkGetIn = True
            ' False lets slips that are not delivery or pickup slips be listed as well.
            chkGetHaisoOnly = False
            SkipDeliveryDatePriority = True
            ' By default there is no page break per destination, so GetData uses the sort without
            ' HAISO_TAN_CD.
            chkKaiPage = False

            chkHaiso = True
            chkSyaryo = False

        End Sub

        ''' <summary>
        ''' Set the period through these setters so the string used in SQL and dateKikanFr stay in
        ''' step.
        ''' </summary>
        Public Sub SetKikanFr(PI_ymd As String)
            ' The raw string is what the query compares, so it must already be in the stored date
            ' format. The Date copy is for code that needs a real date.
            kikanFr = PI_ymd
            dateKikanFr = Com06.Com06_ToDate(kikanFr, False)
        End Sub

        Public Sub SetKikanTo(PI_ymd As String)
            ' The same pairing as SetKikanFr, for the upper bound of the period.
            kikanTo = PI_ymd
            dateKikanTo = Com06.Com06_ToDate(kikanTo, False)
        End Sub

    End Structure

    ''' <summary>
    ''' One line to save. DEN_BNR_CD, DATA_NO and OUT_IN_KBN together form the D91_HAISO key,
    ''' NEW_KBN picks insert or update, and MESSAGE is only used to name the line in error text.
    ''' </summary>
    Public Structure DeliveryRow
        ''' <summary>
        ''' This is an Integer, but it is written into SQL inside quotes. For example, 4 becomes
        ''' '4', which matches the query's DEN_BNR_CD literals.
        ''' </summary>
        Public DEN_BNR_CD As Integer
        ''' <summary>
        ''' 1 sends the line to the insert path. Any other value sends it to the update path, which
        ''' requires an existing row.
        ''' </summary>
        Public NEW_KBN As Integer
        ''' <summary>
        ''' The slip number from the query: JDATA_NO for orders, HDATA_NO for purchase orders, and
        ''' DATA_NO for sales and purchases.
        ''' </summary>
        Public DATA_NO As Integer
        ''' <summary>
        ''' 0 or 1. Together with DEN_BNR_CD and DATA_NO it picks which of a slip's two D91 rows is
        ''' written.
        ''' </summary>
        Public OUT_IN_KBN As Integer
        ''' <summary>
        ''' Text in the stored date format. An empty value lets the line appear in every period when
        ''' SkipDeliveryDatePriority is on.
        ''' </summary>
        Public HAISO_YMD As String
        Public HAISO_NO As Integer
        Public HAISO_SORT_NO As Integer
        ''' <summary>
        ''' Free text, written with single quotes doubled. It is empty when no time is set.
        ''' </summary>
        Public HAISO_TIME As String
        ''' <summary>
        ''' Staff code. The query finds its name in M29_TANTO through the HAI_TN join.
        ''' </summary>
        Public HAISO_TAN_CD As String
        Public HAISO_MEMO1 As String
        Public HAISO_MEMO2 As String
        Public MESSAGE As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            ' NEW_KBN 1 sends the line down the insert path.
            NEW_KBN = 1
            ' 9 is none of the codes ('0', '1', '4', '5') that GetData_Denpyo assigns.
            DEN_BNR_CD = 9
            ' 0 matches no slip, so the caller must set DATA_NO, DEN_BNR_CD and OUT_IN_KBN before
            ' the row is saved.
            DATA_NO = 0
            OUT_IN_KBN = 0
            ' An empty date is allowed, and it is how an undecided delivery date is stored.
            HAISO_YMD = ""
            ' These match the 1 the query shows for a delivery or pickup line that has no D91 row
            ' yet.
            HAISO_NO = 1
            HAISO_SORT_NO = 1
            HAISO_TIME = ""
            HAISO_TAN_CD = ""
            HAISO_MEMO1 = ""
            HAISO_MEMO2 = ""
            MESSAGE = ""
        End Sub

    End Structure

End Module
