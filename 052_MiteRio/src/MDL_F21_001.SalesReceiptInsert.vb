' Builds and runs INSERT … SELECT statements that fill the Yayoi journal work tables
' WF21_SIWAKE_URI and WF21_SIWAKE_NYK. One function reads a single sales history slip, one reads
' current deposit slips chosen by the screen's global filters, and one reads a single deposit
' history slip. Each function assembles its SQL text, inlines values through ToSqlStrLiteral or
' CStr, runs it once with gcnnMain.RunSql, and maps the result to 0, or to -255 with a message in
' PO_ErrMsg. All three read module-level state: gstrKaiCd limits every table to one company, and
' g_nUriTenkiKbn or g_nNykTenkiKbn selects which C81_YAYOI settings and sub-account rules apply.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports VBReport.Document
Imports VBReport.CellReport

Partial Module MDL_F21_001

#Region "メイン処理"

    '''==============================================================================
    ''' <summary>
    ''' 売上履歴から弥生仕訳ワーク(売上)を作成する
    ''' </summary>
    ''' <returns> 
    ''' = 0    : 正常
    ''' = -255 : エラー
    ''' </returns>
    '''==============================================================================
    Private Function Insert_WF21_SIWAKE_URI_Aka(PI_DataNo As Integer, PI_MntYmd As String, PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional PI_MntYmd_Del As String = "") As Integer

        ' The whole INSERT … SELECT is assembled here and executed in a single call, so rows are
        ' copied inside the database and never read into the program.
        Dim wkSQL As New StringBuilder         'SQL格納StringBuilder

        ' The result starts at -255, so every Exit Function after a RunSql error and every caught
        ' exception return the error code. Only a run that reaches the end of the Try returns 0.
        Insert_WF21_SIWAKE_URI_Aka = -255

        Try

            ' Cleared first, so a caller that reuses its string variable sees no earlier message
            ' when 0 is returned.
            PO_ErrMsg = ""

            'WF21_SIWAKE_URI作成
            wkSQL.Length = 0
            wkSQL.AppendLine("INSERT INTO WF21_SIWAKE_URI (")
            wkSQL.AppendLine(" DATA_KBN, ")
            wkSQL.AppendLine(" DATA_NO, ")
            wkSQL.AppendLine(" MEI_SEQ, ")
            wkSQL.AppendLine(" LINE_NO, ")
            wkSQL.AppendLine(" DEN_YMD, ")
            wkSQL.AppendLine(" DEN_NO, ")
            wkSQL.AppendLine(" TOKSK_CD, ")
            wkSQL.AppendLine(" TAX_PROC_FL, ")
            wkSQL.AppendLine(" M32_YAYOI_HJO, ")
            wkSQL.AppendLine(" M28_YAYOI_BMN, ")
            wkSQL.AppendLine(" TEKI_NM1, ")
            wkSQL.AppendLine(" TEKI_NM2, ")
            wkSQL.AppendLine(" KEIJO_FL, ")
            wkSQL.AppendLine(" TENSO_FL, ")
            wkSQL.AppendLine(" LOG_FL, ")
            wkSQL.AppendLine(" MNT_YMD, ")
            wkSQL.AppendLine(" DENKU_CD, ")
            wkSQL.AppendLine(" DENKU_RM, ")
            wkSQL.AppendLine(" ZEIDEN_FL, ")
            wkSQL.AppendLine(" GENKAKE_FL, ")
            wkSQL.AppendLine(" SUR_FUGO, ")
            wkSQL.AppendLine(" TANKA_FUGO, ")
            wkSQL.AppendLine(" KNG_FUGO, ")
            wkSQL.AppendLine(" KAZEI_CD, ")
            wkSQL.AppendLine(" ZEIRIT, ")
            wkSQL.AppendLine(" KIN, ")
            wkSQL.AppendLine(" ZEIOFF, ")
            wkSQL.AppendLine(" ZEI, ")
            wkSQL.AppendLine(" IKKATUZEI,")
            wkSQL.AppendLine(" KARI_KMK, ")
            wkSQL.AppendLine(" KASI_KMK ")
            wkSQL.AppendLine(" , KASI_HJO ")
            wkSQL.AppendLine(") ")
            wkSQL.AppendLine("SELECT ")
            ' The data class is inlined as a literal, with CStr of the enum giving its numeric
            ' value. Every inserted row therefore carries the caller's class rather than a value
            ' taken from the log tables.
            wkSQL.AppendLine(" " & CStr(PI_DataKbn) & " AS DATA_KBN, ")
            wkSQL.AppendLine(" UHL.DATA_NO, ")
            wkSQL.AppendLine(" UBL.MEI_SEQ, ")
            wkSQL.AppendLine(" UBL.LINE_NO, ")
            wkSQL.AppendLine(" UHL.DEN_YMD, ")
            wkSQL.AppendLine(" UHL.DEN_NO, ")
            wkSQL.AppendLine(" UHL.TOKSK_CD, ")
            wkSQL.AppendLine(" UHL.TAX_PROC_FL, ")
            wkSQL.AppendLine(" TK.YAYOI_HJO AS M32_YAYOI_HJO, ")
            wkSQL.AppendLine(" BK.YAYOI_BMN AS M28_YAYOI_BMN, ")
            wkSQL.AppendLine(" UHL.TEKI_NM1, ")
            wkSQL.AppendLine(" UHL.TEKI_NM2, ")
            wkSQL.AppendLine(" UHL.KEIJO_FL, ")
            ' For the delete class, TENSO_FL is forced to Henko, LOG_FL to Delete and MNT_YMD to
            ' PI_MntYmd_Del, while the slip is still found by PI_MntYmd in the WHERE. For any
            ' other class these three columns are copied from the header log unchanged.
            ' PI_MntYmd_Del is read only in this branch.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                wkSQL.AppendLine(" " & CStr(FKDef.genmTensoFl.Henko) & " AS TENSO_FL, ")
                wkSQL.AppendLine(" " & CStr(FKDef.genmLogKbn.Delete) & " AS LOG_FL, ")
                wkSQL.AppendLine(" " & ToSqlStrLiteral(PI_MntYmd_Del) & " AS MNT_YMD, ")
            Else
                wkSQL.AppendLine(" UHL.TENSO_FL, ")
                wkSQL.AppendLine(" UHL.LOG_FL, ")
                wkSQL.AppendLine(" UHL.MNT_YMD, ")
            End If
            wkSQL.AppendLine(" UBL.DENKU_CD, ")
            wkSQL.AppendLine(" DK.DENKU_RM, ")
            wkSQL.AppendLine(" DK.ZEIDEN_FL, ")
            wkSQL.AppendLine(" DK.GENKAKE_FL, ")
            wkSQL.AppendLine(" DK.SUR_FUGO, ")
            wkSQL.AppendLine(" DK.TANKA_FUGO, ")
            wkSQL.AppendLine(" DK.KNG_FUGO, ")
            wkSQL.AppendLine(" UBL.KAZEI_CD, ")
            wkSQL.AppendLine(" UBL.ZEIRIT, ")
            wkSQL.AppendLine(" UBL.KIN, ")
            wkSQL.AppendLine(" UBL.ZEIOFF, ")
            wkSQL.AppendLine(" UBL.ZEI, ")
            wkSQL.AppendLine(" UBL.IKKATUZEI, ")
            wkSQL.AppendLine(" YSM.KARI_KMK, ")
            wkSQL.AppendLine("/*  貸方科目 */")
            wkSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' Credit account rule. For slip classes '510' and '520', the product-type account from
            ' M62_HIN_SYU is used when it is neither NULL nor blank. Every other class, and a
            ' 510/520 line with no product-type account, takes KASI_KMK from the Yayoi setting.
            wkSQL.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ")
            wkSQL.AppendLine("   (CASE WHEN ISNULL(HNS.YAYOI_KASI_KMK, '') <> '' THEN HNS.YAYOI_KASI_KMK ELSE YSM.KASI_KMK END ) ")
            wkSQL.AppendLine(" ELSE YSM.KASI_KMK END ) AS KASI_KMK, ")
            wkSQL.AppendLine("/*  貸方補助 */")
            wkSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            wkSQL.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ")
            ' g_nUriTenkiKbn is read while the SQL text is built, and it changes the credit
            ' sub-account rule for 510/520 lines. Under Denpyo and ToriskGrp the order is: the
            ' product-type sub-account, then the customer's Yayoi sub-code when KASI_HJO_FL is 1,
            ' then KASI_HJO or blank. Under any other mode only the product-type sub-account or
            ' blank is used. Example: a 510 line with a blank product sub-account and the flag at
            ' 1 gets TK.YAYOI_HJO under Denpyo but '' under other modes.
            Select Case g_nUriTenkiKbn
                Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                    wkSQL.AppendLine("   (CASE ")
                    wkSQL.AppendLine("         WHEN ISNULL(HNS.YAYOI_KASI_HJO, '') <> '' THEN HNS.YAYOI_KASI_HJO  ")
                    wkSQL.AppendLine("         WHEN ISNULL(YSM.KASI_HJO_FL, 0) = 1 THEN TK.YAYOI_HJO ")
                    wkSQL.AppendLine("         ELSE ISNULL(YSM.KASI_HJO, '') ")
                    wkSQL.AppendLine("         END ) ")
                Case Else
                    wkSQL.AppendLine("     (CASE WHEN ISNULL(HNS.YAYOI_KASI_HJO, '') <> '' THEN HNS.YAYOI_KASI_HJO ELSE '' END ) ")
            End Select
            ' These two WHEN branches belong to the outer CASE, so they apply only to slip classes
            ' other than 510/520. With KASI_HJO_FL = 1 such a line gets the customer's Yayoi
            ' sub-code. With the flag at 0 or NULL it gets KASI_HJO, or '' when that is NULL.
            wkSQL.AppendLine(" WHEN ISNULL(YSM.KASI_HJO_FL, 0) = 1 THEN TK.YAYOI_HJO ")
            wkSQL.AppendLine(" ELSE ISNULL(YSM.KASI_HJO, '') ")
            wkSQL.AppendLine(" END ) AS KASI_HJO ")
            wkSQL.AppendLine("FROM ")
            ' All joins are LEFT JOINs, but the WHERE tests DK.SIWAKE_FL and YSM.TENKI_KBN. A
            ' detail line with no matching slip class or Yayoi setting therefore drops out, as it
            ' would with an inner join, and so does a header with no detail line. A missing
            ' customer, department or product type only leaves the related columns NULL.
            wkSQL.AppendLine(" DR11_URI_HD_LOG AS UHL ")
            wkSQL.AppendLine(" LEFT JOIN DR12_URI_BD_LOG AS UBL ON ")
            ' Header and detail logs are paired on both DATA_NO and MNT_YMD, so only detail rows
            ' saved in the same maintenance as the chosen header are copied.
            wkSQL.AppendLine("  (UHL.DATA_NO = UBL.DATA_NO AND ")
            wkSQL.AppendLine("   UHL.MNT_YMD = UBL.MNT_YMD AND ")
            wkSQL.AppendLine("   UBL.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            wkSQL.AppendLine("  (UBL.DENKU_CD = DK.DENKU_CD AND ")
            wkSQL.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine(" LEFT JOIN C81_YAYOI AS YSM ON ")
            wkSQL.AppendLine("  (DK.DENKU_CD = YSM.DENKU_CD AND ")
            wkSQL.AppendLine("   YSM.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            wkSQL.AppendLine("  (UHL.TOKSK_CD = TK.TOKSK_CD AND ")
            wkSQL.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ")
            wkSQL.AppendLine("  (UHL.BUKA_CD = BK.BUKA_CD AND ")
            wkSQL.AppendLine("   BK.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            wkSQL.AppendLine("  (HNS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ")
            wkSQL.AppendLine("   HNS.KAISYA_CD = '" & gstrKaiCd & "') ")
            wkSQL.AppendLine("WHERE ")
            ' Only slip classes flagged for journal output produce rows. The slip version is fixed
            ' by the pair PI_DataNo and PI_MntYmd, and only settings for the current sales mode
            ' are joined.
            wkSQL.AppendLine(" DK.SIWAKE_FL = " & CStr(FKDef.genmSiwakeFl.Ari) & " AND ")
            wkSQL.AppendLine(" UHL.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            wkSQL.AppendLine(" UHL.MNT_YMD = " & ToSqlStrLiteral(PI_MntYmd) & " AND ")
            wkSQL.AppendLine(" YSM.TENKI_KBN = " & CStr(g_nUriTenkiKbn) & " AND ")
            ' The company condition stays last because every earlier condition ends with AND. Any
            ' new filter must be inserted before it.
            wkSQL.AppendLine(" UHL.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The RunSql result code is mapped here. A primary-key clash and a lock conflict each
            ' get a message naming the sales work table, and any other non-zero code gets a
            ' general failure message; all three leave -255. A zero code matches no case and falls
            ' through to success.
            Select Case gcnnMain.RunSql(wkSQL.ToString, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(売上))"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(売上))"
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の追加に失敗しました。"
                    Exit Function
            End Select

            ' The inserted row count is not examined, so a slip whose lines all fail the filters
            ' still returns 0.
            Insert_WF21_SIWAKE_URI_Aka = 0

        Catch ex As Exception
            ' A StackTrace created inside the Catch has this function as frame 0. The message
            ' therefore gives the exception text followed by the module type and this function's
            ' name. The exception is not rethrown, so the caller learns of it only through -255
            ' and PO_ErrMsg.
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf &
                        vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

    End Function


    '''==============================================================================
    ''' <summary>
    ''' 入金データから弥生仕訳ワーク(入金)を作成する
    ''' </summary>
    ''' <returns> 
    ''' = 0    : 正常
    ''' = -255 : エラー
    ''' </returns>
    '''==============================================================================
    Private Function Insert_WF21_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer

        Dim wkSQL As String             'SQL格納
        ' Same result rule as the sales function: -255 until the insert succeeds.
        Insert_WF21_SIWAKE_NYK_Kuro = -255

        Try

            PO_ErrMsg = ""

            'WF21_SIWAKE_NYK作成
            wkSQL = ""
            wkSQL &= "INSERT INTO WF21_SIWAKE_NYK ("
            wkSQL &= " DATA_KBN, "
            wkSQL &= " DATA_NO, "
            wkSQL &= " MEI_SEQ,"
            wkSQL &= " LINE_NO, "
            wkSQL &= " DEN_YMD, "
            wkSQL &= " DEN_NO, "
            wkSQL &= " TOKSK_CD, "
            wkSQL &= " M32_YAYOI_HJO, "
            wkSQL &= " M28_YAYOI_BMN, "
            wkSQL &= " TEKI_NM1, "
            wkSQL &= " TEKI_NM2, "
            wkSQL &= " TENSO_FL, "
            wkSQL &= " LOG_FL, "
            wkSQL &= " MNT_YMD, "
            wkSQL &= " DENKU_CD, "
            wkSQL &= " DENKU_RM, "
            wkSQL &= " KNG_FUGO, "
            wkSQL &= " M24_YAYOI_HJO, "
            wkSQL &= " TEG_NO, "
            wkSQL &= " TEG_YMD, "
            wkSQL &= " KIN, "
            wkSQL &= " ZEIOFF, "
            wkSQL &= " ZEI, "
            wkSQL &= " KARI_KMK, "
            wkSQL &= " KASI_KMK "
            wkSQL &= ") "
            wkSQL &= "SELECT "
            ' These rows come from the live deposit tables, so every row is stamped with the Tenki
            ' class, and LOG_FL is fixed to None a few columns below.
            wkSQL &= " " & CStr(enmDataKbn.Tenki) & " AS DATA_KBN, "
            wkSQL &= " NH.DATA_NO, "
            wkSQL &= " NB.MEI_SEQ,"
            wkSQL &= " NB.LINE_NO, "
            wkSQL &= " NH.DEN_YMD, "
            wkSQL &= " NH.DEN_NO, "
            wkSQL &= " NH.TOKSK_CD, "
            wkSQL &= " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            wkSQL &= " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            wkSQL &= " NH.TEKI_NM1, "
            wkSQL &= " NH.TEKI_NM2, "
            wkSQL &= " NH.TENSO_FL, "
            wkSQL &= " " & CStr(FKDef.genmLogKbn.None) & " AS LOG_FL, "
            wkSQL &= " NH.MNT_YMD, "
            wkSQL &= " NB.DENKU_CD, "
            wkSQL &= " DK.DENKU_RM, "
            wkSQL &= " DK.KNG_FUGO, "
            ' With no matching bank account, the account sub-code becomes '' instead of NULL.
            wkSQL &= " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            wkSQL &= " NB.TEG_NO, "
            wkSQL &= " NB.TEG_YMD, "
            wkSQL &= " NB.KIN, "
            wkSQL &= " NB.ZEIOFF, "
            wkSQL &= " NB.ZEI, "
            ' Debit account rule. When KARI_BUN_FL is 1, the account type decides: Toza gives
            ' KARI_BUN_KMK1 and Futu gives KARI_BUN_KMK2. Any other type, or no account row (KZ
            ' NULL), falls back to KARI_KMK. When the flag is anything but 1, KARI_KMK is used.
            ' Example: flag 1 with an account of type Futu gives KARI_BUN_KMK2.
            wkSQL &= " CASE YSM.KARI_BUN_FL "
            wkSQL &= "  WHEN 1 THEN "
            wkSQL &= "   CASE KZ.KOZA_SYU "
            wkSQL &= "    WHEN " & CStr(FKDef.genmKozaSyu.Toza) & " THEN YSM.KARI_BUN_KMK1 "
            wkSQL &= "    WHEN " & CStr(FKDef.genmKozaSyu.Futu) & " THEN YSM.KARI_BUN_KMK2 "
            wkSQL &= "    ELSE YSM.KARI_KMK "
            wkSQL &= "   END "
            wkSQL &= "  ELSE YSM.KARI_KMK "
            wkSQL &= " END AS KARI_KMK, "
            wkSQL &= " YSM.KASI_KMK "
            wkSQL &= "FROM "
            ' These are inner joins, so a deposit line is copied only if its slip class, Yayoi
            ' setting, customer and department all exist for its company. Only the bank account is
            ' optional.
            wkSQL &= " D71_NYUKN_HD AS NH "
            wkSQL &= " INNER JOIN D72_NYUKN_BD AS NB ON "
            wkSQL &= "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            wkSQL &= "   NH.DATA_NO = NB.DATA_NO) "
            wkSQL &= " INNER JOIN C06_DENKU AS DK ON "
            wkSQL &= "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            wkSQL &= "   NB.DENKU_CD = DK.DENKU_CD) "
            wkSQL &= " INNER JOIN C81_YAYOI AS YSM ON "
            wkSQL &= "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            wkSQL &= "   DK.DENKU_CD = YSM.DENKU_CD) "
            wkSQL &= " INNER JOIN M32_TOKSK AS TK ON "
            wkSQL &= "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            wkSQL &= "   NH.TOKSK_CD = TK.TOKSK_CD) "
            wkSQL &= " INNER JOIN M28_BUKA AS BK ON "
            wkSQL &= "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            wkSQL &= "   NH.BUKA_CD = BK.BUKA_CD) "
            wkSQL &= " LEFT JOIN M24_KOZA AS KZ ON "
            wkSQL &= "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            wkSQL &= "   NB.KOZA_CD = KZ.KOZA_CD) "
            wkSQL &= "WHERE "
            wkSQL &= " DK.SIWAKE_FL = " & CStr(FKDef.genmSiwakeFl.Ari) & " AND "
            ' Customers whose Yayoi sub-code equals this fixed literal are excluded. A NULL
            ' sub-code also fails the <> test under SQL comparison rules, so those customers are
            ' excluded as well.
            wkSQL &= " TK.YAYOI_HJO <> '------------------------' AND "
            ' When g_nOutKbn is Sumi, only slips already flagged Sumi are taken. Otherwise only
            ' slips with another TENSO_FL value are taken, and a NULL flag passes neither test.
            If g_nOutKbn = genmOutKbn.Sumi Then
                wkSQL &= " NH.TENSO_FL = " & CStr(FKDef.genmTensoFl.Sumi) & " AND "
            Else
                wkSQL &= " NH.TENSO_FL <> " & CStr(FKDef.genmTensoFl.Sumi) & " AND "
            End If
            ' When g_nSyutuKjn is 0, slips are filtered by slip date, and each bound applies only
            ' when it is not blank, so two blank bounds copy every date. Any other value filters
            ' by closing date, matching Com06_DDto99 of the from-date; a blank from-date then
            ' leaves no date filter at all.
            If g_nSyutuKjn = 0 Then
                If g_sDenYmdFr.Trim <> "" Then
                    wkSQL &= " NH.DEN_YMD >= " & ToSqlStrLiteral(g_sDenYmdFr) & " AND "
                End If
                If g_sDenYmdTo.Trim <> "" Then
                    wkSQL &= " NH.DEN_YMD <= " & ToSqlStrLiteral(g_sDenYmdTo) & " AND "
                End If
            Else
                If g_sDenYmdFr.Trim <> "" Then
                    wkSQL &= " NH.SIME_YMD = " & ToSqlStrLiteral(Com06_DDto99(g_sDenYmdFr)) & " AND "
                End If
            End If
            ' Only Yayoi settings for the deposit mode in g_nNykTenkiKbn are joined, so the screen
            ' must set that field before this runs.
            wkSQL &= " YSM.TENKI_KBN = " & CStr(g_nNykTenkiKbn) & " AND "
            wkSQL &= " NH.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Same result-code mapping as the sales insert, but the messages name the deposit work
            ' table.
            Select Case gcnnMain.RunSql(wkSQL, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(入金))"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(入金))"
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の追加に失敗しました。"
                    Exit Function
            End Select

            Insert_WF21_SIWAKE_NYK_Kuro = 0

        Catch ex As Exception
            ' Same error report as above: the exception text, then this module's type and this
            ' function's name.
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf &
                        vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

    End Function

    '''==============================================================================
    ''' <summary>
    ''' 入金履歴から弥生仕訳ワーク(入金)を作成する
    ''' </summary>
    ''' <returns> 
    ''' = 0    : 正常
    ''' = -255 : エラー
    ''' </returns>
    '''==============================================================================
    Private Function Insert_WF21_SIWAKE_NYK_Aka(PI_DataNo As Integer, PI_MntYmd As String, PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, Optional PI_MntYmd_Del As String = "") As Integer

        Dim wkSQL As String             'SQL格納
        ' The same -255 default applies until the history insert succeeds.
        Insert_WF21_SIWAKE_NYK_Aka = -255

        Try

            PO_ErrMsg = ""

            'WF21_SIWAKE_NYK作成
            wkSQL = ""
            wkSQL &= "INSERT INTO WF21_SIWAKE_NYK ("
            wkSQL &= " DATA_KBN, "
            wkSQL &= " DATA_NO, "
            wkSQL &= " MEI_SEQ,"
            wkSQL &= " LINE_NO, "
            wkSQL &= " DEN_YMD, "
            wkSQL &= " DEN_NO, "
            wkSQL &= " TOKSK_CD, "
            wkSQL &= " M32_YAYOI_HJO, "
            wkSQL &= " M28_YAYOI_BMN, "
            wkSQL &= " TEKI_NM1, "
            wkSQL &= " TEKI_NM2, "
            wkSQL &= " TENSO_FL, "
            wkSQL &= " LOG_FL, "
            wkSQL &= " MNT_YMD, "
            wkSQL &= " DENKU_CD, "
            wkSQL &= " DENKU_RM, "
            wkSQL &= " KNG_FUGO, "
            wkSQL &= " M24_YAYOI_HJO, "
            wkSQL &= " TEG_NO, "
            wkSQL &= " TEG_YMD, "
            wkSQL &= " KIN, "
            wkSQL &= " ZEIOFF, "
            wkSQL &= " ZEI, "
            wkSQL &= " KARI_KMK, "
            wkSQL &= " KASI_KMK "
            wkSQL &= ") "
            wkSQL &= "SELECT "
            ' The caller's data class is inlined as its numeric value, as in the sales history
            ' insert.
            wkSQL &= " " & CStr(PI_DataKbn) & " AS DATA_KBN, "
            wkSQL &= " NHL.DATA_NO, "
            wkSQL &= " NBL.MEI_SEQ,"
            wkSQL &= " NBL.LINE_NO, "
            wkSQL &= " NHL.DEN_YMD, "
            wkSQL &= " NHL.DEN_NO, "
            wkSQL &= " NHL.TOKSK_CD, "
            wkSQL &= " TK.YAYOI_HJO AS M32_YAYOI_HJO, "
            wkSQL &= " BK.YAYOI_BMN AS M28_YAYOI_BMN, "
            wkSQL &= " NHL.TEKI_NM1, "
            wkSQL &= " NHL.TEKI_NM2, "
            ' Same override as the sales history insert: the delete class replaces the transfer
            ' flag, log flag and maintenance date. Otherwise they are copied from the deposit
            ' header log.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                wkSQL &= " " & CStr(FKDef.genmTensoFl.Henko) & " AS TENSO_FL, "
                wkSQL &= " " & CStr(FKDef.genmLogKbn.Delete) & " AS LOG_FL, "
                wkSQL &= " " & ToSqlStrLiteral(PI_MntYmd_Del) & " AS MNT_YMD, "
            Else
                wkSQL &= " NHL.TENSO_FL, "
                wkSQL &= " NHL.LOG_FL, "
                wkSQL &= " NHL.MNT_YMD, "
            End If
            wkSQL &= " NBL.DENKU_CD, "
            wkSQL &= " DK.DENKU_RM, "
            wkSQL &= " DK.KNG_FUGO, "
            wkSQL &= " ISNULL(KZ.YAYOI_HJO, '') AS M24_YAYOI_HJO, "
            wkSQL &= " NBL.TEG_NO, "
            wkSQL &= " NBL.TEG_YMD, "
            wkSQL &= " NBL.KIN, "
            wkSQL &= " NBL.ZEIOFF, "
            wkSQL &= " NBL.ZEI, "
            wkSQL &= " CASE YSM.KARI_BUN_FL "
            wkSQL &= "  WHEN 1 THEN "
            wkSQL &= "   CASE KZ.KOZA_SYU "
            wkSQL &= "    WHEN " & CStr(FKDef.genmKozaSyu.Toza) & " THEN YSM.KARI_BUN_KMK1 "
            wkSQL &= "    WHEN " & CStr(FKDef.genmKozaSyu.Futu) & " THEN YSM.KARI_BUN_KMK2 "
            wkSQL &= "    ELSE YSM.KARI_KMK "
            wkSQL &= "   END "
            wkSQL &= "  ELSE YSM.KARI_KMK "
            wkSQL &= " END AS KARI_KMK, "
            wkSQL &= " YSM.KASI_KMK "
            wkSQL &= "FROM "
            wkSQL &= " DR71_NYUKN_HD_LOG AS NHL "
            ' Detail logs are matched on company, DATA_NO and MNT_YMD, so lines from other
            ' maintenances of the same slip are not mixed in. Unlike the sales history insert,
            ' these are inner joins, so every master except the bank account must exist.
            wkSQL &= " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            wkSQL &= "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            wkSQL &= "   NHL.DATA_NO = NBL.DATA_NO AND "
            wkSQL &= "   NHL.MNT_YMD = NBL.MNT_YMD) "
            wkSQL &= " INNER JOIN C06_DENKU AS DK ON "
            wkSQL &= "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            wkSQL &= "   NBL.DENKU_CD = DK.DENKU_CD) "
            wkSQL &= " INNER JOIN C81_YAYOI AS YSM ON "
            wkSQL &= "  (DK.KAISYA_CD = YSM.KAISYA_CD AND "
            wkSQL &= "   DK.DENKU_CD = YSM.DENKU_CD) "
            wkSQL &= " INNER JOIN M32_TOKSK AS TK ON "
            wkSQL &= "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            wkSQL &= "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            wkSQL &= " INNER JOIN M28_BUKA AS BK ON "
            wkSQL &= "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            wkSQL &= "   NHL.BUKA_CD = BK.BUKA_CD) "
            wkSQL &= " LEFT JOIN M24_KOZA AS KZ ON "
            wkSQL &= "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            wkSQL &= "   NBL.KOZA_CD = KZ.KOZA_CD) "
            wkSQL &= "WHERE "
            wkSQL &= " DK.SIWAKE_FL = " & CStr(FKDef.genmSiwakeFl.Ari) & " AND "
            ' The deposit history slip is identified by the pair PI_DataNo and PI_MntYmd. Unlike
            ' the live-deposit insert, no transfer, date or customer sub-code filter is applied.
            wkSQL &= " NHL.DATA_NO = " & CStr(PI_DataNo) & " AND "
            wkSQL &= " NHL.MNT_YMD = " & ToSqlStrLiteral(PI_MntYmd) & " AND "
            wkSQL &= " YSM.TENKI_KBN = " & CStr(g_nNykTenkiKbn) & " AND "
            wkSQL &= " NHL.KAISYA_CD = '" & gstrKaiCd & "' "
            ' Same result-code mapping as the live deposit insert. A zero code falls through to
            ' the success assignment.
            Select Case gcnnMain.RunSql(wkSQL, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(入金))"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(弥生仕訳ワーク(入金))"
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "弥生仕訳ワーク(入金)の追加に失敗しました。"
                    Exit Function
            End Select

            Insert_WF21_SIWAKE_NYK_Aka = 0

        Catch ex As Exception
            ' The error message again names this function through frame 0 of a new stack trace.
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf &
                        vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name

        End Try

    End Function

    '''==============================================================================
    ''' <summary>
    ''' 文字列をSQLの文字列リテラルに変換する
    ''' </summary>
    '''==============================================================================
    Private Function ToSqlStrLiteral(PI_Value As String) As String
        ' Nothing is treated as an empty string. Each single quote is then doubled and the value
        ' wrapped in quotes, so ab'c becomes 'ab''c' and can be inlined in the SQL text as one
        ' literal.
        If PI_Value Is Nothing Then PI_Value = ""
        Return "'" & PI_Value.Replace("'", "''") & "'"
    End Function
#End Region

#Region "プロパティ群"

    ''' <summary>Ｆ２１弥生仕訳帳(入金)仕訳方法(1:単票 2:取引先グループ)</summary>
    Public g_nNykTenkiKbn As genmTenkiKbn
#End Region

End Module
