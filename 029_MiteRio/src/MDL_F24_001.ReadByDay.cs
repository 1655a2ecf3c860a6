/*
 * Reads the sales journal work table, totals it per date, department and journal line definition,
 * and appends one entry per non-zero group to the shared g_UriSiwake array. A single SQL statement
 * joins each work row to its C84_DAIJIN master row for the current company and day-grouping
 * transfer kind, sums the amounts, and sorts the groups so that each date (and department, when
 * departments are split) forms a contiguous run. The loop then turns every group into a
 * debit/credit entry. It gives each run a new slip number from the shared m_nDjnDenNo counter,
 * marks sign-reversed lines and reports progress to the caller's form, which can cancel the read.
 */
using System;
using System.Linq;
using System.Text;

namespace MiteRio
{
    static partial class MDL_F24_001
    {
        private static int ReadWkData_Uri_2_DayGrp(
                ref FRM_COM09_001 PI_frmSyori,
                bool PI_IsAkaTenki,
                ref string PO_ErrMsg
        ) {

            // Default result for any failure that does not set its own code; it is what the method
            // returns after the catch block.
            Int32 lngRetCode = -255;

            Com01Def.Com01Err lngDBRet;

            StringBuilder in_SQL = new StringBuilder();
            System.Data.DataSet objDs = null;

            Int32 lngLen;

            Int32 lngI;
            MDL_F24_001.typGrpKey udtBefKey;
            udtBefKey = default(MDL_F24_001.typGrpKey);
            System.Data.DataRow objDr;

            try {

                // The message is cleared first, so callers can tell a message-less result 15 apart
                // from other failures.
                PO_ErrMsg = "";
                in_SQL.Length = 0;

                in_SQL.AppendLine("SELECT ");
                in_SQL.AppendLine(" WK.* ");
                in_SQL.AppendLine("FROM ");
                in_SQL.AppendLine(" (");
                in_SQL.AppendLine("SELECT ");
                in_SQL.AppendLine(" SW.DEN_YMD, ");

                // The department column is always selected, as real data or as four spaces, so the
                // loop can read M28_DAIJIN_BMN either way; only the real column needs to appear in
                // GROUP BY.
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    in_SQL.AppendLine(" SW.M28_DAIJIN_BMN, ");
                else
                    in_SQL.AppendLine(" SPACE(4) AS M28_DAIJIN_BMN, ");

                in_SQL.AppendLine(" SW.DENKU_CD, ");
                in_SQL.AppendLine(" SW.DENKU_RM, ");
                in_SQL.AppendLine(" SW.ZEIDEN_FL, ");
                in_SQL.AppendLine(" SW.GENKAKE_FL, ");
                in_SQL.AppendLine(" SW.SUR_FUGO, ");
                in_SQL.AppendLine(" SW.TANKA_FUGO, ");
                in_SQL.AppendLine(" SW.KNG_FUGO, ");
                in_SQL.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                in_SQL.AppendLine(" SW.KARI_KMK, ");
                in_SQL.AppendLine(" SW.KARI_ZEI_KMK, ");
                in_SQL.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                in_SQL.AppendLine(" SW.KASI_KMK, ");
                in_SQL.AppendLine(" SW.KASI_HJO, ");
                in_SQL.AppendLine(" SW.KASI_ZEI_KMK, ");
                in_SQL.AppendLine(" SW.KASI_ZEI_HJO_FL, ");
                in_SQL.AppendLine(" DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, ");
                in_SQL.AppendLine(" DSM.KARI_BMN AS C84_KARI_BMN, ");
                in_SQL.AppendLine(" DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, ");
                in_SQL.AppendLine(" DSM.KARI_HJO AS C84_KARI_HJO, ");
                in_SQL.AppendLine(" DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, ");
                in_SQL.AppendLine(" DSM.KASI_BMN AS C84_KASI_BMN, ");
                in_SQL.AppendLine(" DSM.TEKIYOU AS C84_TEKIYOU, ");
                in_SQL.AppendLine(" DSM.FUSEN AS C84_FUSEN, ");
                in_SQL.AppendLine(" DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, ");
                
                // The flag both negates every summed amount and, at the DATA_KBN filter below,
                // flips which rows are read. When true, rows whose DATA_KBN is not Tenki are
                // summed with their sign reversed; when false, only Tenki rows are summed as
                // stored.
                if (PI_IsAkaTenki) {
                    in_SQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ");
                    in_SQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ");
                    in_SQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ");
                    in_SQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ");
                    in_SQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ");
                    in_SQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ");
                    in_SQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ");
                    in_SQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ");
                }
                else {
                    in_SQL.AppendLine(" SUM(SW.KIN) AS KIN, ");
                    in_SQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ");
                    in_SQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ");
                    in_SQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ");
                    in_SQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ");
                    in_SQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ");
                    in_SQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ");
                    in_SQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ");
                }

                in_SQL.AppendLine("FROM ");
                in_SQL.AppendLine(" WF24_SIWAKE_URI AS SW ");
                // Because this is an inner join, work rows with no master row for this
                // denomination code, company and DayGrp transfer kind never reach the output.
                in_SQL.AppendLine(" INNER JOIN C84_DAIJIN AS DSM ON ");
                in_SQL.AppendLine("  (SW.DENKU_CD = DSM.DENKU_CD AND ");
                // Single quotes in the company code are doubled so the value stays one SQL string
                // literal; a null code becomes an empty literal.
                in_SQL.AppendLine("   DSM.KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' AND ");
                in_SQL.AppendLine("   DSM.TENKI_KBN = " + ((int)FKDef.genmTenkiKbn.DayGrp).ToString() + ") ");
                in_SQL.AppendLine("WHERE ");
                // Only rows whose KEIJO_FL equals Sumi are read.
                in_SQL.AppendLine(" SW.KEIJO_FL = " + ((int)FKDef.genmKeijoFl.Sumi).ToString() + " AND ");
                // Tax-only rows whose TAX_PROC_FL is DenSoto or DenMeisaiSoto are left out of the totals.
                in_SQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " + ((int)FKDef.genmTaxProcFl.DenSoto).ToString() + ", " + ((int)FKDef.genmTaxProcFl.DenMeisaiSoto).ToString() + ") AND SW.ZEIDEN_FL = " + ((int)FKDef.genmZeidenFl.ZeiLine).ToString() + ") AND ");

