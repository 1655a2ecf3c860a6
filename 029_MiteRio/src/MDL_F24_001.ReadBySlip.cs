/*
 * Builds slip-level sales journal entries by reading the sales journal work table joined with its
 * per-slip-kind settings, summing amounts per slip and entry attributes, and appending one entry
 * per result row to the shared g_UriSiwake array. Voucher numbers come from the shared counter
 * m_nDjnDenNo, which is incremented whenever DATA_NO changes, so numbering carries on across
 * calls. The PI_IsAkaTenki flag chooses between a pass over rows that are not Tenki data, with
 * every amount negated, and a pass over Tenki rows only. Each row reports progress to the form and
 * checks its cancel flag.
 */
using System;
using Microsoft.VisualBasic;

namespace MiteRio
{
    static partial class MDL_F24_001
    {
        /// <summary>
        /// Returns 0 on success, 15 when the query returns Inv (with PO_ErrMsg left empty), -100 on
        /// cancel, and -255 when the query fails otherwise or an exception is thrown, with the
        /// message in PO_ErrMsg.
        /// </summary>
        private static int ReadWkData_Uri_1_Denpyo(ref FRM_COM09_001 PI_frmSyori, bool PI_IsAkaTenki, ref string PO_ErrMsg)
        {
            // Stays -255 on the exception path, because the catch block sets only the message.
            int functionReturnValue = -255;
            System.Text.StringBuilder sb = new System.Text.StringBuilder();
            System.Data.DataSet ds = null;
            Com01Def.Com01Err rc = default(Com01Def.Com01Err);

            // Holds the header values of the current DATA_NO group: the voucher number, date,
            // summary names, customer and its mapped sub-account and department. These are copied
            // into every row of that group.
            var grpKey = new typGrpKey();

            try
            {
                // Cleared first, so a caller that gets 0 or 15 sees an empty message.
                PO_ErrMsg = "";
                sb.Length = 0;
                sb.AppendLine("SELECT ");
                sb.AppendLine(" WK.* ");
                sb.AppendLine("FROM ");
                sb.AppendLine(" (");
                sb.AppendLine("SELECT ");
                sb.AppendLine(" SW.DATA_NO, ");
                sb.AppendLine(" SW.DEN_YMD, ");
                sb.AppendLine(" SW.TEKI_NM1, ");
                sb.AppendLine(" SW.TEKI_NM2, ");
                sb.AppendLine(" SW.DEN_NO, ");
                sb.AppendLine(" SW.TOKSK_CD, ");
                sb.AppendLine(" SW.TAX_PROC_FL, ");
                sb.AppendLine(" SW.M32_DAIJIN_HJO, ");
                sb.AppendLine(" SW.M28_DAIJIN_BMN, ");
                sb.AppendLine(" SW.DENKU_CD, ");
                sb.AppendLine(" SW.DENKU_RM, ");
                sb.AppendLine(" SW.ZEIDEN_FL, ");
                sb.AppendLine(" SW.GENKAKE_FL, ");
                sb.AppendLine(" SW.SUR_FUGO, ");
                sb.AppendLine(" SW.TANKA_FUGO, ");
                sb.AppendLine(" SW.KNG_FUGO, ");
                sb.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                sb.AppendLine(" SW.KARI_KMK, ");
                sb.AppendLine(" SW.KARI_ZEI_KMK, ");
                sb.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                sb.AppendLine(" SW.KASI_KMK, ");
                sb.AppendLine(" SW.KASI_HJO, ");
                sb.AppendLine(" SW.KASI_ZEI_KMK, ");
                sb.AppendLine(" SW.KASI_ZEI_HJO_FL, ");
                sb.AppendLine(" DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, ");
                sb.AppendLine(" DSM.KARI_BMN AS C84_KARI_BMN, ");
                sb.AppendLine(" DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, ");
                sb.AppendLine(" DSM.KARI_HJO AS C84_KARI_HJO, ");
                sb.AppendLine(" DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, ");
                sb.AppendLine(" DSM.KASI_BMN AS C84_KASI_BMN, ");
                sb.AppendLine(" DSM.TEKIYOU AS C84_TEKIYOU, ");
                sb.AppendLine(" DSM.FUSEN AS C84_FUSEN, ");
                sb.AppendLine(" DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, ");
                if (PI_IsAkaTenki == true)
                {
                    //---- 売上高(赤黒時) ----
                    sb.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ");
                    // Negating inside the SUM turns the totals into their reversal, e.g. a summed
                    // KIN of 1000 is read as -1000, so every stored debit and credit amount in
                    // this pass has its sign flipped.
                    sb.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ");
                    sb.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ");
                    sb.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ");
                    sb.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ");
                    sb.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ");
                    sb.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ");
                    sb.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ");
                }
                else
                {
                    //---- 売上高(黒のみ時) ----
                    sb.AppendLine(" SUM(SW.KIN) AS KIN, ");
                    sb.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ");
                    sb.AppendLine(" SUM(SW.ZEI) AS ZEI, ");
                    sb.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ");
                    sb.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ");
                    sb.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ");
                    sb.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ");
                    sb.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ");
                }
                sb.AppendLine("FROM ");
                sb.AppendLine(" WF24_SIWAKE_URI AS SW ");
                sb.AppendLine(" INNER JOIN C84_DAIJIN AS DSM ON ");
                sb.AppendLine("  (SW.DENKU_CD = DSM.DENKU_CD AND ");
                // The company code is quoted with embedded single quotes doubled, and a null code
                // is treated as empty.
                sb.AppendLine("   DSM.KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' AND ");
                // Restricts the settings join to the Denpyo transfer kind, so each DENKU_CD picks
                // up that kind's settings only.
                sb.AppendLine("   DSM.TENKI_KBN = " + ((int)genmTenkiKbn.Denpyo) + ") ");
                sb.AppendLine("WHERE ");
                //---- 消税以外 ----
                sb.AppendLine(" SW.KEIJO_FL = " + ((int)FKDef.genmKeijoFl.Sumi) + " AND ");
                //---- 合計税額の場合 ----
                sb.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " + ((int)FKDef.genmTaxProcFl.DenSoto) + ", " + ((int)FKDef.genmTaxProcFl.DenMeisaiSoto) + ") AND SW.ZEIDEN_FL = " + ((int)FKDef.genmZeidenFl.ZeiLine) + ") AND ");
                // The two branches test DATA_KBN with <> and = against the same value, so the true
                // pass and the false pass read disjoint sets of rows.
                if (PI_IsAkaTenki == true)
                    sb.AppendLine(" SW.DATA_KBN <> " + ((int)enmDataKbn.Tenki) + " ");
                else
                    sb.AppendLine(" SW.DATA_KBN = " + ((int)enmDataKbn.Tenki) + " ");
                // Lists every non-aggregated column of the inner SELECT, including the settings
                // columns under their unaliased names, so each group is one distinct combination
                // of slip and entry attributes.
                sb.AppendLine("GROUP BY ");
                sb.AppendLine(" SW.DATA_NO, ");
                sb.AppendLine(" SW.DEN_YMD, ");
                sb.AppendLine(" SW.TEKI_NM1, ");
                sb.AppendLine(" SW.TEKI_NM2, ");
                sb.AppendLine(" SW.DEN_NO, ");
                sb.AppendLine(" SW.TOKSK_CD, ");
                sb.AppendLine(" SW.TAX_PROC_FL, ");
                sb.AppendLine(" SW.M32_DAIJIN_HJO, ");
                sb.AppendLine(" SW.M28_DAIJIN_BMN, ");
                sb.AppendLine(" SW.DENKU_CD, ");
                sb.AppendLine(" SW.DENKU_RM, ");
                sb.AppendLine(" SW.ZEIDEN_FL, ");
                sb.AppendLine(" SW.GENKAKE_FL, ");
                sb.AppendLine(" SW.SUR_FUGO, ");
                sb.AppendLine(" SW.TANKA_FUGO, ");
                sb.AppendLine(" SW.KNG_FUGO, ");
                sb.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                sb.AppendLine(" SW.KARI_KMK, ");
                sb.AppendLine(" SW.KARI_ZEI_KMK, ");
                sb.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                sb.AppendLine(" SW.KASI_KMK, ");
                sb.AppendLine(" SW.KASI_HJO, ");
                sb.AppendLine(" SW.KASI_ZEI_KMK, ");
                sb.AppendLine(" SW.KASI_ZEI_HJO_FL, ");
                sb.AppendLine(" DSM.KARI_BMN_FL, ");
                sb.AppendLine(" DSM.KARI_BMN, ");
                sb.AppendLine(" DSM.KARI_HJO_FL, ");
                sb.AppendLine(" DSM.KARI_HJO, ");
                sb.AppendLine(" DSM.KASI_BMN_FL, ");
                sb.AppendLine(" DSM.KASI_BMN, ");
                sb.AppendLine(" DSM.TEKIYOU, ");
                sb.AppendLine(" DSM.FUSEN, ");
                sb.AppendLine(" DSM.DENSI_BUNSYO ");
                sb.AppendLine(") AS WK ");
                sb.AppendLine("WHERE ");
                // Applied after summing, and after the sign flip: a group whose four debit and
                // credit totals are all zero produces no entry.
                sb.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ");
                sb.AppendLine("ORDER BY ");
                // A new voucher number is taken whenever DATA_NO differs from the previous row.
                // Rows sharing a DATA_NO must therefore come out next to each other. Each pass
                // reads one date per DATA_NO (the slip's, or that of one history version), so
                // sorting by date and then DATA_NO keeps them together, vouchers in date order.
                sb.AppendLine(" WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD ");

