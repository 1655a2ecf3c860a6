/*
 * Checks the header of a new purchase slip before it is added, and prepares the form state the new
 * slip is built from. If the slip number is typed in by hand, it is checked first. Then one of two
 * paths runs. With no order number, the supplier code is checked, optionally together with a
 * linked received order. With an order number, the purchase order header is checked. Both paths
 * set m_Sirsk, the supplier labels, m_Target.GENKAKE_FL, m_FK08SirTnkArg and the base dates, and
 * they fill m_SirNew from whichever source document applies.
 */
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Returns 0 when every check passes. Any failure returns -255, leaving PO_FocusCtl on the
        /// control to correct and PO_ErrMsg holding the message. Callee codes are read so that 0
        /// means found and 15 means not found.
        /// </summary>
        private int ErrCheck_Add_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Every early return passes this -255 back unchanged; only reaching the end of the try
            // block sets 0.
            int result = -255;
            try
            {
                int ret;
                // Outputs are cleared so a successful call leaves no focus target and an empty
                // message.
                PO_FocusCtl = null;
                PO_ErrMsg = "";
                FK01.FK01_GetUnyoInfoComm(ref PO_ErrMsg);
                List<CLS_D31_Sir.gtypSirHd> lstSir = new List<CLS_D31_Sir.gtypSirHd>();
                // Only when m_Saiban.SAIBANHOU is Nyuryoku does the slip number come from
                // txtDenNo, so only then is it validated.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    if (Operators.CompareString(txtDenNo.Text, "", false) == 0)
                    {
                        PO_FocusCtl = txtDenNo;
                        PO_ErrMsg = "伝票Noを入力して下さい。";
                        return result;
                    }
                    // Conversions.ToInteger throws on non-numeric text, which lands in the catch
                    // block and yields -255 with the exception text.
                    if (Conversions.ToInteger(txtDenNo.Text) == 999999999)
                    {
                        PO_FocusCtl = txtDenNo;
                        PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。\r\n他の番号を入力して下さい。";
                        return result;
                    }
                    // Setting DenNo_Fr and DenNo_To to the same value makes the list search an
                    // exact match on the typed number.
                    m_clsSir.m_Joken.Initialize();
                    m_clsSir.m_Joken.DenNo_Fr = txtDenNo.Text;
                    m_clsSir.m_Joken.DenNo_To = txtDenNo.Text;
                    ret = m_clsSir.GetDenpyoLst(ref lstSir, ref PO_ErrMsg, true);
                    // 15 means the number is free and checking continues. 0 means a slip already
                    // exists, so the user must confirm; No is the default button. Any other code
                    // returns with the message GetDenpyoLst supplied.
                    if (ret != 15)
                    {
                        if (ret != 0)
                        {
                            return result;
                        }
                        if (MessageBox.Show("入力された伝票Noは既に存在していますが、\r\nこの伝票Noで新規伝票の作成を続行しますか？", "仕入入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes)
                        {
                            PO_FocusCtl = txtDenNo;
                            return result;
                        }
                    }
                }
                // HDATA_NO of 0 means no purchase order was given, so the supplier is taken from
                // txtSirskCd instead of from an order.
                if (m_Target.HDATA_NO == 0)
                {
                    // When the operating setting makes the order number mandatory, this path is
                    // refused outright.
                    if (FK01.gunySIR_HISSU_HTUNO == FKDef.genmKyokaKbn.Ari)
                    {
                        PO_FocusCtl = txtHtuNo;
                        PO_ErrMsg = "発注Noを入力して下さい。";
                        return result;
                    }
                    if (Operators.CompareString(txtSirskCd.Text, "", false) == 0)
                    {
                        PO_FocusCtl = txtSirskCd;
                        PO_ErrMsg = "仕入先コードを入力して下さい。";
                        return result;
                    }
                    // On success, GetSirskStruct leaves the supplier record in m_Sirsk, which
                    // everything below reads. For codes other than 15, no message is set here.
                    ret = GetSirskStruct(txtSirskCd.Text, "", MstDef.defFindSiyoKbn.All);
                    if (ret != 0)
                    {
                        PO_FocusCtl = txtSirskCd;
                        if (ret == 15)
                        {
                            PO_ErrMsg = "入力された仕入先コードは存在しません。";
                        }
                        return result;
                    }
                    if (m_Sirsk.SIYO_KBN != FKDef.genmSiyoKbn.SiyoOn)
                    {
                        PO_ErrMsg = "指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。\r\n仕入先登録で使用区分の設定を変更して下さい。";
                        PO_FocusCtl = txtSirskCd;
                        return result;
                    }
                    // The trimmed master code replaces the typed text, and Modified is cleared so
                    // the rewritten text is not treated as a user edit.
                    txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
                    txtSirskCd.Modified = false;
                    lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                    // A supplier on per-transaction settlement cannot use the tax mode where
                    // TAX_PROC_FL is SeiqSoto, the mode this message calls tax-exclusive at payment.
                    if (m_Sirsk.SIME_TYPE == FKDef.genmSimeType.Tudo && m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.SeiqSoto)
                    {
                        PO_FocusCtl = cboTaxProcFl;
                        PO_ErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。";
                        return result;
                    }
                    // Under SeiqSoto a Cash supplier is forced to Kake; any other supplier value,
                    // or any other tax mode, copies the supplier's GENKAKE_FL as is. For example,
                    // Cash plus SeiqSoto gives Kake, while Cash plus DenUti stays Cash.
                    if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.SeiqSoto)
                    {
                        if (m_Sirsk.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                        {
                            m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake;
                        }
                        else
                        {
                            m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL;
                        }
                    }
                    else
                    {
                        m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL;
                    }
                    // The supplier's pricing fields are copied into m_FK08SirTnkArg. The two rate
                    // fields are truncated to int by the casts.
                    m_FK08SirTnkArg.SIRSK_CD = m_Sirsk.CD;
                    m_FK08SirTnkArg.TKA_SYURUI = m_Sirsk.TKA_SYURUI;
                    m_FK08SirTnkArg.TKA_KAKE_RATE = (int)m_Sirsk.TKA_KAKE_RATE;
                    m_FK08SirTnkArg.TKA_SYURUI_RENT = m_Sirsk.TKA_SYURUI_RENT;
                    m_FK08SirTnkArg.TKA_KAKE_RATE_RENT = (int)m_Sirsk.TKA_KAKE_RATE_RENT;
                    // ZeiType is Komi only for the DenUti tax mode; every other mode gives Nuki.
                    m_FK08SirTnkArg.ZeiType = ((m_Target.TAX_PROC_FL != FKDef.genmTaxProcFl.DenUti) ? FK08.FK08ZeiType.Nuki : FK08.FK08ZeiType.Komi);
                    m_FK08SirTnkArg.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                    m_FK08SirTnkArg.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                    m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN;
                    // A nonzero JDATA_NO links a received order. The order must exist, must not
                    // already be in order entry, and must not already have a simultaneous sales
                    // purchase.
                    if (m_Target.JDATA_NO != 0)
                    {
                        CLS_D06_Jyu.gtypJyuHd jyuHd = default(CLS_D06_Jyu.gtypJyuHd);
                        ret = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, ref jyuHd, ref PO_ErrMsg, false);
                        if (ret != 0)
                        {
                            PO_FocusCtl = txtJyuNo;
                            if (ret == 15)
                            {
                                PO_ErrMsg = "入力された受注Noは存在しません。";
                            }
                            return result;
                        }
                        ret = Seek_D21_HTU_HD_JDataNo(m_Target.JDATA_NO, ref PO_ErrMsg);
                        // Here the pass case is 15 (no order header refers to this JDATA_NO). 0
                        // means one exists and is rejected; other codes return with the message
                        // from the seek.
                        if (ret != 15)
                        {
                            PO_FocusCtl = txtJyuNo;
                            if (ret == 0)
                            {
                                PO_ErrMsg = "指定された受注Noは既に発注入力されています。";
                            }
                            return result;
                        }
                        // Same inverted test against sales detail rows: any row found for this
                        // JDATA_NO blocks the purchase.
                        ret = Seek_D12_URI_BD_JDataNo(m_Target.JDATA_NO, ref PO_ErrMsg);
                        if (ret != 15)
                        {
                            PO_FocusCtl = txtJyuNo;
                            if (ret == 0)
                            {
                                PO_ErrMsg = "指定された受注Noは既に売上同時仕入されています。";
                            }
                            return result;
                        }
                        // Base dates use the default slip date plus the received order's START_YMD
                        // and HAIT_YMD.
                        ResetKjnDate(m_KjnDate.DefaultDenYmd, jyuHd.START_YMD, jyuHd.HAIT_YMD, false);
                        // Fills m_SirNew from the received order; 15 means none of its lines
                        // qualify for purchase.
                        ret = MakeSirData_From_JyuData(ref jyuHd, ref m_SirNew, ref PO_ErrMsg);
                        if (ret != 0)
                        {
                            PO_FocusCtl = txtJyuNo;
                            if (ret == 15)
                            {
                                PO_ErrMsg = "指定された受注伝票には、仕入対象となる明細がありません。";
                            }
                            return result;
                        }
                    }
                    else
                    {
                        // Without a linked order, all three base dates fall back to the default
                        // slip date.
                        ResetKjnDate(m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, m_KjnDate.DefaultDenYmd, false);
                    }
                }
                else
                {
                    // Order-number path: the supplier, payment target and cash or credit flag all
                    // come from the purchase order header.
                    CLS_D21_Htu.gtypHtuHd htuHd = default(CLS_D21_Htu.gtypHtuHd);
                    ret = m_clsHtu.GetOneDenpyo(m_Target.HDATA_NO, ref htuHd, ref PO_ErrMsg, false);
                    if (ret != 0)
                    {
                        PO_FocusCtl = txtHtuNo;
                        if (ret == 15)
                        {
                            PO_ErrMsg = "入力された発注Noは存在しません。";
                        }
                        return result;
                    }
                    // An HTU_STATE other than Hatyu means the order is still only a reservation, so it
                    // cannot be booked as a purchase yet.
                    if (htuHd.HTU_STATE != FKDef.genmHtuState.Hatyu)
                    {
                        PO_FocusCtl = txtHtuNo;
                        PO_ErrMsg = "指定された発注伝票は予約の段階です。";
                        PO_ErrMsg = PO_ErrMsg + "\r\n仕入計上する場合は、発注入力で[状況]を発注に変更して下さい。";
                        return result;
                    }
                    // The base dates come from the order before the supplier lookup, so they are
                    // already reset even if a later check fails.
                    ResetKjnDate(m_KjnDate.DefaultDenYmd, htuHd.START_YMD, htuHd.HAIT_YMD, false);
                    // Both the supplier code and the second code are taken from the order header
                    // rather than from the form.
                    ret = GetSirskStruct(htuHd.SIRSK_CD, htuHd.SIHSK_CD, MstDef.defFindSiyoKbn.All);
                    if (ret != 0)
                    {
                        PO_FocusCtl = txtHtuNo;
                        if (ret == 15)
                        {
                            PO_ErrMsg = "システムエラーです。\r\n\r\n指定発注伝票の仕入先コード（" + m_SirNew.SIRSK_CD + "）が仕入先マスタから削除されているため、\r\n処理を続行できません";
                        }
                        return result;
                    }
                    if (m_Sirsk.SIYO_KBN != FKDef.genmSiyoKbn.SiyoOn)
                    {
                        PO_ErrMsg = "指定されたデータは、仕入先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。\r\n仕入先登録で使用区分の設定を変更して下さい。";
                        PO_FocusCtl = txtHtuNo;
                        return result;
                    }
                    // Shows the order's supplier in the supplier fields, normalised and marked
                    // unmodified as in the other path.
                    txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
                    txtSirskCd.Modified = false;
                    lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                    // Same settlement-type versus tax-mode conflict as in the supplier path,
                    // checked against the order's supplier.
                    if (m_Sirsk.SIME_TYPE == FKDef.genmSimeType.Tudo && m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.SeiqSoto)
                    {
                        PO_FocusCtl = cboTaxProcFl;
                        PO_ErrMsg = "指定された仕入先は締切形式が都度支払のため、税処理区分を支払時外税にすることはできません。";
                        return result;
                    }
                    // Same Cash-to-Kake rule as the supplier path, but applied to the order's
                    // GENKAKE_FL instead of the supplier's.
                    if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.SeiqSoto)
                    {
                        if (htuHd.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)
                        {
                            m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake;
                        }
                        else
                        {
                            m_Target.GENKAKE_FL = htuHd.GENKAKE_FL;
                        }
                    }
                    else
                    {
                        m_Target.GENKAKE_FL = htuHd.GENKAKE_FL;
                    }
                    // Same pricing arguments as the supplier path, always from the supplier master
                    // even when an order supplies the slip.
                    m_FK08SirTnkArg.SIRSK_CD = m_Sirsk.CD;
                    m_FK08SirTnkArg.TKA_SYURUI = m_Sirsk.TKA_SYURUI;
                    m_FK08SirTnkArg.TKA_KAKE_RATE = (int)m_Sirsk.TKA_KAKE_RATE;
                    m_FK08SirTnkArg.TKA_SYURUI_RENT = m_Sirsk.TKA_SYURUI_RENT;
                    m_FK08SirTnkArg.TKA_KAKE_RATE_RENT = (int)m_Sirsk.TKA_KAKE_RATE_RENT;
                    m_FK08SirTnkArg.ZeiType = ((m_Target.TAX_PROC_FL != FKDef.genmTaxProcFl.DenUti) ? FK08.FK08ZeiType.Nuki : FK08.FK08ZeiType.Komi);
                    m_FK08SirTnkArg.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                    m_FK08SirTnkArg.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                    m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN;
                    // Fills m_SirNew from the purchase order; 15 means every line has already been
                    // received.
                    ret = MakeSirData_From_HtuData(ref htuHd, ref m_SirNew, ref PO_ErrMsg);
                    if (ret != 0)
                    {
                        PO_FocusCtl = txtHtuNo;
                        if (ret == 15)
                        {
                            PO_ErrMsg = "指定された発注伝票は全行入荷済みです。";
                        }
                        return result;
                    }
                }
                // Reached only when no check returned early, and by then m_SirNew and the supplier
                // state are fully set.
                result = 0;
            }
            catch (Exception ex)
            {
                // ProjectData calls keep the Visual Basic runtime error state in step with the
                // handled exception.
                ProjectData.SetProjectError(ex);
                StackFrame frame = new StackTrace().GetFrame(0);
                // The message gets the exception text plus the type and method name taken from the
                // current stack frame, to show where the failure happened. result is still -255 here.
                PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return result;
        }
    }
}