                if (PI_IsAkaTenki)
                    in_SQL.AppendLine(" SW.DATA_KBN <> " + ((int)enmDataKbn.Tenki).ToString() + " ");
                else
                    in_SQL.AppendLine(" SW.DATA_KBN = " + ((int)enmDataKbn.Tenki).ToString() + " ");

                in_SQL.AppendLine("GROUP BY ");
                in_SQL.AppendLine(" SW.DEN_YMD, ");

                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    in_SQL.AppendLine(" SW.M28_DAIJIN_BMN, ");

                in_SQL.AppendLine(" SW.DENKU_CD, ");
                in_SQL.AppendLine(" SW.DENKU_RM, ");
                in_SQL.AppendLine(" SW.ZEIDEN_FL, ");
                in_SQL.AppendLine(" SW.GENKAKE_FL, ");
                in_SQL.AppendLine(" SW.SUR_FUGO, ");
                in_SQL.AppendLine(" SW.TANKA_FUGO, ");
                in_SQL.AppendLine(" SW.KNG_FUGO, ");
                in_SQL.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                in_SQL.AppendLine(" SW.KARI_KMK, ");
                in_SQL.AppendLine(" SW.KARI_ZEI_KMK, ");
                in_SQL.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                in_SQL.AppendLine(" SW.KASI_KMK, ");
                in_SQL.AppendLine(" SW.KASI_HJO, ");
                in_SQL.AppendLine(" SW.KASI_ZEI_KMK, ");
                in_SQL.AppendLine(" SW.KASI_ZEI_HJO_FL, ");
                in_SQL.AppendLine(" DSM.KARI_BMN_FL, ");
                in_SQL.AppendLine(" DSM.KARI_BMN, ");
                in_SQL.AppendLine(" DSM.KARI_HJO_FL, ");
                in_SQL.AppendLine(" DSM.KARI_HJO, ");
                in_SQL.AppendLine(" DSM.KASI_BMN_FL, ");
                in_SQL.AppendLine(" DSM.KASI_BMN, ");
                in_SQL.AppendLine(" DSM.TEKIYOU, ");
                in_SQL.AppendLine(" DSM.FUSEN, ");
                in_SQL.AppendLine(" DSM.DENSI_BUNSYO ");
                in_SQL.AppendLine(") AS WK ");