                ds = new System.Data.DataSet();
                // Fills ds with one table holding the grouped rows; any result other than Ok ends
                // the method before the array is touched.
                rc = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
                if (rc != Com01Def.Com01Err.Ok)
                {
                    if (rc == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = 15;
                        return functionReturnValue;
                    }
                    else
                    {
                        PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。";
                        return functionReturnValue;
                    }
                }

                //---- 行数を調整 ----
                int lastIdx = g_UriSiwake.Length - 1;
                // Grows the array by the number of rows read. lastIdx is the last existing index,
                // so with 5 entries and 3 rows the length becomes 8 and entries are written at 5,
                // 6 and 7. With no rows the length is unchanged.
                Array.Resize(ref g_UriSiwake, lastIdx + ds.Tables[0].Rows.Count + 1);

                //---- 集計用Ｋｅｙ初期化 ----
                grpKey.DATA_NO = -32768;
                //---- 行番号初期化 ----
                int rowCtr = 0;

                //-------------------------------
                //---- 大臣仕訳ワーク　作成読込 ----
                //-------------------------------
                bool gyaku = false;
                // Relies on the ORDER BY keeping each DATA_NO's rows adjacent; otherwise one slip
                // would take several voucher numbers.
                for (int rowIdx = 0; rowIdx < ds.Tables[0].Rows.Count; rowIdx++)
                {
                    System.Data.DataRow dr = ds.Tables[0].Rows[rowIdx];
                    //---- データNo比較 ----
                    if (Convert.ToInt32(dr["DATA_NO"]) != grpKey.DATA_NO)
                    {
                        // Header fields are captured from the first row of each group only; later
                        // rows with the same DATA_NO reuse them even if their values differ.
                        grpKey.DATA_NO = Convert.ToInt32(dr["DATA_NO"]);
                        //-------------------------------
                        //---- 伝票番号 = 伝票番号 + 1 ----
                        //-------------------------------
                        m_nDjnDenNo = m_nDjnDenNo + 1;
                        grpKey.DEN_NO = m_nDjnDenNo;
                        // The voucher date and number written to each entry come from here, not
                        // from the row.
                        grpKey.DEN_YMD = Convert.ToString(dr["DEN_YMD"]).Trim();
                        grpKey.TEKI_NM1 = Convert.ToString(dr["TEKI_NM1"]).Trim();
                        grpKey.TEKI_NM2 = Convert.ToString(dr["TEKI_NM2"]).Trim();
                        grpKey.TORISK_CD = Convert.ToString(dr["TOKSK_CD"]).Trim();
                        grpKey.TAX_PROC_FL = (FKDef.genmTaxProcFl)Convert.ToInt32(dr["TAX_PROC_FL"]);
                        grpKey.TORISK_DAIJIN_HJO = Convert.ToString(dr["M32_DAIJIN_HJO"]).Trim();
                        grpKey.BUKA_DAIJIN_BMN = Convert.ToString(dr["M28_DAIJIN_BMN"]).Trim();
                        //---- 行番号初期化 ----
                        rowCtr = 0;
                    }

                    // A product of -1 means quantity sign and unit price sign differ, e.g. 1 and
                    // -1. With both signs 0, a KNG_FUGO of -1 also marks the row; any other
                    // combination clears the flag.
                    if ((Convert.ToInt32(dr["SUR_FUGO"]) * Convert.ToInt32(dr["TANKA_FUGO"])) == -1)
                        gyaku = true;
                    else if ((Convert.ToInt32(dr["SUR_FUGO"]) == 0) && (Convert.ToInt32(dr["TANKA_FUGO"]) == 0) && (Convert.ToInt32(dr["KNG_FUGO"]) == -1))
                        gyaku = true;
                    else
                        gyaku = false;

                    //---- 行番号 = 行番号 + 1 ----
                    lastIdx = lastIdx + 1;
                    rowCtr = rowCtr + 1;
                    // A ref to the array slot, so the assignments below are written straight into
                    // g_UriSiwake.
                    ref var siw = ref g_UriSiwake[lastIdx];
                    //---- 共通情報 ----
                    siw.DATA_NO = grpKey.DATA_NO;
                    siw.DENPYO_YMD = grpKey.DEN_YMD;
                    siw.DENPYO_NO = grpKey.DEN_NO;
                    //---- 借方科目(C82KAMOKU.JIDAI_CD,KAMOKU_CD+S) ----
                    siw.KARI_KMK = Convert.ToString(dr["KARI_KMK"]);
                    //---- 借方補助(補助専用科目という初期値を設定しない) ----
                    if (Convert.ToInt32(dr["C84_KARI_HJO_FL"]) == 1)
                    {
                        // When the flag is 1, the customer's mapped sub-account is right-aligned
                        // to four characters, e.g. "12" becomes "  12". PadLeft does not shorten
                        // longer codes.
                        siw.KARI_HJO = grpKey.TORISK_DAIJIN_HJO.Trim().PadLeft(4);
                    }
                    else
                    {
                        siw.KARI_HJO = Convert.ToString(dr["C84_KARI_HJO"]);
                    }
                    //---- 借方・税区分 ----
                    siw.KARI_ZEI_KMK = Convert.ToString(dr["KARI_ZEI_KMK"]);
                    //---- 借方補助・税区分 ----
                    if (Convert.ToInt32(dr["KARI_ZEI_HJO_FL"]) == 1)
                    {
                        // Copies the debit sub-account that was just set, so this must stay after
                        // the KARI_HJO assignment.
                        siw.KARI_ZEI_HJO = siw.KARI_HJO;
                    }
                    else
                    {
                        // Otherwise the tax sub-account is four spaces; the credit side follows
                        // the same rule.
                        siw.KARI_ZEI_HJO = Strings.Space(4);
                    }
                    //---- 借方部門(部門専用科目という初期値を設定しない) ----
                    if (Convert.ToInt32(dr["C84_KARI_BMN_FL"]) == 1)
                    {
                        siw.KARI_BMN = grpKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                    }
                    else
                    {
                        siw.KARI_BMN = Convert.ToString(dr["C84_KARI_BMN"]);
                    }
                    //---- 借方・課税取引 ----
                    siw.KARI_ZEIKBN = C_ZEIKBN_BLANK;

                    // Already negated by the SQL in the PI_IsAkaTenki pass.
                    siw.KARI_GAK = Convert.ToDecimal(dr["KARI_GAK"]);
                    siw.KARI_ZEI = Convert.ToDecimal(dr["KARI_ZEI"]);
                    siw.KARI_ZEI_FL = genmDjnZeiFl.Nuki;

                    //---- 貸方科目(C82KAMOKU.JIDAI_CD,KAMOKU_CD+S) ----
                    siw.KASI_KMK = Convert.ToString(dr["KASI_KMK"]);
                    //---- 貸方補助 ----
                    siw.KASI_HJO = Convert.ToString(dr["KASI_HJO"]);
                    //---- 貸方・税区分 ----
                    siw.KASI_ZEI_KMK = Convert.ToString(dr["KASI_ZEI_KMK"]);
                    //---- 貸方補助・税区分 ----
                    if (Convert.ToInt32(dr["KASI_ZEI_HJO_FL"]) == 1)
                    {
                        siw.KASI_ZEI_HJO = siw.KASI_HJO;
                    }
                    else
                    {
                        siw.KASI_ZEI_HJO = Strings.Space(4);
                    }
                    //---- 貸方部門(部門専用科目という初期値を設定しない) ----
                    if (Convert.ToInt32(dr["C84_KASI_BMN_FL"]) == 1)
                    {
                        siw.KASI_BMN = grpKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                    }
                    else
                    {
                        siw.KASI_BMN = Convert.ToString(dr["C84_KASI_BMN"]);
                    }
                    //---- 貸方・課税取引 ----
                    siw.KASI_ZEIKBN = Convert.ToString(dr["DAIJIN_ZEIKBN"]);

                    siw.KASI_GAK = Convert.ToDecimal(dr["KASI_GAK"]);
                    siw.KASI_ZEI = Convert.ToDecimal(dr["KASI_ZEI"]);
                    // Derived from the sales transfer kind, the group's tax processing flag, this
                    // row's ZEIDEN_FL and the reversal flag. It is computed before GyakuSiwake
                    // runs, from the unreversed values.
                    siw.KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, grpKey.TAX_PROC_FL, (FKDef.genmZeidenFl)Convert.ToInt32(dr["ZEIDEN_FL"]), gyaku);

