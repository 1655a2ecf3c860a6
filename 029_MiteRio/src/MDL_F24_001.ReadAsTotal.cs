/*
 * Sums the sales journal work table for the totals transfer kind and appends one journal record
 * per resulting row to the shared g_UriSiwake array. The SQL sums the amount columns over each
 * distinct set of slip-division, account and master columns. The loop gives all consecutive rows
 * with the same department one slip number, drawn from the shared counter m_nDjnDenNo. Red-slip
 * mode negates every sum and reads non-Tenki rows, while normal mode reads only Tenki rows. It
 * returns 0 on success, 15 when ExecuteAdapter reports Inv, -100 on cancel and -255 on other
 * failures, and writes the error text to PO_ErrMsg.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.Text;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio {
    internal static partial class MDL_F24_001
    {
    #region  -- 関数 --

        //-----------------------------------------------------------------
        // [機　能]  大臣仕訳ワーク(売上)を検索して大臣仕訳配列にセットする（合計欄出力毎）
        // [引　数]  （Ref  ）PI_frmSyori        ：呼び出し元フォーム
        //           （In   ）PI_IsAkaTenki      ：True..赤伝
        //           （  Out）PO_ErrMsg          ：エラー内容
        // [戻り値]  0  ：OK
        //           0以外：Error
        //-----------------------------------------------------------------
        private static int ReadWkData_Uri_4_Gokei(ref FRM_COM09_001 PI_frmSyori, bool PI_IsAkaTenki, ref string PO_ErrMsg)
        {
            // The catch block and the non-Inv query failure both leave this value unchanged, so
            // -255 is what the caller gets in those cases.
            int functionReturnValue = -255;

            Com01Def.Com01Err nRet;
            StringBuilder sbSQL = new StringBuilder();
            // Stays null until the query is prepared, so the finally block disposes it only once
            // it exists.
            DataSet dsReadData = null;

            int nLastIdx;
            int nRow;
            typGrpKey wNowGrpKey;

            // Holds the current group's slip number, date and department, which are copied into
            // every record of that group.
            wNowGrpKey = new typGrpKey();

            try
            {

                PO_ErrMsg = "";
                sbSQL.Length = 0;

                // The aggregate is wrapped in an outer SELECT so that the zero-amount filter can
                // test the summed aliases WK.KARI_GAK and the others.
                sbSQL.AppendLine("SELECT ");
                sbSQL.AppendLine(" WK.* ");
                sbSQL.AppendLine("FROM ");
                sbSQL.AppendLine(" (");
                sbSQL.AppendLine("SELECT ");
                // When journals are split by department, the work row's department is carried
                // through and grouped on. Otherwise a four-space constant fills the same alias, so
                // the loop can always read M28_DAIJIN_BMN, and every row then falls into a single
                // group.
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSQL.AppendLine(" SW.M28_DAIJIN_BMN, ");
                }
                else
                {
                    sbSQL.AppendLine(" SPACE(4) AS M28_DAIJIN_BMN, ");
                }
                sbSQL.AppendLine(" SW.DENKU_CD, ");                          //伝票区分コード
                sbSQL.AppendLine(" SW.DENKU_RM, ");                          //伝票区分名
                sbSQL.AppendLine(" SW.ZEIDEN_FL, ");                         //消費税伝票フラグ
                sbSQL.AppendLine(" SW.GENKAKE_FL, ");                        //原価欄印刷フラグ
                sbSQL.AppendLine(" SW.SUR_FUGO, ");                          //数量符号
                sbSQL.AppendLine(" SW.TANKA_FUGO, ");                        //単価符号
                sbSQL.AppendLine(" SW.KNG_FUGO, ");                          //金額符号
                sbSQL.AppendLine(" SW.DAIJIN_ZEIKBN, ");                     //大臣税区分
                sbSQL.AppendLine(" SW.KARI_KMK, ");                          //借方科目
                sbSQL.AppendLine(" SW.KARI_ZEI_KMK, ");                      //借方消費税科目
                sbSQL.AppendLine(" SW.KARI_ZEI_HJO_FL, ");                   //借方消費税補助印刷フラグ
                sbSQL.AppendLine(" SW.KASI_KMK, ");                          //貸方科目
                sbSQL.AppendLine(" SW.KASI_HJO, ");                          //貸方補助科目
                sbSQL.AppendLine(" SW.KASI_ZEI_KMK, ");                      //貸方消費税科目
                sbSQL.AppendLine(" SW.KASI_ZEI_HJO_FL, ");                   //貸方消費税補助印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_BMN_FL AS C84_KARI_BMN_FL, ");   //借方印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_BMN AS C84_KARI_BMN, ");         //借方部門
                sbSQL.AppendLine(" DSM.KARI_HJO_FL AS C84_KARI_HJO_FL, ");   //借方補助印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_HJO AS C84_KARI_HJO, ");         //借方補助科目
                sbSQL.AppendLine(" DSM.KASI_BMN_FL AS C84_KASI_BMN_FL, ");   //貸方印刷フラグ
                sbSQL.AppendLine(" DSM.KASI_BMN AS C84_KASI_BMN, ");         //貸方部門
                sbSQL.AppendLine(" DSM.TEKIYOU AS C84_TEKIYOU, ");           //摘要
                sbSQL.AppendLine(" DSM.FUSEN AS C84_FUSEN, ");               //付箋
                sbSQL.AppendLine(" DSM.DENSI_BUNSYO AS C84_DENSI_BUNSYO, "); //電子帳簿用文書

                // In red-slip mode each sum is negated so the records reverse the amounts. For
                // example, a KIN total of 5000 is stored as -5000.
                if (PI_IsAkaTenki)
                {
                    sbSQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ");             //本体金額
                    sbSQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ");       //本体クロス金額
                    sbSQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ");             //消費税金額
                    sbSQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "); //一括消費税金額
                    sbSQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ");   //借方経理金額
                    sbSQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ");   //借方経理消費税金額
                    sbSQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ");   //貸方経理金額
                    sbSQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ");    //貸方経理消費税金額
                }
                else
                {
                    sbSQL.AppendLine(" SUM(SW.KIN) AS KIN, ");                  //本体金額
                    sbSQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ");            //本体クロス金額
                    sbSQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ");                  //消費税金額
                    sbSQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ");      //一括消費税金額
                    sbSQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ");        //借方経理金額
                    sbSQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ");        //借方経理消費税金額
                    sbSQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ");        //貸方経理金額
                    sbSQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ");         //貸方経理消費税金額
                }

                sbSQL.AppendLine("FROM ");
                sbSQL.AppendLine(" WF24_SIWAKE_URI AS SW ");                    //大臣仕訳ワーク(売上)
                // The inner join keeps only work rows whose slip division has a master row for
                // this company with transfer kind Gokei. Apostrophes in the company code are
                // doubled so they stay inside the SQL literal.
                sbSQL.AppendLine(" INNER JOIN C84_DAIJIN AS DSM ON ");          //大臣対比マスター
                sbSQL.AppendLine("  (SW.DENKU_CD = DSM.DENKU_CD AND ");  
                sbSQL.AppendLine("   DSM.KAISYA_CD = '" + (FK01.gstrKaiCd ?? "").Replace("'", "''") + "' AND ");
                sbSQL.AppendLine("   DSM.TENKI_KBN = " + ((int)genmTenkiKbn.Gokei).ToString() + ") ");
                sbSQL.AppendLine("WHERE ");
                // Only rows whose posting flag is Sumi are summed.
                sbSQL.AppendLine(" SW.KEIJO_FL = " + ((int)genmKeijoFl.Sumi).ToString() + " AND ");
                // Leaves out tax slips whose tax handling flag is DenSoto or DenMeisaiSoto.
                sbSQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " + ((int)FKDef.genmTaxProcFl.DenSoto).ToString() + ", " + ((int)FKDef.genmTaxProcFl.DenMeisaiSoto).ToString() + ") AND SW.ZEIDEN_FL = " + ((int)FKDef.genmZeidenFl.ZeiLine).ToString() + ") AND ");

                if (PI_IsAkaTenki)
                {
                    // Red-slip mode reads the rows whose data kind is not Tenki, and normal mode
                    // reads only the Tenki rows.
                    sbSQL.AppendLine(" SW.DATA_KBN <> " + ((int)enmDataKbn.Tenki).ToString() + " ");
                }
                else
                {
                    sbSQL.AppendLine(" SW.DATA_KBN = " + ((int)enmDataKbn.Tenki).ToString() + " ");
                }

                // Every non-aggregate column in the SELECT must appear here as well. A column
                // added above without being added here makes the query fail. The department is
                // listed only when it was selected from SW.
                sbSQL.AppendLine("GROUP BY ");
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSQL.AppendLine(" SW.M28_DAIJIN_BMN, ");
                }
                sbSQL.AppendLine(" SW.DENKU_CD, ");                          //伝票区分コード
                sbSQL.AppendLine(" SW.DENKU_RM, ");                          //伝票区分名
                sbSQL.AppendLine(" SW.ZEIDEN_FL, ");                         //消費税伝票フラグ
                sbSQL.AppendLine(" SW.GENKAKE_FL, ");                        //原価欄印刷フラグ
                sbSQL.AppendLine(" SW.SUR_FUGO, ");                          //数量符号
                sbSQL.AppendLine(" SW.TANKA_FUGO, ");                        //単価符号
                sbSQL.AppendLine(" SW.KNG_FUGO, ");                          //金額符号
                sbSQL.AppendLine(" SW.DAIJIN_ZEIKBN, ");                     //大臣税区分
                sbSQL.AppendLine(" SW.KARI_KMK, ");                          //借方科目
                sbSQL.AppendLine(" SW.KARI_ZEI_KMK, ");                      //借方消費税科目
                sbSQL.AppendLine(" SW.KARI_ZEI_HJO_FL, ");                   //借方消費税補助印刷フラグ
                sbSQL.AppendLine(" SW.KASI_KMK, ");                          //貸方科目
                sbSQL.AppendLine(" SW.KASI_HJO, ");                          //貸方補助科目
                sbSQL.AppendLine(" SW.KASI_ZEI_KMK, ");                      //貸方消費税科目
                sbSQL.AppendLine(" SW.KASI_ZEI_HJO_FL, ");                   //貸方消費税補助印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_BMN_FL, ");                      //借方印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_BMN, ");                         //借方部門
                sbSQL.AppendLine(" DSM.KARI_HJO_FL, ");                      //借方補助印刷フラグ
                sbSQL.AppendLine(" DSM.KARI_HJO, ");                         //借方補助科目
                sbSQL.AppendLine(" DSM.KASI_BMN_FL, ");                      //貸方印刷フラグ
                sbSQL.AppendLine(" DSM.KASI_BMN, ");                         //貸方部門
                sbSQL.AppendLine(" DSM.TEKIYOU, ");                          //摘要
                sbSQL.AppendLine(" DSM.FUSEN, ");                            //付箋
                sbSQL.AppendLine(" DSM.DENSI_BUNSYO "); //電子帳簿用文書

                sbSQL.AppendLine(") AS WK ");
                sbSQL.AppendLine("WHERE ");
                // Drops groups whose four ledger amounts all sum to zero. KIN, ZEIOFF, ZEI and
                // IKKATUZEI are not tested.
                sbSQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ");
                sbSQL.AppendLine("ORDER BY ");
                // Sorting by department first keeps each department's rows together, which the
                // loop needs so that each department gets one slip number.
                if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                {
                    sbSQL.AppendLine(" WK.M28_DAIJIN_BMN, WK.KARI_KMK, WK.DENKU_CD ");
                }
                else
                {
                    sbSQL.AppendLine(" WK.KARI_KMK, WK.DENKU_CD ");
                }


                dsReadData = new DataSet();
                // Inv returns 15 with no message. Any other failure returns -255 with a read-error
                // message.
                nRet = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString(), ref dsReadData, "");

                if (nRet != Com01Def.Com01Err.Ok)
                {
                    if (nRet == Com01Def.Com01Err.Inv)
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

                // Length - 1 is the index of the last entry already stored, so new rows are appended
                // after it; while g_UriSiwake is still empty it is -1 and the first row goes to 0.
                nLastIdx = g_UriSiwake.Length - 1;
                // Grows the array by exactly the number of rows read, keeping earlier entries.
                // Example: Length 6 (entries 0..5) and 3 rows gives Length 9, and rows go into 6,
                // 7 and 8.
                Array.Resize(ref g_UriSiwake, nLastIdx + dsReadData.Tables[0].Rows.Count + 1);

                // A sentinel that a trimmed department code is not expected to equal, so the first
                // row opens a group.
                wNowGrpKey.BUKA_DAIJIN_BMN = "*---Dummy---*";
                // Counts the records in the current group and is reset whenever a new group
                // starts.
                nRow = 0;

                for (int i = 0, loopTo = dsReadData.Tables[0].Rows.Count - 1; i <= loopTo; i++)
                {
                    System.Data.DataRow row = dsReadData.Tables[0].Rows[i];

                    // Binary string comparison of the trimmed department against the current group
                    // key. A difference starts a new slip.
                    if (Operators.CompareString(Conversions.ToString(row["M28_DAIJIN_BMN"]).Trim(), wNowGrpKey.BUKA_DAIJIN_BMN, false) != 0)
                    {
                        // DATA_NO stays 0 for every record. The shared counter keeps rising across
                        // calls, so if it is 12 the new group gets slip number 13.
                        wNowGrpKey.DATA_NO = 0;
                        m_nDjnDenNo += 1;
                        wNowGrpKey.DEN_NO = m_nDjnDenNo;

                        // With output by slip date range, the slip date is the end of the range.
                        // Otherwise (by closing date) it comes from the start date run through
                        // Com06_99toDD.
                        if (g_nSyutuKjn == genmSyutuKjn.DenYmd)
                        {
                            //伝票日付で出力
                            wNowGrpKey.DEN_YMD = g_sDenYmdTo.Trim();
                        }
                        else
                        {
                            wNowGrpKey.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim());
                        }

                        // A totals row has no customer, so the customer fields are blank, and the
                        // tax handling flag is -1 for every row in the group; this flag is
                        // passed on to GetKasiZeiFl.
                        wNowGrpKey.TORISK_CD = "";
                        // The enum is given -1, a value outside its named members, by direct cast.
                        wNowGrpKey.TAX_PROC_FL = (FKDef.genmTaxProcFl)(-1);
                        wNowGrpKey.TORISK_DAIJIN_HJO = "";
                        // Stored trimmed, so the next row's trimmed department is compared against
                        // it.
                        wNowGrpKey.BUKA_DAIJIN_BMN = Conversions.ToString(row["M28_DAIJIN_BMN"]).Trim();
                        nRow = 0;
                    }

                    bool IsGyakusiwake;
                    // The product of the two integer signs is -1 only when one sign is 1 and the
                    // other -1; for example, 1 × -1 marks a reverse entry. If both are 0, the
                    // entry counts as reverse only when the amount sign is -1. -1 × -1 gives 1 and
                    // is not reverse.
                    if ((Conversions.ToInteger(row["SUR_FUGO"]) * Conversions.ToInteger(row["TANKA_FUGO"])) == -1)
                    {
                        IsGyakusiwake = true;
                    }
                    else if (Conversions.ToInteger(row["SUR_FUGO"]) == 0 && Conversions.ToInteger(row["TANKA_FUGO"]) == 0 && Conversions.ToInteger(row["KNG_FUGO"]) == -1)
                    {
                        IsGyakusiwake = true;
                    }
                    else
                    {
                        IsGyakusiwake = false;
                    }

                    // Incremented before use, so the first row of this call lands at the old array
                    // length.
                    nLastIdx += 1;
                    nRow += 1;

                    // 大臣仕訳用配列
                    ref gtypSiwakeRec siw = ref g_UriSiwake[nLastIdx];
                    
                    siw.DATA_NO = wNowGrpKey.DATA_NO;
                    siw.DENPYO_YMD = wNowGrpKey.DEN_YMD;
                    siw.DENPYO_NO = wNowGrpKey.DEN_NO;
                    siw.KARI_KMK = Conversions.ToString(row["KARI_KMK"]);
                    siw.KARI_HJO = Strings.Space(4);
                    siw.KARI_ZEI_KMK = Conversions.ToString(row["KARI_ZEI_KMK"]);

                    // The debit sub-account is always four spaces here, so copying it when the
                    // flag is 1 gives the same value as the else branch.
                    if (Conversions.ToInteger(row["KARI_ZEI_HJO_FL"]) == 1)
                    {
                        // 本体の補助科目をセットする
                        siw.KARI_ZEI_HJO = siw.KARI_HJO;
                    }
                    else
                    {
                        siw.KARI_ZEI_HJO = Strings.Space(4);
                    }

                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    {
                        if (Conversions.ToInteger(row["C84_KARI_BMN_FL"]) == 1)
                        {
                            // With flag 1, the debit department is the group's department
                            // right-aligned to four characters, so "12" becomes "  12". Otherwise
                            // the master's fixed debit department is used.
                            siw.KARI_BMN = wNowGrpKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        }
                        else
                        {
                            siw.KARI_BMN = Conversions.ToString(row["C84_KARI_BMN"]);
                        }
                    }
                    else
                    {
                        siw.KARI_BMN = Strings.Space(4);
                    }

                    // The debit side always gets the blank tax class and the Nuki tax flag. The
                    // credit side takes its tax class from the work row instead.
                    siw.KARI_ZEIKBN = C_ZEIKBN_BLANK;
                    siw.KARI_GAK = Conversions.ToDecimal(row["KARI_GAK"]);
                    siw.KARI_ZEI = Conversions.ToDecimal(row["KARI_ZEI"]);
                    siw.KARI_ZEI_FL = genmDjnZeiFl.Nuki;

                    siw.KASI_KMK = Conversions.ToString(row["KASI_KMK"]);
                    siw.KASI_HJO = Conversions.ToString(row["KASI_HJO"]);
                    siw.KASI_ZEI_KMK = Conversions.ToString(row["KASI_ZEI_KMK"]);

                    if (Conversions.ToInteger(row["KASI_ZEI_HJO_FL"]) == 1)
                    {
                        // 本体の補助科目をセットする
                        siw.KASI_ZEI_HJO = siw.KASI_HJO;
                    }
                    else
                    {
                        siw.KASI_ZEI_HJO = Strings.Space(4);
                    }

                    if (FK01.gunySIWAKE_BMN == FKDef.genmSiwakeBmn.Ari)
                    {
                        if (Conversions.ToInteger(row["C84_KASI_BMN_FL"]) == 1)
                        {
                            siw.KASI_BMN = wNowGrpKey.BUKA_DAIJIN_BMN.Trim().PadLeft(4);
                        }
                        else
                        {
                            siw.KASI_BMN = Conversions.ToString(row["C84_KASI_BMN"]);
                        }
                    }
                    else
                    {
                        siw.KASI_BMN = Strings.Space(4);
                    }

                    siw.KASI_ZEIKBN = Conversions.ToString(row["DAIJIN_ZEIKBN"]);
                    siw.KASI_GAK = Conversions.ToDecimal(row["KASI_GAK"]);
                    siw.KASI_ZEI = Conversions.ToDecimal(row["KASI_ZEI"]);
                    // The credit tax flag depends on the sales transfer kind, the group's -1 tax
                    // handling flag, the row's tax-slip flag and the reverse-entry result.
                    siw.KASI_ZEI_FL = GetKasiZeiFl(g_nUriTenkiKbn, wNowGrpKey.TAX_PROC_FL, (FKDef.genmZeidenFl)Conversions.ToInteger(row["ZEIDEN_FL"]), IsGyakusiwake);

                    // The master's description is used when it is not blank.
                    siw.TEKIYOU = Conversions.ToString(row["C84_TEKIYOU"]).Trim();
                    if (Operators.CompareString(siw.TEKIYOU, "", false) == 0)
                    {
                        if (g_nSyutuKjn == genmSyutuKjn.DenYmd)
                        {
                            // Slip-date mode builds the description from the last four characters
                            // of the from and to dates joined by ～, followed by a space and the
                            // slip division name.
                            siw.TEKIYOU = Strings.Right(g_sDenYmdFr, 4) + "～" + Strings.Right(g_sDenYmdTo, 4) + " " + Conversions.ToString(row["DENKU_RM"]).Trim();
                        }
                        else
                        {
                            // Closing-date mode uses only the last four characters of the
                            // converted start date, followed by a space and the slip division
                            // name.
                            siw.TEKIYOU = Strings.Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) + " " + Conversions.ToString(row["DENKU_RM"]).Trim();
                        }
                    }

                    // Fields for bills, customer name and bank name are cleared, because a totals
                    // record carries none of them.
                    siw.FUSEN = Conversions.ToInteger(row["C84_FUSEN"]);
                    siw.DENSI_BUNSYO = Conversions.ToString(row["C84_DENSI_BUNSYO"]).Trim();
                    siw.TEG_NO = "";
                    siw.TEG_SYUBETU = genmDjnTegSyubetu.None;
                    siw.TEG_YMD = "";
                    siw.TORISK_NM = "";
                    siw.BANK_NM = "";
                    siw.GyakuSiwakeFlg = IsGyakusiwake;

                    // GyakuSiwake runs only after every field is set. It receives the array
                    // element by ref, so it works on the stored record itself.
                    if (g_UriSiwake[nLastIdx].GyakuSiwakeFlg)
                    {
                        GyakuSiwake(ref g_UriSiwake[nLastIdx]);
                    }

                    //パグレスバー表示処理
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + (int)Math.Round((i + 1) * 100 / (double)dsReadData.Tables[0].Rows.Count), m_Step_ReadWk.PbrMax);
                    // The progress bar shows PbrVal plus this call's share: with 4 rows, the first
                    // row adds round(1 × 100 / 4) = 25. DoEvents lets the form process input, so a
                    // cancel click can be seen on the next check.
                    Application.DoEvents();

                    //中断ボタンで処理中止
                    if (PI_frmSyori.CancelClicked)
                    {
                        // The array has already been resized, so on cancel the filled records
                        // remain and the slots not yet reached keep default values.
                        functionReturnValue = -100;
                        PO_ErrMsg = "処理を中止しました。";
                        return functionReturnValue;
                    }
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                // The message gets the exception text plus the reflected type and name of frame
                // 0's method. The return value stays -255.
                System.Diagnostics.StackFrame sf = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + Constants.vbNewLine + Constants.vbNewLine +
                            sf.GetMethod().ReflectedType.ToString() + Constants.vbNewLine +
                            sf.GetMethod().Name;
            }
            finally
            {
                // Errors while disposing are swallowed so they cannot replace the method's result
                // or message.
                try
                {
                    if ((dsReadData != null))
                    {
                        dsReadData.Dispose();
                        dsReadData = null;
                    }
                }
                catch (Exception)
                {
                }

                //パグレスバー表示処理
                m_Step_ReadWk.PbrVal += 100;
                // Runs on success, failure and cancel alike, so PbrVal always advances by 100 for
                // this step.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax);
            }

            // Reached after the catch block, returning -255, or after a successful loop, returning
            // 0.
            return functionReturnValue;
        }

    #endregion

    }
}