                in_SQL.AppendLine("WHERE ");
                // The zero filter runs after aggregation, so a group whose rows cancel each other
                // out (for example +500 and -500) is dropped, not just all-zero rows.
                in_SQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ");

                in_SQL.AppendLine("ORDER BY ");

                // The sort order is what makes the slip-number break in the loop work: if rows of
                // one date and department were not adjacent, they would get more than one slip
                // number.
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    in_SQL.AppendLine(" WK.DEN_YMD, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD ");
                else
                    in_SQL.AppendLine(" WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD ");

                objDs = new System.Data.DataSet();

                lngDBRet = FK01.gcnnMain.ExecuteAdapter(in_SQL.ToString(), ref objDs, "");

                // Inv returns 15 with no message. Any other database error returns -255 with a
                // read-failure message, and no entries are added in either case.
                if (lngDBRet != Com01Def.Com01Err.Ok) {
                    if (lngDBRet == Com01Def.Com01Err.Inv) {
                        lngRetCode = 15;       // error message off.
                    }
                    else {
                        PO_ErrMsg = "大臣仕訳ワーク(" + "売上" + ")の読み込みに失敗しました。";
                    }
                    return lngRetCode;
                }

                // lngLen becomes the index of the last existing entry, and the array grows by
                // exactly the row count. For example, with a length of 3 and 5 rows, lngLen is 2,
                // the new length is 8, and the loop fills indices 3 through 7.
                lngLen = g_UriSiwake.Length - 1;
                Array.Resize(ref g_UriSiwake, lngLen + objDs.Tables[0].Rows.Count + 1);

                // The placeholder key makes the first row always differ from the previous key, so
                // it opens the first slip.
                udtBefKey.DEN_YMD = "*---Dummy---*";
                udtBefKey.BUKA_DAIJIN_BMN = "*---Dummy---*";
                int j = 0;

