/*
 * Shows every stored version of one purchase slip, read-only: the header and detail log tables
 * plus the live header and detail tables. The slip can be picked by slip number, or it can be
 * named by the data number passed at start-up for a quick display. The header readers append typHd
 * values, each with its own list of typBd lines, to m_Rireki in the order they are read. That
 * gives oldest log first and the live version last. The body readers also build the amount, tax
 * and weight totals. RefreshRireki paints whichever entry m_nRirekiPos points at, and the move
 * buttons only shift that index and repaint.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_DR31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Doubles each single quote so a value can sit inside a quoted SQL literal, and turns null
        /// into an empty string; for example a'b becomes a''b.
        /// </summary>
        private static string SqlStr(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        /// <summary>
        /// Reads the detail log rows that belong to one header log version, matched by data number,
        /// maintenance timestamp and company. It adds them to P_OneHd.Bd and fills the header's
        /// totals. Returns 0 on success, 15 when the adapter reports Inv, and -255 on any other
        /// failure, with PO_ErrMsg set.
        /// </summary>
        private int Read_DR32_SIR_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            // Starts at -255, so an exception caught below falls through to the final return with
            // that value.
            int iRet = -255;
            Com01Def.Com01Err Com01Err;
            StringBuilder strSql = new StringBuilder();
            DataSet dstRead = null;
            typBd OneBd = default(typBd);

            try
            {
                PO_ErrMsg = "";
                strSql.Length = 0;

                strSql.AppendLine("SELECT ");
                strSql.AppendLine(" SBL.* ");
                // A missing order or receipt line shows as 0; SetSpdFromList also blanks the
                // number whenever the stored data number is 0.
                strSql.AppendLine(" ,ISNULL(HB.LINE_NO, 0) AS HLINE_NO ");      // 返品の場合元となった発区データ行№
                strSql.AppendLine(" ,ISNULL(JB.LINE_NO, 0) AS JLINE_NO ");      // 返品の場合元となった受区データ行№

                strSql.AppendLine(" ,ISNULL(DK.DENKU_RM, '') AS DENKU_RM ");    // 伝区略名
                strSql.AppendLine(" ,ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM ");    // 倉庫略名
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ");// 品種略名
                // Lines whose product kind has no master row are classed as Hanbai, so their
                // amount lands in Hanbai_Sum.
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int) FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR ");    //品種分類
                // Unit weight falls back to 0 when the product master row is missing, so that line
                // adds nothing to Jur_Sum.
                strSql.AppendLine(" ,ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");  // 品単位従量
                strSql.AppendLine(" ,ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");     // 課税略名
                strSql.AppendLine("FROM ");
                strSql.AppendLine(" DR32_SIR_BD_LOG AS SBL ");

                strSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ");
                strSql.AppendLine("   HB.HDATA_NO = SBL.HDATA_NO AND ");
                strSql.AppendLine("   HB.HMEI_SEQ = SBL.HMEI_SEQ AND ");
                // Each master join also filters on the logged-in company code, so another
                // company's rows with the same code are not picked up.
                strSql.AppendLine("   HB.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                strSql.AppendLine("   JB.JDATA_NO = SBL.JDATA_NO AND ");
                strSql.AppendLine("   JB.JMEI_SEQ = SBL.JMEI_SEQ AND ");
                strSql.AppendLine("   JB.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                strSql.AppendLine("   DK.DENKU_CD = SBL.DENKU_CD AND ");
                strSql.AppendLine("   DK.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                strSql.AppendLine("   SK.SOUKO_CD = SBL.SOUKO_CD AND ");
                strSql.AppendLine("   SK.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                strSql.AppendLine("   HS.HIN_SYU_CD = SBL.HIN_SYU_CD AND ");
                strSql.AppendLine("   HS.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
                strSql.AppendLine("   HN.HIN_CD = SBL.HIN_CD AND ");
                strSql.AppendLine("   HN.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                //課税区分名を見る
                strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                // The tax-class name is joined on the tax code alone, with no company condition.
                strSql.AppendLine("  (SBL.KAZEI_CD = KH.KAZEI) ");


                strSql.AppendLine("WHERE ");
                // DATA_NO is numeric and goes in unquoted; the trim drops any padding from the
                // conversion.
                strSql.AppendLine(" SBL.DATA_NO = " + Strings.Trim(Conversions.ToString(P_OneHd.DATA_NO)) + " AND ");
                // MNT_YMD is the text SetToStructHd built from the header log row, so only detail
                // rows written with that same header version match.
                strSql.AppendLine(" SBL.MNT_YMD = '" + SqlStr(P_OneHd.MNT_YMD) + "' AND ");
                strSql.AppendLine(" SBL.KAISYA_CD = '" + SqlStr(P_OneHd.KAISYA_CD) + "' ");

                strSql.AppendLine("ORDER BY ");
                // Rows come back in line order, and that is the order they are added to Bd and
                // shown in the grid.
                strSql.AppendLine(" SBL.LINE_NO ");


                // データＳＥＴ生成
                dstRead = new DataSet();

                // データ取得
                Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref dstRead, "");
                // Inv leaves PO_ErrMsg empty and returns 15; the callers treat this as no data
                // found rather than as an error.
                if (Com01Err != Com01Def.Com01Err.Ok)
                {
                    switch (Com01Err)
                    {
                        case Com01Def.Com01Err.Inv:
                            {
                                iRet = 15;
                                break;
                            }
                        default:
                            {
                                // Any other adapter error returns -255 with this message.
                                PO_ErrMsg = "仕入履歴データボディの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return iRet;
                }

                //　伝票番号が９９９９９９９９９の場合は手入力
                for (int N = 0, loopTo = dstRead.Tables[0].Rows.Count - 1; N <= loopTo; N++)
                {
                    DataRow row;
                    // The slip number is checked on every row but belongs to the header, so one
                    // slip is either all manual or not manual at all.
                    if (Conversions.ToDouble(P_OneHd.DEN_NO) == Conversions.ToDouble("999999999"))
                    {
                        // ------------------------
                        // 手入力
                        // ------------------------

                        row = dstRead.Tables[0].Rows[N];
                        // SetToStructBd replaces OneBd with a new struct each time, so reusing the
                        // variable across rows carries no values over.
                        SetToStructBd(ref row, ref OneBd);

                        //総計金額に一括税を合算する
                        P_OneHd.GokeiKin = P_OneHd.GokeiKin + OneBd.IKKATUZEI;

                        // typBd is a struct, so Add stores a copy, and later rows do not change
                        // lines already in the list.
                        P_OneHd.Bd.Add(OneBd);
                    }
                    else if (Conversions.ToInteger(dstRead.Tables[0].Rows[N]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        // ----------
                        // 一括明細
                        // ----------
                        P_OneHd.IKKATUZEI_Sum = P_OneHd.IKKATUZEI_Sum + Conversions.ToDecimal(dstRead.Tables[0].Rows[N]["IKKATUZEI"]);
                    }
                    else
                    {
                        // Detail配列に格納
                        row = dstRead.Tables[0].Rows[N];
                        SetToStructBd(ref row, ref OneBd);
                        // The line totals start from zero because SetToStructHd builds a fresh
                        // header struct for each version.
                        P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + OneBd.ZEIOFF;
                        P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum + OneBd.ZEI;
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + OneBd.KIN;
                        // 「商品分類を表示しない伝区」「伝区明細除外」区分で、'重量'計算
                        if (OneBd.DENKU_CD != "112" & OneBd.DENKU_CD != "113" & OneBd.DENKU_CD != "122" & OneBd.DENKU_CD != "123" & OneBd.DENKU_CD != "132" & OneBd.DENKU_CD != "133")
                        {
                            // For example, a unit weight of 2.5 and a quantity of 4 add 10 to
                            // Jur_Sum, which RefreshRireki shows as 10.00.
                            P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + OneBd.Hin_TANI_JUR * OneBd.SUR;
                        }
                        // Every normal line lands in exactly one of the three bucket totals, so
                        // Hanbai_Sum + Rental_Sum + Other_Sum equals KIN_Sum.
                        switch (OneBd.HIN_SYU_BNR)
                        {
                            case FKDef.genmHinSyuBnr.Hanbai:
                                {
                                    P_OneHd.Hanbai_Sum = P_OneHd.Hanbai_Sum + OneBd.KIN;
                                    break;
                                }
                            case FKDef.genmHinSyuBnr.Rent_Ikkatu:
                                {
                                    P_OneHd.Rental_Sum = P_OneHd.Rental_Sum + OneBd.KIN;
                                    break;
                                }
                            default:
                                {
                                    P_OneHd.Other_Sum = P_OneHd.Other_Sum + OneBd.KIN;
                                    break;
                                }
                        }

                        // Lines at or above the tax line number never reach Bd, so they appear
                        // only through IKKATUZEI_Sum and not in the grid.
                        P_OneHd.Bd.Add(OneBd);
                    }
                }

                // For manual slips the tax and grand totals below are skipped, and GokeiKin keeps
                // the per-line lump-sum tax added in the loop.
                if (Conversions.ToDouble(P_OneHd.DEN_NO) != Conversions.ToDouble("999999999"))
                {
                    // For example, with DenUti, KIN_Sum 10000 and ZEI_Sum 909, ZEI_Denpyo becomes
                    // 909 and the next switch leaves GokeiKin at 10000.
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        case FKDef.genmTaxProcFl.DenUti:
                        case FKDef.genmTaxProcFl.DenMeisaiUti:
                        case FKDef.genmTaxProcFl.Nasi:
                            {
                                P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                                break;
                            }
                        default:
                            {
                                P_OneHd.ZEI_Denpyo = 0;
                                break;
                            }
                    }

                    // Only the two outside-tax modes add ZEI_Denpyo on top of KIN_Sum; every other
                    // mode uses KIN_Sum as the grand total.
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        case FKDef.genmTaxProcFl.DenSoto:
                        case FKDef.genmTaxProcFl.DenMeisaiSoto:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }
                        default:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }
                }

                iRet = 0;
                return iRet;
            }

            catch (Exception e)
            {
                    // ProjectData set and clear mirror the Visual Basic Err object; the message
                    // holds the exception text plus the class and method name of frame 0, which is
                    // this method.
                    ProjectData.SetProjectError(e);
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            finally
            {
                try
                        {
                    // Any error while disposing is swallowed so it cannot replace the result
                    // already decided.
                    dstRead?.Dispose();
                }
                catch (Exception e)
                {
                    ProjectData.SetProjectError(e);
                    ProjectData.ClearProjectError();
                }
            }

            return iRet;
        }

        /// <summary>
        /// Reads the live header for one data number, loads its detail lines through
        /// Read_D32_SIR_BD, and appends the result to m_Rireki after any log versions already
        /// there. Returns 0 on success, 15 when the adapter reports Inv, and -255 on any failure.
        /// </summary>
        private int Read_D31_SIR_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            int iRet = -255;
            Com01Def.Com01Err Com01Err;
            StringBuilder strSql = new StringBuilder();
            DataSet dstRead = null;
            typHd OneHd = default(typHd);

            try
            {
                PO_ErrMsg = "";
                strSql.Length = 0;

                strSql.AppendLine("SELECT ");
                strSql.AppendLine(" SH.* ");
                // The live row has no log flag column, so a constant 0 is supplied; SetToStructHd
                // can then read LOG_FL the same way for live and log rows.
                strSql.AppendLine(" ,0 AS LOG_FL ");

                strSql.AppendLine(" ,ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM ");    // 配達区分名
                strSql.AppendLine(" ,ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM ");    // 返却区分名
                strSql.AppendLine(" ,ISNULL(TI.TIKU_NM, '') AS TIKU_NM ");          // 地区名
                strSql.AppendLine(" ,ISNULL(TN.TAN_RM, '') AS TAN_RM ");             // 担当略名
                strSql.AppendLine(" ,ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ");       // 事業所略名
                strSql.AppendLine(" ,ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");         // 入力者略名

                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D31_SIR_HD AS SH ");
                //配達区分
                strSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
                // The same delivery and return table is joined twice, once per flag, so one row
                // can supply both the delivery name and the return name.
                strSql.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Conversions.ToString((int) FKDef.genmHaihenFl.SirHaitatu) + " AND ");
                strSql.AppendLine("   HAIHEN_1.HAIHEN_CD = SH.HAIT_KBN AND ");
                strSql.AppendLine("   HAIHEN_1.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");
                //返却区分
                strSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
                strSql.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Conversions.ToString((int) FKDef.genmHaihenFl.SirHenkyaku) + " AND ");
                strSql.AppendLine("   HAIHEN_2.HAIHEN_CD = SH.HENK_KBN AND ");
                strSql.AppendLine("   HAIHEN_2.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                // 地区
                strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
                strSql.AppendLine("   TI.TIKU_CD = SH.TIKU_CD AND ");
                strSql.AppendLine("   TI.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                // 担当者
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                strSql.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ");
                strSql.AppendLine("   TN.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                // 事業所
                strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                strSql.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ");
                strSql.AppendLine("   JG.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                // 入力者担当者
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                strSql.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ");
                strSql.AppendLine("   TN2.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine("WHERE ");
                strSql.AppendLine(" SH.DATA_NO = " + Strings.Trim(Conversions.ToString(PI_DataNo)) + " AND ");
                // The company filter uses the logged-in company code, while the body reader
                // filters on the KAISYA_CD stored in the header.
                strSql.AppendLine(" SH.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                // データＳＥＴ生成
                dstRead = new DataSet();

                // データ取得
                Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref dstRead, "");
                if (Com01Err != Com01Def.Com01Err.Ok)
                {
                    switch (Com01Err)
                    {
                        case Com01Def.Com01Err.Inv:
                            {
                                iRet = 15;
                                break;
                            }
                        default:
                            {
                                PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return iRet;
                }

                //構造体に格納
                DataRow row = dstRead.Tables[0].Rows[0];
                // Only the first row is used.
                SetToStructHd(ref row, ref OneHd);

                //ボディの読み込み
                if (Read_D32_SIR_BD(ref OneHd, ref PO_ErrMsg) < 0)
                {
                    // A body read failure returns -255 without adding the header, so m_Rireki
                    // gains no partial version.
                    return iRet;
                }

                //ヘッダの格納
                m_Rireki.Add(OneHd);

                iRet = 0;
                return iRet;
            }

            catch (Exception e)
            {
                    ProjectData.SetProjectError(e);
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            finally
            {
                try
                        {
                    dstRead?.Dispose();
                }
                catch (Exception e)
                {
                    ProjectData.SetProjectError(e);
                    ProjectData.ClearProjectError();
                }
            }

            return iRet;
        }

        /// <summary>
        /// Reads the live detail lines for the header's data number and company, sorts and totals
        /// them exactly as the log body reader does, and adds them to P_OneHd.Bd. Returns 0, 15 or
        /// -255 under the same rules.
        /// </summary>
        private int Read_D32_SIR_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int iRet = -255;
            Com01Def.Com01Err Com01Err;
            StringBuilder strSql = new StringBuilder();
            DataSet dstRead = null;
            typBd OneBd = default(typBd);

            try
            {
                PO_ErrMsg = "";
                strSql.Length = 0;

                strSql.AppendLine("SELECT ");
                strSql.AppendLine(" SB.* ");
                strSql.AppendLine(" ,ISNULL(HB.LINE_NO, 0) AS HLINE_NO ");      // 返品の場合元となった発区データ行№
                strSql.AppendLine(" ,ISNULL(JB.LINE_NO, 0) AS JLINE_NO ");      // 返品の場合元となった受区データ行№

                strSql.AppendLine(" ,ISNULL(DK.DENKU_RM, '') AS DENKU_RM ");    // 伝区略名
                strSql.AppendLine(" ,ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM ");    // 倉庫略名
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ");// 品種略名
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int) FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR ");    //品種分類
                strSql.AppendLine(" ,ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");  // 品単位従量
                strSql.AppendLine(" ,ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");     // 課税略名
                strSql.AppendLine("FROM ");
                strSql.AppendLine(" D32_SIR_BD AS SB ");

                strSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ");
                strSql.AppendLine("   HB.HDATA_NO = SB.HDATA_NO AND ");
                strSql.AppendLine("   HB.HMEI_SEQ = SB.HMEI_SEQ AND ");
                strSql.AppendLine("   HB.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
                strSql.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ");
                strSql.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ AND ");
                strSql.AppendLine("   JB.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
                strSql.AppendLine("   DK.DENKU_CD = SB.DENKU_CD AND ");
                strSql.AppendLine("   DK.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
                strSql.AppendLine("   SK.SOUKO_CD = SB.SOUKO_CD AND ");
                strSql.AppendLine("   SK.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
                strSql.AppendLine("   HS.HIN_SYU_CD = SB.HIN_SYU_CD AND ");
                strSql.AppendLine("   HS.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
                strSql.AppendLine("   HN.HIN_CD = SB.HIN_CD AND ");
                strSql.AppendLine("   HN.KAISYA_CD = '" + SqlStr(FK01.gstrKaiCd) + "' ");

                //課税区分名を見る
                strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
                strSql.AppendLine("  (SB.KAZEI_CD = KH.KAZEI) ");


                strSql.AppendLine("WHERE ");
                strSql.AppendLine(" SB.DATA_NO = " + Strings.Trim(Conversions.ToString(P_OneHd.DATA_NO)) + " AND ");
                // Unlike the log reader there is no timestamp filter, because the live table holds
                // one set of lines per slip.
                strSql.AppendLine(" SB.KAISYA_CD = '" + SqlStr(P_OneHd.KAISYA_CD) + "' ");

                strSql.AppendLine("ORDER BY ");
                strSql.AppendLine(" SB.LINE_NO ");

                // データＳＥＴ生成
                dstRead = new DataSet();

                // データ取得
                Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql.ToString(), ref dstRead, "");
                if (Com01Err != Com01Def.Com01Err.Ok)
                {
                    switch (Com01Err)
                    {
                        case Com01Def.Com01Err.Inv:
                            {
                                iRet = 15;
                                break;
                            }
                        default:
                            {
                                PO_ErrMsg = "仕入データボディの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return iRet;
                }

                //　伝票番号が９９９９９９９９９の場合は手入力
                for (int N = 0, loopTo = dstRead.Tables[0].Rows.Count - 1; N <= loopTo; N++)
                {
                    DataRow row;
                    // Manual slips keep every row, including lump-sum tax lines, and add each
                    // row's lump-sum tax to GokeiKin.
                    if (Conversions.ToDouble(P_OneHd.DEN_NO) == Conversions.ToDouble("999999999"))
                    {
                        // ------------------------
                        // 手入力
                        // ------------------------

                        row = dstRead.Tables[0].Rows[N];
                        SetToStructBd(ref row, ref OneBd);

                        //総計金額に一括税を合算する
                        P_OneHd.GokeiKin = P_OneHd.GokeiKin + OneBd.IKKATUZEI;

                        P_OneHd.Bd.Add(OneBd);
                    }
                    else if (Conversions.ToInteger(dstRead.Tables[0].Rows[N]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
                    {
                        // ----------
                        // 一括明細
                        // ----------
                        P_OneHd.IKKATUZEI_Sum = P_OneHd.IKKATUZEI_Sum + Conversions.ToDecimal(dstRead.Tables[0].Rows[N]["IKKATUZEI"]);
                    }
                    else
                    {
                        // Detail配列に格納
                        row = dstRead.Tables[0].Rows[N];
                        // Normal lines feed the same totals and the same weight rule as the log
                        // reader, so live and logged versions compare like for like.
                        SetToStructBd(ref row, ref OneBd);
                        P_OneHd.ZEIOFF_Sum = P_OneHd.ZEIOFF_Sum + OneBd.ZEIOFF;
                        P_OneHd.ZEI_Sum = P_OneHd.ZEI_Sum + OneBd.ZEI;
                        P_OneHd.KIN_Sum = P_OneHd.KIN_Sum + OneBd.KIN;
                        // 「商品分類を表示しない伝区」「伝区明細除外」区分で、'重量'計算
                        if (OneBd.DENKU_CD != "112" & OneBd.DENKU_CD != "113" & OneBd.DENKU_CD != "122" & OneBd.DENKU_CD != "123" & OneBd.DENKU_CD != "132" & OneBd.DENKU_CD != "133")
                        {
                            P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + OneBd.Hin_TANI_JUR * OneBd.SUR;
                        }
                        switch (OneBd.HIN_SYU_BNR)
                        {
                            case FKDef.genmHinSyuBnr.Hanbai:
                                {
                                    P_OneHd.Hanbai_Sum = P_OneHd.Hanbai_Sum + OneBd.KIN;
                                    break;
                                }
                            case FKDef.genmHinSyuBnr.Rent_Ikkatu:
                                {
                                    P_OneHd.Rental_Sum = P_OneHd.Rental_Sum + OneBd.KIN;
                                    break;
                                }
                            default:
                                {
                                    P_OneHd.Other_Sum = P_OneHd.Other_Sum + OneBd.KIN;
                                    break;
                                }
                        }

                        P_OneHd.Bd.Add(OneBd);
                    }
                }

                // Runs the same two tax switches as the log reader, so the live version's
                // ZEI_Denpyo and GokeiKin come out the same way.
                if (Conversions.ToDouble(P_OneHd.DEN_NO) != Conversions.ToDouble("999999999"))
                {
                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        case FKDef.genmTaxProcFl.DenUti:
                        case FKDef.genmTaxProcFl.DenMeisaiUti:
                        case FKDef.genmTaxProcFl.Nasi:
                            {
                                P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
                                break;
                            }
                        default:
                            {
                                P_OneHd.ZEI_Denpyo = 0;
                                break;
                            }
                    }

                    switch (P_OneHd.TAX_PROC_FL)
                    {
                        case FKDef.genmTaxProcFl.DenSoto:
                        case FKDef.genmTaxProcFl.DenMeisaiSoto:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
                                break;
                            }
                        default:
                            {
                                P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
                                break;
                            }
                    }
                }

                iRet = 0;
                return iRet;
            }

            catch (Exception e)
            {
                    ProjectData.SetProjectError(e);
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                        {
                    dstRead?.Dispose();
                }
                catch (Exception e)
                {
                    ProjectData.SetProjectError(e);
                    ProjectData.ClearProjectError();
                }
            }
            // Reached only after the catch, still holding -255.
            return iRet;
        }

        // ---- the screen for the readers above (fields, start, keys, the header log reader, display) ----

        /// <summary>画面のモード</summary>
        private enum MyMode { InitErr, KeyInp, RirekiDsp, QuickDsp }

        /// <summary>明細スプレッドの項目</summary>
        private enum m_enm_spd1_Main
        {
            /// <summary>
            /// The order of these members is the field index used by SetSpdInfo's position table
            /// and by the value array in SetSpdFromList; all three must stay in step.
            /// </summary>
            HTU_NO, HLINE_NO, DENKU_RM, HIN_CD, HIN_NM1, KIKAKU, SOUKO_RM, SUR, HIN_SYU_RM, TANI_NM,
            MEI_END_YMD, KIKAN, TANKA, KIN, BIKOU, BIKOU2, JYU_NO, JLINE_NO, CHECK_MK, KAZEI_RM
        }

        /// <summary>仕入ヘッダ（1 版）と、その明細・集計</summary>
        public struct typHd
        {
            /// <summary>
            /// Fields up to CNTER are copied from one header row by SetToStructHd.
            /// </summary>
            public string KAISYA_CD; public int DATA_NO; public int DEN_NO; public string DEN_YMD; public string SIYO_NITTEI; public string START_YMD;
            public string HAIT_YMD; public string HAIT_TIME; public string HAIT_KBN_NM; public string HAIT_JOKEN;
            public string END_YMD; public string HENK_TIME; public string HENK_KBN_NM; public string HENK_JOKEN;
            public string KIKAN; public string TIKU_CD; public string TIKU_NM; public string SIRSK_CD; public string GOTANTOU;
            public FKDef.genmGenKakeFl GENKAKE_FL; public FKDef.genmTaxProcFl TAX_PROC_FL; public string JYU_NO; public string HTU_NO;
            public string TAN_CD; public string TAN_RM; public string JIGYOU_RM; public string KENMEI;
            public string CHOKUSO_CD; public string CHOKUSO_NM1; public string CHOKUSO_NM2; public string POST_NO; public string ADR1; public string ADR2; public string TELNO;
            public string SIME_YMD; public int KEIJO_FL; public string TEKI_CD; public string TEKI_NM1; public string TEKI_NM2;
            public string MEMO; public string TORIHIKI_HOU; public string FILE_PATH; public int IMPORT_FL;
            public FKDef.genmLogKbn LOG_FL; public string MNT_PG_ID; public string MNT_PC_NM; public string MNT_YMD;
            public string INPMAN; public string INPMAN_RM; public int CNTER;
            /// <summary>
            /// These totals are not columns; the body readers build them up on top of the zeros of
            /// a freshly built struct.
            /// </summary>
            public decimal ZEIOFF_Sum; public decimal ZEI_Sum; public decimal KIN_Sum; public decimal IKKATUZEI_Sum; public decimal Jur_Sum;
            public decimal Rental_Sum; public decimal Hanbai_Sum; public decimal Other_Sum; public decimal ZEI_Denpyo; public decimal GokeiKin;
            /// <summary>
            /// Each version gets its own list from SetToStructHd, which matters because typHd is a
            /// struct that is copied freely.
            /// </summary>
            public System.Collections.Generic.List<typBd> Bd;
        }

        /// <summary>仕入明細 1 行</summary>
        public struct typBd
        {
            /// <summary>
            /// All fields are filled from one detail row by SetToStructBd; CompareDataList compares
            /// two lines field by field.
            /// </summary>
            public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public int HDATA_NO; public string HTU_NO; public int HLINE_NO;
            public int JDATA_NO; public string JYU_NO; public int JLINE_NO; public string SOUKO_RM; public string HIN_CD; public string HIN_NM1; public string KIKAKU;
            public string HIN_SYU_RM; public FKDef.genmHinSyuBnr HIN_SYU_BNR; public decimal Hin_TANI_JUR; public string KAZEI_RM;
            public decimal SUR; public string TANI_NM; public decimal TANKA; public decimal KIN; public decimal ZEIOFF; public decimal ZEI; public decimal IKKATUZEI;
            public string MEI_END_YMD; public string KIKAN; public string BIKOU; public string BIKOU2; public int CHECK_MK;
        }

        /// <summary>
        /// Decides which groups are shown and enabled, and whether F6 is allowed.
        /// </summary>
        private MyMode m_Mode;
        /// <summary>
        /// Data number of the chosen slip; it is 0 when the typed number was not numeric or matched
        /// nothing.
        /// </summary>
        private int m_nDataNo = 0;
        /// <summary>
        /// Window handle of the calling screen, taken from the start-up arguments; when it is
        /// non-zero, closing this form brings that screen back to the front.
        /// </summary>
        private int m_Yobidasimoto_Handle = 0;
        /// <summary>
        /// Versions of the slip, oldest log first, with the live version (when present) last.
        /// </summary>
        private System.Collections.Generic.List<typHd> m_Rireki = new System.Collections.Generic.List<typHd>();
        /// <summary>
        /// Index into m_Rireki of the version now on screen.
        /// </summary>
        private int m_nRirekiPos;
        /// <summary>
        /// Two-tier grid layout built once by SetSpdInfo in the constructor.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        private CLS_M42_Sirsk m_clsSirsk = new CLS_M42_Sirsk(ref FK01.gcnnMain);
        /// <summary>
        /// Supplier of the version at m_nRirekiPos when the slip was loaded; moving between
        /// versions does not re-read it.
        /// </summary>
        private CLS_M42_Sirsk.gtypSirsk m_Sirsk;
        /// <summary>
        /// Created at load from the move buttons' font; bold marks a direction that still has
        /// versions to move to.
        /// </summary>
        private System.Drawing.Font m_fntBold;
        private System.Drawing.Font m_fntUnBold;

        /// <summary>
        /// Builds the grid layout before any display and wires every event handler.
        /// </summary>
        public FRM_DR31_001()
        {
            InitializeComponent();
            lblSetumei.Text = "";
            SetSpdInfo();
            Load += FRM_DR31_001_Load;
            KeyDown += FRM_DR31_001_KeyDown;
            // On close, this writes the operation log, ends the reference screen, and returns
            // focus to the caller when its handle is known; errors are swallowed so the form
            // always closes.
            FormClosing += (s, e) => {
                try {
                    FK01.FK01_WriteOpeLog("終了", "");
                    FK03Sir.EndSansyo();
                    string msg = "";
                    IntPtr hw = (IntPtr)m_Yobidasimoto_Handle;
                    if (m_Yobidasimoto_Handle != 0) FK01.FK01_FncToTopGamenEx(ref hw, ref msg);
                } catch (Exception) { }
            };
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            txtDenNo.Validating += txtDenNo_Validating;
            // The slip number box's drop-down is cancelled and sent to the F4 search instead.
            txtDenNo.DropDownOpening += (s, e) => { e.Cancel = true; txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4)); };
            // All four move buttons share one handler, which tells them apart by the sender.
            foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
                b.Click += (s, e) => SubMoveBtnSyori((Button)s);
            // メモ表示: 表示中の版のメモ
            btnMemo.Click += (s, e) => MessageBox.Show(m_Rireki[m_nRirekiPos].MEMO, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information);
            // The link is only clickable when RefreshRireki set a non-empty link area;
            // Process.Start passes the path to the shell, and any failure is shown as a warning.
            lblFilePath.LinkClicked += (s, e) => {
                try {
                    if (lblFilePath.Text.Trim() != "") Process.Start(lblFilePath.Text.Trim());
                } catch (Exception ex) {
                    MessageBox.Show(ex.Message, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            };
        }

        /// <summary>
        /// Registers the program as active, prepares fonts, then opens either the quick display or
        /// slip-number entry depending on the start-up arguments. Any early return or exception
        /// leaves bInitComplete false, which puts the form into InitErr.
        /// </summary>
        private void FRM_DR31_001_Load(object sender, EventArgs e)
        {
            string strErrMsg = "";
            bool bInitComplete = false;
            try {
                // A failure here returns before bInitComplete is set, so the finally block
                // switches to InitErr and shows the message.
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
                // Both fonts are derived from the same button so bold and plain differ only in
                // weight.
                m_fntBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | System.Drawing.FontStyle.Bold);
                m_fntUnBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~System.Drawing.FontStyle.Bold);
                spd1_Main.RowCount = 0;
                // 起動引数: 呼出元ハンドル、データNo（あればクイック表示）
                if (FK01.gstrAddParam.Length >= 2 && Information.IsNumeric(FK01.gstrAddParam[1]))
                    m_Yobidasimoto_Handle = Convert.ToInt32(FK01.gstrAddParam[1]);
                // A numeric third argument is a data number and skips the slip number entry.
                if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2])) {
                    SubModeQuickDsp(Convert.ToInt32(FK01.gstrAddParam[2]));
                    FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  仕入先コード: " + lblSirskCd.Text);
                } else {
                    SubModeKeyInp();
                }
                bInitComplete = true;
            } catch (Exception ex) {
                strErrMsg = ex.Message;
            } finally {
                if (!bInitComplete) SubChangeMode(MyMode.InitErr);
                if (strErrMsg != "") {
                    // The form is shown first so the message box has a visible owner window.
                    Show();
                    MessageBox.Show(strErrMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Ctrl plus an arrow key presses the matching move button, but only while it is enabled,
        /// which limits this to the history display.
        /// </summary>
        private void FRM_DR31_001_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+↑←→↓ は |< < > >| と同じ
            Button b = null;
            switch (e.KeyCode) {
                case Keys.Up: b = btnMoveFirst; break;
                case Keys.Left: b = btnMovePrevious; break;
                case Keys.Right: b = btnMoveNext; break;
                case Keys.Down: b = btnMoveLast; break;
            }
            // Focus moves to the button first, so the user sees which move was taken.
            if (b != null && e.Control && b.Enabled) {
                e.Handled = true;
                b.Focus();
                SubMoveBtnSyori(b);
            }
        }

        // 伝票No: Enter で表示、F4 で仕入参照（削除された伝票を含む）
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            // F4 opens the purchase reference with log data included; Enter looks up the typed
            // number and then displays it.
            switch (e.KeyCode) {
                case Keys.F4:
                    // Does nothing while the slip number box is disabled, that is, outside key
                    // input mode.
                    if (!txtDenNo.Enabled) return;
                    e.Handled = true;
                    var lst = new System.Collections.Generic.List<FK03Sir.gtypFK03Sir>();
                    Form owner = this;
                    int nRtn = FK03Sir.ShowSansyo(ref owner, ref lst, FK03Sir.genmFK03InitialCond_KeijoFl.Any, false, false, FK03Sir.genmFK03SirInitialCond_LogData.Include);
                    string msg = "";
                    IntPtr h = Handle;
                    // The reference screen may have taken the front, so this form is brought back
                    // to the top whether or not a slip was chosen.
                    FK01.FK01_FncToTopGamen(ref h, ref msg);
                    // A non-zero return means nothing was selected, and the current entry is kept.
                    if (nRtn != 0) return;
                    txtDenNo.Text = lst[0].DEN_NO.ToString();
                    // Clearing Modified stops the next Validating from looking the number up again
                    // and overwriting m_nDataNo with a different match.
                    txtDenNo.Modified = false;
                    m_nDataNo = lst[0].DATA_NO;
                    SubModeRirekiDsp();
                    break;
                case Keys.Return:
                    e.Handled = true;
                    // Validating is called directly with no event args; it never reads them, so
                    // null is accepted.
                    txtDenNo_Validating(sender, null);
                    SubModeRirekiDsp();
                    break;
            }
        }

        /// <summary>伝票No から、その伝票（現在または削除された履歴）のデータNoを引く</summary>
        private void txtDenNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Runs only when the text changed since the last lookup, so repeated validation costs
            // nothing.
            if (!txtDenNo.Modified) return;
            string strErrMsg = "";
            var lst = new System.Collections.Generic.List<FK03Sir.gtypFK03Sir>();
            // Starts at 15 so non-numeric text acts as not found and shows no message here.
            int nRtn = 15;
            m_nDataNo = 0;
            if (Information.IsNumeric(txtDenNo.Text))
                nRtn = FK03Sir.GetDenpyoLstWithLog(Convert.ToInt32(txtDenNo.Text), ref lst, ref strErrMsg);
            // 同じ伝票Noが複数あれば最初のもの（該当なしは表示時の入力チェックで知らせる）
            if (nRtn == 0) m_nDataNo = lst[0].DATA_NO;
            else if (nRtn != 15) MessageBox.Show(strErrMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            // Reset so the lookup runs once per edit.
            txtDenNo.Modified = false;
        }

        // F6: 伝票指定に戻る
        protected override void SubF6Syori()
        {
            // F6 only applies in the history display; SubChangeMode disables it in every other
            // mode.
            if (m_Mode != MyMode.RirekiDsp) return;
            SubChangeMode(MyMode.KeyInp);
            txtDenNo.Focus();
        }

        /// <summary>
        /// Resets the entry and the data number, then shows the form before setting focus, because
        /// a control on a hidden form cannot take focus.
        /// </summary>
        private void SubModeKeyInp()
        {
            txtDenNo.Text = "";
            txtDenNo.Modified = false;
            m_nDataNo = 0;
            SubChangeMode(MyMode.KeyInp);
            Show();
            txtDenNo.Focus();
        }

        /// <summary>伝票の全版を読んで、最新の版を表示する</summary>
        private void SubModeRirekiDsp()
        {
            // The form is disabled during loading so no key or click can act on a half-filled
            // m_Rireki.
            string strMsg = "";
            Control ctlFocus = null;
            try {
                Enabled = false;
                // Must run before the reads, because every header reader appends to m_Rireki.
                HensuuClear_On_DataInput();
                // ErrCheck_1 loads every version and points m_nRirekiPos at the newest, which the
                // log line below relies on.
                if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0) return;
                lblRirekiCnt.Text = m_Rireki.Count.ToString();
                FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  仕入先コード: " + m_Rireki[m_nRirekiPos].SIRSK_CD);
                if (RefreshRireki(ref strMsg) != 0) return;
                SubChangeMode(MyMode.RirekiDsp);
                // Success leaves focus on the previous button, so the user can step back from the
                // newest version right away.
                ctlFocus = btnMovePrevious;
            } catch (Exception ex) {
                strMsg = ex.Message;
            } finally {
                Enabled = true;
                // On an input error ErrCheck_1 leaves focus target set to the slip number box; on
                // other failures it is null and focus stays where it was.
                if (ctlFocus != null && ctlFocus.Enabled) ctlFocus.Focus();
                if (strMsg != "") MessageBox.Show(strMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>呼出元のデータNoの伝票（現在、なければ削除前の版）だけを表示する</summary>
        private void SubModeQuickDsp(int PI_DataNo)
        {
            // Loads one slip for the data number given at start-up and shows it without history
            // navigation; any failure leaves the form in InitErr.
            string strMsg = "";
            bool bOk = false;
            try {
                Enabled = false;
                HensuuClear_On_DataInput();
                m_nDataNo = PI_DataNo;
                if (ErrCheck_QuickDsp(ref strMsg) != 0) return;
                if (RefreshRireki(ref strMsg) != 0) return;
                SubChangeMode(MyMode.QuickDsp);
                bOk = true;
            } catch (Exception ex) {
                strMsg = ex.Message;
            } finally {
                // Any failure, including an exception, leaves the form in InitErr rather than a
                // half-filled display.
                if (!bOk) SubChangeMode(MyMode.InitErr);
                Enabled = true;
                Show();
                if (bOk) btnF12.Focus();
                if (strMsg != "") MessageBox.Show(strMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void HensuuClear_On_DataInput()
        {
            // Empties the grid, the version list and the history labels, ready for a new slip.
            spd1_Main.RowCount = 0;
            m_Rireki.Clear();
            m_nRirekiPos = 0;
            foreach (Label l in new[] { lblRirekiPos, lblRirekiCnt, lblInpManRm, lblMntYmd, lblLogFl, lblMntPgId, lblMntPcNm }) l.Text = "";
        }

        /// <summary>伝票No の入力チェックと、全版の読込み</summary>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Focus points at the slip number box from the start, so every error return below
            // sends the user back there.
            PO_FocusCtl = txtDenNo;
            PO_ErrMsg = "";
            if (txtDenNo.Text.Trim() == "") { PO_ErrMsg = "伝票Noを入力して下さい。"; return -255; }
            // A 15 from either reader is not an error: a slip may have logs only, a live header
            // only, or both.
            if (Read_DR31_SIR_HD_LOG(m_nDataNo, ref PO_ErrMsg) < 0) return -255;
            // The live header is read after the logs, so it ends up last in m_Rireki.
            if (Read_D31_SIR_HD(m_nDataNo, ref PO_ErrMsg) < 0) return -255;
            if (m_Rireki.Count == 0) { PO_ErrMsg = "入力された伝票Noは存在しません。"; return -255; }
            // 現在の伝票が最後の履歴と同じなら、現在の版は重ねて出さない
            if (m_Rireki.Count > 1 && m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.None
                && CompareDataList(m_Rireki[m_Rireki.Count - 1], m_Rireki[m_Rireki.Count - 2]) == 0)
                m_Rireki.RemoveAt(m_Rireki.Count - 1);
            // The display starts at the newest version.
            m_nRirekiPos = m_Rireki.Count - 1;
            if (ReadSirsk(ref PO_ErrMsg) != 0) return -255;
            PO_FocusCtl = null;
            return 0;
        }

        /// <summary>クイック表示: 現在の伝票、なければ削除の履歴</summary>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            // Tries the live header first; 15 means it is gone, so only the delete-type log rows
            // are read instead.
            int iRet = Read_D31_SIR_HD(m_nDataNo, ref PO_ErrMsg);
            if (iRet == 15) {
                iRet = Read_DR31_SIR_HD_LOG(m_nDataNo, ref PO_ErrMsg, true);
                if (iRet == 15)
                    PO_ErrMsg = "指定された仕入伝票は存在しません。" + "\r\n" + "（仕入データヘッダ　データNo[" + m_nDataNo.ToString() + "]）";
            }
            // Any result other than 0, including 15 from the log read, ends with -255 and the
            // message set above or by the reader.
            if (iRet != 0) return -255;
            // Quick display starts at the first entry, which is the live version or the first
            // matching delete log.
            m_nRirekiPos = 0;
            return ReadSirsk(ref PO_ErrMsg);
        }

        /// <summary>表示する版の仕入先（マスタになければ空）</summary>
        private int ReadSirsk(ref string PO_ErrMsg)
        {
            var siyoKbn = MstDef.defFindSiyoKbn.All;
            // All usage states are searched, so the supplier is found even when its master row is
            // flagged as not in use.
            int iRet = m_clsSirsk.GetOneSirsk(m_Rireki[m_nRirekiPos].SIRSK_CD, ref PO_ErrMsg, ref siyoKbn);
            // Ok copies the found supplier; Inv clears m_Sirsk, so a supplier missing from the
            // master is not treated as an error.
            if (iRet == (int)Com01Def.Com01Err.Ok) m_Sirsk = m_clsSirsk.myData;
            else if (iRet == (int)Com01Def.Com01Err.Inv) m_Sirsk.Initialize(false);
            else return -255;
            return 0;
        }

        /// <summary>仕入ヘッダのログ（全版または削除のみ、更新日時順）とその明細を m_Rireki に読む。0: 正常 15: なし -255: エラー</summary>
        private int Read_DR31_SIR_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            // With PI_DelOnly only rows with the Delete log flag are returned; otherwise every log
            // version of the data number is returned, oldest first by MNT_YMD.
            DataSet ds = null;
            try {
                PO_ErrMsg = "";
                // @p0 会社, @p1 データNo, @p2 / @p3 配達・返却の配返区分, @p4 削除のログ区分
                var sb = new StringBuilder();
                sb.AppendLine("SELECT SHL.* ");
                sb.AppendLine(" ,ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM ");
                sb.AppendLine(" ,ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                sb.AppendLine("FROM DR31_SIR_HD_LOG AS SHL ");
                sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON HAIHEN_1.HAIHEN_FL = @p2 AND HAIHEN_1.HAIHEN_CD = SHL.HAIT_KBN AND HAIHEN_1.KAISYA_CD = @p0 ");
                sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON HAIHEN_2.HAIHEN_FL = @p3 AND HAIHEN_2.HAIHEN_CD = SHL.HENK_KBN AND HAIHEN_2.KAISYA_CD = @p0 ");
                sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = SHL.TIKU_CD AND TI.KAISYA_CD = @p0 ");
                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = SHL.TAN_CD AND TN.KAISYA_CD = @p0 ");
                sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = SHL.JIGYOU_CD AND JG.KAISYA_CD = @p0 ");
                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = SHL.INPMAN AND TN2.KAISYA_CD = @p0 ");
                sb.AppendLine("WHERE SHL.DATA_NO = @p1 AND ");
                if (PI_DelOnly) sb.AppendLine(" SHL.LOG_FL = @p4 AND ");
                sb.AppendLine(" SHL.KAISYA_CD = @p0 ");
                // Oldest first, so the newest log version ends up last before the live header is
                // appended.
                sb.AppendLine("ORDER BY SHL.MNT_YMD ");
                ds = new DataSet();
                // The values are passed in the order of the placeholders @p0 to @p4; @p4 is passed
                // even when the delete filter is not in the SQL.
                Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "", FK01.gstrKaiCd, PI_DataNo,
                    (int)FKDef.genmHaihenFl.SirHaitatu, (int)FKDef.genmHaihenFl.SirHenkyaku, (int)FKDef.genmLogKbn.Delete);
                // Inv means no log rows and returns 15 without a message.
                if (ret == Com01Def.Com01Err.Inv) return 15;
                if (ret != Com01Def.Com01Err.Ok) { PO_ErrMsg = "仕入履歴データヘッダの読み込みに失敗しました。"; return -255; }
                typHd wkHd = default(typHd);
                foreach (DataRow r in ds.Tables[0].Rows) {
                    DataRow dr = r;
                    // SetToStructHd replaces wkHd with a new struct and a new Bd list for each
                    // row, so versions share no lines.
                    SetToStructHd(ref dr, ref wkHd);
                    // On a body failure it returns at once, and versions already added stay in
                    // m_Rireki.
                    if (Read_DR32_SIR_BD_LOG(ref wkHd, ref PO_ErrMsg) < 0) return -255;
                    m_Rireki.Add(wkHd);
                }
                return 0;
            } catch (Exception ex) {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
                return -255;
            } finally {
                if (ds != null) ds.Dispose();
            }
        }

        /// <summary>表示中の版をラベルと明細に出す</summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            // Copies the version at m_nRirekiPos to the header labels, the grid, the totals and
            // the history labels, and sets the move-button fonts. Returns 0, or -255 with a
            // message when an exception occurs.
            PO_ErrMsg = "";
            try {
                typHd Hd = m_Rireki[m_nRirekiPos];
                txtDenNo.Text = Hd.DEN_NO.ToString();
                lblHtuNo.Text = Hd.HTU_NO;
                lblJyuNo.Text = Hd.JYU_NO;
                lblSirskCd.Text = Hd.SIRSK_CD;
                // A blank supplier code in m_Sirsk means ReadSirsk found no master row, so a red
                // notice replaces the name.
                if (Strings.Trim(m_Sirsk.CD) == "") {
                    lblSirskNm.ForeColor = System.Drawing.Color.Red;
                    lblSirskNm.Text = "（仕入先マスタが削除されています）";
                } else {
                    lblSirskNm.ForeColor = System.Drawing.Color.Black;
                    lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                }
                SetZeiKbnText(Hd.GENKAKE_FL, Hd.TAX_PROC_FL);
                lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                // The closing date goes through Com06_99toDD before formatting.
                lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(Hd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                chkKeijoFl.Checked = Hd.KEIJO_FL != 0;
                lblStartYmd.Text = YmdWeek(Hd.START_YMD);
                lblHaitYmd.Text = YmdWeek(Hd.HAIT_YMD);
                lblHaitTime.Text = Hd.HAIT_TIME;
                lblHaitKbn.Text = Hd.HAIT_KBN_NM;
                lblHaitJoken.Text = Hd.HAIT_JOKEN;
                lblEndYmd.Text = YmdWeek(Hd.END_YMD);
                lblHenkTime.Text = Hd.HENK_TIME;
                lblHenkKbn.Text = Hd.HENK_KBN_NM;
                lblHenkJoken.Text = Hd.HENK_JOKEN;
                lblImport.Visible = Hd.IMPORT_FL != (int)FKDef.genmImportFl.No;
                lblSiyoNittei.Text = Hd.SIYO_NITTEI;
                lblKikan.Text = Hd.KIKAN;
                radGenkakeFl_Cash.Checked = Hd.GENKAKE_FL == FKDef.genmGenKakeFl.Cash;
                radGenkakeFl_Mae.Checked = Hd.GENKAKE_FL == FKDef.genmGenKakeFl.Mae;
                // Any value other than Cash or Mae shows as credit purchase.
                radGenkakeFl_Kake.Checked = Hd.GENKAKE_FL != FKDef.genmGenKakeFl.Cash && Hd.GENKAKE_FL != FKDef.genmGenKakeFl.Mae;
                lblTanCd.Text = Hd.TAN_CD;
                lblTanRm.Text = Hd.TAN_RM;
                lblJigyouRm.Text = Hd.JIGYOU_RM;
                lblGotantou.Text = Hd.GOTANTOU;
                lblChokusoCd.Text = Hd.CHOKUSO_CD;
                lblChokusoNm1.Text = Hd.CHOKUSO_NM1;
                lblChokusoNm2.Text = Hd.CHOKUSO_NM2;
                lblTelNo.Text = Hd.TELNO;
                lblPostNo.Text = Hd.POST_NO;
                lblAdr1.Text = Hd.ADR1;
                lblAdr2.Text = Hd.ADR2;
                lblTikuCd.Text = Hd.TIKU_CD;
                lblTikuNm.Text = Hd.TIKU_NM;
                lblKenmei.Text = Hd.KENMEI;
                lblTorihikiHou.Text = Hd.TORIHIKI_HOU;
                lblTekiCd.Text = Hd.TEKI_CD;
                lblTekiNm1.Text = Hd.TEKI_NM1;
                lblTekiNm2.Text = Hd.TEKI_NM2;
                // Line breaks are flattened for the single-line label; the memo button shows the
                // full text.
                lblMemo.Text = Hd.MEMO.Replace("\r", " ").Replace("\n", " ");
                lblFilePath.Text = Hd.FILE_PATH;
                // The link covers the whole text only when the path contains a backslash;
                // otherwise its length is 0 and nothing can be clicked.
                lblFilePath.LinkArea = new LinkArea(0, Hd.FILE_PATH.Contains(@"\") ? Hd.FILE_PATH.Length : 0);

                if (SetSpdFromList(Hd.Bd, ref PO_ErrMsg) != 0) return -255;

                SetNumericLabelText(lblInpKinSum, Hd.KIN_Sum);
                SetNumericLabelText(lblZeiSum, Hd.ZEI_Denpyo);
                // The tax total label has a title only for the outside-tax modes and DenUti; every
                // other mode hides both the title and the value.
                switch (Hd.TAX_PROC_FL) {
                    case FKDef.genmTaxProcFl.DenSoto:
                    case FKDef.genmTaxProcFl.DenMeisaiSoto:
                        lblZeiSum_Title.Text = "外税計"; lblZeiSum_Title.Visible = lblZeiSum.Visible = true; break;
                    case FKDef.genmTaxProcFl.DenUti:
                        lblZeiSum_Title.Text = "内税計"; lblZeiSum_Title.Visible = lblZeiSum.Visible = true; break;
                    default:
                        lblZeiSum_Title.Text = ""; lblZeiSum_Title.Visible = lblZeiSum.Visible = false; break;
                }
                SetNumericLabelText(lblGokeiKin, Hd.GokeiKin);
                SetNumericLabelText(lblRentalSum, Hd.Rental_Sum);
                SetNumericLabelText(lblHanbaiSum, Hd.Hanbai_Sum);
                SetNumericLabelText(lblOtherSum, Hd.Other_Sum);
                // Weight keeps two decimals, while the money labels are whole numbers.
                lblJurSum.Text = Hd.Jur_Sum.ToString("#,##0.00");

                // Shown as a 1-based position, so index 0 of 3 reads 1.
                lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
                lblInpManRm.Text = Hd.INPMAN_RM;
                lblMntYmd.Text = Hd.MNT_YMD;
                // The live version shows 現在; Insert, Update and Delete logs show new, after edit
                // and before delete in their own colours.
                switch (Hd.LOG_FL) {
                    case FKDef.genmLogKbn.Insert: lblLogFl.Text = "新規"; lblLogFl.ForeColor = System.Drawing.Color.Green; break;
                    case FKDef.genmLogKbn.Update: lblLogFl.Text = "修正後"; lblLogFl.ForeColor = System.Drawing.Color.Blue; break;
                    case FKDef.genmLogKbn.Delete: lblLogFl.Text = "削除前"; lblLogFl.ForeColor = System.Drawing.Color.Red; break;
                    case FKDef.genmLogKbn.None: lblLogFl.Text = "現在"; lblLogFl.ForeColor = System.Drawing.Color.Black; break;
                    default: lblLogFl.Text = "(不明)"; lblLogFl.ForeColor = System.Drawing.Color.Black; break;
                }
                // 削除された伝票の最終版
                lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
                // Bold marks a direction that can still move. For example, at index 0 of 3 the
                // first and previous buttons are plain, and next and last are bold.
                btnMoveFirst.Font = btnMovePrevious.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
                btnMoveLast.Font = btnMoveNext.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;
                lblMntPgId.Text = Hd.MNT_PG_ID;
                lblMntPcNm.Text = Hd.MNT_PC_NM;
                return 0;
            } catch (Exception ex) {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
                return -255;
            }
        }

        /// <summary>
        /// Returns the date as yyyy/MM/dd followed by the weekday in brackets, or empty text for a
        /// blank date. The weekday uses the current culture, while the date part uses the invariant
        /// culture.
        /// </summary>
        private static string YmdWeek(string PI_Ymd)
        {
            if (PI_Ymd.Trim() == "") return "";
            DateTime d = Com06.Com06_ToDate(PI_Ymd, Com06.DATESTR_TYPE.YMD);
            return d.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + d.ToString("(ddd)");
        }

        /// <summary>
        /// Builds payment type and tax handling into one label. For example, Kake with DenSoto
        /// gives 掛仕入－伝票毎－外税, and any tax mode not listed shows 不課税.
        /// </summary>
        private void SetZeiKbnText(FKDef.genmGenKakeFl PI_GenkakeFl, FKDef.genmTaxProcFl PI_TaxProcFl)
        {
            string s;
            switch (PI_GenkakeFl) {
                case FKDef.genmGenKakeFl.Kake: s = "掛仕入"; break;
                case FKDef.genmGenKakeFl.Cash: s = "現金仕"; break;
                case FKDef.genmGenKakeFl.Mae: s = "前払仕"; break;
                // An unknown payment type becomes spaces, so the label still starts with a blank
                // part before the dash.
                default: s = "      "; break;
            }
            s += "－";
            switch (PI_TaxProcFl) {
                case FKDef.genmTaxProcFl.SeiqSoto: s += "支払時－外税"; break;
                case FKDef.genmTaxProcFl.DenSoto: s += "伝票毎－外税"; break;
                case FKDef.genmTaxProcFl.DenUti: s += "伝票毎－内税"; break;
                case FKDef.genmTaxProcFl.DenMeisaiSoto: s += "明細毎－外税"; break;
                default: s += "不課税"; break;
            }
            lblZeiKbn.Text = s;
        }

        /// <summary>
        /// Shows whole numbers with group separators and negative values in red; for example -1500
        /// shows as -1,500.
        /// </summary>
        private void SetNumericLabelText(Label PI_Label, decimal PI_Value)
        {
            PI_Label.ForeColor = PI_Value < 0 ? System.Drawing.Color.Red : System.Drawing.Color.Black;
            PI_Label.Text = PI_Value.ToString("#,##0");
        }

        /// <summary>
        /// Sets up 20 fields over 12 columns and two tiers per detail line. The field count is one
        /// past KAZEI_RM, the last member of the enum.
        /// </summary>
        private void SetSpdInfo()
        {
            m_SpdInfo.DanSuu = 2;
            // Display and total field counts are kept equal, so every field is shown.
            m_SpdInfo.FldCnt_All = m_SpdInfo.FldCnt_Dsp = (int)m_enm_spd1_Main.KAZEI_RM + 1;
            m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[m_SpdInfo.FldCnt_All];
            m_SpdInfo.BlankCellValue = "";
            // 列・段はデザイナの見出しのとおり
            int[,] pos = { { 0, 0 }, { 0, 1 }, { 1, 0 }, { 2, 0 }, { 2, 1 }, { 3, 0 }, { 4, 0 }, { 4, 1 }, { 5, 0 }, { 5, 1 },
                { 6, 0 }, { 6, 1 }, { 7, 1 }, { 8, 1 }, { 9, 0 }, { 9, 1 }, { 10, 0 }, { 10, 1 }, { 11, 0 }, { 11, 1 } };
            // Row i of pos gives the column and tier of enum member i. For example, HIN_CD is at
            // column 2 tier 0, and HIN_NM1 is below it at tier 1.
            for (int i = 0; i < m_SpdInfo.FldCnt_All; i++) {
                m_SpdInfo.Fld[i].Initialize();
                m_SpdInfo.Fld[i].Nm = ((m_enm_spd1_Main)i).ToString();
                m_SpdInfo.Fld[i].Retu = pos[i, 0];
                m_SpdInfo.Fld[i].Dan = pos[i, 1];
                m_SpdInfo.Fld[i].ValueAsNewRow = "";
            }
            // The name spans two columns, which is why no field sits at column 3 tier 1.
            m_SpdInfo.Fld[(int)m_enm_spd1_Main.HIN_NM1].ColSpan = 2;
            m_SpdInfo.ColCnt_Dsp = m_SpdInfo.ColCnt_All = 12;
        }

        /// <summary>
        /// Rebuilds the grid with two sheet rows per detail line. For example, line index 3 uses
        /// sheet rows 6 and 7. Returns -255 with a message if an exception occurs.
        /// </summary>
        private int SetSpdFromList(System.Collections.Generic.List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            try {
                spd1_Main.RowCount = 0;
                for (int i = 0; i < PI_Bd.Count; i++) {
                    typBd b = PI_Bd[i];
                    int row = i * m_SpdInfo.DanSuu;
                    // AddNewRow lays out both tiers of the line at its starting sheet row.
                    SpdComm2.AddNewRow(ref m_SpdInfo, ref spd1_Main, row, SpdComm2.cellBorderType.Meisai_Top, "*");
                    // Only the top tier is tinted, which visually separates one line from the
                    // next.
                    spd1_Main.Cells[row, 0, row, m_SpdInfo.ColCnt_Dsp - 1].BackColor = FK01.gcolorLightBlue;
                    // The row header shows the stored line number, not the position in the list.
                    spd1_Main.RowHeader.Cells[row, 0].Value = b.LINE_NO;
                    // The values follow the enum order exactly, because the loop below uses the
                    // same index to look up the column and tier. A quantity of 1234.5 shows as
                    // 1,234.5, and a zero data number blanks its line-number column.
                    object[] v = { b.HTU_NO, b.HDATA_NO == 0 ? "" : b.HLINE_NO.ToString(), b.DENKU_RM, b.HIN_CD, b.HIN_NM1, b.KIKAKU,
                        b.SOUKO_RM, b.SUR.ToString("#,##0.##"), b.HIN_SYU_RM, b.TANI_NM,
                        Com06.ToYMDFormat(b.MEI_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), b.KIKAN, b.TANKA.ToString("#,##0.##"), b.KIN.ToString("#,##0"),
                        b.BIKOU, b.BIKOU2, b.JYU_NO, b.JDATA_NO == 0 ? "" : b.JLINE_NO.ToString(), b.CHECK_MK != 0, b.KAZEI_RM };
                    for (int f = 0; f < v.Length; f++)
                        spd1_Main.Cells[row + m_SpdInfo.Fld[f].Dan, m_SpdInfo.Fld[f].Retu].Value = v[f];
                }
                return 0;
            } catch (Exception ex) {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
                return -255;
            }
        }

        /// <summary>|&lt; &lt; &gt; &gt;| 押下（端ではビープ）</summary>
        private void SubMoveBtnSyori(Button PI_Button)
        {
            // First and previous work only above index 0, next and last only below the newest
            // version; at either end it beeps and does not repaint.
            string wkErrMsg = "";
            if (PI_Button == btnMoveFirst || PI_Button == btnMovePrevious) {
                if (m_nRirekiPos <= 0) { Interaction.Beep(); return; }
                m_nRirekiPos = PI_Button == btnMoveFirst ? 0 : m_nRirekiPos - 1;
            } else if (PI_Button == btnMoveNext || PI_Button == btnMoveLast) {
                if (m_nRirekiPos >= m_Rireki.Count - 1) { Interaction.Beep(); return; }
                // For example, with three versions at index 1, next goes to 2, and pressing next
                // again beeps.
                m_nRirekiPos = PI_Button == btnMoveLast ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
            } else return;
            // Only repaints; the supplier read at load time is kept.
            RefreshRireki(ref wkErrMsg);
            if (wkErrMsg != "") MessageBox.Show(wkErrMsg, MDL_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>
        /// Sets which groups are visible and enabled for the mode. InitErr hides everything, key
        /// input shows only the key group, and both display modes show the header and detail
        /// groups. Only the history display shows the navigation panel and allows F6.
        /// </summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            bool key = PI_Mode == MyMode.KeyInp;
            bool dsp = PI_Mode == MyMode.RirekiDsp || PI_Mode == MyMode.QuickDsp;
            grpKey.Enabled = grpKey.Visible = PI_Mode != MyMode.InitErr;
            txtDenNo.Enabled = key;
            grpHd.Enabled = grpHd.Visible = dsp;
            grpBd.Enabled = grpBd.Visible = dsp;
            pnlRireki.Enabled = pnlRireki.Visible = PI_Mode == MyMode.RirekiDsp;
            lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
            SyoriBtnChg(SyoriBtnIdxCom.F6, PI_Mode == MyMode.RirekiDsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            // Returning to key input also clears the labels in the key group and hides the deleted
            // notice, so nothing from the previous slip stays on screen.
            if (key) {
                lblNotice.Visible = false;
                foreach (Label l in new[] { lblHtuNo, lblJyuNo, lblSirskCd, lblSirskNm, lblZeiKbn }) l.Text = "";
            }
        }

        /// <summary>2 つの版が同じなら 0、違えば 50（履歴の印と更新情報は比べない）</summary>
        private int CompareDataList(typHd a, typHd b)
        {
            // Copies of both versions are changed, so the caller's structs and lists stay
            // untouched.
            typHd ha = a, hb = b;
            ha.Bd = hb.Bd = null;
            // The log flag, maintenance stamps, input person and counter are blanked, so a live
            // version and its matching log compare equal.
            ha.LOG_FL = hb.LOG_FL = 0; ha.MNT_YMD = hb.MNT_YMD = ""; ha.MNT_PG_ID = hb.MNT_PG_ID = ""; ha.MNT_PC_NM = hb.MNT_PC_NM = "";
            ha.INPMAN = hb.INPMAN = ""; ha.INPMAN_RM = hb.INPMAN_RM = ""; ha.CNTER = hb.CNTER = 0;
            // ValueType.Equals compares every remaining header field, and the detail lists are
            // then compared line by line with the same struct equality.
            if (!ha.Equals(hb) || a.Bd.Count != b.Bd.Count) return 50;
            for (int i = 0; i < a.Bd.Count; i++)
                if (!a.Bd[i].Equals(b.Bd[i])) return 50;
            return 0;
        }

        /// <summary>
        /// Copies one header row into a new typHd with trimmed strings, integer codes cast to their
        /// enums, and an empty detail list. A DBNull numeric column makes Convert.ToInt32 throw,
        /// and the calling reader's catch block handles it.
        /// </summary>
        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            DataRow r = PI_dr;
            // Convert.ToString turns DBNull into an empty string, so nullable text columns come
            // out as empty, trimmed text.
            Func<string, string> s = c => Convert.ToString(r[c]).Trim();
            Func<string, int> n = c => Convert.ToInt32(r[c]);
            // A new struct is built rather than updating fields, so nothing from the previous row
            // survives, and the sums start at zero.
            PO_Struct = new typHd {
                KAISYA_CD = s("KAISYA_CD"), DATA_NO = n("DATA_NO"), DEN_NO = n("DEN_NO"), DEN_YMD = s("DEN_YMD"), SIYO_NITTEI = s("SIYO_NITTEI"), START_YMD = s("START_YMD"),
                HAIT_YMD = s("HAIT_YMD"), HAIT_TIME = s("HAIT_TIME"), HAIT_KBN_NM = s("HAIT_KBN_NM"), HAIT_JOKEN = s("HAIT_JOKEN"),
                END_YMD = s("END_YMD"), HENK_TIME = s("HENK_TIME"), HENK_KBN_NM = s("HENK_KBN_NM"), HENK_JOKEN = s("HENK_JOKEN"),
                KIKAN = s("KIKAN"), TIKU_CD = s("TIKU_CD"), TIKU_NM = s("TIKU_NM"), SIRSK_CD = s("SIRSK_CD"), GOTANTOU = s("GOTANTOU"),
                GENKAKE_FL = (FKDef.genmGenKakeFl)n("GENKAKE_FL"), TAX_PROC_FL = (FKDef.genmTaxProcFl)n("TAX_PROC_FL"), JYU_NO = s("JYU_NO"), HTU_NO = s("HTU_NO"),
                TAN_CD = s("TAN_CD"), TAN_RM = s("TAN_RM"), JIGYOU_RM = s("JIGYOU_RM"), KENMEI = s("KENMEI"),
                CHOKUSO_CD = s("CHOKUSO_CD"), CHOKUSO_NM1 = s("CHOKUSO_NM1"), CHOKUSO_NM2 = s("CHOKUSO_NM2"), POST_NO = s("POST_NO"), ADR1 = s("ADR1"), ADR2 = s("ADR2"), TELNO = s("TELNO"),
                SIME_YMD = s("SIME_YMD"), KEIJO_FL = n("KEIJO_FL"), TEKI_CD = s("TEKI_CD"), TEKI_NM1 = s("TEKI_NM1"), TEKI_NM2 = s("TEKI_NM2"),
                MEMO = s("MEMO"), TORIHIKI_HOU = s("TORIHIKI_HOU"), FILE_PATH = s("FILE_PATH"), IMPORT_FL = n("IMPORT_FL"),
                LOG_FL = (FKDef.genmLogKbn)n("LOG_FL"), MNT_PG_ID = s("MNT_PG_ID"), MNT_PC_NM = s("MNT_PC_NM"),
                // 明細ログを引く鍵にもなる
                MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                INPMAN = s("INPMAN"), INPMAN_RM = s("INPMAN_RM"), CNTER = n("CNTER"),
                Bd = new System.Collections.Generic.List<typBd>()
            };
        }

        /// <summary>
        /// Copies one detail row into a new typBd, with text trimmed and numbers converted to int
        /// or decimal. Every numeric column, including the joined fallbacks such as Hin_TANI_JUR,
        /// must be non-null.
        /// </summary>
        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            DataRow r = PI_dr;
            Func<string, string> s = c => Convert.ToString(r[c]).Trim();
            Func<string, int> n = c => Convert.ToInt32(r[c]);
            // Amounts and quantities are read as decimal, so totals are summed without
            // floating-point rounding.
            Func<string, decimal> d = c => Convert.ToDecimal(r[c]);
            PO_Struct = new typBd {
                LINE_NO = n("LINE_NO"), DENKU_CD = s("DENKU_CD"), DENKU_RM = s("DENKU_RM"), HDATA_NO = n("HDATA_NO"), HTU_NO = s("HTU_NO"), HLINE_NO = n("HLINE_NO"),
                JDATA_NO = n("JDATA_NO"), JYU_NO = s("JYU_NO"), JLINE_NO = n("JLINE_NO"), SOUKO_RM = s("SOUKO_RM"), HIN_CD = s("HIN_CD"), HIN_NM1 = s("HIN_NM1"), KIKAKU = s("KIKAKU"),
                HIN_SYU_RM = s("HIN_SYU_RM"), HIN_SYU_BNR = (FKDef.genmHinSyuBnr)n("HIN_SYU_BNR"), Hin_TANI_JUR = d("Hin_TANI_JUR"), KAZEI_RM = s("KAZEI_RM"),
                SUR = d("SUR"), TANI_NM = s("TANI_NM"), TANKA = d("TANKA"), KIN = d("KIN"), ZEIOFF = d("ZEIOFF"), ZEI = d("ZEI"), IKKATUZEI = d("IKKATUZEI"),
                MEI_END_YMD = s("MEI_END_YMD"), KIKAN = s("KIKAN"), BIKOU = s("BIKOU"), BIKOU2 = s("BIKOU2"), CHECK_MK = n("CHECK_MK")
            };
        }
    }
}