                    //---- 摘要 ----
                    siw.TEKIYOU = Convert.ToString(dr["C84_TEKIYOU"]).Trim();

                    //---- 摘要初期値 ----
                    if (siw.TEKIYOU == "")
                    {
                        // Applies only when the settings give no summary. With DataNo, customer
                        // "A01", sub-account "0001", voucher 7 and data number 123 give "A01 0001
                        // 7(123)". TekiNm joins the two trimmed name parts, and any other setting
                        // leaves it empty.
                        switch (g_nUriTekiyou)
                        {
                            case genmTekiyou.DataNo:
                                siw.TEKIYOU = Strings.Trim(grpKey.TORISK_CD) + " " + Strings.Trim(grpKey.TORISK_DAIJIN_HJO) + " " + grpKey.DEN_NO + "(" + grpKey.DATA_NO + ")";
                                break;
                            case genmTekiyou.TekiNm:
                                //---- 取引先摘要名、得意先名で始まる摘要 ----
                                siw.TEKIYOU = Strings.Trim(grpKey.TEKI_NM1) + Strings.Trim(grpKey.TEKI_NM2);
                                break;
                            default:
                                //---- 空白 ----
                                siw.TEKIYOU = "";
                                break;
                        }
                    }

                    //---- 付箋種別(コードへ) ----
                    siw.FUSEN = Convert.ToInt32(dr["C84_FUSEN"]);
                    //---- 電子ファイル名配置場所 ----
                    siw.DENSI_BUNSYO = Convert.ToString(dr["C84_DENSI_BUNSYO"]).Trim();
                    //---- 手形番号 ----
                    siw.TEG_NO = "";
                    //---- 手形種別 ----
                    siw.TEG_SYUBETU = genmDjnTegSyubetu.None;
                    //---- 手形期日 ----
                    siw.TEG_YMD = "";
                    //---- 取引先略名 ----
                    siw.TORISK_NM = "";
                    //---- 銀行略名 ----
                    siw.BANK_NM = "";
                    //---- 逆仕訳フラグ ----
                    siw.GyakuSiwakeFlg = gyaku;
                    //---- 逆仕訳対応 ----
                    if (g_UriSiwake[lastIdx].GyakuSiwakeFlg == true)
                        GyakuSiwake(ref g_UriSiwake[lastIdx]);


