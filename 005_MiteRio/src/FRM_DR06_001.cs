using System;
using System.Data;
using System.Diagnostics;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Com01;
using DlgCD;
using SpreadCtl;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using customMessageBox;
using GrapeCity.Win.Editors;
using MiteRio;
namespace MiteRio
{
	public partial class FRM_DR06_001 : FRM_COM01_001
	{
		/// <summary>
		/// Doubles each single quote so the value can sit inside a quoted SQL literal; null becomes
		/// an empty string, so a null code matches only rows whose column is empty.
		/// </summary>
		private static string EscapeSqlText(string value)
		{
			return value == null ? "" : value.Replace("'", "''");
		}

		private int Read_DR07_JYU_BD_LOG(ref FRM_DR06_001.typHd P_OneHd, ref string PO_ErrMsg)
		{
			int returnValue = -255;
			Com01Def.Com01Err cErrLevel;
			var sb = new StringBuilder();
			DataSet ds = null;
			typBd wkBd = default;

			try
			{
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JBL.*, ");
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				// An item category missing from M62_HIN_SYU is counted as Hanbai_Nebiki, so its
				// amount still goes into Hanbai_Sum instead of Other_Sum.
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Hanbai_Nebiki) + ") AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ");
				// A product missing from M52_HIN gets 0, so its line adds nothing to Jur_Sum.
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" DR07_JYU_BD_LOG AS JBL ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = JBL.DENKU_CD AND ");
				sb.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
				sb.AppendLine("   SK.SOUKO_CD = JBL.SOUKO_CD AND ");
				sb.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
				sb.AppendLine("   HS.HIN_SYU_CD = JBL.HIN_SYU_CD AND ");
				sb.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
				sb.AppendLine("   SR.SIRSK_CD = JBL.SIRSK_CD AND ");
				sb.AppendLine("   SR.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				// Unlike the other joins, this one is not limited to the current company.
				sb.AppendLine("  (JBL.KAZEI_CD = KH.KAZEI) ");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = JBL.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				// The history rows are selected by the header's order number, its MNT_YMD and its
				// own company code, not by the logged-in company code used in the joins.
				sb.AppendLine(" JBL.JDATA_NO = " + Conversions.ToString(P_OneHd.JDATA_NO) + " AND ");
				sb.AppendLine(" JBL.MNT_YMD = '" + EscapeSqlText(P_OneHd.MNT_YMD) + "' AND ");
				sb.AppendLine(" JBL.KAISYA_CD = '" + EscapeSqlText(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" JBL.LINE_NO ");
				ds = new DataSet();
				// The returned DataSet is expected to hold the query result as Tables[0].
				cErrLevel = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (cErrLevel != Com01Def.Com01Err.Ok)
				{
					if (cErrLevel == Com01Def.Com01Err.Inv)
					{
						// A result of Inv returns 15 with no message; callers that only test for a
						// negative value treat it as success.
						returnValue = 15;
						return returnValue;
					}
					else
					{
						PO_ErrMsg = "受注履歴データボディの読み込みに失敗しました。";
						return returnValue;
					}
				}

				int lngIdx;
				// With no rows this is -1 and the loop does not run, leaving every sum unchanged
				// and Bd empty.
				var loopTo = checked(ds.Tables[0].Rows.Count - 1);
				for (lngIdx = 0; lngIdx <= loopTo; lngIdx++)
				{
					// Rows at or past FK01.gunyTAX_LAST_LINE_NO are total rows: only their
					// IKKATUZEI is added, and they never reach Bd or the amount, tax, cost and
					// quantity sums.
					if (Conversions.ToInteger(ds.Tables[0].Rows[lngIdx]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
					{
						// 合計行
						P_OneHd.IKKATUZEI_Sum += Conversions.ToDecimal(ds.Tables[0].Rows[lngIdx]["IKKATUZEI"]);
					}
					else
					{
						DataRow dr = ds.Tables[0].Rows[lngIdx];
						SetToStructBd(ref dr, ref wkBd);

						// The sums are added onto whatever P_OneHd already holds and are never
						// reset here, so reading the body twice into one header doubles every
						// total.
						P_OneHd.ZEIOFF_Sum += wkBd.ZEIOFF;
						P_OneHd.ZEI_Sum += wkBd.ZEI;
						P_OneHd.KIN_Sum += wkBd.KIN;
						P_OneHd.GENKA_Sum += wkBd.GENKA;
						var switchExpr = wkBd.DENKU_CD;
						switch (switchExpr)
						{
							// Lines with these slip codes add amount, tax and cost but are left
							// out of the quantity total Jur_Sum.
							case "412":
							case "413":
							case "422":
							case "423":
							case "432":
							case "433":
								{
									break;
								}

							default:
								{
									// The quantity total is the per-unit value from the product
									// master times the line quantity, e.g. 2.5 × 4 gives 10.
									P_OneHd.Jur_Sum += (wkBd.Hin_TANI_JUR * wkBd.SUR);
									break;
								}
						}
						// ﾚﾝﾀﾙ売上金額
						var switchExpr1 = wkBd.HIN_SYU_BNR;
						// Every non-total line goes into exactly one of Hanbai_Sum, Rental_Sum or
						// Other_Sum, so the three always add up to KIN_Sum.
						switch (switchExpr1)
						{
							case FKDef.genmHinSyuBnr.Hanbai_Nebiki:
								{
									// 伝区-商品種別区分
									// 通常売上
									P_OneHd.Hanbai_Sum += wkBd.KIN;
									break;
								}

							case FKDef.genmHinSyuBnr.Rent_Ikkatu:
								{
									// 一括ﾚﾝﾀﾙ売上
									P_OneHd.Rental_Sum += wkBd.KIN;
									break;
								}

							default:
								{
									// ﾒﾝﾃﾅﾝｽ売上
									P_OneHd.Other_Sum += wkBd.KIN;
									break;
								}
						}
						// Bd構造体に詰めた内部情報を以下を使ってBd配列に格納する
						P_OneHd.Bd.Add(wkBd);
					}
				}

				// 消費税がヘッダにあるかどうか
				switch (P_OneHd.TAX_PROC_FL)
				{
					// Only these header tax modes carry the line tax into ZEI_Denpyo; every other
					// mode sets it to 0.
					case FKDef.genmTaxProcFl.Hd_Sotomaru:
					case FKDef.genmTaxProcFl.Hd_Uchimaru:
					case FKDef.genmTaxProcFl.Hd_Going:
						{
							// 受注ヘッダ
							// 外消し
							// 内消し
							// 請求込み
							P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
							break;
						}

					default:
						{
							// 伝票-消費税
							P_OneHd.ZEI_Denpyo = 0;
							break;
						}
				}

				// 粗利額計
				P_OneHd.ArariGak = (P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum);

				// 粗利率計（粗利額/売上金額 単位：パーセント）
				if (P_OneHd.KIN_Sum == 0)
					P_OneHd.ArariRit = 0;
				else
					P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal((P_OneHd.ArariGak * 100) / (P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));

				// 受注-消費税処理区分
				switch (P_OneHd.TAX_PROC_FL)
				{
					// The grand total adds ZEI_Denpyo only for these two modes; because ZEI_Denpyo
					// is 0 outside the header modes, GokeiKin equals KIN_Sum unless a mode appears
					// in both lists.
					case FKDef.genmTaxProcFl.DenSoto: // (伝票-外消し)
					case FKDef.genmTaxProcFl.DenMeisaiSoto: // (伝票-明細計外消し)
						{
							// 売上金額計に伝票-消费税を足した額
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
							break;
						}

					default:
						{
							// 上記以外
							// 内消し、請求込み
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
							break;
						}
				}
				// Set only after every total is filled in; any exception before this leaves -255
				// and a message built from the exception and the calling method.
				returnValue = 0;
			}

			catch (Exception ex)
			{
				Exception ex1 = ex;
				var stackTrace = new StackTrace();
				// Frame 0 is this method, so the message names this class and method, not where
				// the exception was thrown.
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex1.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
			}

			finally
			{
				// Disposing the DataSet in its own try/catch keeps a cleanup error from replacing
				// the result or the message.
				try
				{
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
				}
			}

			return returnValue;
		}

		private int Read_D06_JYU_HD(int PI_JDataNo, ref string PO_ErrMsg)
		{
			// Any path other than full success returns -255, except the Inv case, which returns
			// 15.
			int returnValue = -255;
			Com01Def.Com01Err cErrLevel;
			var sb = new StringBuilder();
			DataSet ds = null;
			typHd wkHd = default;

			try
			{
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JH.*, ");
				// Rows read from the current tables are marked with LOG_FL 0.
				sb.AppendLine(" 0 AS LOG_FL, ");
				sb.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
				sb.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
				sb.AppendLine(" ISNULL(M70.SIHARAI_NM, '') AS SIHARAI_NM, ");
				sb.AppendLine(" ISNULL(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ");
				sb.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ");
				sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
				sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
				sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" D06_JYU_HD AS JH ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Conversions.ToString((int)FKDef.genmHaihenFl.Haihen) + " AND ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_CD = JH.HAIT_KBN AND ");
				sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Conversions.ToString((int)FKDef.genmHaihenFl.Henkin) + " AND ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_CD = JH.HENK_KBN AND ");
				sb.AppendLine("   HAIHEN_2.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON ");
				sb.AppendLine("   M70.SIHARAI_CD = JH.SIHARAI_CD AND ");
				sb.AppendLine("   M70.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON ");
				sb.AppendLine("   M71.MOKUTEKI_CD = JH.MOKUTEKI_CD AND ");
				sb.AppendLine("   M71.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
				sb.AppendLine("   TI.TIKU_CD = JH.TIKU_CD AND ");
				sb.AppendLine("   TI.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
				sb.AppendLine("   TN.TAN_CD = JH.TAN_CD AND ");
				sb.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
				sb.AppendLine("   JG.JIGYOU_CD = JH.JIGYOU_CD AND ");
				sb.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
				sb.AppendLine("   TN2.TAN_CD = JH.INPMAN AND ");
				sb.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				// The header is read by order number within the logged-in company, and its company
				// code is then used when reading the body.
				sb.AppendLine(" JH.JDATA_NO = " + Conversions.ToString(PI_JDataNo) + " AND ");
				sb.AppendLine(" JH.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				ds = new DataSet();
				cErrLevel = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (cErrLevel != Com01Def.Com01Err.Ok)
				{
					if (cErrLevel == Com01Def.Com01Err.Inv)
					{
						returnValue = 15;
						return returnValue;
					}
					else
					{
						PO_ErrMsg = "受注データヘッダの読み込みに失敗しました。";
						return returnValue;
					}
				}

				// Rows[0] assumes the order exists; an empty result throws here and ends up in the
				// catch with the -255 result and an exception message.
				DataRow dr = ds.Tables[0].Rows[0];
				SetToStructHd(ref dr, ref wkHd);
				// 受注データボディ読み込み
				if (Read_D07_JYU_BD(ref wkHd, ref PO_ErrMsg) < 0)
					return returnValue;
				// 内部構造体に詰めた各情報を以下を使ってListに格納する
				m_Rireki.Add(wkHd);
				returnValue = 0;
			}

			catch (Exception ex)
			{
				Exception ex1 = ex;
				var stackTrace = new StackTrace();
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex1.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
			}

			finally
			{
				try
				{
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
				}
			}

			return returnValue;
		}

		private int Read_D07_JYU_BD(ref FRM_DR06_001.typHd P_OneHd, ref string PO_ErrMsg)
		{
			int returnValue = -255;
			Com01Def.Com01Err cErrLevel;
			var sb = new StringBuilder();
			DataSet ds = null;
			typBd wkBd = default;

			try
			{
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JB.*, ");
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Hanbai_Nebiki) + ") AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ");
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" D07_JYU_BD AS JB ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = JB.DENKU_CD AND ");
				sb.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
				sb.AppendLine("   SK.SOUKO_CD = JB.SOUKO_CD AND ");
				sb.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
				sb.AppendLine("   HS.HIN_SYU_CD = JB.HIN_SYU_CD AND ");
				sb.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
				sb.AppendLine("   SR.SIRSK_CD = JB.SIRSK_CD AND ");
				sb.AppendLine("   SR.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				sb.AppendLine("  (JB.KAZEI_CD = KH.KAZEI) ");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = JB.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" JB.JDATA_NO = " + Conversions.ToString(P_OneHd.JDATA_NO) + " AND ");
				// The current body is selected by order number and company only, unlike the
				// history read, which also filters on MNT_YMD.
				sb.AppendLine(" JB.KAISYA_CD = '" + EscapeSqlText(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" JB.LINE_NO ");
				ds = new DataSet();
				cErrLevel = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (cErrLevel != Com01Def.Com01Err.Ok)
				{
					if (cErrLevel == Com01Def.Com01Err.Inv)
					{
						returnValue = 15;
						return returnValue;
					}
					else
					{
						PO_ErrMsg = "受注データボディの読み込みに失敗しました。";
						return returnValue;
					}
				}

				int lngIdx;
				var loopTo = checked(ds.Tables[0].Rows.Count - 1);
				for (lngIdx = 0; lngIdx <= loopTo; lngIdx++)
				{
					if (Conversions.ToInteger(ds.Tables[0].Rows[lngIdx]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
					{
						// 合計行
						P_OneHd.IKKATUZEI_Sum += Conversions.ToDecimal(ds.Tables[0].Rows[lngIdx]["IKKATUZEI"]);
					}
					else
					{
						DataRow dr = ds.Tables[0].Rows[lngIdx];
						SetToStructBd(ref dr, ref wkBd);

						P_OneHd.ZEIOFF_Sum += wkBd.ZEIOFF;
						P_OneHd.ZEI_Sum += wkBd.ZEI;
						P_OneHd.KIN_Sum += wkBd.KIN;
						P_OneHd.GENKA_Sum += wkBd.GENKA;
						var switchExpr = wkBd.DENKU_CD;
						switch (switchExpr)
						{
							case "412":
							case "413":
							case "422":
							case "423":
							case "432":
							case "433":
								{
									break;
								}

							default:
								{
									P_OneHd.Jur_Sum += (wkBd.Hin_TANI_JUR * wkBd.SUR);
									break;
								}
						}
						// ﾚﾝﾀﾙ売上金額
						var switchExpr1 = wkBd.HIN_SYU_BNR;
						switch (switchExpr1)
						{
							case FKDef.genmHinSyuBnr.Hanbai_Nebiki:
								{
									// 伝区-商品種別区分
									// 通常売上
									P_OneHd.Hanbai_Sum += wkBd.KIN;
									break;
								}

							case FKDef.genmHinSyuBnr.Rent_Ikkatu:
								{
									// 一括ﾚﾝﾀﾙ売上
									P_OneHd.Rental_Sum += wkBd.KIN;
									break;
								}

							default:
								{
									// ﾒﾝﾃﾅﾝｽ売上
									P_OneHd.Other_Sum += wkBd.KIN;
									break;
								}
						}
						// Bd構造体に詰めた内部情報を以下を使ってBd配列に格納する
						P_OneHd.Bd.Add(wkBd);
					}
				}

				// 消費税がヘッダにあるかどうか
				switch (P_OneHd.TAX_PROC_FL)
				{
					case FKDef.genmTaxProcFl.Hd_Sotomaru:
					case FKDef.genmTaxProcFl.Hd_Uchimaru:
					case FKDef.genmTaxProcFl.Hd_Going:
						{
							// 受注ヘッダ
							// 外消し
							// 内消し
							// 請求込み
							P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
							break;
						}

					default:
						{
							// 伝票-消費税
							P_OneHd.ZEI_Denpyo = 0;
							break;
						}
				}

				// 粗利額計
				P_OneHd.ArariGak = (P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum);

				// 粗利率計（粗利額/売上金額 単位：パーセント）
				if (P_OneHd.KIN_Sum == 0)
					P_OneHd.ArariRit = 0;
				else
					P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal((P_OneHd.ArariGak * 100) / (P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));

				// 受注-消費税処理区分
				switch (P_OneHd.TAX_PROC_FL)
				{
					case FKDef.genmTaxProcFl.DenSoto: // (伝票-外消し)
					case FKDef.genmTaxProcFl.DenMeisaiSoto: // (伝票-明細計外消し)
						{
							// 売上金額計に伝票-消费税を足した額
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
							break;
						}

					default:
						{
							// 上記以外
							// 内消し、請求込み
							P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
							break;
						}
				}
				returnValue = 0;
			}

			catch (Exception ex)
			{
				Exception ex1 = ex;
				var stackTrace = new StackTrace();
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex1.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
			}

			finally
			{
				try
				{
					if (ds != null)
					{
						ds.Dispose();
						ds = null;
					}
				}
				catch (Exception ex)
				{
				}
			}

			return returnValue;
		}
	}
}
