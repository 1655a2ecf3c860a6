/*
 * Reads the sales journal work table, summed by customer, tax-processing flag and (when department
 * splitting is on) department. Each summed row becomes one journal record, appended to the shared
 * array g_UriSiwake. In reversal mode (PI_IsAkaTenki) only rows with a nonzero DATA_KBN are read
 * and every summed amount is negated. A new voucher number is drawn from m_nDjnDenNo each time the
 * break key changes, and the query's ordering keeps each key's rows together. Progress is pushed
 * to the caller's form after each row, and a cancel click is checked there too.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Text;
using System.Windows.Forms;

namespace MiteRio
{
    internal static partial class MDL_F24_001
    {
        /// <summary>
        /// Returns 0 on success, 15 when the adapter reports Inv, -100 when the user cancels, and
        /// -255 on any other query failure or exception; PO_ErrMsg carries the message for -255 and
        /// -100.
        /// </summary>
        static int ReadWkData_Uri_3_ToriskGrp(ref FRM_COM09_001 PI_frmSyori, Boolean PI_IsAkaTenki, ref string PO_ErrMsg)
        {
            // -255 stays the result on any path that sets no other code, including an exception
            // caught below.
            int nRetCode = -255;

            Com01Def.Com01Err com01Err;
            StringBuilder sbSql = new StringBuilder();
            System.Data.DataSet dsList = null;
            int nIdx;
            int nDjnDenSyu;
            // PreKey holds the current break key and the voucher header values, and keeps them
            // from one row to the next until a break replaces them.
            typGrpKey PreKey = new typGrpKey();

            try
            {
                // Cleared first, so a success or an Inv result leaves the caller an empty message.
                PO_ErrMsg = "";

                // ----- 大臣仕訳ワーク(売上)読込み -----
                sbSql.Length = 0;
                // The grouped query is wrapped in an outer SELECT so the zero-amount filter below
                // can test the summed columns by name.
                sbSql.AppendLine("SELECT ");
                sbSql.AppendLine(" WK.* ");
                sbSql.AppendLine("FROM ");
                sbSql.AppendLine(" (");

                sbSql.AppendLine("SELECT ");
                sbSql.AppendLine(" SW.TOKSK_CD, ");
                // 取引先毎
                sbSql.AppendLine(" SW.TAX_PROC_FL, ");
                sbSql.AppendLine(" SW.M32_DAIJIN_HJO, ");
                // Without department splitting a constant four-space column keeps M28_DAIJIN_BMN
                // in the result, so the loop's break test and field reads work in both modes.
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSql.AppendLine(" SW.M28_DAIJIN_BMN, ");
                }
                else
                {
                    sbSql.AppendLine(" SPACE(4) AS M28_DAIJIN_BMN, ");
                }
                // 仕訳毎
                sbSql.AppendLine(" SW.DENKU_CD, ");
                sbSql.AppendLine(" SW.DENKU_RM, ");
                sbSql.AppendLine(" SW.ZEIDEN_FL, ");
                sbSql.AppendLine(" SW.GENKAKE_FL, ");
                sbSql.AppendLine(" SW.SUR_FUGO, ");
                sbSql.AppendLine(" SW.TANKA_FUGO, ");
                sbSql.AppendLine(" SW.KNG_FUGO, ");
                sbSql.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                sbSql.AppendLine(" SW.KARI_KMK, ");
                sbSql.AppendLine(" SW.KARI_ZEI_KMK, ");
                sbSql.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                sbSql.AppendLine(" SW.KASI_KMK, ");
                sbSql.AppendLine(" SW.KASI_HJO, ");
                sbSql.AppendLine(" SW.KASI_ZEI_KMK, ");
                sbSql.AppendLine(" SW.KASI_ZEI_HJO_FL, ");

                sbSql.AppendLine(" DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, ");
                sbSql.AppendLine(" DSM.KARI_BMN AS C84_KARI_BMN, ");
                sbSql.AppendLine(" DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, ");
                sbSql.AppendLine(" DSM.KARI_HJO AS C84_KARI_HJO, ");
                sbSql.AppendLine(" DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, ");
                sbSql.AppendLine(" DSM.KASI_BMN AS C84_KASI_BMN, ");
                sbSql.AppendLine(" DSM.TEKIYOU AS C84_TEKIYOU, ");
                sbSql.AppendLine(" DSM.FUSEN AS C84_FUSEN, ");
                sbSql.AppendLine(" DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, ");
                if (PI_IsAkaTenki)
                {
                    // Reversal mode negates every sum, so a KIN total of 1000 comes back as -1000
                    // and offsets the original entries.
                    sbSql.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ");
                    sbSql.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ");
                    sbSql.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ");
                    sbSql.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ");
                    sbSql.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ");
                    sbSql.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ");
                    sbSql.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ");
                    sbSql.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ");
                }
                else
                {
                    sbSql.AppendLine(" SUM(SW.KIN) AS KIN, ");
                    sbSql.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ");
                    sbSql.AppendLine(" SUM(SW.ZEI) AS ZEI, ");
                    sbSql.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ");
                    sbSql.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ");
                    sbSql.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ");
                    sbSql.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ");
                    sbSql.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ");
                }

                sbSql.AppendLine("FROM ");
                sbSql.AppendLine(" WF24_SIWAKE_URI AS SW ");
                // The inner join keeps only work rows whose DENKU_CD has a master row for the
                // current company with TENKI_KBN 3; single quotes in the company code are doubled
                // before they go into the literal.
                sbSql.AppendLine(" INNER JOIN C84_DAIJIN AS DSM ON ");
                sbSql.AppendLine("  (SW.DENKU_CD = DSM.DENKU_CD AND ");
                sbSql.AppendLine("   DSM.KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' AND ");
                sbSql.AppendLine("   DSM.TENKI_KBN = 3) ");
                sbSql.AppendLine("WHERE ");
                // Only rows with KEIJO_FL 1 are read, and rows with TAX_PROC_FL 1 or 3 that are
                // also tax-slip rows (ZEIDEN_FL 1) are left out.
                sbSql.AppendLine(" SW.KEIJO_FL = 1 AND ");
                sbSql.AppendLine(" NOT (SW.TAX_PROC_FL IN ( 1, 3) AND SW.ZEIDEN_FL = 1) AND ");
                if (PI_IsAkaTenki)
                {
                    // DATA_KBN splits the two modes: reversal reads nonzero values and the normal
                    // run reads only 0.
                    sbSql.AppendLine(" SW.DATA_KBN <> 0 ");
                }
                else
                {
                    sbSql.AppendLine(" SW.DATA_KBN = 0 ");
                }
                // Every non-summed column of the inner SELECT must appear here; the department
                // column is grouped only when it is read from SW, since the SPACE(4) constant
                // needs no grouping.
                sbSql.AppendLine("GROUP BY ");
                sbSql.AppendLine(" SW.TOKSK_CD, ");
                // 取引先毎
                sbSql.AppendLine(" SW.TAX_PROC_FL, ");
                sbSql.AppendLine(" SW.M32_DAIJIN_HJO, ");
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSql.AppendLine(" SW.M28_DAIJIN_BMN, ");
                }
                // 仕訳毎(金額、税額以外かつ、売上毎に固有の補助ではない場合はグループに上げておく)
                sbSql.AppendLine(" SW.DENKU_CD, ");
                sbSql.AppendLine(" SW.DENKU_RM, ");
                sbSql.AppendLine(" SW.ZEIDEN_FL, ");
                sbSql.AppendLine(" SW.GENKAKE_FL, ");
                sbSql.AppendLine(" SW.SUR_FUGO, ");
                sbSql.AppendLine(" SW.TANKA_FUGO, ");
                sbSql.AppendLine(" SW.KNG_FUGO, ");
                sbSql.AppendLine(" SW.DAIJIN_ZEIKBN, ");
                sbSql.AppendLine(" SW.KARI_KMK, ");
                sbSql.AppendLine(" SW.KARI_ZEI_KMK, ");
                sbSql.AppendLine(" SW.KARI_ZEI_HJO_FL, ");
                sbSql.AppendLine(" SW.KASI_KMK, ");
                sbSql.AppendLine(" SW.KASI_HJO, ");
                sbSql.AppendLine(" SW.KASI_ZEI_KMK, ");
                sbSql.AppendLine(" SW.KASI_ZEI_HJO_FL, ");

                sbSql.AppendLine(" DSM.KARI_BMN_FL, ");
                sbSql.AppendLine(" DSM.KARI_BMN, ");
                sbSql.AppendLine(" DSM.KARI_HJO_FL, ");
                sbSql.AppendLine(" DSM.KARI_HJO, ");
                sbSql.AppendLine(" DSM.KASI_BMN_FL, ");
                sbSql.AppendLine(" DSM.KASI_BMN, ");
                sbSql.AppendLine(" DSM.TEKIYOU, ");
                sbSql.AppendLine(" DSM.FUSEN, ");
                sbSql.AppendLine(" DSM.DENSI_BUNSYO ");
                sbSql.AppendLine(") AS WK ");

                // 貸借が共に金額0円は出力しない
                sbSql.AppendLine("WHERE ");
                // Rows whose debit and credit amounts and taxes all sum to zero produce no record.
                sbSql.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ");

                // Leading with TOKSK_CD, TAX_PROC_FL and, when used, the department keeps each
                // break key's rows next to each other, so the loop opens one voucher per run of
                // equal keys.
                sbSql.AppendLine("ORDER BY ");
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSql.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD ");
                }
                else
                {
                    sbSql.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD ");
                }

                // 大臣仕訳ワーク(売上)検索
                dsList = new System.Data.DataSet();
                // ExecuteAdapter fills dsList; Inv returns 15 with no message, while any other
                // non-Ok result keeps -255 and sets the message.
                com01Err = FK01.gcnnMain.ExecuteAdapter(sbSql.ToString(), ref dsList, "");
                if (com01Err != Com01Def.Com01Err.Ok)
                {
                    if (com01Err == Com01Def.Com01Err.Inv)
                    {
                        nRetCode = 15;
                        return nRetCode;
                    }
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。";
                    return nRetCode;
                }

                // nIdx starts at the last existing index, so new records go after what the array
                // already holds; with length 5 and 3 rows the array grows to 8 and slots 5 to 7
                // are written.
                nIdx = g_UriSiwake.Length - 1;
                Array.Resize(ref g_UriSiwake, nIdx + dsList.Tables[0].Rows.Count + 1); // 予め検索結果分の配列を確保しておく

                // Sentinel values meant to differ from any real key, so the first row starts a
                // voucher.
                PreKey.TORISK_CD = "*---Dummy---*";
                PreKey.TAX_PROC_FL = (FKDef.genmTaxProcFl) (- 1);
                PreKey.BUKA_DAIJIN_BMN = "*---Dummy---*";

                // レコード数分、データ編集
                nDjnDenSyu = 0;

                // The loop bound is the row count minus one, so an empty result skips the loop and
                // still returns 0.
                int loopTo = dsList.Tables[0].Rows.Count - 1;
                for (int intCtrl = 0; intCtrl <= loopTo; intCtrl++)
                {
                    System.Data.DataRow stRec = dsList.Tables[0].Rows[intCtrl];

                    // 1.ブレイク判定
                    if (stRec["TOKSK_CD"].ToString().Trim() != PreKey.TORISK_CD
                        || System.Convert.ToInt32(stRec["TAX_PROC_FL"]) != (int) PreKey.TAX_PROC_FL
                        || stRec["M28_DAIJIN_BMN"].ToString().Trim() != PreKey.BUKA_DAIJIN_BMN)
                    {
                        // On a break DATA_NO is reset to 0, and the module counter m_nDjnDenNo is
                        // incremented without reset here, so voucher numbers continue from
                        // whatever value it already held; DATA_NO is only assigned here, so every
                        // record gets 0.
                        PreKey.DATA_NO = 0;
                        m_nDjnDenNo = m_nDjnDenNo + 1;
                        PreKey.DEN_NO = m_nDjnDenNo;
                        // DenYmd dates every voucher with the end of the period; otherwise the
                        // start date is passed through Com06_99toDD.
                        if (g_nSyutuKjn == genmSyutuKjn.DenYmd)
                        {
                            PreKey.DEN_YMD = g_sDenYmdTo.Trim();
                        }
                        else
                        {
                            PreKey.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim());
                        }
                        PreKey.TORISK_CD = stRec["TOKSK_CD"].ToString().Trim();
                        PreKey.TAX_PROC_FL = (FKDef.genmTaxProcFl)System.Convert.ToInt32(stRec["TAX_PROC_FL"]);
                        // The customer's sub-code is captured once per voucher and feeds the debit
                        // sub-code and the default summary text.
                        PreKey.TORISK_DAIJIN_HJO = stRec["M32_DAIJIN_HJO"].ToString().Trim();
                        PreKey.BUKA_DAIJIN_BMN = stRec["M28_DAIJIN_BMN"].ToString().Trim();
                        nDjnDenSyu = 0;
                    }

                    // A reverse entry is detected when the quantity sign times the unit-price sign
                    // is -1 (for example 1 and -1), or when both are 0 and the amount sign is -1;
                    // && binds tighter than ||.
                    var isGyakuSiwake = Conversions.ToInteger(stRec["SUR_FUGO"]) * Conversions.ToInteger(stRec["TANKA_FUGO"]) == -1 || Conversions.ToInteger(stRec["SUR_FUGO"]) == 0 && Conversions.ToInteger(stRec["TANKA_FUGO"]) == 0 && Conversions.ToInteger(stRec["KNG_FUGO"]) == -1;

                    // 大臣仕訳伝票を作成
                    g_UriSiwake[++nIdx] = new gtypSiwakeRec();
                    g_UriSiwake[nIdx].DATA_NO = PreKey.DATA_NO;
                    g_UriSiwake[nIdx].DENPYO_YMD = PreKey.DEN_YMD;
                    g_UriSiwake[nIdx].DENPYO_NO = PreKey.DEN_NO;
                    g_UriSiwake[nIdx].KARI_KMK = stRec["KARI_KMK"].ToString();
                    // With flag 1 the customer's sub-code is trimmed and left-padded to four
                    // characters ("12" becomes "  12"); otherwise the master's fixed sub-code is
                    // used.
                    if (System.Convert.ToInt32(stRec["C84_KARI_HJO_FL"]) == 1)
                    {
                        g_UriSiwake[nIdx].KARI_HJO = PreKey.TORISK_DAIJIN_HJO.Trim().PadLeft(4);
                    }
                    else
                    {
                        g_UriSiwake[nIdx].KARI_HJO = stRec["C84_KARI_HJO"].ToString();
                    }
                    g_UriSiwake[nIdx].KARI_ZEI_KMK = stRec["KARI_ZEI_KMK"].ToString();
                    // The debit tax line reuses the debit sub-code only when its flag is 1;
                    // otherwise it gets four spaces.
                    if (System.Convert.ToInt32(stRec["KARI_ZEI_HJO_FL"]) == 1)
                    {
                        g_UriSiwake[nIdx].KARI_ZEI_HJO = g_UriSiwake[nIdx].KARI_HJO;
                    }
                    else
                    {
                        g_UriSiwake[nIdx].KARI_ZEI_HJO = Strings.Space(4);
                    }
                    // With flag 1 the department comes from the break key, padded the same way;
                    // otherwise it is the master's value, and four spaces when splitting is off.
                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    {
                        if (System.Convert.ToInt32(stRec["C84_KARI_BMN_FL"]) == 1)
                        {
                            g_UriSiwake[nIdx].KARI_BMN = PreKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        }
                        else
                        {
                            g_UriSiwake[nIdx].KARI_BMN = stRec["C84_KARI_BMN"].ToString();
                        }
                    }
                    else
                    {
                        g_UriSiwake[nIdx].KARI_BMN = Strings.Space(4);
                    }
                    // The debit side always gets a blank tax class and the Nuki tax flag; only the
                    // credit side carries the row's tax class.
                    g_UriSiwake[nIdx].KARI_ZEIKBN = C_ZEIKBN_BLANK;
                    g_UriSiwake[nIdx].KARI_GAK = System.Convert.ToDecimal(stRec["KARI_GAK"]);
                    g_UriSiwake[nIdx].KARI_ZEI = System.Convert.ToDecimal(stRec["KARI_ZEI"]);
                    g_UriSiwake[nIdx].KARI_ZEI_FL = genmDjnZeiFl.Nuki;

                    g_UriSiwake[nIdx].KASI_KMK = stRec["KASI_KMK"].ToString();
                    // Unlike the debit side, the credit sub-code comes straight from the work row
                    // and never from the customer.
                    g_UriSiwake[nIdx].KASI_HJO = stRec["KASI_HJO"].ToString();
                    g_UriSiwake[nIdx].KASI_ZEI_KMK = stRec["KASI_ZEI_KMK"].ToString();
                    if (System.Convert.ToInt32(stRec["KASI_ZEI_HJO_FL"]) == 1)
                    {
                        g_UriSiwake[nIdx].KASI_ZEI_HJO = g_UriSiwake[nIdx].KASI_HJO;
                    }
                    else
                    {
                        g_UriSiwake[nIdx].KASI_ZEI_HJO = Strings.Space(4);
                    }
                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    {
                        if (System.Convert.ToInt32(stRec["C84_KASI_BMN_FL"]) == 1)
                        {
                            g_UriSiwake[nIdx].KASI_BMN = PreKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        }
                        else
                        {
                            g_UriSiwake[nIdx].KASI_BMN = stRec["C84_KASI_BMN"].ToString();
                        }
                    }
                    else
                    {
                        g_UriSiwake[nIdx].KASI_BMN = Strings.Space(4);
                    }
                    g_UriSiwake[nIdx].KASI_ZEIKBN = stRec["DAIJIN_ZEIKBN"].ToString();
                    g_UriSiwake[nIdx].KASI_GAK = System.Convert.ToDecimal(stRec["KASI_GAK"]);
                    g_UriSiwake[nIdx].KASI_ZEI = System.Convert.ToDecimal(stRec["KASI_ZEI"]);
                    // The credit tax flag is derived from g_nUriTenkiKbn, the voucher's
                    // tax-processing flag, the row's ZEIDEN_FL and the reverse-entry result.
                    g_UriSiwake[nIdx].KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, PreKey.TAX_PROC_FL, (FKDef.genmZeidenFl)System.Convert.ToInt32(stRec["ZEIDEN_FL"]), isGyakuSiwake);


                    // A blank master summary is replaced by the last four characters of the start
                    // value (and, in DenYmd mode, of the end value after ～), followed by the
                    // customer code and sub-code, separated by spaces.
                    g_UriSiwake[nIdx].TEKIYOU = stRec["C84_TEKIYOU"].ToString().Trim();
                    if (g_UriSiwake[nIdx].TEKIYOU  == "")
                    {
                        if (g_nSyutuKjn == genmSyutuKjn.DenYmd)
                        {
                            g_UriSiwake[nIdx].TEKIYOU = Strings.Right(g_sDenYmdFr, 4) + "～" + Strings.Right(g_sDenYmdTo, 4) + " " + Strings.Trim(PreKey.TORISK_CD) + " " + Strings.Trim(PreKey.TORISK_DAIJIN_HJO);
                        }
                        else
                        {
                            g_UriSiwake[nIdx].TEKIYOU = Strings.Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) + " " + Strings.Trim(PreKey.TORISK_CD) + " " + Strings.Trim(PreKey.TORISK_DAIJIN_HJO);
                        }
                    }
                    // Convert.ToInt32 throws on a database null here, which lands in the catch and
                    // returns -255.
                    g_UriSiwake[nIdx].FUSEN = System.Convert.ToInt32(stRec["C84_FUSEN"]);
                    g_UriSiwake[nIdx].DENSI_BUNSYO = stRec["C84_DENSI_BUNSYO"].ToString().Trim();

                    // Bill and name fields are set empty because the summed sales records carry
                    // none of them.
                    g_UriSiwake[nIdx].TEG_NO = "";
                    g_UriSiwake[nIdx].TEG_SYUBETU = genmDjnTegSyubetu.None;
                    g_UriSiwake[nIdx].TEG_YMD = "";

                    g_UriSiwake[nIdx].TORISK_NM = "";
                    g_UriSiwake[nIdx].BANK_NM = "";


                    // The reverse-entry flag is stored on the record, and GyakuSiwake then
                    // receives that array element by reference, so its changes land in g_UriSiwake
                    // directly.
                    g_UriSiwake[nIdx].GyakuSiwakeFlg = isGyakuSiwake;
                    if(g_UriSiwake[nIdx].GyakuSiwakeFlg)
                        GyakuSiwake(ref g_UriSiwake[nIdx]);

                    // ----- ブレイク情報を更新 -----
                    nDjnDenSyu = nDjnDenSyu + 1;

                    // ----- 進捗状況をスプレットに表示 -----
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + (int)Math.Round(((intCtrl + 1) * 100) / System.Convert.ToDouble(dsList.Tables[0].Rows.Count)), m_Step_ReadWk.PbrMax);
                    // DoEvents lets the form repaint and register a cancel click; the progress
                    // added here is (row+1)*100/rows, rounded, so the second of 4 rows adds 50 to
                    // PbrVal.
                    System.Windows.Forms.Application.DoEvents();
                    // On cancel the records already written stay in g_UriSiwake, and the finally
                    // block still disposes the data set and advances progress.
                    if (PI_frmSyori.CancelClicked)
                    {
                        nRetCode = -100;
                        PO_ErrMsg = "処理を中止しました。";
                        return nRetCode;
                    }
                }

                nRetCode = 0;
            }
            catch (Exception ex)
            {
                // The message adds the declaring type and method name taken from the current stack
                // frame; nRetCode stays -255.
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Disposal errors are swallowed so they cannot replace the result or the
                    // message already set.
                    if (dsList != null)
                    {
                        dsList.Dispose();
                        dsList = null;
                    }
                }
                catch (Exception)
                {
                }

                // ----- 進捗状況をスプレットに表示 -----
                m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100;
                // PbrVal grows by 100 on every exit, including cancel and failure, so this step
                // always counts its full share toward PbrMax.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax);
            }

            // Reached after the try or catch completes; the early returns inside the try leave
            // before this line but still pass through finally.
            return nRetCode;
        } // ReadWkData_Uri_3_ToriskGrp
    } // MDL_F24_001
}
