/*
 * Builds a purchase slip in PO_SirData from an order slip. Header fields are copied from the
 * order, from m_Target and from m_Sirsk. Each order line that qualifies becomes a purchase line
 * with its own slip code, tax code, unit price, amount and line tax. Each purchase line is added
 * to per-rate totals with AddToTotalByZeirit as it is built, and CalcDenpyoZei runs once at the
 * end. It may also ask the user whether to use the order's delivery address as the direct-ship
 * address.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Reflection;
using System.Windows.Forms;
using FK14 = MiteRio.MDL_FK14;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Returns 0 when at least one purchase line was built, and 15 when no order line
        /// qualified. It returns -255 with PO_ErrMsg set for an unexpected slip code, for a slip
        /// code missing from the master, or for an exception.
        /// </summary>
        private int MakeSirData_From_JyuData(
            ref CLS_D06_Jyu.gtypJyuHd PI_JyuData,
            ref CLS_D31_Sir.gtypSirHd PO_SirData,
            ref string PO_ErrMsg)
        {
            // Every early error return and the catch block leave ret at -255.
            int ret = -255;
            CLS_D31_Sir.gtypSirBd Bd;
            // One body record is reused for every line. Initialize() is called before each line is
            // filled.
            Bd = new CLS_D31_Sir.gtypSirBd();
            int SirLine = 0;
            try
            {
                PO_ErrMsg = "";
                // The output is reset before filling, so nothing from an earlier call stays in it.
                PO_SirData.Initialize();
                PO_SirData.KAISYA_CD = PI_JyuData.KAISYA_CD;
                PO_SirData.SIYO_NITTEI = PI_JyuData.SIYO_NITTEI;
                PO_SirData.START_YMD = PI_JyuData.START_YMD;
                PO_SirData.HAIT_YMD = PI_JyuData.HAIT_YMD;
                PO_SirData.HAIT_TIME = PI_JyuData.HAIT_TIME;
                // Only the delivery type "4000" keeps the order's conditions. Any other value,
                // including null, becomes "2000" with empty conditions.
                if ((PI_JyuData.HAIT_KBN ?? "") == "4000")
                {
                    PO_SirData.HAIT_KBN = "4000";
                    PO_SirData.HAIT_JOKEN = PI_JyuData.HAIT_JOKEN;
                }
                else
                {
                    PO_SirData.HAIT_KBN = "2000";
                    PO_SirData.HAIT_JOKEN = "";
                }
                PO_SirData.END_YMD = PI_JyuData.END_YMD;
                PO_SirData.HENK_TIME = PI_JyuData.HENK_TIME;
                // The return type follows the same rule: "4000" keeps its conditions, and anything
                // else becomes "2000" with no conditions.
                if ((PI_JyuData.HENK_KBN ?? "") == "4000")
                {
                    PO_SirData.HENK_KBN = "4000";
                    PO_SirData.HENK_JOKEN = PI_JyuData.HENK_JOKEN;
                }
                else
                {
                    PO_SirData.HENK_KBN = "2000";
                    PO_SirData.HENK_JOKEN = "";
                }
                PO_SirData.KIKAN = PI_JyuData.KIKAN;
                // The cash/credit flag and the tax processing flag come from m_Target, not from
                // the order. They later decide the slip codes and the tax handling.
                PO_SirData.GENKAKE_FL = m_Target.GENKAKE_FL;
                PO_SirData.TAX_PROC_FL = m_Target.TAX_PROC_FL;
                PO_SirData.JDATA_NO = PI_JyuData.JDATA_NO;
                PO_SirData.JYU_NO = PI_JyuData.JYU_NO;
                PO_SirData.KENMEI = PI_JyuData.KENMEI;
                // The question is asked only when the order's first delivery name is not blank.
                // Answering Yes copies six address fields; otherwise the direct-ship fields stay
                // as Initialize left them.
                if (PI_JyuData.NOUNYU_NM1.Trim() != "" && MessageBox.Show("受注伝票の納入先を直送先に設定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
                {
                    PO_SirData.CHOKUSO_NM1 = PI_JyuData.NOUNYU_NM1;
                    PO_SirData.CHOKUSO_NM2 = PI_JyuData.NOUNYU_NM2;
                    PO_SirData.POST_NO = PI_JyuData.POST_NO;
                    PO_SirData.ADR1 = PI_JyuData.ADR1;
                    PO_SirData.ADR2 = PI_JyuData.ADR2;
                    PO_SirData.TELNO = PI_JyuData.TELNO;
                }
                PO_SirData.TORIHIKI_HOU = "";
                PO_SirData.CNTER_Jyu = PI_JyuData.CNTER;
                // The person code, the rounding flags and the counter come from m_Sirsk.
                // KNG_HSU_FL later sets amount rounding, and TAX_HSU_FL sets tax rounding.
                PO_SirData.M42_TAN_CD = m_Sirsk.EIG_TNT_CD.Trim();
                PO_SirData.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                PO_SirData.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                PO_SirData.CNTER_Sir = m_Sirsk.CNTER;
                int l;
                var loopTo = PI_JyuData.Bd.Count - 1;
                for (l = 0; l <= loopTo; l++)
                {
                    // An order line is skipped when its line number is at or past
                    // gunyTAX_LAST_LINE_NO, when its slip code is "490", or when its HDATA_NO is
                    // non-zero.
                    if (PI_JyuData.Bd[l].LINE_NO >= FK01.gunyTAX_LAST_LINE_NO || (PI_JyuData.Bd[l].DENKU_CD ?? "") == "490" || PI_JyuData.Bd[l].HDATA_NO != 0)
                    {
                    }
                    else
                    {
                        // The checked add throws on overflow, and the exception ends up in the
                        // catch block.
                        SirLine = checked(SirLine + 1);
                        Bd.Initialize();
                        Bd.LINE_NO = SirLine;
                        // Only the last digit of the order slip code carries over, and GENKAKE_FL
                        // picks the purchase group. Order code "422" with Cash becomes "122", and
                        // with a flag other than Cash or Mae it becomes "112". Code "491" maps
                        // like "410".
                        switch (PI_JyuData.Bd[l].DENKU_CD ?? "")
                        {
                            case "410":
                            case "420":
                            case "430":
                                {
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                Bd.DENKU_CD = "120";
                                                break;
                                            }

                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                Bd.DENKU_CD = "130";
                                                break;
                                            }

                                        default:
                                            {
                                                Bd.DENKU_CD = "110";
                                                break;
                                            }
                                    }

                                    break;
                                }

                            case "412":
                            case "422":
                            case "432":
                                {
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                Bd.DENKU_CD = "122";
                                                break;
                                            }

                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                Bd.DENKU_CD = "132";
                                                break;
                                            }

                                        default:
                                            {
                                                Bd.DENKU_CD = "112";
                                                break;
                                            }
                                    }

                                    break;
                                }

                            case "413":
                            case "423":
                            case "433":
                                {
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                Bd.DENKU_CD = "123";
                                                break;
                                            }

                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                Bd.DENKU_CD = "133";
                                                break;
                                            }

                                        default:
                                            {
                                                Bd.DENKU_CD = "113";
                                                break;
                                            }
                                    }

                                    break;
                                }

                            case "491":
                                {
                                    switch (m_Target.GENKAKE_FL)
                                    {
                                        case FKDef.genmGenKakeFl.Cash:
                                            {
                                                Bd.DENKU_CD = "120";
                                                break;
                                            }

                                        case FKDef.genmGenKakeFl.Mae:
                                            {
                                                Bd.DENKU_CD = "130";
                                                break;
                                            }

                                        default:
                                            {
                                                Bd.DENKU_CD = "110";
                                                break;
                                            }
                                    }

                                    break;
                                }

                            default:
                                {
                                    // An unexpected order slip code ends the whole conversion. The
                                    // message gives the order's identifiers. Lines already added
                                    // to PO_SirData.Bd, and their additions to the totals, stay in
                                    // place.
                                    PO_ErrMsg = "システムエラーです。\r\n仕入対象の受注明細に予期しない伝区が入力されています。\r\n（受注No＝" + PI_JyuData.JYU_NO + "\r\n" + "  受注データNo＝" + Conversions.ToString(PI_JyuData.JDATA_NO) + "\r\n" + "\u3000受注明細SEQ＝" + Conversions.ToString(PI_JyuData.Bd[l].JMEI_SEQ) + "\r\n" + "\u3000受注行No＝" + Conversions.ToString(PI_JyuData.Bd[l].LINE_NO) + "\r\n" + "\u3000伝区コード＝" + PI_JyuData.Bd[l].DENKU_CD + "\r\n" + "\u3000伝区略称＝" + PI_JyuData.Bd[l].DENKU_RM + "）";
                                    return ret;
                                }
                        }

                        // FK07_GetDenkuIdx returns -1 when the code is missing from m_DenkuSir.
                        // The conversion stops before the index is used.
                        int denkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, Bd.DENKU_CD);
                        if (denkuIdx == -1)
                        {
                            PO_ErrMsg = "システムエラーです。\r\n伝区マスタに伝区コード＝" + Bd.DENKU_CD + "のレコードがありません。";
                            return ret;
                        }

                        Bd.DENKU_RM = m_DenkuSir[denkuIdx].DENKU_RM;
                        // The price-update flag comes from the purchase slip master, not from the
                        // order line.
                        Bd.TANKA_UPD_FL = m_DenkuSir[denkuIdx].TANKA_UPD_FL;
                        Bd.JDATA_NO = PI_JyuData.JDATA_NO;
                        Bd.JYU_NO = PI_JyuData.JYU_NO;
                        Bd.JMEI_SEQ = PI_JyuData.Bd[l].JMEI_SEQ;
                        Bd.JLINE_NO = PI_JyuData.Bd[l].LINE_NO;
                        Bd.SOUKO_CD = PI_JyuData.Bd[l].SOUKO_CD;
                        Bd.SOUKO_RM = PI_JyuData.Bd[l].SOUKO_RM;
                        Bd.HIN_CD = PI_JyuData.Bd[l].HIN_CD;
                        Bd.HIN_NM1 = PI_JyuData.Bd[l].HIN_NM1;
                        Bd.KIKAKU = PI_JyuData.Bd[l].KIKAKU;
                        Bd.Hin_JIGYOU_CD = PI_JyuData.Bd[l].Hin_JIGYOU_CD;
                        // The overhead flag is always 0 on converted lines rather than copied from
                        // the order.
                        Bd.Hin_SYOKEIHI_FL = 0;
                        Bd.Hin_KAZEI_SIRCD = PI_JyuData.Bd[l].Hin_KAZEI_SIRCD;
                        Bd.Hin_MESSON_TNK_NUKI = PI_JyuData.Bd[l].Hin_MESSON_TNK_NUKI;
                        Bd.Hin_MESSON_TNK_KOMI = PI_JyuData.Bd[l].Hin_MESSON_TNK_KOMI;
                        Bd.Hin_TANI_JUR = PI_JyuData.Bd[l].Hin_TANI_JUR;
                        Bd.Hin_ZAIKO_YOUHI = PI_JyuData.Bd[l].Hin_ZAIKO_YOUHI;
                        Bd.HIN_SYU_CD = PI_JyuData.Bd[l].HIN_SYU_CD;
                        Bd.HIN_SYU_RM = PI_JyuData.Bd[l].HIN_SYU_RM;
                        Bd.HIN_SYU_BNR = PI_JyuData.Bd[l].HIN_SYU_BNR;
                        Bd.SUR = PI_JyuData.Bd[l].SUR;
                        Bd.TANI_NM = PI_JyuData.Bd[l].TANI_NM;
                        Bd.MEI_END_YMD = PI_JyuData.Bd[l].MEI_END_YMD;
                        Bd.KIKAN = PI_JyuData.Bd[l].KIKAN;
                        Bd.BIKOU = PI_JyuData.Bd[l].BIKOU;
                        Bd.BIKOU2 = PI_JyuData.Bd[l].BIKOU2;
                        // Order tax code "A9" maps to "Q9" and "A3" maps to "Q3". Any other code,
                        // including null, maps to "Q2".
                        if ((PI_JyuData.Bd[l].KAZEI_CD ?? "") == "A9")
                        {
                            Bd.KAZEI_CD = "Q9";
                        }
                        else if ((PI_JyuData.Bd[l].KAZEI_CD ?? "") == "A3")
                        {
                            Bd.KAZEI_CD = "Q3";
                        }
                        else
                        {
                            Bd.KAZEI_CD = "Q2";
                        }

                        int kazeiIdx = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, Bd.KAZEI_CD);
                        Bd.KAZEI_RM = m_KazeiSir[kazeiIdx].KAZEI_RM;
                        // The rate is looked up for the mapped code at the tax reference date
                        // m_KjnDate.TaxKjnYmd.
                        Bd.ZEIRIT = FK14.FK14_GetZeirit(ref m_KazeiAll, Bd.KAZEI_CD, m_KjnDate.TaxKjnYmd);
                        // For these slip codes the price is worked out again. When
                        // gunyUSE_GENKA_TO_TANKA is Ari, the order's cost price is used. Otherwise
                        // the category class picks the product price or a price lookup. Every
                        // other slip code keeps the order's unit price.
                        switch (Bd.DENKU_CD ?? "")
                        {
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                                {
                                    if (FK01.gunyUSE_GENKA_TO_TANKA == FKDef.genmKyokaKbn.Ari)
                                    {
                                        Bd.TANKA = PI_JyuData.Bd[l].GENTANKA;  // ===>>> JYU.GENTANKA
                                    }
                                    else
                                    {
                                        switch (Bd.HIN_SYU_BNR)
                                        {
                                            case FKDef.genmHinSyuBnr.Messon:
                                                {
                                                    if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                                                    {
                                                        // 伝票内税
                                                        Bd.TANKA = Bd.Hin_MESSON_TNK_KOMI;  // ===>>> HIN.MESSON_TNK_KOMI
                                                    }
                                                    else
                                                    {
                                                        Bd.TANKA = Bd.Hin_MESSON_TNK_NUKI;  // ===>>> HIN.MESSON_TNK_NUKI
                                                    }

                                                    break;
                                                }
                                            case FKDef.genmHinSyuBnr.Rent_Ikkatu:
                                                {
                                                    FK08.GetSirTnk_Rental(m_FK08SirTnkArg, Bd.HIN_CD, ref Bd.TANKA);  // ===>>> SIRTNK.TANKA
                                                    break;
                                                }

                                            default:
                                                {
                                                    // Unlike the grid entry, the sales lookup here
                                                    // always passes NotNeed instead of the product's own
                                                    // setting.
                                                    FK08.GetSirTnk_Hanbai(m_FK08SirTnkArg, Bd.HIN_CD, ref Bd.TANKA, FKDef.genmKakerituYouhi.NotNeed);  // ===>>> SIRTNK.TANKA
                                                    break;
                                                }
                                        }
                                    }

                                    break;
                                }

                            default:
                                {
                                    Bd.TANKA = PI_JyuData.Bd[l].TANKA;  // ===>>> JYU.TANKA
                                    break;
                                }
                        }

                        switch (Bd.DENKU_CD ?? "")
                        {
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                                {
                                    // The amount is quantity times price, rounded to 0 decimals in
                                    // the mode KNG_HSU_FL selects. For example, 3 times 123.4
                                    // gives 370.2, which becomes 370 or 371 depending on the mode.
                                    Bd.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(Bd.SUR * Bd.TANKA, 0, (Com07.Com07_RoundKbn)PO_SirData.KNG_HSU_FL, true));
                                    break;
                                }

                            default:
                                {
                                    // If the price or the quantity is 0, the order's amount is
                                    // kept. A line with quantity 0 and amount 5000 keeps 5000.
                                    if (Bd.TANKA == 0m || Bd.SUR == 0m)
                                    {
                                        Bd.KIN = PI_JyuData.Bd[l].KIN;  // ===>>> JYU.KIN
                                    }
                                    else
                                    {
                                        Bd.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(Bd.SUR * Bd.TANKA, 0, (Com07.Com07_RoundKbn)PO_SirData.KNG_HSU_FL, true));
                                    }

                                    break;
                                }
                        }

                        // The bulk tax is 0. AutoCalc_LineZei writes the tax-excluded amount and
                        // the line tax into Bd by reference, using the amount, the tax processing
                        // flag, the rounding flag and the rate.
                        Bd.IKKATUZEI = 0m;
                        AutoCalc_LineZei(Bd.KIN, m_Target.TAX_PROC_FL, PO_SirData.TAX_HSU_FL, Bd.ZEIRIT, ref Bd.ZEIOFF, ref Bd.ZEI);
                        // Each line is added to the per-rate totals before the slip-level tax
                        // calculation that follows the loop.
                        AddToTotalByZeirit(Bd.DENKU_CD, Bd.KAZEI_CD, Bd.KAZEI_RM, Bd.ZEIRIT, Bd.KIN, Bd.ZEIOFF, Bd.ZEI);
                        PO_SirData.Bd.Add(Bd);
                    }
                }

                // When no line qualified, 15 is returned before CalcDenpyoZei runs.
                if (PO_SirData.Bd.Count == 0)
                {
                    ret = 15;
                    return ret;
                }

                // The slip-level tax is calculated once, after every line has been added to the
                // totals.
                CalcDenpyoZei(false);
                ret = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var oS = new StackFrame(0);
                // As in the grid entry, the message is the exception text followed by the type and
                // name of this method. It is returned through PO_ErrMsg with ret still -255.
                PO_ErrMsg = ex.Message + "\r\n\r\n" + oS.GetMethod().ReflectedType.ToString() + "\r\n" + oS.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return ret;
        }
    }
}
