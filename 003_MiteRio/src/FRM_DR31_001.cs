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
        private static string SqlStr(string value)
        {
            return value == null ? "" : value.Replace("'", "''");
        }

        private int Read_DR32_SIR_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int bolRtn = -255;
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
                strSql.AppendLine(" ,ISNULL(HB.LINE_NO, 0) AS HLINE_NO ");      // 返品の場合元となった発区データ行№
                strSql.AppendLine(" ,ISNULL(JB.LINE_NO, 0) AS JLINE_NO ");      // 返品の場合元となった受区データ行№

                strSql.AppendLine(" ,ISNULL(DK.DENKU_RM, '') AS DENKU_RM ");    // 伝区略名
                strSql.AppendLine(" ,ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM ");    // 倉庫略名
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM ");// 品種略名
                strSql.AppendLine(" ,ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int) FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR ");    //品種分類
                strSql.AppendLine(" ,ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");  // 品単位従量
                strSql.AppendLine(" ,ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM ");     // 課税略名
                strSql.AppendLine("FROM ");
                strSql.AppendLine(" DR32_SIR_BD_LOG AS SBL ");

                strSql.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ");
                strSql.AppendLine("   HB.HDATA_NO = SBL.HDATA_NO AND ");
                strSql.AppendLine("   HB.HMEI_SEQ = SBL.HMEI_SEQ AND ");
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
                strSql.AppendLine("  (SBL.KAZEI_CD = KH.KAZEI) ");


                strSql.AppendLine("WHERE ");
                strSql.AppendLine(" SBL.DATA_NO = " + Strings.Trim(Conversions.ToString(P_OneHd.DATA_NO)) + " AND ");
                strSql.AppendLine(" SBL.MNT_YMD = '" + SqlStr(P_OneHd.MNT_YMD) + "' AND ");
                strSql.AppendLine(" SBL.KAISYA_CD = '" + SqlStr(P_OneHd.KAISYA_CD) + "' ");

                strSql.AppendLine("ORDER BY ");
                strSql.AppendLine(" SBL.LINE_NO ");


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
                                bolRtn = 15;
                                break;
                            }
                        default:
                            {
                                PO_ErrMsg = "仕入履歴データボディの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return bolRtn;
                }

                //　伝票番号が９９９９９９９９９の場合は手入力
                for (int N = 0, loopTo = dstRead.Tables[0].Rows.Count - 1; N <= loopTo; N++)
                {
                    DataRow row;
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

                bolRtn = 0;
                return bolRtn;
            }

            catch (Exception e)
            {
                    ProjectData.SetProjectError(e);
                Exception ex = e;
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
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
                    Exception ex = e;
                    ProjectData.ClearProjectError();
                }
            }

            return bolRtn;
        }

        private int Read_D31_SIR_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            int bolRtn = -255;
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
                                bolRtn = 15;
                                break;
                            }
                        default:
                            {
                                PO_ErrMsg = "仕入データヘッダの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return bolRtn;
                }

                //構造体に格納
                DataRow row = dstRead.Tables[0].Rows[0];
                SetToStructHd(ref row, ref OneHd);

                //ボディの読み込み
                if (Read_D32_SIR_BD(ref OneHd, ref PO_ErrMsg) < 0)
                {
                    return bolRtn;
                }

                //ヘッダの格納
                m_Rireki.Add(OneHd);

                bolRtn = 0;
                return bolRtn;
            }

            catch (Exception e)
            {
                    ProjectData.SetProjectError(e);
                Exception ex = e;
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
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
                    Exception ex = e;
                    ProjectData.ClearProjectError();
                }
            }

            return bolRtn;
        }

        private int Read_D32_SIR_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int bolRtn = -255;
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
                                bolRtn = 15;
                                break;
                            }
                        default:
                            {
                                PO_ErrMsg = "仕入データボディの読み込みに失敗しました。";
                                break;
                            }
                    }

                    return bolRtn;
                }

                //　伝票番号が９９９９９９９９９の場合は手入力
                for (int N = 0, loopTo = dstRead.Tables[0].Rows.Count - 1; N <= loopTo; N++)
                {
                    DataRow row;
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

                bolRtn = 0;
                return bolRtn;
            }

            catch (Exception e)
            {
                    ProjectData.SetProjectError(e);
                Exception ex = e;
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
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
                    Exception ex = e;
                    ProjectData.ClearProjectError();
                }
            }
            return bolRtn;
        }

        // ---- what the pieces above need to build (the screen's own code is not in the first commit) ----

        /// <summary>仕入ヘッダ（1 版）と、その明細・集計</summary>
        public struct typHd
        {
            public string KAISYA_CD; public int DATA_NO; public int DEN_NO; public FKDef.genmTaxProcFl TAX_PROC_FL;
            public FKDef.genmLogKbn LOG_FL; public string MNT_YMD;
            public decimal ZEIOFF_Sum; public decimal ZEI_Sum; public decimal KIN_Sum; public decimal IKKATUZEI_Sum; public decimal Jur_Sum;
            public decimal Rental_Sum; public decimal Hanbai_Sum; public decimal Other_Sum; public decimal ZEI_Denpyo; public decimal GokeiKin;
            public System.Collections.Generic.List<typBd> Bd;
        }

        /// <summary>仕入明細 1 行</summary>
        public struct typBd
        {
            public string DENKU_CD; public FKDef.genmHinSyuBnr HIN_SYU_BNR; public decimal Hin_TANI_JUR;
            public decimal SUR; public decimal KIN; public decimal ZEIOFF; public decimal ZEI; public decimal IKKATUZEI;
        }

        private System.Collections.Generic.List<typHd> m_Rireki = new System.Collections.Generic.List<typHd>();

        public FRM_DR31_001()
        {
            InitializeComponent();
            Load += (s, e) => {
                string msg = "";
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref msg) < 0 && msg != "")
                    MessageBox.Show(msg, "仕入更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            };
            FormClosing += (s, e) => FK01.FK01_WriteOpeLog("終了", "");
        }

        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            DataRow r = PI_dr;
            PO_Struct = new typHd {
                KAISYA_CD = Convert.ToString(r["KAISYA_CD"]).Trim(), DATA_NO = Convert.ToInt32(r["DATA_NO"]), DEN_NO = Convert.ToInt32(r["DEN_NO"]),
                TAX_PROC_FL = (FKDef.genmTaxProcFl)Convert.ToInt32(r["TAX_PROC_FL"]), LOG_FL = (FKDef.genmLogKbn)Convert.ToInt32(r["LOG_FL"]),
                // 明細ログを引く鍵にもなる
                MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                Bd = new System.Collections.Generic.List<typBd>()
            };
        }

        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            DataRow r = PI_dr;
            PO_Struct = new typBd {
                DENKU_CD = Convert.ToString(r["DENKU_CD"]).Trim(), HIN_SYU_BNR = (FKDef.genmHinSyuBnr)Convert.ToInt32(r["HIN_SYU_BNR"]),
                Hin_TANI_JUR = Convert.ToDecimal(r["Hin_TANI_JUR"]), SUR = Convert.ToDecimal(r["SUR"]), KIN = Convert.ToDecimal(r["KIN"]),
                ZEIOFF = Convert.ToDecimal(r["ZEIOFF"]), ZEI = Convert.ToDecimal(r["ZEI"]), IKKATUZEI = Convert.ToDecimal(r["IKKATUZEI"])
            };
        }
    }
}
