/*
 * Converts one sales slip into a purchase slip for a single supplier code. The header is copied
 * from the sales header and from the form state held in m_Target and m_Sirsk. Each qualifying
 * sales detail row then becomes a purchase row, with its slip-type code, tax code, unit price and
 * amount derived in that order, and its names and rates read from the form's cached master arrays
 * m_DenkuSir, m_KazeiSir and m_KazeiAll. Each row's amount and tax go into per-rate totals through
 * AddToTotalByZeirit, and CalcDenpyoZei runs once after the loop. Outcomes are reported through
 * the return value and PO_ErrMsg, not by throwing.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Returns 0 on success and 15 when no sales row qualifies. Returns -255 when a row has an
        /// unexpected slip-type code, when a derived code is missing from the slip-type master, or
        /// when an exception is thrown; in those cases PO_ErrMsg holds the text to show. PI_UriData
        /// is passed by ref but is only read here. PO_SirData is reset and refilled on every call.
        /// </summary>
        private int MakeSirData_From_UriData_DoujiSir(ref CLS_D11_Uri.gtypUriHd PI_UriData, string PI_SirskCd, ref CLS_D31_Sir.gtypSirHd PO_SirData, ref string PO_ErrMsg)
        {
            // Starts at the error value so that every early return and the catch block report -255
            // unless the end of the try block is reached.
            int returnValue = -255;
            int i = 0;
            int j = 0;
            CLS_D31_Sir.gtypSirBd udeSirData_Bd = default(CLS_D31_Sir.gtypSirBd);
            int sirLine = 0;

            try
            {
                // Cleared first so that a caller who gets 0 or 15 sees no message left over from
                // an earlier call.
                PO_ErrMsg = "";

                // Reset before anything is copied, because the count check after the loop depends
                // on Bd holding only rows added in this call.
                PO_SirData.Initialize();

                // ----------
                // ヘッダー部
                // ----------
                PO_SirData.KAISYA_CD = PI_UriData.KAISYA_CD; // 会社コード
                PO_SirData.DEN_YMD = PI_UriData.DEN_YMD; // 売上伝票日付
                PO_SirData.SIYO_NITTEI = PI_UriData.SIYO_NITTEI; // 使用日程
                PO_SirData.START_YMD = PI_UriData.START_YMD; // 記録開始日
                PO_SirData.HAIT_YMD = PI_UriData.HAIT_YMD; // 納入日付
                PO_SirData.HAIT_TIME = PI_UriData.HAIT_TIME; // 納入時間
                // Only the exact value "4000" is carried over along with its condition text. Any
                // other value, including null or blank, is written as "2000" and the condition is
                // cleared, so a condition is never stored without the "4000" code.
                if ((PI_UriData.HAIT_KBN ?? "") == "4000")
                {
                    PO_SirData.HAIT_KBN = "4000"; // 納入区分:４
                    PO_SirData.HAIT_JOKEN = PI_UriData.HAIT_JOKEN; // 納入条件
                }
                else // 納入区分:2
                {
                    PO_SirData.HAIT_KBN = "2000"; // 納入区分:２
                    PO_SirData.HAIT_JOKEN = ""; // 納入条件
                }
                PO_SirData.END_YMD = PI_UriData.END_YMD; // 引上日付
                PO_SirData.HENK_TIME = PI_UriData.HENK_TIME; // 引上時間
                // Follows the same rule as the delivery code above: "4000" keeps the pick-up
                // condition, and every other value becomes "2000" with an empty condition.
                if ((PI_UriData.HENK_KBN ?? "") == "4000")
                {
                    PO_SirData.HENK_KBN = "4000"; // 返却区分:４
                    PO_SirData.HENK_JOKEN = PI_UriData.HENK_JOKEN; // 引上条件
                }
                else // 返却区分:2
                {
                    PO_SirData.HENK_KBN = "2000"; // 返却区分:２
                    PO_SirData.HENK_JOKEN = ""; // 引上条件
                }
                PO_SirData.KIKAN = PI_UriData.KIKAN; // 期間
                // The cash/credit and tax-processing flags come from the form's m_Target, not from
                // the sales slip; the detail loop below switches on both of these values.
                PO_SirData.GENKAKE_FL = m_Target.GENKAKE_FL; // 現掛区分
                PO_SirData.TAX_PROC_FL = m_Target.TAX_PROC_FL; // 端数処理区分
                PO_SirData.JDATA_NO = PI_UriData.JDATA_NO; // 受注データNo
                PO_SirData.JYU_NO = PI_UriData.JYU_NO; // 受注番号
                PO_SirData.KENMEI = PI_UriData.KENMEI; // 件名
                PO_SirData.CHOKUSO_NM1 = PI_UriData.NOUNYU_NM1; // 直送先名1
                PO_SirData.CHOKUSO_NM2 = PI_UriData.NOUNYU_NM2; // 直送先名2
                PO_SirData.POST_NO = PI_UriData.POST_NO; // 郵便番号
                PO_SirData.ADR1 = PI_UriData.ADR1; // 住所1
                PO_SirData.ADR2 = PI_UriData.ADR2; // 住所2
                PO_SirData.TELNO = PI_UriData.TELNO; // 電話番号
                PO_SirData.TORIHIKI_HOU = ""; // 取引方法
                PO_SirData.CNTER_Jyu = PI_UriData.CNTER_Jyu; // 直送時計算機No
                // The staff code and the two rounding flags come from m_Sirsk. KNG_HSU_FL and
                // TAX_HSU_FL must be set before the loop, because each row's amount and tax are
                // rounded using these header values.
                PO_SirData.M42_TAN_CD = m_Sirsk.EIG_TNT_CD.Trim(); // 担当者コード
                PO_SirData.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL; // 金額端数処理区分
                PO_SirData.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL; // 消費税端数処理区分
                PO_SirData.CNTER_Sir = m_Sirsk.CNTER; // 仕入時のカウンター値

                // ----------
                // 参照データ
                // ----------
                PO_SirData.URI_DATA_NO = PI_UriData.DATA_NO; // 売上データNo
                // Back-references to the source sales slip, kept alongside the per-row URI_DATA_NO
                // and URI_MEI_SEQ set in the loop.
                PO_SirData.URI_CNTER = PI_UriData.CNTER; // 計算機No（売上時）


                // -----------
                // 明細部
                // -----------

                // 売上明細の各行から仕入明細を作る
                for (i = 0; i <= PI_UriData.Bd.Count - 1; i++)
                {
                    // 税行、伝区590の明細、仕入済の明細は対象外。
                    // 売上データ明細の仕入先コードが指定の仕入先コードと同じであるデータのみ読む
                    if ((PI_UriData.Bd[i].LINE_NO < FK01.gunyTAX_LAST_LINE_NO) && (PI_UriData.Bd[i].DENKU_CD ?? "") != "590" && PI_UriData.Bd[i].SIR_DATA_NO == 0 && (PI_UriData.Bd[i].SIRSK_CD ?? "") == (PI_SirskCd ?? ""))
                    {

                        sirLine = sirLine + 1;
                        // The same local is reused for every row, so Initialize clears the values
                        // left by the previous row before any field is set.
                        udeSirData_Bd.Initialize();
                        udeSirData_Bd.LINE_NO = sirLine;    // 仕入データ明細.行No＝一旦行No
                                                            // 伝区を変える
                        switch (PI_UriData.Bd[i].DENKU_CD ?? "")
                        {
                            // Sales codes map by their last digit and by m_Target.GENKAKE_FL.
                            // Codes 51x, 52x and 53x all map to 11x by default, to 12x when the
                            // flag is Cash, and to 13x when it is Mae. For example, "520" with
                            // Cash gives "120", and "533" with any other flag gives "113".
                            case "510":
                            case "520":
                            case "530":
                                {
                                    // ＊＊＊＊＊現掛で処理を変える
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                udeSirData_Bd.DENKU_CD = "120";
                                                break;
                                            }
                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                udeSirData_Bd.DENKU_CD = "130";
                                                break;
                                            }
                                        default:
                                            {
                                                udeSirData_Bd.DENKU_CD = "110";
                                                break;
                                            }
                                    }

                                    break;
                                }
                            case "511":
                            case "521":
                            case "531":
                                {
                                    // ＊＊＊＊＊現掛で処理を変える
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                udeSirData_Bd.DENKU_CD = "121";
                                                break;
                                            }
                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                udeSirData_Bd.DENKU_CD = "131";
                                                break;
                                            }
                                        default:
                                            {
                                                udeSirData_Bd.DENKU_CD = "111";
                                                break;
                                            }
                                    }

                                    break;
                                }
                            case "512":
                            case "522":
                            case "532":
                                {
                                    // ＊＊＊＊＊現掛で処理を変える
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                udeSirData_Bd.DENKU_CD = "122";
                                                break;
                                            }
                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                udeSirData_Bd.DENKU_CD = "132";
                                                break;
                                            }
                                        default:
                                            {
                                                udeSirData_Bd.DENKU_CD = "112";
                                                break;
                                            }
                                    }

                                    break;
                                }
                            case "513":
                            case "523":
                            case "533":
                                {
                                    // ＊＊＊＊＊現掛で処理を変える
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                udeSirData_Bd.DENKU_CD = "123";
                                                break;
                                            }
                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                udeSirData_Bd.DENKU_CD = "133";
                                                break;
                                            }
                                        default:
                                            {
                                                udeSirData_Bd.DENKU_CD = "113";
                                                break;
                                            }
                                    }

                                    break;
                                }
                            // For "591" the result depends on SetOyaDenkuCd. Under Cash it is
                            // "121" only when that code is "521", otherwise "120"; Mae checks
                            // "531" for "131", else "130"; the default checks "511" for "111",
                            // else "110". So a "591" row under parent "512" with the default flag
                            // becomes "110".
                            case "591":
                                {
                                    // ＊＊＊＊＊現掛で処理を変える
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                if ((PI_UriData.Bd[i].SetOyaDenkuCd ?? "") == "521")
                                                    udeSirData_Bd.DENKU_CD = "121";
                                                else
                                                    udeSirData_Bd.DENKU_CD = "120";
                                                break;
                                            }
                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                if ((PI_UriData.Bd[i].SetOyaDenkuCd ?? "") == "531")
                                                    udeSirData_Bd.DENKU_CD = "131";
                                                else
                                                    udeSirData_Bd.DENKU_CD = "130";
                                                break;
                                            }
                                        default:
                                            {
                                                if ((PI_UriData.Bd[i].SetOyaDenkuCd ?? "") == "511")
                                                    udeSirData_Bd.DENKU_CD = "111";
                                                else
                                                    udeSirData_Bd.DENKU_CD = "110";
                                                break;
                                            }
                                    }

                                    break;
                                }
                            // Any other sales code stops the whole conversion. The message names
                            // the slip number, data number, row SEQ, row number, code and
                            // abbreviation, and -255 is returned with the rows already appended
                            // still in PO_SirData.Bd.
                            default:
                                {
                                    PO_ErrMsg = "システムエラーです。\r\n仕入対象の売上明細に予期しない伝区が入力されています。\r\n（売上伝票No＝" + Conversions.ToString(PI_UriData.DEN_NO) + "\r\n  売上データNo＝" + Conversions.ToString(PI_UriData.DATA_NO) + "\r\n\u3000売上明細SEQ＝" + Conversions.ToString(PI_UriData.Bd[i].MEI_SEQ) + "\r\n\u3000売上行No＝" + Conversions.ToString(PI_UriData.Bd[i].LINE_NO) + "\r\n\u3000伝区コード＝" + PI_UriData.Bd[i].DENKU_CD + "\r\n\u3000伝区略称＝" + PI_UriData.Bd[i].DENKU_RM + "）";
                                    return returnValue;
                                }
                        }

                        // 伝区を元に、伝票区分情報をとる
                        j = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, udeSirData_Bd.DENKU_CD);
                        // FK07_GetDenkuIdx looks up the derived purchase code in m_DenkuSir. A
                        // result of -1 means the master has no such code, and the conversion ends
                        // with -255.
                        if (j == -1)
                        {
                            PO_ErrMsg = "システムエラーです。\r\n伝区マスタに伝区コード＝" + udeSirData_Bd.DENKU_CD + "のレコードがありません。";
                            return returnValue;
                        }

                        // The abbreviation and the price-change flag come from the purchase
                        // slip-type master entry, not from the sales row.
                        udeSirData_Bd.DENKU_RM = m_DenkuSir[j].DENKU_RM; // （伝区略称）
                        udeSirData_Bd.TANKA_UPD_FL = m_DenkuSir[j].TANKA_UPD_FL;  // （単価変更区分）


                        // （仕入データ明細）.売上データNo＝売上データヘッダ.データNo
                        udeSirData_Bd.URI_DATA_NO = PI_UriData.DATA_NO;
                        // Each purchase row records the sales data number and row SEQ it came
                        // from, along with the order references that follow.
                        udeSirData_Bd.URI_MEI_SEQ = PI_UriData.Bd[i].MEI_SEQ;      // （仕入データ明細）.売上明細SEQ

                        udeSirData_Bd.JDATA_NO = PI_UriData.Bd[i].JDATA_NO;     // （仕入データ明細）.受注データNo
                        udeSirData_Bd.JYU_NO = PI_UriData.Bd[i].JYU_NO;     // （仕入データ明細）.受注番号
                        udeSirData_Bd.JMEI_SEQ = PI_UriData.Bd[i].JMEI_SEQ;    // （仕入データ明細）.受注明細SEQ
                        udeSirData_Bd.JLINE_NO = PI_UriData.Bd[i].JLINE_NO;    // （仕入データ明細）.受注行No

                        // ----------
                        // 品明細部
                        // ----------

                        udeSirData_Bd.SOUKO_CD = PI_UriData.Bd[i].SOUKO_CD; // 倉庫コード
                        // Item, warehouse, quantity and period fields are copied from the sales
                        // row unchanged; only Hin_SYOKEIHI_FL is forced to 0.
                        udeSirData_Bd.SOUKO_RM = PI_UriData.Bd[i].SOUKO_RM; // 倉庫略称
                        udeSirData_Bd.HIN_CD = PI_UriData.Bd[i].HIN_CD; // 品コード
                        udeSirData_Bd.HIN_NM1 = PI_UriData.Bd[i].HIN_NM1; // 品名1
                        udeSirData_Bd.KIKAKU = PI_UriData.Bd[i].KIKAKU; // 規格
                        udeSirData_Bd.Hin_JIGYOU_CD = PI_UriData.Bd[i].Hin_JIGYOU_CD; // 事業コード
                        udeSirData_Bd.Hin_SYOKEIHI_FL = 0;
                        udeSirData_Bd.Hin_KAZEI_SIRCD = PI_UriData.Bd[i].Hin_KAZEI_SIRCD; // （売上明細の）仕入課税区分コード
                        udeSirData_Bd.Hin_MESSON_TNK_NUKI = PI_UriData.Bd[i].Hin_MESSON_TNK_NUKI;
                        udeSirData_Bd.Hin_MESSON_TNK_KOMI = PI_UriData.Bd[i].Hin_MESSON_TNK_KOMI;
                        udeSirData_Bd.Hin_TANI_JUR = PI_UriData.Bd[i].Hin_TANI_JUR; // 単位入力
                        udeSirData_Bd.Hin_ZAIKO_YOUHI = PI_UriData.Bd[i].Hin_ZAIKO_YOUHI; // 在庫要否
                        udeSirData_Bd.HIN_SYU_CD = PI_UriData.Bd[i].HIN_SYU_CD; // 品種コード
                        udeSirData_Bd.HIN_SYU_RM = PI_UriData.Bd[i].HIN_SYU_RM; // 品種略称
                        udeSirData_Bd.HIN_SYU_BNR = PI_UriData.Bd[i].HIN_SYU_BNR; // 品種分類
                        udeSirData_Bd.SUR = PI_UriData.Bd[i].SUR; // 数量
                        udeSirData_Bd.TANI_NM = PI_UriData.Bd[i].TANI_NM; // 単位名
                        udeSirData_Bd.MEI_END_YMD = PI_UriData.Bd[i].MEI_END_YMD; // 明細の引上日付
                        udeSirData_Bd.KIKAN = PI_UriData.Bd[i].KIKAN; // 期間
                        udeSirData_Bd.BIKOU = PI_UriData.Bd[i].BIKOU; // 備考
                        udeSirData_Bd.BIKOU2 = PI_UriData.Bd[i].BIKOU2; // 備考2

                        // 課税区分コードは、売上がA9なら、Q9、売上がA3なら、Q3、それ以外は、Q2です。
                        // 税率は、別口でとる。
                        if ((PI_UriData.Bd[i].KAZEI_CD ?? "") == "A9")
                            udeSirData_Bd.KAZEI_CD = "Q9";
                        else if ((PI_UriData.Bd[i].KAZEI_CD ?? "") == "A3")
                            udeSirData_Bd.KAZEI_CD = "Q3";
                        else
                            udeSirData_Bd.KAZEI_CD = "Q2";
                        // The tax code is mapped as the comment above states, so "A3" gives "Q3"
                        // and a null or any other code gives "Q2". The abbreviation is then read
                        // from m_KazeiSir at the index returned by FK07_GetKazeiIdx.
                        j = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, udeSirData_Bd.KAZEI_CD);
                        udeSirData_Bd.KAZEI_RM = m_KazeiSir[j].KAZEI_RM;
                        // The rate is looked up from m_KazeiAll for the mapped code at the
                        // reference date m_KjnDate.TaxKjnYmd. It is not copied from the sales
                        // row's rate.
                        udeSirData_Bd.ZEIRIT = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, udeSirData_Bd.KAZEI_CD, m_KjnDate.TaxKjnYmd);

                        // ------------------------------------------
                        // 各伝区ごとの特別な処理を行います
                        // ------------------------------------------

                        // ＊＊＊＊＊下記の6伝区は、旧仕入から来たもので、ユーザ単価が
                        // ＊＊＊＊＊売上単価につくられています。
                        // ＊＊＊＊＊ここでは、現掛適用時の単価適用の状況を調べて、単価を入れます。
                        switch (udeSirData_Bd.DENKU_CD ?? "")
                        {
                            // Only the six codes ending in 0 or 1 get a newly chosen price. The
                            // codes ending in 2 or 3 fall to the default branch and keep the sales
                            // unit price.
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                                {
                                    // gunyUSE_GENKA_TO_TANKA is a global setting, so this branch
                                    // is chosen the same way for every row of every slip.
                                    if (FK01.gunyUSE_GENKA_TO_TANKA == FKDef.genmKyokaKbn.Ari)
                                    {

                                        // ＊＊＊＊＊「仕入単価は元単価」が「はい」なら売上の元単価を使う
                                        udeSirData_Bd.TANKA = PI_UriData.Bd[i].GENTANKA;
                                    }
                                    else
                                    {
                                        // ＊＊＊＊＊それ以外は品種分類ごとに単価を決める
                                        switch (udeSirData_Bd.HIN_SYU_BNR)
                                        {
                                            // For Messon items the price already stored on the row
                                            // is used: the tax-included price when TAX_PROC_FL is
                                            // DenUti, and the tax-excluded price otherwise.
                                            case FKDef.genmHinSyuBnr.Messon:
                                                {
                                                    // ＊＊＊＊＊伝票内税の場合は込単価、それ以外は抜単価を使用する。
                                                    if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                                                        udeSirData_Bd.TANKA = udeSirData_Bd.Hin_MESSON_TNK_KOMI;
                                                    else
                                                        udeSirData_Bd.TANKA = udeSirData_Bd.Hin_MESSON_TNK_NUKI;
                                                    break;
                                                }
                                            // Rental items and all other items fetch their price
                                            // through FK08 using m_FK08SirTnkArg and the item
                                            // code, which writes directly into TANKA. Rental uses
                                            // GetSirTnk_Rental; others use GetSirTnk_Hanbai with
                                            // genmKakerituYouhi.NotNeed.
                                            case FKDef.genmHinSyuBnr.Rent_Ikkatu:
                                                {
                                                    // ＊＊＊＊＊レンタルならレンタル用の仕入単価をとる
                                                    FK08.GetSirTnk_Rental(m_FK08SirTnkArg, udeSirData_Bd.HIN_CD, ref udeSirData_Bd.TANKA);
                                                    break;
                                                }
                                            default:
                                                {
                                                    // ＊＊＊＊＊それ以外は販売用の仕入単価をとる
                                                    FK08.GetSirTnk_Hanbai(m_FK08SirTnkArg, udeSirData_Bd.HIN_CD, ref udeSirData_Bd.TANKA, FKDef.genmKakerituYouhi.NotNeed);
                                                    break;
                                                }
                                        }
                                    }

                                    break;
                                }
                            default:
                                {
                                    // 旧仕入以外は売上と同じ単価を使用する。
                                    udeSirData_Bd.TANKA = PI_UriData.Bd[i].TANKA;
                                    break;
                                }
                        }


                        // ------------------------------------------
                        // 各伝票明細ごとに、処理区分に従い、金額と消費税額
                        // ------------------------------------------
                        switch (udeSirData_Bd.DENKU_CD ?? "")
                        {
                            // For these six codes the amount is always quantity times unit price,
                            // rounded to 0 decimal places using the header's KNG_HSU_FL cast to
                            // Com07_RoundKbn. For example, 3 × 1,234.5 = 3,703.5, which becomes
                            // 3,703 or 3,704 depending on that mode.
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                                {
                                    // ＊＊＊＊＊この６伝区では数量×単価で金額を求める
                                    udeSirData_Bd.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(udeSirData_Bd.SUR * udeSirData_Bd.TANKA, 0, (Com07.Com07_RoundKbn)PO_SirData.KNG_HSU_FL, true)); // 金額
                                    break;
                                }
                            default:
                                {
                                    // For the other codes, a zero price or zero quantity keeps the
                                    // sales row's amount instead of producing zero. For example,
                                    // quantity 0 with a sales amount of 5,000 yields 5,000, while
                                    // quantity 2 at 800 yields 1,600.
                                    if (decimal.Compare(udeSirData_Bd.TANKA, decimal.Zero) == 0 || decimal.Compare(udeSirData_Bd.SUR, decimal.Zero) == 0)
                                    {

                                        // ＊＊＊＊＊数量か単価がゼロなら売上金額を使用する
                                        udeSirData_Bd.KIN = PI_UriData.Bd[i].KIN;
                                    }
                                    else
                                    {
                                        udeSirData_Bd.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(udeSirData_Bd.SUR * udeSirData_Bd.TANKA, 0, (Com07.Com07_RoundKbn)PO_SirData.KNG_HSU_FL, true)); // 金額
                                    }

                                    break;
                                }
                        }

                        // 一括税額の初期化
                        udeSirData_Bd.IKKATUZEI = 0m;

                        // 行の消費税を求める
                        AutoCalc_LineZei(udeSirData_Bd.KIN, m_Target.TAX_PROC_FL, PO_SirData.TAX_HSU_FL, udeSirData_Bd.ZEIRIT, ref udeSirData_Bd.ZEIOFF, ref udeSirData_Bd.ZEI);

                        // 課税区分毎合計のコレクションに積む
                        AddToTotalByZeirit(udeSirData_Bd.DENKU_CD, udeSirData_Bd.KAZEI_CD, udeSirData_Bd.KAZEI_RM, udeSirData_Bd.ZEIRIT, udeSirData_Bd.KIN, udeSirData_Bd.ZEIOFF, udeSirData_Bd.ZEI);
                        // 仕入伝票の明細に積む
                        PO_SirData.Bd.Add(udeSirData_Bd);

                    }
                }

                // Bd.Count includes only rows appended in this loop. When it is zero, the method
                // returns 15 without calling CalcDenpyoZei. Otherwise each row's amount, ZEIOFF
                // and ZEI have already been added through AddToTotalByZeirit, which is why
                // CalcDenpyoZei must run after the loop and not inside it.
                if (PO_SirData.Bd.Count == 0)
                {
                    returnValue = 15; // 仕入明細がゼロ件
                    return returnValue;
                }

                // Called exactly once, after every row has been converted and added to the
                // per-rate totals.
                CalcDenpyoZei(false); // 仕入伝票のヘッダーの消費税、合計を求める（課税区分毎の合計消費税から求める）

                // Set only after all rows and the slip totals are done, so any earlier exit keeps
                // -255 or 15.
                returnValue = 0; // エラーなし

            }
            catch (Exception ex)
            {
                // Any exception in the try block lands here with returnValue still at -255. The
                // message combines the exception text with the reflected type and name of this
                // method, taken from frame 0 of a stack trace created inside this catch block.
                ProjectData.SetProjectError(ex);
                var udeStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + udeStackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + udeStackFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            // Reached with 0 after a normal run, or with -255 after a caught exception; the 15 and
            // code-error paths return earlier.
            return returnValue;
        }
    }
}
