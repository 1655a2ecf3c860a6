/*
 * Prepares a purchase entry from a stored sales slip and its open order lines, and keeps the
 * grid's tax rates, period text and end dates in step with the slip's base dates.
 * ErrCheck_DoujiHtuSir_1 loads the sales header, the supplier and the order lines still awaiting
 * arrival, fills the header controls, then calls ResetKjnDate before building m_SirNew.
 * ResetKjnDate derives the tax and stock base dates into m_KjnDate and compares them with
 * m_PreVal, which holds the last applied values, so the grid is walked only when the tax date
 * changes. The two grid walkers step one two-row record at a time and return how many non-deleted
 * records changed.
 */
namespace MiteRio
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Returns 0 when every load succeeds. It returns 15 when the sales slip, supplier or order
        /// data is gone or fully received, and -255 otherwise, with PO_ErrMsg holding the reason.
        /// On failure, controls and fields filled so far keep their new values.
        /// </summary>
        private int ErrCheck_DoujiHtuSir_1(
            int PI_UriDataNo,
            string PI_SirskCd,
            ref List<int> PI_HDataNoLst,
            ref string PO_ErrMsg)
        {
            int htuMaiSum = default;
            var result = -255;
            int returnValue;
            var uriHd = default(CLS_D11_Uri.gtypUriHd);
            var htuHd = default(CLS_D21_Htu.gtypHtuHd);
            var meiLineNoLst = new List<FRM_D31_001.typMeiHLineNoInput>();
            try
            {
                PO_ErrMsg = "";
                // Unless the slip number is typed in by hand, the number from m_Saiban is shown;
                // Modified is cleared so the box does not report an edit.
                if (m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku)
                {
                    txtDenNo.Text = Conversions.ToString(m_Saiban.DEN_NO);
                    txtDenNo.Modified = false;
                }
                // A return of 15 means the sales slip no longer exists and becomes result 15. Any
                // other non-zero return keeps -255 and the message set by GetOneDenpyo.
                returnValue = m_clsUri.GetOneDenpyo(PI_UriDataNo, ref uriHd, ref PO_ErrMsg, true);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n当該の売上データが削除されました。";
                    }
                    return result;
                }
                // The supplier is looked up across all use kinds, so a supplier that is not in use
                // is still found and reported with its own message rather than as missing.
                returnValue = GetSirskStruct(PI_SirskCd, "", MstDef.defFindSiyoKbn.All);
                if (returnValue == 0)
                {
                    // A supplier that is found but not set to SiyoOn gives -255, with a message
                    // that its use setting does not allow it.
                    if (m_Sirsk.SIYO_KBN != FKDef.genmSiyoKbn.SiyoOn)
                    {
                        PO_ErrMsg = "入力された仕入先コードは使用区分が「使用する」に設定されていないため、指定できません。";
                        return result;
                    }
                }
                else
                {
                    // Here 15 means the supplier code on the order is no longer in the supplier
                    // master, reported as a system error.
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "システムエラーです。\r\n対象発注伝票の仕入先コード（" + PI_SirskCd + "）が仕入先マスタから削除されています。";
                    }
                    return result;
                }
                // The supplier's code, both names and tax handling are shown. Its cash/credit
                // flag, tax handling, price kinds, rates and rounding flags are copied into
                // m_Target and m_FK08SirTnkArg for later steps.
                txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
                txtSirskCd.Modified = false;
                lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL);
                m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL;
                m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL;
                m_FK08SirTnkArg.SIRSK_CD = m_Sirsk.CD;
                m_FK08SirTnkArg.TKA_SYURUI = m_Sirsk.TKA_SYURUI;
                m_FK08SirTnkArg.TKA_KAKE_RATE = (int)m_Sirsk.TKA_KAKE_RATE;
                m_FK08SirTnkArg.TKA_SYURUI_RENT = m_Sirsk.TKA_SYURUI_RENT;
                m_FK08SirTnkArg.TKA_KAKE_RATE_RENT = (int)m_Sirsk.TKA_KAKE_RATE_RENT;
                // DenUti selects Komi; every other tax handling value selects Nuki.
                if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                {
                    m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi;
                }
                else
                {
                    m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Nuki;
                }
                m_FK08SirTnkArg.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                m_FK08SirTnkArg.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN;
                // Collects the supplier's order lines still awaiting arrival into meiLineNoLst and
                // their total into htuMaiSum. A return of 15 means the order was deleted or every
                // line was fully received.
                returnValue = Read_D22_HTU_BD_Minyuuka(PI_SirskCd, ref PI_HDataNoLst, ref meiLineNoLst, ref htuMaiSum, ref PO_ErrMsg);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n対象の発注データが削除されたか、もしくは全ての発注明細が全数入荷されました。";
                    }
                    return result;
                }
                // The order header is read through the first collected line's Hd_HDATA_NO, so a
                // successful read above must leave at least one entry.
                returnValue = m_clsHtu.GetOneDenpyo(meiLineNoLst[0].Hd_HDATA_NO, ref htuHd, ref PO_ErrMsg, true);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n対象の発注データが削除されました。";
                    }
                    return result;
                }
                txtHtuNo.Text = htuHd.HTU_NO;
                txtHtuNo.Modified = false;
                txtJyuNo.Text = htuHd.JYU_NO;
                txtJyuNo.Modified = false;
                m_Target.HDATA_NO = htuHd.HDATA_NO;
                m_Target.JDATA_NO = htuHd.JDATA_NO;
                // Passing false skips the per-line tax-rate pass. m_PreVal still records the new
                // tax date, so a later call with the same date will not recompute lines.
                ResetKjnDate(uriHd.DEN_YMD, htuHd.START_YMD, htuHd.HAIT_YMD, false);
                // Builds m_SirNew from the sales and order data; on failure -255 is returned with
                // the callee's message.
                returnValue = MakeSirData_From_HtuData_DoujiHtuSir(ref uriHd, ref htuHd, ref meiLineNoLst, htuMaiSum, ref m_SirNew, ref PO_ErrMsg);
                if (returnValue != 0)
                {
                    return result;
                }
                result = 0;
            }
            catch (Exception ex)
            {
                // Records and then clears the Visual Basic error state; the message names this
                // method, and the result stays -255.
                ProjectData.SetProjectError(ex);
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Cash checks the cash button, and every other value checks the credit button. When
        /// m_IsSkip_GenkakeFl is set, both buttons leave the tab order, and this method never
        /// restores TabStop.
        /// </summary>
        private void SetRadGenkakeFl(FKDef.genmGenKakeFl PI_GenkakeFl)
        {
            switch (PI_GenkakeFl)
            {
                case FKDef.genmGenKakeFl.Cash:
                    radGenkakeFl_Cash.Checked = true;
                    break;
                default:
                    radGenkakeFl_Kake.Checked = true;
                    break;
            }
            if (m_IsSkip_GenkakeFl)
            {
                radGenkakeFl_Kake.TabStop = false;
                radGenkakeFl_Cash.TabStop = false;
            }
        }

        /// <summary>
        /// A null label is ignored. Negative numbers turn the label red and anything else,
        /// including non-numeric input, turns it black; text appears only for numeric input. For
        /// -1234 on an ordinary label the text becomes "-1,234" in red, while a non-numeric value
        /// leaves the label blank.
        /// </summary>
        private void SetNumericLabelText(Label PI_Label, object PI_Value)
        {
            if (PI_Label != null)
            {
                if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)) && Conversions.ToDecimal(PI_Value) < 0m)
                {
                    PI_Label.ForeColor = Color.Red;
                }
                else
                {
                    PI_Label.ForeColor = Color.Black;
                }
                PI_Label.Text = "";
                if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)))
                {
                    // Names are compared case-sensitively, and only lblJurSum uses the format in
                    // FK01.gstrFmtJurSyosuDisp.
                    if (Operators.CompareString(PI_Label.Name, lblJurSum.Name, false) == 0)
                    {
                        PI_Label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), FK01.gstrFmtJurSyosuDisp);
                    }
                    else
                    {
                        PI_Label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), "#,##0");
                    }
                }
            }
        }

        /// <summary>
        /// Returns an empty string unless both dates pass Com06_CheckYmd. Equal strings give "当日",
        /// a start before the end gives a nights or months text, and a start after the end gives an
        /// empty string.
        /// </summary>
        private string GetKikanName(string PI_StartYmd, string PI_EndYmd)
        {
            var kikanName = "";
            if (Com06.Com06_CheckYmd(PI_StartYmd) == 0 && Com06.Com06_CheckYmd(PI_EndYmd) == 0)
            {
                var startDate = Com06.Com06_ToDate(PI_StartYmd, false);
                var endDate = Com06.Com06_ToDate(PI_EndYmd, false);
                // Dates are ordered by string comparison, so both must share one fixed-width
                // format for this to match calendar order.
                if (Operators.CompareString(PI_StartYmd, PI_EndYmd, false) == 0)
                {
                    kikanName = "当日";
                }
                else if (Operators.CompareString(PI_StartYmd, PI_EndYmd, false) < 0)
                {
                    // For an end date three days after the start, DateDiff gives 3, dayCnt is 4
                    // and the text is "3泊".
                    var dayCnt = checked(DateAndTime.DateDiff("d", startDate, endDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1L);
                    if (dayCnt < 9999L)
                    {
                        kikanName = Conversions.ToString(checked(dayCnt - 1L)) + "泊";
                    }
                    else
                    {
                        // Spans of 9999 days or more switch to months; DateDiff "m" counts month
                        // boundaries crossed, and one is added.
                        kikanName = Conversions.ToString(checked(DateAndTime.DateDiff("m", startDate, endDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1L)) + "ヵ月";
                    }
                }
            }

            return kikanName;
        }

        /// <summary>
        /// All three input dates are trimmed, so a null argument raises an exception that ends up
        /// in the message box.
        /// </summary>
        private void ResetKjnDate(string PI_DenYmd, string PI_StartYmd, string PI_HaitYmd, bool PI_ResetZeiritAndKikan_AllLine = true)
        {
            var strErrMsg = "";
            var isLineChanged = false;
            try
            {
                PI_DenYmd = PI_DenYmd.Trim();
                PI_StartYmd = PI_StartYmd.Trim();
                PI_HaitYmd = PI_HaitYmd.Trim();
                // An empty slip date falls back to the date captured at startup.
                if (Operators.CompareString(PI_DenYmd, "", false) != 0)
                {
                    m_KjnDate.TaxKjnYmd = PI_DenYmd;
                }
                else
                {
                    m_KjnDate.TaxKjnYmd = m_KjnDate.StartUpSysYmd;
                }

                // The stock base date uses PI_HaitYmd only when FK01.gunyZAIKO_KJN is HaitYmd and
                // that date is present; otherwise it takes the same fallback as the tax date.
                if (FK01.gunyZAIKO_KJN == FKDef.genmZaikoKjn.HaitYmd && Operators.CompareString(PI_HaitYmd, "", false) != 0)
                {
                    m_KjnDate.ZaikoKjnYmd = PI_HaitYmd;
                }
                else if (Operators.CompareString(PI_DenYmd, "", false) != 0)
                {
                    m_KjnDate.ZaikoKjnYmd = PI_DenYmd;
                }
                else
                {
                    m_KjnDate.ZaikoKjnYmd = m_KjnDate.StartUpSysYmd;
                }

                // Lines are recomputed only when the tax date differs from the one recorded in
                // m_PreVal, and the new date is recorded even when the recompute is turned off.
                if (Operators.CompareString(m_PreVal.TaxKjnYmd, m_KjnDate.TaxKjnYmd, false) != 0)
                {
                    m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd;
                    if (PI_ResetZeiritAndKikan_AllLine && SpdResetZeiritAndKikan_AllLine(m_KjnDate.TaxKjnYmd) > 0)
                    {
                        isLineChanged = true;
                    }
                }

                // The stock date is only recorded; no grid change follows from it here.
                if (Operators.CompareString(m_PreVal.ZaikoKjnYmd, m_KjnDate.ZaikoKjnYmd, false) != 0)
                {
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd;
                }

                // Totals are refreshed only when at least one non-deleted record's tax rate
                // changed.
                if (isLineChanged)
                {
                    RefreshTotal(-1);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var frame = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            // Errors are shown in a message box here, since the method returns nothing.
            if (Operators.CompareString(strErrMsg, "", false) != 0)
            {
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Returns the number of non-deleted records whose tax rate changed. Errors, including
        /// checked overflow, are shown in a message box, and the count reached so far is returned.
        /// </summary>
        private int SpdResetZeiritAndKikan_AllLine(string PI_TaxKjnYmd)
        {
            bool IsChanged = default;
            var strErrMsg = "";
            checked
            {
                var result = 0;
                try
                {
                    // When RowAdd is allowed, the grid's last record of DanSuu rows is left out of
                    // the walk.
                    var lastRow = spd1_Main.RowCount - 1;
                    if (m_GamenKyoka.RowAdd)
                    {
                        lastRow -= m_SpdInfo.DanSuu;
                    }

                    var danSuu = m_SpdInfo.DanSuu;
                    // i is the first row of each record. For 8 rows with RowAdd on and DanSuu 2,
                    // lastRow is 7 - 2 = 5 and the loop visits i = 0, 2 and 4, skipping rows 6 and
                    // 7.
                    for (var i = 0; i <= lastRow - m_SpdInfo.DanSuu + 1; i += danSuu)
                    {
                        var isDeleted = SpdComm.GetCellValue_Boolean(ref spd1_Main, i + m_SpdInfo.Fld[F_DEL].Dan, m_SpdInfo.Fld[F_DEL].Retu);
                        var meiEndYmd = SpdComm.GetCellValue_Date(ref spd1_Main, i + m_SpdInfo.Fld[F_MEI_END].Dan, m_SpdInfo.Fld[F_MEI_END].Retu);
                        var kazeiCd = SpdComm.GetCellValue_String(ref spd1_Main, i + m_SpdInfo.Fld[F_KAZEI].Dan, m_SpdInfo.Fld[F_KAZEI].Retu);
                        var hinSyuBnr = SpdComm.GetCellValue_Integer(ref spd1_Main, i + m_SpdInfo.Fld[F_HINSYU_BNR].Dan, m_SpdInfo.Fld[F_HINSYU_BNR].Retu);
                        // Period text is rewritten only for Rent_Ikkatu lines with a non-blank end
                        // date, counted from the tax date. Its change flag is kept apart, so a
                        // period change alone is neither counted nor recalculated.
                        if (hinSyuBnr == (int)FKDef.genmHinSyuBnr.Rent_Ikkatu && Operators.CompareString(meiEndYmd.Trim(), "", false) != 0)
                        {
                            var row = i + m_SpdInfo.Fld[F_KIKAN].Dan;
                            var retu = m_SpdInfo.Fld[F_KIKAN].Retu;
                            var kikanName = GetKikanName(PI_TaxKjnYmd, meiEndYmd);
                            var kikanChanged = false;
                            SpdComm.SetCellValue_String(ref spd1_Main, row, retu, kikanName, ref kikanChanged);
                        }

                        // The rate is looked up in m_KazeiAll for the line's tax code as of the
                        // tax date.
                        var zeirit = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, kazeiCd, PI_TaxKjnYmd);
                        SpdComm.SetCellValue_Integer(ref spd1_Main, i + m_SpdInfo.Fld[F_ZEIRIT].Dan, m_SpdInfo.Fld[F_ZEIRIT].Retu, zeirit, ref IsChanged);
                        // An unchanged rate ends the work for this record.
                        if (!IsChanged)
                        {
                            continue;
                        }

                        // Deleted records are recalculated but not counted, so they alone never
                        // cause the caller's total refresh.
                        if (!isDeleted)
                        {
                            result++;
                        }

                        SpdInput_On_Kin(i, false);
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    var frame = new StackTrace().GetFrame(0);
                    strErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                    ProjectData.ClearProjectError();
                }

                if (Operators.CompareString(strErrMsg, "", false) != 0)
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                return result;
            }
        }

        /// <summary>
        /// Writes the trimmed PI_EndYmd as the end date of every Rent_Ikkatu record, skipping the
        /// trailing RowAdd record as above. Returns how many non-deleted records changed;
        /// SpdInput_On_MeiEndYmd runs for each changed record, deleted or not.
        /// </summary>
        private int SpdResetMeiEndYmd_AllLine(string PI_EndYmd)
        {
            bool IsChanged = default;
            var strErrMsg = "";
            checked
            {
                int result = default;
                try
                {
                    var lastRow = spd1_Main.RowCount - 1;
                    if (m_GamenKyoka.RowAdd)
                    {
                        lastRow -= m_SpdInfo.DanSuu;
                    }

                    var danSuu = m_SpdInfo.DanSuu;
                    for (var i = 0; i <= lastRow - m_SpdInfo.DanSuu + 1; i += danSuu)
                    {
                        var isDeleted = SpdComm.GetCellValue_Boolean(ref spd1_Main, i + m_SpdInfo.Fld[F_DEL].Dan, m_SpdInfo.Fld[F_DEL].Retu);
                        var hinSyuBnr = SpdComm.GetCellValue_Integer(ref spd1_Main, i + m_SpdInfo.Fld[F_HINSYU_BNR].Dan, m_SpdInfo.Fld[F_HINSYU_BNR].Retu);
                        // Other item kinds keep their end date untouched.
                        if (hinSyuBnr != (int)FKDef.genmHinSyuBnr.Rent_Ikkatu)
                        {
                            continue;
                        }

                        var row = i + m_SpdInfo.Fld[F_MEI_END].Dan;
                        var retu = m_SpdInfo.Fld[F_MEI_END].Retu;
                        // Trim runs only once a Rent_Ikkatu line is reached, so a null argument
                        // fails only then and is reported through the message box.
                        var meiEndYmd = PI_EndYmd.Trim();
                        SpdComm.SetCellValue_Date(ref spd1_Main, row, retu, meiEndYmd, ref IsChanged);
                        if (!IsChanged)
                        {
                            continue;
                        }

                        if (!isDeleted)
                        {
                            result++;
                        }

                        SpdInput_On_MeiEndYmd(i);
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    var frame = new StackTrace().GetFrame(0);
                    strErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                    ProjectData.ClearProjectError();
                }

                if (Operators.CompareString(strErrMsg, "", false) != 0)
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                return result;
            }
        }
    }
}