                for (lngI = 0; lngI <= objDs.Tables[0].Rows.Count - 1; lngI++) {

                    objDr = objDs.Tables[0].Rows[lngI];

                    // A change of date or department starts a new slip by taking the next value of
                    // the shared m_nDjnDenNo counter, which carries over from earlier reads. With
                    // departments off, the department column is four spaces trimmed to "", so only
                    // the date matters; dates 20240401, 20240401, 20240402 give slip numbers n+1,
                    // n+1, n+2.
                    if (objDr["DEN_YMD"].ToString().Trim() != udtBefKey.DEN_YMD || objDr["M28_DAIJIN_BMN"].ToString().Trim() != udtBefKey.BUKA_DAIJIN_BMN) {
                        udtBefKey.DATA_NO = 0;

                        m_nDjnDenNo++;

                        udtBefKey.DEN_NO = m_nDjnDenNo;
                        udtBefKey.DEN_YMD = objDr["DEN_YMD"].ToString().Trim();
                        udtBefKey.TORISK_CD = "";
                        udtBefKey.TAX_PROC_FL = (FKDef.genmTaxProcFl)(-1);
                        udtBefKey.TORISK_DAIJIN_HJO = "";
                        udtBefKey.BUKA_DAIJIN_BMN = objDr["M28_DAIJIN_BMN"].ToString().Trim();
                        j = 0;
                    }

                    bool isGyakuSiwake;
                    // A line counts as reversed when exactly one of quantity sign and unit-price
                    // sign is -1 and the other 1 (product -1). It also counts when both are 0 and
                    // the amount sign is -1. Non-numeric sign values make Int32.Parse throw, which
                    // ends in the catch block.
                    if (Int32.Parse(objDr["SUR_FUGO"].ToString()) * Int32.Parse(objDr["TANKA_FUGO"].ToString()) == -1)
                        isGyakuSiwake = true;
                    else if (Int32.Parse(objDr["SUR_FUGO"].ToString()) == 0 &&
                        Int32.Parse(objDr["TANKA_FUGO"].ToString()) == 0 &&
                        Int32.Parse(objDr["KNG_FUGO"].ToString()) == -1)
                        isGyakuSiwake = true;
                    else
                        isGyakuSiwake = false;

                    lngLen = lngLen + 1;
                    j = j + 1;

                    g_UriSiwake[lngLen].DATA_NO = udtBefKey.DATA_NO;
                    g_UriSiwake[lngLen].DENPYO_YMD = udtBefKey.DEN_YMD;
                    g_UriSiwake[lngLen].DENPYO_NO = udtBefKey.DEN_NO;
                    g_UriSiwake[lngLen].KARI_KMK = objDr["KARI_KMK"].ToString();
                    // The debit sub-account is always four spaces here, so the debit tax
                    // sub-account comes out as four spaces whichever branch the flag check takes.
                    g_UriSiwake[lngLen].KARI_HJO = new string(' ', 4);

                    g_UriSiwake[lngLen].KARI_ZEI_KMK = objDr["KARI_ZEI_KMK"].ToString();
                    if (Convert.ToInt32(objDr["KARI_ZEI_HJO_FL"]) == 1)
                        g_UriSiwake[lngLen].KARI_ZEI_HJO = g_UriSiwake[lngLen].KARI_HJO;
                    else
                        g_UriSiwake[lngLen].KARI_ZEI_HJO = new string(' ', 4);

                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari) {
                        // With a fixed-department flag of 1, the entry uses the grouping
                        // department, right-aligned to four characters (for example "12" becomes "
                        // 12"); otherwise it takes the department stored in the master row.
                        if (Convert.ToInt32(objDr["C84_KARI_BMN_FL"]) == 1)          //部門固定
                            g_UriSiwake[lngLen].KARI_BMN = udtBefKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        else                                                        //部門
                            g_UriSiwake[lngLen].KARI_BMN = objDr["C84_KARI_BMN"].ToString();
                    } else {
                        g_UriSiwake[lngLen].KARI_BMN = new string(' ', 4);
                    }
                    // The debit side gets a blank tax class, while the credit side below takes
                    // DAIJIN_ZEIKBN from the work row.
                    g_UriSiwake[lngLen].KARI_ZEIKBN = C_ZEIKBN_BLANK; 

                    g_UriSiwake[lngLen].KARI_GAK = Decimal.Parse(objDr["KARI_GAK"].ToString());
                    g_UriSiwake[lngLen].KARI_ZEI = Decimal.Parse(objDr["KARI_ZEI"].ToString());
                    g_UriSiwake[lngLen].KARI_ZEI_FL = MDL_F24_001.genmDjnZeiFl.Nuki;

                    // The credit sub-account comes from the work row, unlike the debit one, so the
                    // credit tax sub-account can copy a real value when its flag is 1.
                    g_UriSiwake[lngLen].KASI_KMK = objDr["KASI_KMK"].ToString();
                    g_UriSiwake[lngLen].KASI_HJO = objDr["KASI_HJO"].ToString();

                    g_UriSiwake[lngLen].KASI_ZEI_KMK = objDr["KASI_ZEI_KMK"].ToString();
                    if (Convert.ToInt32(objDr["KASI_ZEI_HJO_FL"]) == 1)
                        g_UriSiwake[lngLen].KASI_ZEI_HJO = g_UriSiwake[lngLen].KASI_HJO;
                    else
                        g_UriSiwake[lngLen].KASI_ZEI_HJO = new string(' ', 4);

                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari) {
                        if (Convert.ToInt32(objDr["C84_KASI_BMN_FL"]) == 1)          //部門固定
                            g_UriSiwake[lngLen].KASI_BMN = udtBefKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        else                                                        //部門
                            g_UriSiwake[lngLen].KASI_BMN = objDr["C84_KASI_BMN"].ToString();
                    } else {
                        g_UriSiwake[lngLen].KASI_BMN = new string(' ', 4);
                    }
                    g_UriSiwake[lngLen].KASI_ZEIKBN = objDr["DAIJIN_ZEIKBN"].ToString();

