' Copies accounting journal work rows into WF23_SIWAKE_URI (sales) and WF23_SIWAKE_NYK (payments),
' each by building one INSERT ... SELECT statement as text and running it through gcnnMain.RunSql.
' The red-entry functions read the header/body log tables for a single data number and MNT_YMD.
' The black-entry payment function reads the live payment tables and filters them with the
' module-level output settings. Every function depends on shared state that must be set before the
' call: gstrKaiCd, the TENKI_KBN selectors, and, for the black entry, g_nOutKbn, g_nSyutuKjn and
' the date range strings. Each function returns 0 on success, or a nonzero value with a message in
' PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text
Imports VBReport.Report

Partial Module MDL_F23_001

    '未作成分,作成済み分　2011/12/07

    '出力指定(伝票日付)開始
    '出力指定(伝票日付)終了

    '出力条件

    '売上額計算用
    ''' <summary>
    ''' Only C83 rows whose TENKI_KBN equals this value (sales or payment respectively) produce work
    ''' rows. A value with no matching C83 rows inserts nothing, and the function still returns 0.
    ''' </summary>
    Public g_nNykTenkiKbn As genmTenkiKbn

#Region "処理預かり"

    ''' <summary>
    ''' 処理預かりより,奉行仕訳ワーク(売上)に追加する　赤処理分
    ''' </summary>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PI_MntYmd">異動年月日</param>
    ''' <param name="PI_DataKbn">データ区分</param>
    ''' <param name="PO_ErrMsg">PO Error message</param>
    ''' <param name="PI_MntYmd_Del">異動年月日</param>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function Insert_WF23_SIWAKE_URI_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String,
                                                ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String,
                                                Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' The return value starts at -255, and every exit before the success assignment leaves it
        ' there. So a RunSql error code and an exception both reach the caller as -255, with
        ' PO_ErrMsg telling them apart.
        Insert_WF23_SIWAKE_URI_Aka = -255
        '予期せぬエラーを示す
        Try
            ' The message is cleared first, so a successful call always hands back an empty
            ' PO_ErrMsg even if the caller passed in old text.
            PO_ErrMsg = ""
            Dim iRetCD As Com01Def.Com01Err

            Dim SQL_TXT As New StringBuilder

            SQL_TXT.Length = 0
            SQL_TXT.AppendLine("INSERT INTO WF23_SIWAKE_URI (")
            SQL_TXT.AppendLine(" DATA_KBN, ")
            SQL_TXT.AppendLine(" DATA_NO, ")
            SQL_TXT.AppendLine(" MEI_SEQ, ")
            SQL_TXT.AppendLine(" LINE_NO, ")
            SQL_TXT.AppendLine(" DEN_YMD, ")
            SQL_TXT.AppendLine(" DEN_NO, ")
            SQL_TXT.AppendLine(" TOKSK_CD, ")
            SQL_TXT.AppendLine(" TAX_PROC_FL, ")
            SQL_TXT.AppendLine(" M32_TOKSK_RM, ")
            SQL_TXT.AppendLine(" M32_BUGYO_TORISK, ")
            SQL_TXT.AppendLine(" M28_BUGYO_BMN, ")
            SQL_TXT.AppendLine(" TEKI_NM1, ")
            SQL_TXT.AppendLine(" TEKI_NM2, ")
            SQL_TXT.AppendLine(" KEIJO_FL, ")
            SQL_TXT.AppendLine(" TENSO_FL, ")
            SQL_TXT.AppendLine(" LOG_FL, ")
            SQL_TXT.AppendLine(" MNT_YMD, ")
            SQL_TXT.AppendLine(" DENKU_CD, ")
            SQL_TXT.AppendLine(" DENKU_RM, ")
            SQL_TXT.AppendLine(" ZEIDEN_FL, ")
            SQL_TXT.AppendLine(" GENKAKE_FL, ")
            SQL_TXT.AppendLine(" SUR_FUGO, ")
            SQL_TXT.AppendLine(" TANKA_FUGO, ")
            SQL_TXT.AppendLine(" KNG_FUGO, ")
            SQL_TXT.AppendLine(" KAZEI_CD, ")
            SQL_TXT.AppendLine(" ZEIRIT, ")
            SQL_TXT.AppendLine(" BUGYO_I_ZEIKBN, ")
            SQL_TXT.AppendLine(" KIN, ")
            SQL_TXT.AppendLine(" ZEIOFF, ")
            SQL_TXT.AppendLine(" ZEI, ")
            SQL_TXT.AppendLine(" IKKATUZEI, ")
            SQL_TXT.AppendLine(" KARI_KMK, ")
            SQL_TXT.AppendLine(" KASI_KMK ")
            SQL_TXT.AppendLine(" , KASI_HJO ")
            SQL_TXT.AppendLine(") ")
            SQL_TXT.AppendLine("SELECT ")
            ' The enum's numeric value is embedded as a literal constant. Every inserted row
            ' therefore carries the caller's PI_DataKbn, not a value read from the log tables.
            SQL_TXT.AppendLine(" " & CInt(PI_DataKbn) & " AS DATA_KBN, ")
            SQL_TXT.AppendLine(" UHL.DATA_NO, ")
            SQL_TXT.AppendLine(" UBL.MEI_SEQ, ")
            SQL_TXT.AppendLine(" UBL.LINE_NO, ")
            SQL_TXT.AppendLine(" UHL.DEN_YMD, ")
            SQL_TXT.AppendLine(" UHL.DEN_NO, ")
            SQL_TXT.AppendLine(" UHL.TOKSK_CD, ")
            SQL_TXT.AppendLine(" UHL.TAX_PROC_FL, ")
            SQL_TXT.AppendLine(" TK.TOKSK_RM AS M32_TOKSK_RM, ")
            SQL_TXT.AppendLine(" TK.BUGYO_TORISK AS M32_BUGYO_TORISK, ")
            SQL_TXT.AppendLine(" BK.BUGYO_BMN AS M28_BUGYO_BMN, ")
            SQL_TXT.AppendLine(" UHL.TEKI_NM1, ")
            SQL_TXT.AppendLine(" UHL.TEKI_NM2, ")
            SQL_TXT.AppendLine(" UHL.KEIJO_FL, ")
            ' For Rireki_Del the transfer flag, log flag and MNT_YMD are replaced by constants and
            ' PI_MntYmd_Del. In every other case they are copied unchanged from the header log
            ' row. The WHERE clause still selects rows by PI_MntYmd either way.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                SQL_TXT.AppendLine(" " & FKDef.genmTensoFl.Henko & " AS TENSO_FL, ")
                SQL_TXT.AppendLine(" " & FKDef.genmLogKbn.Delete & " AS LOG_FL, ")
                ' Single quotes are doubled so the value stays one SQL string literal. The same
                ' escaping is applied to every string spliced into this statement.
                SQL_TXT.AppendLine(" '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, ")
            Else
                SQL_TXT.AppendLine(" UHL.TENSO_FL, ")
                SQL_TXT.AppendLine(" UHL.LOG_FL, ")
                SQL_TXT.AppendLine(" UHL.MNT_YMD, ")
            End If
            SQL_TXT.AppendLine(" UBL.DENKU_CD, ")
            SQL_TXT.AppendLine(" DK.DENKU_RM, ")
            SQL_TXT.AppendLine(" DK.ZEIDEN_FL, ")
            SQL_TXT.AppendLine(" DK.GENKAKE_FL, ")
            SQL_TXT.AppendLine(" DK.SUR_FUGO, ")
            SQL_TXT.AppendLine(" DK.TANKA_FUGO, ")
            SQL_TXT.AppendLine(" DK.KNG_FUGO, ")
            SQL_TXT.AppendLine(" UBL.KAZEI_CD, ")
            SQL_TXT.AppendLine(" UBL.ZEIRIT, ")
            ' When the tax code has no M01_KAZEI_HD row, the column gets a single space instead of
            ' NULL.
            SQL_TXT.AppendLine(" ISNULL(KH.BUGYO_I_ZEIKBN, ' ') AS BUGYO_I_ZEIKBN, ")
            SQL_TXT.AppendLine(" UBL.KIN, ")
            SQL_TXT.AppendLine(" UBL.ZEIOFF, ")
            SQL_TXT.AppendLine(" UBL.ZEI, ")
            SQL_TXT.AppendLine(" UBL.IKKATUZEI, ")
            SQL_TXT.AppendLine(" BSM.KARI_KMK, ")
            SQL_TXT.AppendLine("/*  貸方科目 */")
            SQL_TXT.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' Only DENKU_CD '510' or '520' may take the credit account from the item-type master.
            ' Example: for '510' with HNS.BUGYO_KASI_KMK NULL or empty, the value falls back to
            ' BSM.KASI_KMK. For any other code, BSM.KASI_KMK is used directly.
            SQL_TXT.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ")
            SQL_TXT.AppendLine("   (CASE WHEN ISNULL(HNS.BUGYO_KASI_KMK, '') <> '' THEN HNS.BUGYO_KASI_KMK ELSE BSM.KASI_KMK END ) ")
            SQL_TXT.AppendLine(" ELSE BSM.KASI_KMK END ) AS KASI_KMK, ")
            SQL_TXT.AppendLine("/*  貸方補助 */")
            SQL_TXT.AppendLine("/*  売上伝区のみ商品種別Mから取得 */")
            ' The credit sub-account follows the same '510'/'520' rule but has no C83 fallback.
            ' Any other code, or an empty item-type value, yields an empty string.
            SQL_TXT.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ")
            SQL_TXT.AppendLine("   (CASE WHEN ISNULL(HNS.BUGYO_KASI_HJO, '') <> '' THEN HNS.BUGYO_KASI_HJO ELSE '' END ) ")
            SQL_TXT.AppendLine(" ELSE '' ")
            SQL_TXT.AppendLine(" END ) AS KASI_HJO ")
            SQL_TXT.AppendLine("FROM ")
            ' The body log join also matches MNT_YMD, so only body lines from the same logged
            ' change as the header are paired with it.
            SQL_TXT.AppendLine(" DR11_URI_HD_LOG AS UHL ")
            ' Although these are LEFT JOINs, the WHERE tests on DK.SIWAKE_FL and BSM.TENKI_KBN
            ' reject NULLs. A header with no body line, an unknown slip code, or no C83 row
            ' therefore produces no row. TK, BK, KH and HNS stay optional, and their columns come
            ' out NULL when unmatched.
            SQL_TXT.AppendLine(" LEFT JOIN DR12_URI_BD_LOG AS UBL ON ")
            SQL_TXT.AppendLine("  (UHL.DATA_NO = UBL.DATA_NO AND ")
            SQL_TXT.AppendLine("   UHL.MNT_YMD = UBL.MNT_YMD AND ")
            SQL_TXT.AppendLine("   UBL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            SQL_TXT.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            SQL_TXT.AppendLine("  (UBL.DENKU_CD = DK.DENKU_CD AND ")
            SQL_TXT.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            ' The tax master is joined on the tax code alone, with no company condition.
            SQL_TXT.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            SQL_TXT.AppendLine("  (UBL.KAZEI_CD = KH.KAZEI) ")
            SQL_TXT.AppendLine(" LEFT JOIN C83_BUGYO AS BSM ON ")
            SQL_TXT.AppendLine("  (DK.DENKU_CD = BSM.DENKU_CD AND ")
            SQL_TXT.AppendLine("   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            SQL_TXT.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL_TXT.AppendLine("  (UHL.TOKSK_CD = TK.TOKSK_CD AND ")
            SQL_TXT.AppendLine("   TK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            SQL_TXT.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ")
            SQL_TXT.AppendLine("  (UHL.BUKA_CD = BK.BUKA_CD AND ")
            SQL_TXT.AppendLine("   BK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            SQL_TXT.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            SQL_TXT.AppendLine("  (HNS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ")
            SQL_TXT.AppendLine("   HNS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")

            SQL_TXT.AppendLine("WHERE ")
            ' Each condition ends in AND, and the company test is the only one without it. New
            ' conditions must go before the company clause or the SQL text becomes invalid.
            SQL_TXT.AppendLine(" DK.SIWAKE_FL = " & FKDef.genmSiwakeFl.Ari & " AND ")
            SQL_TXT.AppendLine(" UHL.DATA_NO = " & PI_DataNo & " AND ")
            SQL_TXT.AppendLine(" UHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND ")
            ' The sales insert filters on g_nUriTenkiKbn, not the payment selector. A value with
            ' no matching C83 rows inserts nothing and still returns 0.
            SQL_TXT.AppendLine(" BSM.TENKI_KBN = " & CInt(g_nUriTenkiKbn) & " AND ")
            SQL_TXT.AppendLine(" UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            ' One RunSql call performs the whole set-based insert. Zero matching rows is not an
            ' error.
            iRetCD = gcnnMain.RunSql(SQL_TXT.ToString, 0)

            ' Duplicate-key and lock failures get specific messages and are checked before the
            ' generic nonzero test. That order is what keeps them from falling into the generic
            ' message.
            If iRetCD = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(売上))"
                Exit Function
            End If

            If iRetCD = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(売上))"
                Exit Function
            End If

            If iRetCD <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(売上)の追加に失敗しました。"
                Exit Function
            End If

            ' 0 is set only after RunSql reported success.
            Insert_WF23_SIWAKE_URI_Aka = 0
            Exit Function

        Catch ex As Exception
            '副プログラム名取得　2016/02/23
            Dim callStack As New System.Diagnostics.StackTrace(0)
            ' Frame 0 of a trace started here is this function itself, so the message names this
            ' module and method.
            Dim stFrame As System.Diagnostics.StackFrame = callStack.GetFrame(0)
            Dim mn As System.Reflection.MemberInfo = stFrame.GetMethod()
            'クラス名.関数名
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & mn.ReflectedType.ToString() & vbCrLf & mn.Name

            ' Leaving from the Catch keeps the -255 set at entry.
            Exit Function
        End Try

    End Function

#End Region

#Region "入金"

    ''' <summary>
    ''' 入金より,奉行仕訳ワーク(入金)に追加する 黒処理分
    ''' </summary>
    ''' <param name="PO_ErrMsg">PO Error message</param>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function Insert_WF23_SIWAKE_NYK_Kuro(ByRef PO_ErrMsg As String) As Integer

        ' Same contract as the red-entry functions: -255 until the insert succeeds, 0 afterwards.
        Insert_WF23_SIWAKE_NYK_Kuro = -255
        '予期せぬエラーを示す
        Try
            PO_ErrMsg = ""
            Dim iRetCD As Com01Def.Com01Err

            ' The SQL is built by plain string concatenation. The spacing inside each fragment is
            ' what separates the keywords.
            Dim SQL_TXT As String = ""

            SQL_TXT += "INSERT INTO WF23_SIWAKE_NYK ("
            SQL_TXT += " DATA_KBN, "
            SQL_TXT += " DATA_NO, "
            SQL_TXT += " MEI_SEQ,"
            SQL_TXT += " LINE_NO, "
            SQL_TXT += " DEN_YMD, "
            SQL_TXT += " DEN_NO, "
            SQL_TXT += " TOKSK_CD, "
            SQL_TXT += " M32_TOKSK_RM, "
            SQL_TXT += " M32_BUGYO_TORISK, "
            SQL_TXT += " M28_BUGYO_BMN, "
            SQL_TXT += " TEKI_NM1, "
            SQL_TXT += " TEKI_NM2, "
            SQL_TXT += " TENSO_FL, "
            SQL_TXT += " LOG_FL, "
            SQL_TXT += " MNT_YMD, "
            SQL_TXT += " DENKU_CD, "
            SQL_TXT += " DENKU_RM, "
            SQL_TXT += " KNG_FUGO, "
            SQL_TXT += " M24_BUGYO_HJO, "
            'VB2019
            SQL_TXT += " M42_BUGYO_TORISK, "
            SQL_TXT += " TEG_NO, "
            SQL_TXT += " TEG_YMD, "
            SQL_TXT += " KIN, "
            SQL_TXT += " ZEIOFF, "
            SQL_TXT += " ZEI, "
            SQL_TXT += " KARI_KMK, "
            SQL_TXT += " KASI_KMK "
            SQL_TXT += ") "
            SQL_TXT += "SELECT "
            ' Black-entry rows always get DATA_KBN Tenki and LOG_FL None, whatever the source rows
            ' hold.
            SQL_TXT += " " & enmDataKbn.Tenki & " AS DATA_KBN, "
            SQL_TXT += " NH.DATA_NO, "
            SQL_TXT += " NB.MEI_SEQ,"
            SQL_TXT += " NB.LINE_NO, "
            SQL_TXT += " NH.DEN_YMD, "
            SQL_TXT += " NH.DEN_NO, "
            SQL_TXT += " NH.TOKSK_CD, "
            SQL_TXT += " TK.TOKSK_RM AS M32_TOKSK_RM, "
            SQL_TXT += " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            SQL_TXT += " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            SQL_TXT += " NH.TEKI_NM1, "
            SQL_TXT += " NH.TEKI_NM2, "
            SQL_TXT += " NH.TENSO_FL, "
            SQL_TXT += " " & FKDef.genmLogKbn.None & " AS LOG_FL, "
            SQL_TXT += " NH.MNT_YMD, "
            SQL_TXT += " NB.DENKU_CD, "
            SQL_TXT += " DK.DENKU_RM, "
            SQL_TXT += " DK.KNG_FUGO, "
            ' An unmatched bank account or supplier gives an empty string here rather than NULL.
            SQL_TXT += " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            SQL_TXT += " ISNULL(SR.BUGYO_TORISK, '') AS M42_BUGYO_TORISK, "
            SQL_TXT += " NB.TEG_NO, "
            SQL_TXT += " NB.TEG_YMD, "
            SQL_TXT += " NB.KIN, "
            SQL_TXT += " NB.ZEIOFF, "
            SQL_TXT += " NB.ZEI, "
            ' When KARI_BUN_FL is 1, the debit account depends on the account type. Toza picks
            ' KARI_BUN_KMK1, Futu picks KARI_BUN_KMK2, and any other type falls back to KARI_KMK.
            ' That includes a NULL type when M24_KOZA has no match. Any other flag value uses
            ' KARI_KMK.
            SQL_TXT += " CASE BSM.KARI_BUN_FL "
            SQL_TXT += "  WHEN 1 THEN "
            SQL_TXT += "   CASE KZ.KOZA_SYU "
            SQL_TXT += "    WHEN " & FKDef.genmKozaSyu.Toza & " THEN BSM.KARI_BUN_KMK1 "
            SQL_TXT += "    WHEN " & FKDef.genmKozaSyu.Futu & " THEN BSM.KARI_BUN_KMK2 "
            SQL_TXT += "    ELSE BSM.KARI_KMK "
            SQL_TXT += "   END "
            SQL_TXT += "  ELSE BSM.KARI_KMK "
            SQL_TXT += " END AS KARI_KMK, "
            SQL_TXT += " BSM.KASI_KMK "
            SQL_TXT += "FROM "
            SQL_TXT += " D71_NYUKN_HD AS NH "
            ' These joins are INNER, so a payment line is skipped when its slip code, C83 row,
            ' customer or department has no master row for this company.
            SQL_TXT += " INNER JOIN D72_NYUKN_BD AS NB ON "
            SQL_TXT += "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            SQL_TXT += "   NH.DATA_NO = NB.DATA_NO) "
            SQL_TXT += " INNER JOIN C06_DENKU AS DK ON "
            SQL_TXT += "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            SQL_TXT += "   NB.DENKU_CD = DK.DENKU_CD) "
            SQL_TXT += " INNER JOIN C83_BUGYO AS BSM ON "
            SQL_TXT += "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            SQL_TXT += "   DK.DENKU_CD = BSM.DENKU_CD) "
            SQL_TXT += " INNER JOIN M32_TOKSK AS TK ON "
            SQL_TXT += "  (NH.KAISYA_CD = TK.KAISYA_CD AND "
            SQL_TXT += "   NH.TOKSK_CD = TK.TOKSK_CD) "
            SQL_TXT += " INNER JOIN M28_BUKA AS BK ON "
            SQL_TXT += "  (NH.KAISYA_CD = BK.KAISYA_CD AND "
            SQL_TXT += "   NH.BUKA_CD = BK.BUKA_CD) "
            ' Account and supplier masters are optional. They only affect the account choice and
            ' the ISNULL columns.
            SQL_TXT += " LEFT JOIN M24_KOZA AS KZ ON "
            SQL_TXT += "  (NB.KAISYA_CD = KZ.KAISYA_CD AND "
            SQL_TXT += "   NB.KOZA_CD = KZ.KOZA_CD) "
            SQL_TXT += " LEFT JOIN M42_SIRSK AS SR ON "
            SQL_TXT += "  (NB.KAISYA_CD = SR.KAISYA_CD AND "
            SQL_TXT += "   NB.SIRSK_CD = SR.SIRSK_CD) "
            SQL_TXT += "WHERE "
            ' Every optional filter appended below ends in AND. The final company condition closes
            ' the chain.
            SQL_TXT += " DK.SIWAKE_FL = " & FKDef.genmSiwakeFl.Ari & " AND "

            ' The Sumi setting selects already-transferred payments. Every other setting takes the
            ' rest.
            Select Case g_nOutKbn
                Case genmOutKbn.Sumi
                    SQL_TXT += " NH.TENSO_FL = " & FKDef.genmTensoFl.Sumi & " AND "

                ' A NULL TENSO_FL fails the <> test in SQL, so such headers are excluded here too.
                Case Else
                    'mikakutei
                    SQL_TXT += " NH.TENSO_FL <> " & FKDef.genmTensoFl.Sumi & " AND "
            End Select

            ' DenYmd filters by slip date range. Any other criterion matches one closing date
            ' instead.
            Select Case g_nSyutuKjn
                Case genmSyutuKjn.DenYmd
                    ' A blank bound is simply left out. Example: From '20110101' with To blank
                    ' adds only DEN_YMD >= '20110101'. Both blank means no date filter at all.
                    If g_sDenYmdFr.Trim <> "" Then
                        SQL_TXT += " NH.DEN_YMD >= '" & Replace(g_sDenYmdFr, "'", "''") & "' AND "
                    End If

                    If g_sDenYmdTo.Trim <> "" Then
                        SQL_TXT += " NH.DEN_YMD <= '" & Replace(g_sDenYmdTo, "'", "''") & "' AND "
                    End If

                ' Only g_sDenYmdFr is used here, passed through Com06_DDto99 and compared for
                ' equality with SIME_YMD. g_sDenYmdTo is ignored under this criterion.
                Case Else

                    If g_sDenYmdFr.Trim <> "" Then
                        SQL_TXT += " NH.SIME_YMD = '" & Replace(Com06_DDto99(g_sDenYmdFr), "'", "''") & "' AND "
                    End If

            End Select

            ' The payment inserts filter on g_nNykTenkiKbn.
            SQL_TXT += " BSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "
            SQL_TXT += " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' All rows matching the current global settings are inserted in one statement.
            iRetCD = gcnnMain.RunSql(SQL_TXT, 0)

            ' The error handling matches the sales insert: specific key and lock messages first,
            ' then the generic failure.
            If iRetCD = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(入金))"
                Exit Function
            End If

            If iRetCD = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(入金))"
                Exit Function
            End If

            If iRetCD <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
                Exit Function
            End If

            ' 0 is reached only when RunSql returns 0.
            Insert_WF23_SIWAKE_NYK_Kuro = 0

            Exit Function
        Catch ex As Exception
            '副プログラム名取得　2016/02/23
            Dim callStack As New System.Diagnostics.StackTrace(0)
            ' Frame 0 identifies this function for the error text. The return value stays -255.
            Dim stFrame As System.Diagnostics.StackFrame = callStack.GetFrame(0)
            Dim mn As System.Reflection.MemberInfo = stFrame.GetMethod()
            'クラス名.関数名
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & mn.ReflectedType.ToString() & vbCrLf & mn.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' 入金より,奉行仕訳ワーク(入金)に追加する　赤処理分
    ''' </summary>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PI_MntYmd">異動年月日</param>
    ''' <param name="PI_DataKbn">データ区分</param>
    ''' <param name="PO_ErrMsg">PO Error message</param>
    ''' <param name="PI_MntYmd_Del">異動年月日</param>
    ''' <returns>0=OK, 0以外=NG</returns>
    ''' <remarks></remarks>
    Private Function Insert_WF23_SIWAKE_NYK_Aka(ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, _
                                                ByVal PI_DataKbn As enmDataKbn, ByRef PO_ErrMsg As String, _
                                                Optional ByVal PI_MntYmd_Del As String = "") As Integer

        ' The red-entry payment insert mirrors the sales one but reads the payment log tables.
        Insert_WF23_SIWAKE_NYK_Aka = -255
        '予期せぬエラーを示す
        Try
            PO_ErrMsg = ""
            Dim iRetCD As Com01Def.Com01Err

            Dim SQL_TXT As String = ""

            SQL_TXT += "INSERT INTO WF23_SIWAKE_NYK ("
            SQL_TXT += " DATA_KBN, "
            SQL_TXT += " DATA_NO, "
            SQL_TXT += " MEI_SEQ,"
            SQL_TXT += " LINE_NO, "
            SQL_TXT += " DEN_YMD, "
            SQL_TXT += " DEN_NO, "
            SQL_TXT += " TOKSK_CD, "
            SQL_TXT += " M32_TOKSK_RM, "
            SQL_TXT += " M32_BUGYO_TORISK, "
            SQL_TXT += " M28_BUGYO_BMN, "
            SQL_TXT += " TEKI_NM1, "
            SQL_TXT += " TEKI_NM2, "
            SQL_TXT += " TENSO_FL, "
            SQL_TXT += " LOG_FL, "
            SQL_TXT += " MNT_YMD, "
            SQL_TXT += " DENKU_CD, "
            SQL_TXT += " DENKU_RM, "
            SQL_TXT += " KNG_FUGO, "
            SQL_TXT += " M24_BUGYO_HJO, "
            'VB2019
            SQL_TXT += " M42_BUGYO_TORISK, "
            SQL_TXT += " TEG_NO, "
            SQL_TXT += " TEG_YMD, "
            SQL_TXT += " KIN, "
            SQL_TXT += " ZEIOFF, "
            SQL_TXT += " ZEI, "
            SQL_TXT += " KARI_KMK, "
            SQL_TXT += " KASI_KMK "
            SQL_TXT += ") "
            SQL_TXT += "SELECT "
            ' DATA_KBN comes from the caller, unlike the fixed Tenki value in the black-entry
            ' insert.
            SQL_TXT += " " & CInt(PI_DataKbn) & " AS DATA_KBN, "
            SQL_TXT += " NHL.DATA_NO, "
            SQL_TXT += " NBL.MEI_SEQ,"
            SQL_TXT += " NBL.LINE_NO, "
            SQL_TXT += " NHL.DEN_YMD, "
            SQL_TXT += " NHL.DEN_NO, "
            SQL_TXT += " NHL.TOKSK_CD, "
            SQL_TXT += " TK.TOKSK_RM AS M32_TOKSK_RM, "
            SQL_TXT += " TK.BUGYO_TORISK AS M32_BUGYO_TORISK, "
            SQL_TXT += " BK.BUGYO_BMN AS M28_BUGYO_BMN, "
            SQL_TXT += " NHL.TEKI_NM1, "
            SQL_TXT += " NHL.TEKI_NM2, "
            ' Rireki_Del overrides the transfer flag, log flag and MNT_YMD exactly as in the sales
            ' insert.
            If PI_DataKbn = enmDataKbn.Rireki_Del Then
                SQL_TXT += " " & FKDef.genmTensoFl.Henko & " AS TENSO_FL, "
                SQL_TXT += " " & FKDef.genmLogKbn.Delete & " AS LOG_FL, "
                SQL_TXT += " '" & Replace(PI_MntYmd_Del, "'", "''") & "' AS MNT_YMD, "
            Else
                SQL_TXT += " NHL.TENSO_FL, "
                SQL_TXT += " NHL.LOG_FL, "
                SQL_TXT += " NHL.MNT_YMD, "
            End If
            SQL_TXT += " NBL.DENKU_CD, "
            SQL_TXT += " DK.DENKU_RM, "
            SQL_TXT += " DK.KNG_FUGO, "
            SQL_TXT += " ISNULL(KZ.BUGYO_HJO, '') AS M24_BUGYO_HJO, "
            SQL_TXT += " ISNULL(SR.BUGYO_TORISK, '') AS M42_BUGYO_TORISK, "
            SQL_TXT += " NBL.TEG_NO, "
            SQL_TXT += " NBL.TEG_YMD, "
            SQL_TXT += " NBL.KIN, "
            SQL_TXT += " NBL.ZEIOFF, "
            SQL_TXT += " NBL.ZEI, "
            SQL_TXT += " CASE BSM.KARI_BUN_FL "
            SQL_TXT += "  WHEN 1 THEN "
            SQL_TXT += "   CASE KZ.KOZA_SYU "
            SQL_TXT += "    WHEN " & FKDef.genmKozaSyu.Toza & " THEN BSM.KARI_BUN_KMK1 "
            SQL_TXT += "    WHEN " & FKDef.genmKozaSyu.Futu & " THEN BSM.KARI_BUN_KMK2 "
            SQL_TXT += "    ELSE BSM.KARI_KMK "
            SQL_TXT += "   END "
            SQL_TXT += "  ELSE BSM.KARI_KMK "
            SQL_TXT += " END AS KARI_KMK, "
            SQL_TXT += " BSM.KASI_KMK "
            SQL_TXT += "FROM "
            ' The body log is matched on company, data number and MNT_YMD, pairing lines from the
            ' same logged change. These joins are INNER, so a header without lines yields nothing.
            SQL_TXT += " DR71_NYUKN_HD_LOG AS NHL "
            SQL_TXT += " INNER JOIN DR72_NYUKN_BD_LOG AS NBL ON "
            SQL_TXT += "  (NHL.KAISYA_CD = NBL.KAISYA_CD AND "
            SQL_TXT += "   NHL.DATA_NO = NBL.DATA_NO AND "
            SQL_TXT += "   NHL.MNT_YMD = NBL.MNT_YMD) "
            SQL_TXT += " INNER JOIN C06_DENKU AS DK ON "
            SQL_TXT += "  (NBL.KAISYA_CD = DK.KAISYA_CD AND "
            SQL_TXT += "   NBL.DENKU_CD = DK.DENKU_CD) "
            SQL_TXT += " INNER JOIN C83_BUGYO AS BSM ON "
            SQL_TXT += "  (DK.KAISYA_CD = BSM.KAISYA_CD AND "
            SQL_TXT += "   DK.DENKU_CD = BSM.DENKU_CD) "
            SQL_TXT += " INNER JOIN M32_TOKSK AS TK ON "
            SQL_TXT += "  (NHL.KAISYA_CD = TK.KAISYA_CD AND "
            SQL_TXT += "   NHL.TOKSK_CD = TK.TOKSK_CD) "
            SQL_TXT += " INNER JOIN M28_BUKA AS BK ON "
            SQL_TXT += "  (NHL.KAISYA_CD = BK.KAISYA_CD AND "
            SQL_TXT += "   NHL.BUKA_CD = BK.BUKA_CD) "
            SQL_TXT += " LEFT JOIN M24_KOZA AS KZ ON "
            SQL_TXT += "  (NBL.KAISYA_CD = KZ.KAISYA_CD AND "
            SQL_TXT += "   NBL.KOZA_CD = KZ.KOZA_CD) "
            SQL_TXT += " LEFT JOIN M42_SIRSK AS SR ON "
            SQL_TXT += "  (NBL.KAISYA_CD = SR.KAISYA_CD AND "
            SQL_TXT += "   NBL.SIRSK_CD = SR.SIRSK_CD) "
            SQL_TXT += "WHERE "
            SQL_TXT += " DK.SIWAKE_FL = " & FKDef.genmSiwakeFl.Ari & " AND "
            ' The data number and MNT_YMD restrict the insert to one logged version of one payment
            ' slip.
            SQL_TXT += " NHL.DATA_NO = " & PI_DataNo & " AND "
            SQL_TXT += " NHL.MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "' AND "
            ' With no C83 row for this TENKI_KBN, nothing is inserted and the result is still 0.
            SQL_TXT += " BSM.TENKI_KBN = " & CInt(g_nNykTenkiKbn) & " AND "
            SQL_TXT += " NHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ' Any nonzero code from RunSql leaves the return value at -255 and fills PO_ErrMsg.
            iRetCD = gcnnMain.RunSql(SQL_TXT, 0)

            If iRetCD = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(入金))"
                Exit Function
            End If

            If iRetCD = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                & vbCrLf & "(奉行仕訳ワーク(入金))"
                Exit Function
            End If

            If iRetCD <> 0 Then
                PO_ErrMsg = "奉行仕訳ワーク(入金)の追加に失敗しました。"
                Exit Function
            End If

            Insert_WF23_SIWAKE_NYK_Aka = 0

            Exit Function

        Catch ex As Exception
            '副プログラム名取得　2016/02/23
            Dim callStack As New System.Diagnostics.StackTrace(0)
            Dim stFrame As System.Diagnostics.StackFrame = callStack.GetFrame(0)
            Dim mn As System.Reflection.MemberInfo = stFrame.GetMethod()
            'クラス名.関数名
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & mn.ReflectedType.ToString() & vbCrLf & mn.Name
            Exit Function
        End Try

    End Function

#End Region

End Module