                    //---- 進捗状況を更新 ----
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + System.Convert.ToInt32(Math.Round((double)((rowIdx + 1) * 100) / ds.Tables[0].Rows.Count)), m_Step_ReadWk.PbrMax);
                    // The progress value is PbrVal plus this step's percentage, e.g. row 3 of 10
                    // adds 30. DoEvents lets the form handle pending input, so a cancel click can
                    // set CancelClicked before the check below.
                    System.Windows.Forms.Application.DoEvents();

                    //---- 処理終了判定 ----
                    if (PI_frmSyori.CancelClicked == true)
                    {
                        // Entries already written stay in g_UriSiwake, and the finally block still
                        // disposes ds and advances the progress.
                        functionReturnValue = -100;
                        PO_ErrMsg = "処理を中止しました。";
                        return functionReturnValue;
                    }
                }
                //-------------------------------
                //---- 大臣仕訳ワーク　作成完了 ----
                //-------------------------------

                functionReturnValue = 0;
            }
            catch (Exception exc)
            {

                // Frame 0 is this method, so the message names its declaring type and method.
                var stackTrace = new System.Diagnostics.StackTrace();
                var stackMethod = stackTrace.GetFrame(0);

                // The message is the exception text, a blank line, the type, and the method name
                // on separate lines.
                PO_ErrMsg = exc.Message + "\r\n" + "\r\n" + stackMethod.GetMethod().ReflectedType + "\r\n" + stackMethod.GetMethod().Name;

            }
            finally
            {
                if (ds != null)
                {
                    ds.Dispose();
                    ds = null;
                }
                // Runs on every exit path and adds a full 100 to PbrVal, so the next step starts
                // from the same base whether this one succeeded, failed or was cancelled.
                m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100;
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax);
            }
            // Reached after the catch block, returning -255 there, or 0 after a normal finish.
            return functionReturnValue;

        }
    }
}
