/*
 * Rewrites the cells of one grid record in spd1_Main when its slip-type code changes. Each field
 * sits at a row offset (Dan) and column (Retu) counted from PI_FirstRow. The code first looks up
 * the slip type into m_Denku and, for some codes, the tax category into m_Zeiku_Sir or
 * m_Zeiku_Uri; the switch then reads element 0 of those arrays. Each code group fills, defaults or
 * clears the tax, account, date and counterpart cells, using m_Sirsk and txtDenYmd as sources.
 * Cell states are reset afterwards and totals optionally refreshed, and any exception ends in a
 * message box instead of propagating.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace MiteRio
{
    public partial class FRM_D81_001
    {
        /// <summary>
        /// PI_FirstRow is the record's first grid row; passing false for PI_RefreshTotal skips
        /// RefreshTotal.
        /// </summary>
        private void SpdInput_On_Denku(int PI_FirstRow, bool PI_RefreshTotal = true)
        {
            // These values index m_SpdInfo.Fld, which supplies each field's row offset and column.
            const int FLD_ZEIKU_RM = 1;      // 課税区分名
            const int FLD_KOZA_NM = 3;
            const int FLD_KOUZA_NO = 4;
            const int FLD_DENYMD = 5;
            const int FLD_KIJYUNBI = 6;
            const int FLD_KOZA_SYU = 7;
            const int FLD_URI_TOKSK_RM = 11;
            const int FLD_DENKU = 14;
            const int FLD_ZEIKU = 15;        // 課税区分
            const int FLD_KOZA_CD = 16;
            const int FLD_URI_TOKSK_CD = 17;

            // The cell row is PI_FirstRow plus the field's Dan, so first row 10 with Dan 1 reads
            // row 11; checked makes an overflow throw, and the catch below handles it.
            string GetString(int fld)
            {
                return SpdComm.GetCellValue_String(ref spd1_Main, checked(PI_FirstRow + m_SpdInfo.Fld[fld].Dan), m_SpdInfo.Fld[fld].Retu);
            }

            string GetDate(int fld)
            {
                return SpdComm.GetCellValue_Date(ref spd1_Main, checked(PI_FirstRow + m_SpdInfo.Fld[fld].Dan), m_SpdInfo.Fld[fld].Retu);
            }

            void SetString(int fld, string value)
            {
                // The modified flag from the setter is ignored here.
                bool modified = false;
                SpdComm.SetCellValue_String(ref spd1_Main, checked(PI_FirstRow + m_SpdInfo.Fld[fld].Dan), m_SpdInfo.Fld[fld].Retu, value, ref modified);
            }

            void SetDate(int fld, string value)
            {
                bool modified = false;
                SpdComm.SetCellValue_Date(ref spd1_Main, checked(PI_FirstRow + m_SpdInfo.Fld[fld].Dan), m_SpdInfo.Fld[fld].Retu, value, ref modified);
            }

            // An empty errMsg means success; the finally block shows a message only when the catch
            // has set it.
            string errMsg = "";

            try
            {
                string strDenku;
                string strZeiku;
                string strKozaCd;
                string strSkjYmd;
                string strTgtYmd;

                strDenku = GetString(FLD_DENKU);
                FK07.FK07_GetDenkuIdx(ref m_Denku, strDenku);

                // The tax lookup must run before the switch because the 317, 318, 387, 311 and 381
                // branches read element 0 of the array filled here.
                if (strDenku == "317" || strDenku == "318" || strDenku == "387")
                {
                    strZeiku = GetString(FLD_ZEIKU);
                    FK07.FK07_GetKazeiIdx(ref m_Zeiku_Sir, strZeiku);
                }
                else if (strDenku == "311" || strDenku == "381")
                {
                    strZeiku = GetString(FLD_ZEIKU);
                    FK07.FK07_GetKazeiIdx(ref m_Zeiku_Uri, strZeiku);
                }

                // These values are read before any cell is changed, so the branches can tell
                // whether the user already entered them.
                strKozaCd = GetString(FLD_KOZA_CD);
                strSkjYmd = GetDate(FLD_DENYMD);
                strTgtYmd = GetDate(FLD_KIJYUNBI);

                switch (strDenku)
                {
                    case "314":
                    case "384":
                        SetString(FLD_ZEIKU, "");
                        SetString(FLD_ZEIKU_RM, "");
                        // An account already in the cell is kept; the supplier's account is copied
                        // only when the cell is empty and the supplier has a non-blank code.
                        if (string.IsNullOrEmpty(strKozaCd) && Strings.Trim(m_Sirsk.KOZA_CD) != "")
                        {
                            SetString(FLD_KOZA_CD, Strings.Trim(m_Sirsk.KOZA_CD));
                            SetString(FLD_KOZA_NM, Strings.Trim(m_Sirsk.KOZA_NM));
                            SetString(FLD_KOZA_SYU, GetKozaSyuNm(m_Sirsk.KOZA_SYU));
                        }

                        // The header date is used as a fallback, and its untrimmed text is written
                        // to the cell.
                        if (string.IsNullOrEmpty(strSkjYmd) && txtDenYmd.Text.Trim() != "")
                        {
                            strSkjYmd = txtDenYmd.Text;
                            SetDate(FLD_DENYMD, strSkjYmd);
                        }

                        // The base date is the slip date plus m_Sirsk.TEGATA_SITE days, so a site
                        // of 30 gives the day 30 days later, written as yyyyMMdd with invariant
                        // digits; an existing base date is kept.
                        if (string.IsNullOrEmpty(strTgtYmd) && !string.IsNullOrEmpty(strSkjYmd))
                        {
                            DateTime Date1;
                            Date1 = Com06.Com06_ToDate(strSkjYmd, Com06.DATESTR_TYPE.YMD);
                            Date1 = Date1.AddDays(m_Sirsk.TEGATA_SITE);
                            strTgtYmd = Date1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo);
                            SetDate(FLD_KIJYUNBI, strTgtYmd);
                        }

                        // The counterpart cells do not apply to these codes, so any earlier values
                        // are cleared.
                        SetString(FLD_URI_TOKSK_CD, "");
                        SetString(FLD_URI_TOKSK_RM, "");
                        break;

                    case "310":
                    case "311":
                    case "313":
                    case "380":
                    case "381":
                    case "383":
                        // Only 311 and 381 carry the looked-up sales tax category; the other four
                        // codes clear it.
                        if (strDenku == "311" || strDenku == "381")
                        {
                            SetString(FLD_ZEIKU, m_Zeiku_Uri[0].KAZEI);
                            SetString(FLD_ZEIKU_RM, m_Zeiku_Uri[0].KAZEI_RM);
                        }
                        else
                        {
                            SetString(FLD_ZEIKU, "");
                            SetString(FLD_ZEIKU_RM, "");
                        }

                        if (string.IsNullOrEmpty(strKozaCd) && Strings.Trim(m_Sirsk.KOZA_CD) != "")
                        {
                            SetString(FLD_KOZA_CD, Strings.Trim(m_Sirsk.KOZA_CD));
                            SetString(FLD_KOZA_NM, Strings.Trim(m_Sirsk.KOZA_NM));
                            SetString(FLD_KOZA_SYU, GetKozaSyuNm(m_Sirsk.KOZA_SYU));
                        }

                        // Account number and both dates are cleared for this group, though the
                        // account code, name and type may have been filled above.
                        SetString(FLD_KOUZA_NO, "");
                        SetDate(FLD_DENYMD, "");
                        SetDate(FLD_KIJYUNBI, "");
                        SetString(FLD_URI_TOKSK_CD, "");
                        SetString(FLD_URI_TOKSK_RM, "");
                        break;

                    // 318 takes the purchase tax category and copies the offset counterpart from
                    // m_Sirsk; it clears every account and date cell.
                    case "318":
                        SetString(FLD_ZEIKU, m_Zeiku_Sir[0].KAZEI);
                        SetString(FLD_ZEIKU_RM, m_Zeiku_Sir[0].KAZEI_RM);
                        SetString(FLD_KOZA_CD, "");
                        SetString(FLD_KOZA_NM, "");
                        SetString(FLD_KOZA_SYU, "");
                        SetString(FLD_KOUZA_NO, "");
                        SetDate(FLD_DENYMD, "");
                        SetDate(FLD_KIJYUNBI, "");
                        SetString(FLD_URI_TOKSK_CD, m_Sirsk.SOUSAI_TOKSK_CD);
                        SetString(FLD_URI_TOKSK_RM, m_Sirsk.SOUSAI_TOKSK_RM);
                        break;

                    // This branch handles 317, 387 and every code not listed above, including an
                    // empty one; only 317 and 387 set a tax category.
                    default:
                        if (strDenku == "317" || strDenku == "387")
                        {
                            SetString(FLD_ZEIKU, m_Zeiku_Sir[0].KAZEI);
                            SetString(FLD_ZEIKU_RM, m_Zeiku_Sir[0].KAZEI_RM);
                        }
                        else
                        {
                            SetString(FLD_ZEIKU, "");
                            SetString(FLD_ZEIKU_RM, "");
                        }

                        SetString(FLD_KOZA_CD, "");
                        SetString(FLD_KOZA_NM, "");
                        SetString(FLD_KOZA_SYU, "");
                        SetString(FLD_KOUZA_NO, "");
                        SetDate(FLD_DENYMD, "");
                        SetDate(FLD_KIJYUNBI, "");
                        SetString(FLD_URI_TOKSK_CD, "");
                        SetString(FLD_URI_TOKSK_RM, "");
                        break;
                }

                // Cell states are reset only after all values are written, so they reflect the
                // final contents of the record.
                SpdSetCellState_OneLine(PI_FirstRow, false);
                if (PI_RefreshTotal)
                {
                    RefreshTotal(PI_FirstRow);
                }
            }
            catch (Exception ex)
            {
                // Frame 0 is this method itself, so the message adds the form's type and this
                // method's name to the exception text.
                StackFrame frame = new StackTrace().GetFrame(0);
                errMsg = ex.Message +
                      "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() +
                      "\r\n" + frame.GetMethod().Name;
            }
            finally
            {
                // The error is shown under C_GAMEN_NAME and not rethrown, so the caller carries on
                // after the user closes the box.
                if (errMsg != "") MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }
}