                     g_UriSiwake[lngLen].KASI_GAK = Decimal.Parse(objDr["KASI_GAK"].ToString());
                     g_UriSiwake[lngLen].KASI_ZEI = Decimal.Parse(objDr["KASI_ZEI"].ToString());
                     // The credit tax flag is worked out from the transfer kind, the header's tax
                     // process flag (always -1 here), the tax slip flag and the reversal state.
                     g_UriSiwake[lngLen].KASI_ZEI_FL = GetKasiZeiFl( g_nUriTenkiKbn, udtBefKey.TAX_PROC_FL, (FKDef.genmZeidenFl)Convert.ToInt32(objDr["ZEIDEN_FL"]), isGyakuSiwake);

                    g_UriSiwake[lngLen].TEKIYOU = objDr["C84_TEKIYOU"].ToString().Trim();
                    // When the master gives no description, one is built from the slip date in
                    // Com06's slash format followed by the denomination name.
                    if (g_UriSiwake[lngLen].TEKIYOU == "")
                        g_UriSiwake[lngLen].TEKIYOU = Com06.ToYMDFormat(udtBefKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " " + objDr["DENKU_RM"].ToString().Trim();

                    g_UriSiwake[lngLen].FUSEN = Convert.ToInt32(objDr["C84_FUSEN"]);
                    g_UriSiwake[lngLen].DENSI_BUNSYO = objDr["C84_DENSI_BUNSYO"].ToString().Trim();

                    g_UriSiwake[lngLen].TEG_NO = "";
                    g_UriSiwake[lngLen].TEG_SYUBETU = MDL_F24_001.genmDjnTegSyubetu.None;
                    g_UriSiwake[lngLen].TEG_YMD = "";
                    g_UriSiwake[lngLen].TORISK_NM = "";
                    g_UriSiwake[lngLen].BANK_NM = "";
                    // The reversal routine gets a reference to the stored array element, so it
                    // changes the finished entry in place after every field has been filled.
                    g_UriSiwake[lngLen].GyakuSiwakeFlg = isGyakuSiwake;
                    if (g_UriSiwake[lngLen].GyakuSiwakeFlg)
                        GyakuSiwake(ref g_UriSiwake[lngLen]);

                    // Progress is this step's base value plus the percentage of rows done; with 50
                    // rows, after row 25 it shows PbrVal + 50. DoEvents lets the form handle a
                    // Cancel click before the next check.
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + (int)System.Math.Round((double)((lngI + 1) * 100) / (double)objDs.Tables[0].Rows.Count), m_Step_ReadWk.PbrMax);
                    System.Windows.Forms.Application.DoEvents();

                    // On cancel the method returns -100 at once. Entries already written and any
                    // unfilled slots from the resize stay in g_UriSiwake.
                    if (PI_frmSyori.CancelClicked) {
                        lngRetCode = -100;        //キャンセル
                        PO_ErrMsg = "処理を中止しました。";
                        return lngRetCode;
                    }
                }

                lngRetCode = 0;              //OK
            }

            catch (Exception e) {
                // Frame 0 of a new stack trace is this method, so the message names this class and
                // method; the result stays -255.
                PO_ErrMsg = e.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

            finally {
                try {
                    objDs?.Dispose();
                    objDs = null;
                }
                catch (Exception) {
                    // Ignore exception
                }

                // The finally block runs on every exit, including the early database-error and
                // cancel returns, so the step's base always advances by 100 and the bar is redrawn
                // at that value.
                m_Step_ReadWk.PbrVal += 100;
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax);
            }

            return lngRetCode;
        }
    }
}
