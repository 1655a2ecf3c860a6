/*
 * Shows every saved version of one order as a read-only history: the user picks an order number,
 * the form loads all versions, and the user can step through them. Each version is a header with
 * its detail lines and totals. Read_DR06_JYU_HD_LOG loads the logged header versions oldest-first,
 * and Read_D06_JYU_HD then appends the current header, so m_Rireki always ends with the live data.
 * For each header, a body reader fills Bd and builds the totals at the same time. RefreshRireki
 * shows the entry at m_nRirekiPos in the labels and the spread, and the move buttons or Ctrl+arrow
 * keys only change that index and refresh. SubChangeMode switches the screen between input,
 * display and init-error states.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;
using MiteRio;
namespace MiteRio
{
	public partial class FRM_DR06_001 : FRM_COM01_001
	{
		/// <summary>
		/// Doubles each single quote so a value placed between quotes in the SQL text stays one
		/// literal, e.g. ab'c becomes ab''c; null becomes an empty string.
		/// </summary>
		private static string EscapeSqlText(string value)
		{
			return value == null ? "" : value.Replace("'", "''");
		}

		/// <summary>
		/// Loads the logged body lines of one header version into P_OneHd.Bd and builds that
		/// version's totals. It returns 0 on success, 15 when ExecuteAdapter reports Inv, and -255
		/// with PO_ErrMsg set on other failures. P_OneHd is passed by ref because typHd is a
		/// struct, so the totals written here would otherwise be lost. The sums are added with +=,
		/// so they rely on SetToStructHd having just created the header with all sums at zero.
		/// </summary>
		private int Read_DR07_JYU_BD_LOG(ref FRM_DR06_001.typHd P_OneHd, ref string PO_ErrMsg)
		{
			// Stays -255 on every early error return and when an exception is caught; only full
			// success sets 0.
			int returnValue = -255;
			Com01Def.Com01Err cErrLevel;
			var sb = new StringBuilder();
			DataSet ds = null;
			typBd wkBd = default;

			try
			{
				// Cleared first so the caller sees an empty message on success and after an Inv
				// result.
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" JBL.*, ");
				// ISNULL turns missing master names into an empty string, so lines whose codes
				// have no master row still load.
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				// An item category missing from M62_HIN_SYU is counted as Hanbai, so its
				// amount still goes into Hanbai_Sum instead of Other_Sum.
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ");
				// Defaults to 0 because SetToStructBd reads this column with Convert.ToDecimal,
				// which throws on DBNull; a line whose item is not in M52_HIN then adds nothing to
				// Jur_Sum.
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" DR07_JYU_BD_LOG AS JBL ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = JBL.DENKU_CD AND ");
				// Master joins are limited to the session company in FK01.gstrKaiCd, while the log
				// rows themselves are filtered by the header's own KAISYA_CD below.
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
				// The tax master is joined on the tax code alone, with no company condition.
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				sb.AppendLine("  (JBL.KAZEI_CD = KH.KAZEI) ");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = JBL.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" JBL.JDATA_NO = " + Conversions.ToString(P_OneHd.JDATA_NO) + " AND ");
				// MNT_YMD is the header's timestamp as SetToStructHd formatted it, down to the
				// second, so only the body rows logged with that exact header version are read.
				sb.AppendLine(" JBL.MNT_YMD = '" + EscapeSqlText(P_OneHd.MNT_YMD) + "' AND ");
				sb.AppendLine(" JBL.KAISYA_CD = '" + EscapeSqlText(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				// Sorting by LINE_NO keeps Bd in line order, which SetSpdFromList uses directly as
				// the row order of the spread.
				sb.AppendLine(" JBL.LINE_NO ");
				ds = new DataSet();
				// ExecuteAdapter fills ds. Ok continues, Inv returns 15 with no message, and any
				// other result returns -255 with the message below.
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
						PO_ErrMsg = "受注履歴データボディの読み込みに失敗しました。";
						return returnValue;
					}
				}

				int lngIdx;
				// With no rows loopTo is -1, so the loop is skipped and the derived values below
				// come from zero sums: ArariRit 0 and GokeiKin 0.
				var loopTo = checked(ds.Tables[0].Rows.Count - 1);
				for (lngIdx = 0; lngIdx <= loopTo; lngIdx++)
				{
					// Rows at or past FK01.gunyTAX_LAST_LINE_NO are total rows. Only their
					// IKKATUZEI is summed; they never enter Bd, so they are not displayed and are
					// not part of the other sums.
					if (Conversions.ToInteger(ds.Tables[0].Rows[lngIdx]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO)
					{
						// 合計行
						P_OneHd.IKKATUZEI_Sum += Conversions.ToDecimal(ds.Tables[0].Rows[lngIdx]["IKKATUZEI"]);
					}
					else
					{
						DataRow dr = ds.Tables[0].Rows[lngIdx];
						// SetToStructBd replaces wkBd with a new struct on each call, so no field
						// from the previous line can carry over.
						SetToStructBd(ref dr, ref wkBd);

						P_OneHd.ZEIOFF_Sum += wkBd.ZEIOFF;
						P_OneHd.ZEI_Sum += wkBd.ZEI;
						P_OneHd.KIN_Sum += wkBd.KIN;
						P_OneHd.GENKA_Sum += wkBd.GENKA;
						// The six listed DENKU_CD values add nothing to Jur_Sum. Any other code
						// adds Hin_TANI_JUR × SUR; for example, 2.5 × 4 adds 10.
						switch (wkBd.DENKU_CD)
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
						// Every non-total line goes into exactly one of Hanbai_Sum, Rental_Sum or
						// Other_Sum, so the three always add up to KIN_Sum.
						switch (wkBd.HIN_SYU_BNR)
						{
							case FKDef.genmHinSyuBnr.Hanbai:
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

							// Any HIN_SYU_BNR other than Hanbai and Rent_Ikkatu lands here.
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
					// For these four tax kinds the lines' tax total becomes the slip tax. Every
					// other kind leaves ZEI_Denpyo at 0, so that tax is neither shown by
					// RefreshRireki nor added into GokeiKin.
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
					case FKDef.genmTaxProcFl.DenMeisaiUti:
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenUti:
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
					// Above this point, ArariGak is KIN_Sum − GENKA_Sum and ArariRit is ArariGak ×
					// 100 / KIN_Sum, rounded to an integer by COM07_RoundDecimal. The KIN_Sum == 0
					// guard avoids a decimal DivideByZeroException. For example, KIN 12000 and
					// GENKA 9000 give ArariGak 3000 and ArariRit 25. Only these two outer-tax
					// kinds add the slip tax to GokeiKin.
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
				// Frame 0 is this method, so the message names this class and this method after
				// the exception text.
				var stackTrace = new StackTrace();
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
			}

			finally
			{
				// Runs on every path, including the early returns inside try, so the DataSet is
				// always disposed; an error from Dispose is swallowed so it cannot replace the
				// result.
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

		/// <summary>
		/// Reads the current header for PI_JDataNo in the session company, loads its current body
		/// lines, and appends it to m_Rireki. ErrCheck_1 calls this after the log reader, so the
		/// current version always ends up last. It returns 0, 15 on Inv, or -255 with PO_ErrMsg
		/// set.
		/// </summary>
		private int Read_D06_JYU_HD(int PI_JDataNo, ref string PO_ErrMsg)
		{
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
				// Adds a constant LOG_FL column of 0, because SetToStructHd reads LOG_FL from
				// every header row it maps.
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
				// M37_HAIHEN is joined twice with different HAIHEN_FL values, so HAIT_KBN and
				// HENK_KBN look up their names in separate code sets.
				sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Conversions.ToString((int)FKDef.genmHaihenFl.UriHaitatu) + " AND ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_CD = JH.HAIT_KBN AND ");
				sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Conversions.ToString((int)FKDef.genmHaihenFl.UriHenkyaku) + " AND ");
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
				// M29_TANTO is joined a second time on INPMAN so the name of the person who
				// entered the data comes back as INPMAN_RM, separate from TAN_RM.
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
				sb.AppendLine("   TN2.TAN_CD = JH.INPMAN AND ");
				sb.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" JH.JDATA_NO = " + Conversions.ToString(PI_JDataNo) + " AND ");
				sb.AppendLine(" JH.KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ");
				ds = new DataSet();
				cErrLevel = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				// Same result mapping as the body readers: Inv returns 15, which is not negative,
				// so ErrCheck_1 carries on and decides by m_Rireki.Count.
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

				// Only the first returned row is used; the query has no ORDER BY.
				DataRow dr = ds.Tables[0].Rows[0];
				// SetToStructHd gives wkHd zero sums and a new empty Bd list, which
				// Read_D07_JYU_BD then fills. If that read returns 15 it is not negative, so the
				// header is still added.
				SetToStructHd(ref dr, ref wkHd);
				// 受注データボディ読み込み
				if (Read_D07_JYU_BD(ref wkHd, ref PO_ErrMsg) < 0)
					return returnValue;
				// 内部構造体に詰めた各情報を以下を使ってListに格納する
				m_Rireki.Add(wkHd);
				// Success is set only after the header has been appended to m_Rireki.
				returnValue = 0;
			}

			catch (Exception ex)
			{
				var stackTrace = new StackTrace();
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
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

		/// <summary>
		/// Loads the current body lines of one header and builds its totals, using the same steps
		/// as Read_DR07_JYU_BD_LOG. A change to how totals are built needs to be made in both
		/// methods, or logged and current versions will total differently. It returns 0, 15 on Inv,
		/// or -255 with PO_ErrMsg set.
		/// </summary>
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
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR, ");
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
				// Unlike the log body reader, there is no MNT_YMD condition, because the current
				// body has one set of lines per order.
				sb.AppendLine(" JB.JDATA_NO = " + Conversions.ToString(P_OneHd.JDATA_NO) + " AND ");
				sb.AppendLine(" JB.KAISYA_CD = '" + EscapeSqlText(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" JB.LINE_NO ");
				ds = new DataSet();
				cErrLevel = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				// Inv returns 15 and leaves Bd empty, so the header shows with no lines and zero
				// totals.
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
				// Each non-total line is summed and sent to exactly one sales bucket, as in the
				// log body reader.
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
						// The same six DENKU_CD values are excluded from Jur_Sum here as in the
						// log body reader.
						switch (wkBd.DENKU_CD)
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
						switch (wkBd.HIN_SYU_BNR)
						{
							case FKDef.genmHinSyuBnr.Hanbai:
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
					// The same four tax kinds carry ZEI_Sum into ZEI_Denpyo; all others give 0.
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
					case FKDef.genmTaxProcFl.DenMeisaiUti:
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenUti:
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
					// Only the outer-tax kinds add ZEI_Denpyo into GokeiKin; every other kind
					// shows KIN_Sum alone.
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
				var stackTrace = new StackTrace();
				StackFrame stackFrame = stackTrace.GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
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

		/// <summary>
		/// Caption for the message boxes raised by the constructor, Load, order-number validation
		/// and SubModeRirekiDsp.
		/// </summary>
		private const string C_MSG_TITLE = "受注更新履歴照会";

		/// <summary>画面のモード</summary>
		private enum MyMode { InitErr, KeyInp, RirekiDsp }

		/// <summary>受注ヘッダ（1 版）と、その明細・集計</summary>
		public struct typHd
		{
			/// <summary>
			/// Header columns copied from one row by SetToStructHd. String fields are trimmed, and
			/// name fields come from the master joins.
			/// </summary>
			public string KAISYA_CD; public int JDATA_NO; public string JYU_NO; public int MDATA_NO; public string MIT_NO; public string SETL_YMD;
			public string DEN_YMD; public string SIYO_NITTEI; public string START_YMD; public string KIKAN_END_YMD;
			public string HAIT_YMD; public string HAIT_TIME; public string HAIT_KBN; public string HAIT_KBN_NM; public string HAIT_JOKEN;
			public string END_YMD; public string HENK_TIME; public string HENK_KBN; public string HENK_KBN_NM; public string HENK_JOKEN;
			public string KIKAN; public string TIKU_CD; public string TIKU_NM; public string TOKSK_TNO; public string SEQSK_CD;
			public string TOKSK_CD; public string TOKSK_NM1; public string TOKSK_NM2; public string GOTANTOU;
			public FKDef.genmSimeType SIME_TYPE; public FKDef.genmGenKakeFl GENKAKE_FL; public FKDef.genmTaxProcFl TAX_PROC_FL;
			public string TAN_CD; public string TAN_RM; public string JIGYOU_CD; public string JIGYOU_RM; public string KENMEI;
			public string NOUNYU_CD; public string NOUNYU_NM1; public string NOUNYU_NM2; public string POST_NO; public string ADR1; public string ADR2;
			public string TELNO; public string TEKI_CD; public string TEKI_NM1; public string TEKI_NM2; public string MEMO; public string FILE_PATH;
			public string TORIHIKI_HOU; public string SIHARAI_NM; public string MOKUTEKI_NM; public int IMPORT_FL;
			public FKDef.genmLogKbn LOG_FL; public string MNT_PG_ID; public string MNT_PC_NM; public string MNT_YMD;
			public string INPMAN; public string INPMAN_RM; public int CNTER;
			/// <summary>
			/// These totals are not columns: the body readers build them from Bd while it is
			/// loaded, and RefreshRireki only displays them.
			/// </summary>
			public decimal ZEIOFF_Sum; public decimal ZEI_Sum; public decimal KIN_Sum; public decimal GENKA_Sum; public decimal IKKATUZEI_Sum;
			public decimal Jur_Sum; public decimal Rental_Sum; public decimal Hanbai_Sum; public decimal Other_Sum;
			public decimal ZEI_Denpyo; public decimal ArariGak; public int ArariRit; public decimal GokeiKin;
			/// <summary>
			/// Created per header by SetToStructHd; because typHd is a struct, every copy of one
			/// header shares this same list.
			/// </summary>
			public System.Collections.Generic.List<typBd> Bd;
		}

		/// <summary>受注明細 1 行</summary>
		public struct typBd
		{
			/// <summary>
			/// One detail line mapped by SetToStructBd. SYUKKA_FL_NM is 済 when SYUKKA_FL is nonzero
			/// and empty otherwise.
			/// </summary>
			public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public string SYUKKA_FL_NM;
			public string SOUKO_CD; public string SOUKO_RM; public string HIN_CD; public string HIN_NM1; public string KIKAKU;
			public string HIN_SYU_CD; public string HIN_SYU_RM; public FKDef.genmHinSyuBnr HIN_SYU_BNR; public decimal KOUSEI_SUR;
			public FKDef.genmSetOyakoFl SET_OYAKO_FL; public string KAZEI_CD; public string KAZEI_RM; public decimal SUR; public string TANI_NM;
			public decimal TANKA; public decimal KIN; public decimal ZEIOFF; public decimal ZEI; public decimal IKKATUZEI;
			public decimal GENTANKA; public decimal GENKA; public string MEI_END_YMD; public string KIKAN; public string BIKOU; public string BIKOU2;
			/// <summary>
			/// Hin_TANI_JUR comes from the M52_HIN join (0 if the item is missing) and feeds
			/// Jur_Sum.
			/// </summary>
			public string SIRSK_CD; public string SIRSK_RM; public int CHECK_MK; public string MEI_MEMO; public decimal Hin_TANI_JUR;
		}

		/// <summary>
		/// Set only by SubChangeMode; SubF6Syori reads it so F6 acts only while a history is
		/// displayed.
		/// </summary>
		private MyMode m_Mode;
		/// <summary>
		/// True when the last ShowSansyo call returned a pick. Every call resets it, so a cancelled
		/// lookup clears it, and F6 then does not reopen the lookup.
		/// </summary>
		private bool m_bAutoDenpyoBox = false;
		/// <summary>
		/// The key the readers query with, set from the lookup or from validation. It is 0 when the
		/// entered number was not found, so the reads return nothing and ErrCheck_1 reports that
		/// the order does not exist.
		/// </summary>
		private int m_nJDataNo = 0;
		/// <summary>
		/// Versions oldest-first by MNT_YMD with the current data last. It is cleared before every
		/// load because the readers only append.
		/// </summary>
		private System.Collections.Generic.List<typHd> m_Rireki = new System.Collections.Generic.List<typHd>();
		/// <summary>
		/// Index into m_Rireki, kept within 0..Count-1 by ErrCheck_1 and SubMoveBtnSyori.
		/// </summary>
		private int m_nRirekiPos;
		/// <summary>
		/// Spread layout built once by SetSpdInfo and used by SetSpdFromList and SpdResizeRowCount.
		/// </summary>
		private SpdComm2.gtypSpdInfo m_SpdInfo;
		/// <summary>
		/// Created in Load from btnMoveFirst's font; RefreshRireki uses bold on a move button only
		/// when that move is possible.
		/// </summary>
		private System.Drawing.Font m_fntBold;
		private System.Drawing.Font m_fntUnBold;
		/// <summary>
		/// Colours for the upper and lower spread row of each detail line, applied when rows are
		/// added.
		/// </summary>
		private System.Drawing.Color m_SpdRowBakcColor_Upper = FK01.gcolorLightBlue;
		private System.Drawing.Color m_SpdRowBakcColor_Lower = System.Drawing.Color.White;

		/// <summary>
		/// Wires all handlers in code. If anything throws, the message is shown and DialogResult is
		/// set to Abort.
		/// </summary>
		public FRM_DR06_001()
		{
			InitializeComponent();
			string ErMsg = "";
			try {
				Text = lblFrmTitle.Text;
				lblSetumei.Text = "";
				SetSpdInfo();
				Load += FRM_DR06_001_Load;
				// SubModeRirekiDsp disables the form while loading. Here that shows the wait
				// cursor and runs the progress animation, and re-enabling restores both.
				EnabledChanged += (s, e) => {
					if (Enabled) { Cursor = Cursors.Default; Ani_ProgressRev1.EndDsp(); }
					else { Cursor = Cursors.WaitCursor; Ani_ProgressRev1.StartDsp(); }
				};
				KeyDown += FRM_DR06_001_KeyDown;
				FormClosing += (s, e) => {
					// Closing logs the exit and calls FK03Jyu.EndSansyo; any exception is
					// swallowed so it cannot block the close.
					try { FK01.FK01_WriteOpeLog("終了", ""); FK03Jyu.EndSansyo(); } catch (Exception) { }
				};
				txtJyuNo.KeyDown += txtJyuNo_KeyDown;
				txtJyuNo.Validating += txtJyuNo_Validating;
				// The control's own drop-down is cancelled and treated as F4, so the lookup form
				// opens instead.
				txtJyuNo.DropDownOpening += (s, e) => { e.Cancel = true; txtJyuNo_KeyDown(txtJyuNo, new KeyEventArgs(Keys.F4)); };
				// These controls show their help text on focus; the F5–F9 buttons get the same
				// handler through the property overrides at the end of the class.
				foreach (Control c in new Control[] { txtJyuNo, spd1, btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast, btnF12 })
					c.GotFocus += NrmCtl_GotFocus;
				// All four move buttons share SubMoveBtnSyori, which tells them apart by Name.
				foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
					b.Click += (s, e) => SubMoveBtnSyori((Button)s);
				// The memo of the shown version is held in MDL_Main.g_sMemo by RefreshRireki; the
				// memo form is shown modally and disposed when closed.
				btnMemo.Click += (s, e) => { using (var f = new FRM_DR06_002()) f.ShowDialog(this); };
				lblFilePath.LinkClicked += lblFilePath_LinkClicked;
				spd1.TextTipFetch += spd1_TextTipFetch;
			} catch (Exception ex) {
				ErMsg = ex.Message;
			} finally {
				if (ErMsg != "") {
					MessageBox.Show(ErMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					DialogResult = DialogResult.Abort;
				}
			}
		}

		/// <summary>
		/// Registers the active program, creates the bold and plain fonts, and enters input mode.
		/// On any failure the finally block switches to InitErr and shows the message.
		/// </summary>
		private void FRM_DR06_001_Load(object sender, EventArgs e)
		{
			string strErrMsg = "";
			bool bInitComplete = false;
			try {
				// A negative result returns with bInitComplete still false, so the finally block
				// puts the form into InitErr mode, which hides the input group.
				if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
				m_fntBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | System.Drawing.FontStyle.Bold);
				m_fntUnBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~System.Drawing.FontStyle.Bold);
				SubModeKeyInp();
				bInitComplete = true;
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				if (!bInitComplete) SubChangeMode(MyMode.InitErr);
				if (strErrMsg != "") {
					// Show() first so the form is visible behind the warning.
					Show();
					MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		/// <summary>
		/// Only Ctrl together with an arrow counts, and only when the matching button is enabled.
		/// Focusing the button first updates the help text, just like a click.
		/// </summary>
		private void FRM_DR06_001_KeyDown(object sender, KeyEventArgs e)
		{
			// Ctrl+↑←→↓ は |< < > >| と同じ
			Button b = null;
			switch (e.KeyCode) {
				case Keys.Up: b = btnMoveFirst; break;
				case Keys.Left: b = btnMovePrevious; break;
				case Keys.Right: b = btnMoveNext; break;
				case Keys.Down: b = btnMoveLast; break;
			}
			if (b != null && e.Control && b.Enabled) {
				e.Handled = true;
				b.Focus();
				SubMoveBtnSyori(b);
			}
		}

		/// <summary>
		/// Matches by control Name and writes the help text for the focused control. F5 and F7–F9
		/// have no entry, so focusing them leaves the text blank.
		/// </summary>
		private void NrmCtl_GotFocus(object sender, EventArgs e)
		{
			string name = ((Control)sender).Name;
			lblSetumei.Text = "";
			if (name == txtJyuNo.Name) lblSetumei.Text = "【受注No】対象の受注Noを入力します";
			else if (name == spd1.Name) lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします";
			else if (name == btnMoveFirst.Name) lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です";
			else if (name == btnMovePrevious.Name) lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です";
			else if (name == btnMoveNext.Name) lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です";
			else if (name == btnMoveLast.Name) lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です";
			else if (name == btnF6.Name) lblSetumei.Text = "【取消】受注指定に戻ります";
			else if (name == btnF12.Name) lblSetumei.Text = "【終了】この画面を終了します";
		}

		/// <summary>
		/// F4 or Space opens the lookup (ignored while read-only) and shows the history when an
		/// order is picked. Return validates the typed number first, opens the lookup if the box is
		/// still empty, and shows the history if it then holds text. A number that was not found
		/// keeps its text with m_nJDataNo 0, so ErrCheck_1 reports it.
		/// </summary>
		private void txtJyuNo_KeyDown(object sender, KeyEventArgs e)
		{
			var lst = new System.Collections.Generic.List<FK03Jyu.gtypFK03Jyu>();
			switch (e.KeyCode) {
				case Keys.F4:
				case Keys.Space:
					if (txtJyuNo.ReadOnly) return;
					e.Handled = true;
					if (ShowSansyo(lst)) SubModeRirekiDsp();
					break;
				case Keys.Return:
					e.Handled = true;
					// Passing null is allowed because txtJyuNo_Validating never uses its event
					// argument.
					txtJyuNo_Validating(sender, null);
					if (txtJyuNo.Text.Trim() == "") ShowSansyo(lst);
					if (txtJyuNo.Text.Trim() != "") SubModeRirekiDsp();
					break;
			}
		}

		/// <summary>受注伝票の参照画面（FK03Jyu）で選んだ受注を入れる。選べば True</summary>
		private bool ShowSansyo(System.Collections.Generic.List<FK03Jyu.gtypFK03Jyu> lst)
		{
			Form owner = this;
			int nRtn = FK03Jyu.ShowSansyo(ref owner, ref lst, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, false, false, FK03Jyu.genmFK03JyuInitialCond_LogData.Include);
			string msg = "";
			IntPtr h = Handle;
			FK01.FK01_FncToTopGamen(ref h, ref msg);
			// Set on every call, so the F6 behaviour follows the most recent way the order was
			// chosen.
			m_bAutoDenpyoBox = nRtn == 0;
			if (nRtn != 0) return false;
			txtJyuNo.Text = lst[0].JYU_NO;
			txtJyuNo.Modified = false;
			m_nJDataNo = lst[0].JDATA_NO;
			return true;
		}

		/// <summary>
		/// Runs only when the text was edited. A found number is replaced by the first match's
		/// JYU_NO and its JDATA_NO is stored. Not found, or empty text, leaves the text but sets
		/// the key to 0. Other failures also show strErrMsg.
		/// </summary>
		private void txtJyuNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (!txtJyuNo.Modified) return;
			string strErrMsg = "";
			var lst = new System.Collections.Generic.List<FK03Jyu.gtypFK03Jyu>();
			// Starting at 15 makes empty text behave like not found without querying and without a
			// message.
			int nRtn = 15;
			if (txtJyuNo.Text.Trim() != "") nRtn = FK03Jyu.GetDenpyoLstWithLog(txtJyuNo.Text.Trim(), ref lst, ref strErrMsg);
			if (nRtn == 0) {
				txtJyuNo.Text = lst[0].JYU_NO;
				m_nJDataNo = lst[0].JDATA_NO;
			} else {
				// 該当なしの受注Noは残し、表示時の入力チェックで知らせる
				m_nJDataNo = 0;
				if (nRtn != 15) MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
			txtJyuNo.Modified = false;
		}

		// F6: 受注指定に戻る
		protected override void SubF6Syori()
		{
			// Only acts while a history is shown. It returns to input mode with the entered number
			// kept, and reopens the lookup if the order came from it.
			if (m_Mode != MyMode.RirekiDsp) return;
			SubChangeMode(MyMode.KeyInp);
			txtJyuNo.Focus();
			if (m_bAutoDenpyoBox) txtJyuNo_KeyDown(txtJyuNo, new KeyEventArgs(Keys.F4));
		}

		/// <summary>
		/// Resets the input to empty with key 0, then enters input mode.
		/// </summary>
		private void SubModeKeyInp()
		{
			txtJyuNo.Text = "";
			txtJyuNo.Modified = false;
			m_nJDataNo = 0;
			SubChangeMode(MyMode.KeyInp);
			// Shown before focusing, since a control can take focus only while its form is
			// visible.
			Show();
			txtJyuNo.Focus();
		}

		/// <summary>受注No の全版を読んで、最新の版を表示する</summary>
		private void SubModeRirekiDsp()
		{
			// Errors collected in strMsg are shown once in finally, after the form is enabled
			// again and focus has moved.
			string strMsg = "";
			Control ctlFocus = null;
			try {
				Enabled = false;
				// The spread and the list are emptied first because the readers only append to
				// m_Rireki.
				spd1_Main.RowCount = 0;
				m_Rireki.Clear();
				m_nRirekiPos = 0;
				// On failure ErrCheck_1 leaves ctlFocus at txtJyuNo and sets strMsg, so finally
				// focuses the input box and shows the message while staying in input mode.
				if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0) return;
				// ErrCheck_1 has already set m_nRirekiPos to the last entry, so the latest version
				// fills the key labels.
				typHd Hd = m_Rireki[m_nRirekiPos];
				lblMitNo.Text = Hd.MIT_NO;
				lblTokskCd.Text = Hd.TOKSK_CD;
				lblSimeType.Text = Hd.SIME_TYPE == FKDef.genmSimeType.Tudo ? "都度" : "月締";
				lblRirekiCnt.Text = m_Rireki.Count.ToString();
				// 削除された受注の最終版
				lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
				// The operation log records the order number and customer code before the version
				// is drawn.
				FK01.FK01_WriteOpeLog("表示", "受注No: " + txtJyuNo.Text + ",  得意先コード: " + lblTokskCd.Text);
				// If drawing fails the mode stays as it was and the message is shown; the move
				// buttons are not enabled.
				if (RefreshRireki(ref strMsg) != 0) return;
				SubChangeMode(MyMode.RirekiDsp);
				// Display starts at the last version, so focus goes to the Previous button.
				ctlFocus = btnMovePrevious;
			} catch (Exception ex) {
				strMsg = ex.Message;
			} finally {
				Enabled = true;
				if (ctlFocus != null && ctlFocus.Enabled) ctlFocus.Focus();
				if (strMsg != "") MessageBox.Show(strMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}

		/// <summary>入力チェックと全版（ログ＋現在）の読込み</summary>
		private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
		{
			// Preset to the input box so every error return points at it; cleared only on success.
			PO_FocusCtl = txtJyuNo;
			PO_ErrMsg = "";
			if (txtJyuNo.Text.Trim() == "") { PO_ErrMsg = "受注Noを入力して下さい。"; return -255; }
			// The log headers are read before the current header so the list runs from oldest to
			// current. A return of 15 from either read is not negative, so the check continues and
			// relies on the count below.
			if (Read_DR06_JYU_HD_LOG(m_nJDataNo, ref PO_ErrMsg) < 0) return -255;
			if (Read_D06_JYU_HD(m_nJDataNo, ref PO_ErrMsg) < 0) return -255;
			if (m_Rireki.Count == 0) { PO_ErrMsg = "入力された受注Noは存在しません。"; return -255; }
			// 現在の受注が最後の履歴と同じなら、現在の版は重ねて出さない
			if (m_Rireki.Count > 1 && m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.MAX_FKDef_genmLogKbn && CompareDataList(m_Rireki[m_Rireki.Count - 1], m_Rireki[m_Rireki.Count - 2]) == 0)
				m_Rireki.RemoveAt(m_Rireki.Count - 1);
			// Starts at the newest entry. For example, three logged versions plus an unchanged
			// current version give a Count of 4; the current one is removed, leaving Count 3 and
			// position 2.
			m_nRirekiPos = m_Rireki.Count - 1;
			PO_FocusCtl = null;
			return 0;
		}

		private void SubChangeMode(MyMode PI_Mode)
		{
			// InitErr hides the input group; KeyInp enables only the order box; RirekiDsp shows
			// the header, detail and history panels and enables F6.
			m_Mode = PI_Mode;
			bool err = PI_Mode == MyMode.InitErr;
			bool key = PI_Mode == MyMode.KeyInp;
			bool dsp = PI_Mode == MyMode.RirekiDsp;
			grpKey.Enabled = grpKey.Visible = !err;
			txtJyuNo.Enabled = key;
			grpHd.Enabled = grpHd.Visible = dsp;
			grpBd.Enabled = grpBd.Visible = dsp;
			pnlRireki.Enabled = pnlRireki.Visible = dsp;
			lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
			SyoriBtnChg(SyoriBtnIdxCom.F6, dsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
			// Entering input mode also clears the spread, hides the delete and import notices, and
			// blanks the data labels.
			if (key) {
				lblNotice.Visible = false;
				lblImport.Visible = false;
				spd1_Main.RowCount = 0;
				ClearLabels(grpKey, grpHd, pnlBd_Total, pnlRireki);
			}
		}

		/// <summary>
		/// Blanks every Label named with the lbl prefix in the given containers, searching nested
		/// non-label containers too. Titles ending _Title or _Sama and the two notice labels are
		/// kept.
		/// </summary>
		private static void ClearLabels(params Control[] PI_Container)
		{
			foreach (Control c in PI_Container) {
				foreach (Control w in c.Controls) {
					if (w is Label && w.Name.StartsWith("lbl") && !w.Name.EndsWith("_Title") && !w.Name.EndsWith("_Sama") && w.Name != "lblNotice" && w.Name != "lblImport") w.Text = "";
					else if (w.HasChildren && !(w is Label)) ClearLabels(w);
				}
			}
		}

		private void SetSpdInfo()
		{
			// Each detail line takes two spread rows (tiers).
			m_SpdInfo.DanSuu = 2;
			// SetSpdFromList の Fld[0..22] の順。列・段はデザイナの見出しのとおり
			int[,] pos = { { 0, 0 }, { 0, 1 }, { 1, 0 }, { 1, 1 }, { 2, 0 }, { 3, 0 }, { 4, 0 }, { 3, 1 }, { 4, 1 }, { 5, 0 },
				{ 6, 0 }, { 7, 0 }, { 6, 1 }, { 7, 1 }, { 8, 0 }, { 8, 1 }, { 9, 1 }, { 10, 0 }, { 10, 1 }, { 11, 0 },
				{ 11, 1 }, { 12, 0 }, { 12, 1 } };
			// Each row of pos gives one field's column and tier. Field 3 spans two columns, and
			// the column count becomes the largest column plus one, which is 13 for this table.
			m_SpdInfo.FldCnt_All = m_SpdInfo.FldCnt_Dsp = pos.GetLength(0);
			m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[m_SpdInfo.FldCnt_All];
			m_SpdInfo.BlankCellValue = "";
			for (int i = 0; i < m_SpdInfo.FldCnt_All; i++) {
				m_SpdInfo.Fld[i].Initialize();
				m_SpdInfo.Fld[i].Retu = pos[i, 0];
				m_SpdInfo.Fld[i].Dan = pos[i, 1];
				m_SpdInfo.Fld[i].ColSpan = i == 3 ? 2 : 1;
				m_SpdInfo.Fld[i].IsDisp = true;
				m_SpdInfo.Fld[i].IsSkip = true;
				m_SpdInfo.Fld[i].ValueAsNewRow = "";
				// Grows both column counts whenever a field lies past the current width.
				if (pos[i, 0] + 1 > m_SpdInfo.ColCnt_Dsp) m_SpdInfo.ColCnt_Dsp = m_SpdInfo.ColCnt_All = pos[i, 0] + 1;
			}
		}

		/// <summary>
		/// Builds the label text as sales kind, a dash, then tax kind; for example, Kake with
		/// DenSoto gives 掛売上－伝票毎－外税. An unknown sales kind gives six spaces so the dash stays in
		/// place, and every unlisted tax kind shows 不課税.
		/// </summary>
		private void SetZeiKbnText(FKDef.genmGenKakeFl PI_GenkakeFl, FKDef.genmTaxProcFl PI_TaxProcFl)
		{
			string s;
			switch (PI_GenkakeFl) {
				case FKDef.genmGenKakeFl.Kake: s = "掛売上"; break;
				case FKDef.genmGenKakeFl.Cash: s = "現金売"; break;
				case FKDef.genmGenKakeFl.Mae: s = "前受売"; break;
				default: s = "      "; break;
			}
			s += "－";
			switch (PI_TaxProcFl) {
				case FKDef.genmTaxProcFl.SeiqSoto: s += "請求時－外税"; break;
				case FKDef.genmTaxProcFl.DenSoto: s += "伝票毎－外税"; break;
				case FKDef.genmTaxProcFl.DenUti: s += "伝票毎－内税"; break;
				case FKDef.genmTaxProcFl.DenMeisaiSoto: s += "明細毎－外税"; break;
				default: s += "不課税"; break;
			}
			lblZeiKbn.Text = s;
		}

		/// <summary>
		/// Does nothing for a null label. A numeric value is shown with thousands separators, in
		/// red when negative (for example, -12345 shows as -12,345). A non-numeric value leaves the
		/// label empty and black.
		/// </summary>
		private void SetNumericLabelText(Label PI_Label, object PI_Value)
		{
			if (PI_Label == null) return;
			bool isNumeric = Information.IsNumeric(PI_Value);
			PI_Label.ForeColor = isNumeric && Convert.ToDecimal(PI_Value) < 0 ? System.Drawing.Color.Red : System.Drawing.Color.Black;
			PI_Label.Text = isNumeric ? Convert.ToDecimal(PI_Value).ToString("#,##0") : "";
		}

		/// <summary>2 つの版が同じなら 0、違えば 50（履歴の印と更新情報は比べない）</summary>
		private int CompareDataList(typHd a, typHd b)
		{
			// Works on copies because typHd is a struct. The log mark, update info, input person
			// and counter are blanked so only the business fields are compared. Bd is set to null
			// so the two separate list objects do not make the headers unequal.
			typHd ha = a, hb = b;
			ha.Bd = hb.Bd = null;
			ha.LOG_FL = hb.LOG_FL = 0; ha.MNT_YMD = hb.MNT_YMD = ""; ha.MNT_PG_ID = hb.MNT_PG_ID = ""; ha.MNT_PC_NM = hb.MNT_PC_NM = "";
			ha.INPMAN = hb.INPMAN = ""; ha.INPMAN_RM = hb.INPMAN_RM = ""; ha.CNTER = hb.CNTER = 0;
			// ValueType.Equals compares field by field, so after the header check each detail line
			// is compared in order; any differing line, or a different line count, returns 50.
			if (!ha.Equals(hb) || a.Bd.Count != b.Bd.Count) return 50;
			for (int i = 0; i < a.Bd.Count; i++)
				if (!a.Bd[i].Equals(b.Bd[i])) return 50;
			return 0;
		}

		/// <summary>受注ヘッダのログ（全版、更新日時順）とその明細を m_Rireki に読む。0: 正常 15: なし -255: エラー</summary>
		private int Read_DR06_JYU_HD_LOG(int PI_JDataNo, ref string PO_ErrMsg)
		{
			// Appends one m_Rireki entry per logged header version, each with its logged body and
			// totals. It returns 0, 15 when ExecuteAdapter reports Inv, or -255 with PO_ErrMsg
			// set.
			DataSet ds = null;
			try {
				PO_ErrMsg = "";
				// The company code is escaped once and reused in every join and in the filter.
				string kaiCd = EscapeSqlText(FK01.gstrKaiCd);
				var sb = new StringBuilder();
				sb.AppendLine("SELECT JHL.*, ");
				sb.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
				sb.AppendLine(" ISNULL(M70.SIHARAI_NM, '') AS SIHARAI_NM, ISNULL(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ");
				sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
				sb.AppendLine("FROM DR06_JYU_HD_LOG AS JHL ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON HAIHEN_1.HAIHEN_FL = " + (int)FKDef.genmHaihenFl.UriHaitatu + " AND HAIHEN_1.HAIHEN_CD = JHL.HAIT_KBN AND HAIHEN_1.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON HAIHEN_2.HAIHEN_FL = " + (int)FKDef.genmHaihenFl.UriHenkyaku + " AND HAIHEN_2.HAIHEN_CD = JHL.HENK_KBN AND HAIHEN_2.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON M70.SIHARAI_CD = JHL.SIHARAI_CD AND M70.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON M71.MOKUTEKI_CD = JHL.MOKUTEKI_CD AND M71.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON TI.TIKU_CD = JHL.TIKU_CD AND TI.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = JHL.TAN_CD AND TN.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = JHL.JIGYOU_CD AND JG.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = JHL.INPMAN AND TN2.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine("WHERE JHL.JDATA_NO = " + PI_JDataNo + " AND JHL.KAISYA_CD = '" + kaiCd + "' ");
				// Oldest first, so index 0 of m_Rireki is the earliest version and the move
				// buttons step forward in time.
				sb.AppendLine("ORDER BY JHL.MNT_YMD ");
				ds = new DataSet();
				Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (ret == Com01Def.Com01Err.Inv) return 15;
				if (ret != Com01Def.Com01Err.Ok) { PO_ErrMsg = "受注履歴データヘッダの読み込みに失敗しました。"; return -255; }
				// wkHd is reused, but SetToStructHd replaces it with a new struct and a new Bd
				// list on each row, so the entries added to the list never share lines.
				typHd wkHd = default;
				foreach (DataRow r in ds.Tables[0].Rows) {
					DataRow dr = r;
					SetToStructHd(ref dr, ref wkHd);
					// The first body failure stops the load with -255. Entries already added stay
					// in m_Rireki until SubModeRirekiDsp clears it on the next load.
					if (Read_DR07_JYU_BD_LOG(ref wkHd, ref PO_ErrMsg) < 0) return -255;
					m_Rireki.Add(wkHd);
				}
				return 0;
			} catch (Exception ex) {
				// This message carries only the method name, not the class.
				PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
				return -255;
			} finally {
				if (ds != null) ds.Dispose();
			}
		}

		/// <summary>
		/// Maps one header row to a new typHd, so all totals start at zero and Bd is a new empty
		/// list. The s helper trims, and DBNull becomes an empty string through Convert.ToString.
		/// The n helper uses Convert.ToInt32, which throws on DBNull, so those columns must hold
		/// values. Enums are cast from those integers.
		/// </summary>
		private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
		{
			DataRow r = PI_dr;
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, int> n = c => Convert.ToInt32(r[c]);
			PO_Struct = new typHd {
				KAISYA_CD = s("KAISYA_CD"), JDATA_NO = n("JDATA_NO"), JYU_NO = s("JYU_NO"), MDATA_NO = n("MDATA_NO"), MIT_NO = s("MIT_NO"), SETL_YMD = s("SETL_YMD"),
				DEN_YMD = s("DEN_YMD"), SIYO_NITTEI = s("SIYO_NITTEI"), START_YMD = s("START_YMD"), KIKAN_END_YMD = s("KIKAN_END_YMD"),
				HAIT_YMD = s("HAIT_YMD"), HAIT_TIME = s("HAIT_TIME"), HAIT_KBN = s("HAIT_KBN"), HAIT_KBN_NM = s("HAIT_KBN_NM"), HAIT_JOKEN = s("HAIT_JOKEN"),
				END_YMD = s("END_YMD"), HENK_TIME = s("HENK_TIME"), HENK_KBN = s("HENK_KBN"), HENK_KBN_NM = s("HENK_KBN_NM"), HENK_JOKEN = s("HENK_JOKEN"),
				KIKAN = s("KIKAN"), TIKU_CD = s("TIKU_CD"), TIKU_NM = s("TIKU_NM"), TOKSK_TNO = s("TOKSK_TNO"), SEQSK_CD = s("SEQSK_CD"),
				TOKSK_CD = s("TOKSK_CD"), TOKSK_NM1 = s("TOKSK_NM1"), TOKSK_NM2 = s("TOKSK_NM2"), GOTANTOU = s("GOTANTOU"),
				SIME_TYPE = (FKDef.genmSimeType)n("SIME_TYPE"), GENKAKE_FL = (FKDef.genmGenKakeFl)n("GENKAKE_FL"), TAX_PROC_FL = (FKDef.genmTaxProcFl)n("TAX_PROC_FL"),
				TAN_CD = s("TAN_CD"), TAN_RM = s("TAN_RM"), JIGYOU_CD = s("JIGYOU_CD"), JIGYOU_RM = s("JIGYOU_RM"), KENMEI = s("KENMEI"),
				NOUNYU_CD = s("NOUNYU_CD"), NOUNYU_NM1 = s("NOUNYU_NM1"), NOUNYU_NM2 = s("NOUNYU_NM2"), POST_NO = s("POST_NO"), ADR1 = s("ADR1"), ADR2 = s("ADR2"),
				TELNO = s("TELNO"), TEKI_CD = s("TEKI_CD"), TEKI_NM1 = s("TEKI_NM1"), TEKI_NM2 = s("TEKI_NM2"), MEMO = s("MEMO"), FILE_PATH = s("FILE_PATH"),
				TORIHIKI_HOU = s("TORIHIKI_HOU"), SIHARAI_NM = s("SIHARAI_NM"), MOKUTEKI_NM = s("MOKUTEKI_NM"), IMPORT_FL = n("IMPORT_FL"),
				LOG_FL = (FKDef.genmLogKbn)n("LOG_FL"), MNT_PG_ID = s("MNT_PG_ID"), MNT_PC_NM = s("MNT_PC_NM"),
				// 明細ログを引く鍵にもなる
				MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
				INPMAN = s("INPMAN"), INPMAN_RM = s("INPMAN_RM"), CNTER = n("CNTER"),
				Bd = new System.Collections.Generic.List<typBd>()
			};
		}

		/// <summary>
		/// Maps one body row to a new typBd using the same string and integer helpers plus a
		/// decimal helper (Convert.ToDecimal, which also throws on DBNull).
		/// </summary>
		private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
		{
			DataRow r = PI_dr;
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, int> n = c => Convert.ToInt32(r[c]);
			Func<string, decimal> d = c => Convert.ToDecimal(r[c]);
			PO_Struct = new typBd {
				LINE_NO = n("LINE_NO"), DENKU_CD = s("DENKU_CD"), DENKU_RM = s("DENKU_RM"), SYUKKA_FL_NM = n("SYUKKA_FL") != 0 ? "済" : "",
				SOUKO_CD = s("SOUKO_CD"), SOUKO_RM = s("SOUKO_RM"), HIN_CD = s("HIN_CD"), HIN_NM1 = s("HIN_NM1"), KIKAKU = s("KIKAKU"),
				HIN_SYU_CD = s("HIN_SYU_CD"), HIN_SYU_RM = s("HIN_SYU_RM"), HIN_SYU_BNR = (FKDef.genmHinSyuBnr)n("HIN_SYU_BNR"), KOUSEI_SUR = d("KOUSEI_SUR"),
				SET_OYAKO_FL = (FKDef.genmSetOyakoFl)n("SET_OYAKO_FL"), KAZEI_CD = s("KAZEI_CD"), KAZEI_RM = s("KAZEI_RM"), SUR = d("SUR"), TANI_NM = s("TANI_NM"),
				TANKA = d("TANKA"), KIN = d("KIN"), ZEIOFF = d("ZEIOFF"), ZEI = d("ZEI"), IKKATUZEI = d("IKKATUZEI"),
				GENTANKA = d("GENTANKA"), GENKA = d("GENKA"), MEI_END_YMD = s("MEI_END_YMD"), KIKAN = s("KIKAN"), BIKOU = s("BIKOU"), BIKOU2 = s("BIKOU2"),
				SIRSK_CD = s("SIRSK_CD"), SIRSK_RM = s("SIRSK_RM"), CHECK_MK = n("CHECK_MK"), MEI_MEMO = s("MEI_MEMO"), Hin_TANI_JUR = d("Hin_TANI_JUR")
			};
		}


        #region メソッド・プロパティ

        #region ロード処理

        /// <summary>
        /// 更新日時DataTableをクラスへ読み込み
        /// </summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            // Stays -255 when SetSpdFromList fails or an exception is caught; PO_ErrMsg then
            // explains why.
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                // Clears the previous version's tooltip before lblTekiNm1 gets the new one.
                ToolTip1.RemoveAll();
                // ラベルへ文字セット
                typHd Hd = m_Rireki[m_nRirekiPos];

                // Sales kind and tax kind are shown together in one label.
                SetZeiKbnText(Hd.GENKAKE_FL, Hd.TAX_PROC_FL);

                if (Hd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    lblSimeType.Text = "都度";
                }
                else
                {
                    lblSimeType.Text = "月締";
                }
                lblTokskNm1.Text = Hd.TOKSK_NM1;
                lblTokskNm2.Text = Hd.TOKSK_NM2;
                lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblSiyoNittei.Text = Hd.SIYO_NITTEI;
                // An empty date leaves the label blank. Otherwise it shows year/month/day in
                // invariant format, followed by the weekday abbreviation in the current culture in
                // brackets. The same rule applies to the dates below.
                if (Hd.START_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.START_YMD, Com06.DATESTR_TYPE.YMD);
                    lblStartYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblStartYmd.Text = "";
                }

                if (Hd.KIKAN_END_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.KIKAN_END_YMD, Com06.DATESTR_TYPE.YMD);
                    lblKikanEndYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblKikanEndYmd.Text = "";
                }

                if (Hd.HAIT_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.HAIT_YMD, Com06.DATESTR_TYPE.YMD);
                    lblHaitYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblHaitYmd.Text = "";
                }
                lblHaitTime.Text = Hd.HAIT_TIME;
                lblHaitKbn.Text = Hd.HAIT_KBN_NM;
                lblHaitJoken.Text = Hd.HAIT_JOKEN;

                if (Hd.END_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.END_YMD, Com06.DATESTR_TYPE.YMD);
                    lblEndYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblEndYmd.Text = "";
                }

                lblHenkTime.Text = Hd.HENK_TIME;
                lblHenkKbn.Text = Hd.HENK_KBN_NM;
                lblHenkJoken.Text = Hd.HENK_JOKEN;
                lblKikan.Text = Hd.KIKAN;
                lblTanCd.Text = Hd.TAN_CD;
                lblTanRm.Text = Hd.TAN_RM;
                lblJigyouRm.Text = Hd.JIGYOU_RM;
                lblGotantou.Text = Hd.GOTANTOU;
                lblNounyuCd.Text = Hd.NOUNYU_CD;
                lblNounyuNm1.Text = Hd.NOUNYU_NM1;
                lblNounyuNm2.Text = Hd.NOUNYU_NM2;
                lblPostNo.Text = Hd.POST_NO;
                lblAdr1.Text = Hd.ADR1;
                lblAdr2.Text = Hd.ADR2;
                lblTelNo.Text = Hd.TELNO;
                lblTikuCd.Text = Hd.TIKU_CD;
                lblTikuNm.Text = Hd.TIKU_NM;
                lblTokskTno.Text = Hd.TOKSK_TNO; // 取引先担当者
                lblKenmei.Text = Hd.KENMEI; // 件名
                lblTekiCd.Text = Hd.TEKI_CD; // 摘要
                lblTekiNm1.Text = Hd.TEKI_NM1; // 摘要
                lblTekiNm2.Text = Hd.TEKI_NM2; // 摘要
                ToolTip1.SetToolTip(lblTekiNm1, Hd.TEKI_NM1);

                // Cash and Mae check their own radio button; any other value checks Kake.
                switch (Hd.GENKAKE_FL)
                {
                    case FKDef.genmGenKakeFl.Cash:
                        {
                            radGenkakeFl_Cash.Checked = true;
                            break;
                        }

                    case FKDef.genmGenKakeFl.Mae:
                        {
                            radGenkakeFl_Mae.Checked = true;
                            break;
                        }
                    default:
                        {
                            radGenkakeFl_Kake.Checked = true;
                            break;
                        }
                }

                // The full memo is kept for the memo form; the label shows it on one line with
                // line breaks turned into spaces.
                MDL_Main.g_sMemo = Hd.MEMO; // メモ
                lblMemo.Text = Hd.MEMO.Trim().Replace("\r", " ").Replace("\n", " "); // メモ

                lblTorihikiHou.Text = Hd.TORIHIKI_HOU; // 取引方法
                lblSiharai.Text = Hd.SIHARAI_NM; // 支払条件名
                lblMokuteki.Text = Hd.MOKUTEKI_NM; // 目的名

                // The import notice shows for any nonzero IMPORT_FL.
                if (Hd.IMPORT_FL == 0)
                {
                    lblImport.Visible = false; // 取り込みラベル
                }
                else
                {
                    lblImport.Visible = true; // 取り込みラベル
                }

                lblFilePath.Text = Hd.FILE_PATH;  // 添付ファイル名
                // A path containing a backslash becomes a clickable link over its full length;
                // otherwise the link area is empty and the text shows in plain black.
                if (Hd.FILE_PATH.Contains(@"\")) // \で区切られているかどうか
                {
                    lblFilePath.LinkArea = new LinkArea(0, Hd.FILE_PATH.Length);
                    lblFilePath.ForeColor = LinkLabel.DefaultForeColor;
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline; // カーソルが合ったら下線付加する

                }
                else
                {
                    lblFilePath.LinkArea = new LinkArea(0, 0);
                    lblFilePath.ForeColor = Color.Black;
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline;
                }

                Hd = default(typHd);

                // 明細
                if (SetSpdFromList(m_Rireki[m_nRirekiPos].Bd, ref PO_ErrMsg) != 0)
                {
                    // Returns -255 with the message that SetSpdFromList set.
                    return functionReturnValue;
                }

                // 金額
                typHd KIN_Def = m_Rireki[m_nRirekiPos];

                // Each total goes through SetNumericLabelText, so negative amounts show in red.
                SetNumericLabelText(lblRentalSum, KIN_Def.Rental_Sum); // レンタル金額計
                SetNumericLabelText(lblHanbaiSum, KIN_Def.Hanbai_Sum); // 販売金額計
                SetNumericLabelText(lblOtherSum, KIN_Def.Other_Sum); // その他金額計
                SetNumericLabelText(lblArariGak, KIN_Def.ArariGak); // 粗利額
                // ArariRit is a whole percentage.
                SetNumericLabelText(lblArariRitu, KIN_Def.ArariRit); // 粗利率
                SetNumericLabelText(lblInpKinSum, KIN_Def.KIN_Sum); // 入力金額計
                // The slip tax is 0 unless the version has one of the four slip-tax kinds used by
                // the body readers.
                SetNumericLabelText(lblZeiSum, KIN_Def.ZEI_Denpyo); // 見積単位消費税金額
                // Outer-tax kinds title the tax total 外税計 and DenUti titles it 内税計; every other
                // kind hides both the title and the value.
                switch (KIN_Def.TAX_PROC_FL)
                {
                    case FKDef.genmTaxProcFl.DenSoto: // 「見積単位外税」か
                    case FKDef.genmTaxProcFl.DenMeisaiSoto: // 「明細単位外税」か
                        {
                            lblZeiSum_Title.Text = "外税計"; // 見積単位外税 //見積金額
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    case FKDef.genmTaxProcFl.DenUti: // 見積単位内税
                        {
                            lblZeiSum_Title.Text = "内税計"; // 見積単位内税 //見積金額内税
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    default:
                        {
                            lblZeiSum_Title.Text = ""; // 課せざる場合は見積金額外税を表示しない
                            lblZeiSum_Title.Visible = false;
                            lblZeiSum.Visible = false;
                            break;
                        }
                }
                SetNumericLabelText(lblGokeiKin, KIN_Def.GokeiKin); // 見積金額合計
                SetNumericLabelText(lblJurSum, KIN_Def.Jur_Sum); // 受注金額計

                KIN_Def = default(typHd);

                // The position is shown 1-based next to the count.
                lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
                lblInpManRm.Text = m_Rireki[m_nRirekiPos].INPMAN_RM;
                lblMntYmd.Text = m_Rireki[m_nRirekiPos].MNT_YMD;
                // The log kind picks the text and colour. MAX_FKDef_genmLogKbn marks the current
                // data, and any other unlisted value shows (不明).
                switch (m_Rireki[m_nRirekiPos].LOG_FL)
                {
                    case FKDef.genmLogKbn.Insert:
                        {
                            lblLogFl.Text = "新規";
                            lblLogFl.ForeColor = Color.Green;
                            break;
                        }

                    case FKDef.genmLogKbn.Update:
                        {
                            lblLogFl.Text = "修正後";
                            lblLogFl.ForeColor = Color.Blue;
                            break;
                        }

                    case FKDef.genmLogKbn.Delete:
                        {
                            lblLogFl.Text = "削除前";
                            lblLogFl.ForeColor = Color.Red;
                            break;
                        }

                    case FKDef.genmLogKbn.MAX_FKDef_genmLogKbn:
                        {
                            lblLogFl.Text = "現在";
                            lblLogFl.ForeColor = Color.Black;
                            break;
                        }
                    default:
                        {
                            lblLogFl.Text = "(不明)";
                            lblLogFl.ForeColor = Color.Black;
                            break;
                        }
                }

                //ボタンの太字非太字
                if (m_nRirekiPos > 0)
                {
                    // First and Previous are bold only when an earlier version exists.
                    btnMoveFirst.Font = m_fntBold;
                    btnMovePrevious.Font = m_fntBold;
                }
                else
                {
                    btnMoveFirst.Font = m_fntUnBold;
                    btnMovePrevious.Font = m_fntUnBold;
                }

                // Next and Last are bold only before the final entry; for example, Count 3 at
                // position 2 makes them plain.
                if (m_nRirekiPos < (m_Rireki.Count - 1))
                {
                    btnMoveLast.Font = m_fntBold;
                    btnMoveNext.Font = m_fntBold;
                }
                else
                {
                    btnMoveLast.Font = m_fntUnBold;
                    btnMoveNext.Font = m_fntUnBold;
                }

                // The update program and PC name of the shown version are shown last.
                lblMntPgId.Text = m_Rireki[m_nRirekiPos].MNT_PG_ID;
                lblMntPcNm.Text = m_Rireki[m_nRirekiPos].MNT_PC_NM;

                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// 見積明細からSPREADへ
        /// </summary>
        private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            // Writes the given lines into the spread after resizing it to fit. Returns 0, or -255
            // with PO_ErrMsg set.
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";
                int i;
                int wkRow;
                bool wkb;
                string wkMemoStr;
                bool wkFlg = false;

                // Resizing first makes sure every row written below exists and leaves no rows from
                // a longer earlier version.
                if (SpdResizeRowCount(ref PO_ErrMsg) != 0)
                {
                    return functionReturnValue;
                }

                // A ref local reads the struct held in the field directly instead of copying it.
                ref SpdComm2.gtypSpdInfo refSpdInfo = ref m_SpdInfo;
                for (i = 0; i <= PI_Bd.Count - 1; i++)
                {
                    wkRow = i * refSpdInfo.DanSuu; // 段によって行位置自動計算

                    // The row header shows the stored LINE_NO rather than the position in the
                    // list.
                    spd1_Main.RowHeader.Cells[wkRow, 0].Value = PI_Bd[i].LINE_NO;

                    // 伝票摘要
                    ref SpdComm2.gtypSpdFldInfo refSpdFldInfo = ref refSpdInfo.Fld[0];
                    // The cell helpers take the sheet by ref. The changed flag they set in wkFlg is
                    // never read.
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].DENKU_RM, ref wkFlg);

                    refSpdFldInfo = ref refSpdInfo.Fld[1];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SYUKKA_FL_NM, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[2];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_CD, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[3];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_NM1, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[4];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIKAKU, ref wkFlg);
                    // Text over 20 bytes also goes into the cell note so the full text can be
                    // read. Shorter text resets the note, because rows are reused when switching
                    // versions.
                    if (Com06.GetByteLength(PI_Bd[i].KIKAKU) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].KIKAKU;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }

                    // The warehouse name is written only when warehouse use is enabled.
                    if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari) // 倉庫使用する場合
                    {
                        refSpdFldInfo = ref refSpdInfo.Fld[5];
                        SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SOUKO_RM, ref wkFlg);
                    }

                    refSpdFldInfo = ref refSpdInfo.Fld[6];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_SYU_RM, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[7];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SUR, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[8];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].TANI_NM, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[9];
                    SpdComm.SetCellValue_Date(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].MEI_END_YMD, ref wkFlg);
                    // Field indexes follow the pos table in SetSpdInfo rather than the order of
                    // the writes; KIKAN uses field 19.
                    refSpdFldInfo = ref refSpdInfo.Fld[19];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIKAN, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[10];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].GENTANKA, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[11];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].GENKA, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[12];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].TANKA, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[13];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIN, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[14];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].BIKOU, ref wkFlg);
                    if (Com06.GetByteLength(PI_Bd[i].BIKOU) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].BIKOU;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }
                    refSpdFldInfo = ref refSpdInfo.Fld[15];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].BIKOU2, ref wkFlg);
                    if (Com06.GetByteLength(PI_Bd[i].BIKOU2) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].BIKOU2;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }
                    refSpdFldInfo = ref refSpdInfo.Fld[16];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SIRSK_RM, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[17];
                    string wkOYAKO = "";
                    // Only a set parent line shows セット; child and ordinary lines stay blank.
                    if (PI_Bd[i].SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
                    {
                        wkOYAKO = "セット";
                    }
                    else
                    {
                        wkOYAKO = "";
                    }
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkOYAKO, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[18];
                    SpdComm.SetCellValue_Decimal(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KOUSEI_SUR, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[20];
                    SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KAZEI_RM, ref wkFlg);
                    refSpdFldInfo = ref refSpdInfo.Fld[21];
                    // Any nonzero CHECK_MK shows the box as checked.
                    wkb = PI_Bd[i].CHECK_MK == 0 ? false : true;
                    SpdComm.SetCellValue_Boolean(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkb, ref wkFlg);

                    refSpdFldInfo = ref refSpdInfo.Fld[22];
                    // The cell shows the memo with CRLF removed, and the note keeps the original
                    // text; an empty memo clears both.
                    if (PI_Bd[i].MEI_MEMO.Trim() != "")
                    {
                        wkMemoStr = PI_Bd[i].MEI_MEMO.Replace("\r\n", "");
                        SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkMemoStr, ref wkFlg);
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].MEI_MEMO;
                    }
                    else
                    {
                        SpdComm.SetCellValue_String(ref spd1_Main, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, "", ref wkFlg);
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }


                }
                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        // SPREADの行数を、クラスの明細数に合わせる
        private int SpdResizeRowCount(ref string PO_ErrMsg)
        {
            // Makes the spread row count match the shown version's line count × DanSuu. For
            // example, 5 lines need 10 rows. Returns 0, or -255 with PO_ErrMsg set.
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                int wkSpdSuu = spd1_Main.RowCount;
                int wkSetSuu;

                wkSetSuu = m_Rireki[m_nRirekiPos].Bd.Count * m_SpdInfo.DanSuu;

                // Extra rows are removed by lowering RowCount.
                if (wkSpdSuu > wkSetSuu)
                {
                    // Spread明細数 > 明細クラス数　→　Spread明細数 = 明細数
                    spd1_Main.RowCount = wkSetSuu;
                }
                else if (wkSpdSuu < wkSetSuu)
                {
                    // Spread明細数 < 明細クラス数　→　Spread明細数を増やして、Spread明細数 = 明細数
                    for (int i = wkSpdSuu; i < wkSetSuu; i = spd1_Main.RowCount)
                    {
                        // After each AddNewRow the loop variable is re-read from RowCount, so the
                        // loop ends once the sheet reaches wkSetSuu rows.
                        SpdComm2.AddNewRow(ref m_SpdInfo, ref spd1_Main, i, SpdComm2.cellBorderType.Meisai_Top, null);


                        // 背景色
                        spd1_Main.Cells[i, 0, i, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Upper;
                        // Rows i and i+1 get the upper and lower tier colours.
                        spd1_Main.Cells[i + 1, 0, i + 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Lower;

                    }
                }

                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// 見積/受注 レコード移動ボタン処理
        /// </summary>
        private void SubMoveBtnSyori(System.Windows.Forms.Button PI_Button)
        {
            // Changes m_nRirekiPos for the clicked button and redraws. A move past either end
            // beeps and returns without redrawing. Errors, including any message RefreshRireki
            // sets, are shown in finally.
            string wkErrMsg = "";
            try
            {
                switch (PI_Button.Name)
                {
                    // Matching uses when clauses because the button names are only known at run
                    // time.
                    case var btnName when btnName == btnMoveFirst.Name:
                        {
                            if (m_nRirekiPos > 0)
                                m_nRirekiPos = 0;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var btnName when btnName == btnMovePrevious.Name:
                        {
                            if (m_nRirekiPos > 0)
                                m_nRirekiPos -= 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var btnName when btnName == btnMoveNext.Name:
                        {
                            if (m_nRirekiPos < (m_Rireki.Count - 1))
                                m_nRirekiPos += 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var btnName when btnName == btnMoveLast.Name:
                        {
                            if (m_nRirekiPos < (m_Rireki.Count - 1))
                                m_nRirekiPos = m_Rireki.Count - 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }
                    default:
                        {
                            return;
                        }
                }

                // The result code is not checked; a failure still surfaces, because RefreshRireki
                // sets wkErrMsg, which finally shows.
                RefreshRireki(ref wkErrMsg);

            }
            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                wkErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            finally
            {
                if (wkErrMsg != "")
                {
                    MessageBox.Show(wkErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Text tips on the spread wrap within a width of 200.
        /// </summary>
        private void spd1_TextTipFetch(object sender, FarPoint.Win.Spread.TextTipFetchEventArgs e)
        {
            e.WrapText = true;
            e.TipWidth = 200;
        }

        #endregion

        // リンクラベルクリック処理
        private void lblFilePath_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            // Opens the path shown in lblFilePath through Process.Start. Any exception, such as a
            // missing file, is shown as a warning.
            string wkErrMsg = "";

            try
            {
                // Blank text starts nothing.
                if (lblFilePath.Text.Trim() != "")
                {
                    System.Diagnostics.Process.Start(lblFilePath.Text.Trim());
                }
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                wkErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }

            finally
            {
                if (wkErrMsg != "")
                {
                    MessageBox.Show(wkErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        #region ファンクションキー（オーバーライド）

        /// <summary>
        /// Each F-key override moves the focus handler from the old button to the new one when the
        /// button is assigned, so the help text follows whichever button the base form installs.
        /// </summary>
        public override Button btnF5
        {
            set
            {
                if (this.btnF5 != null)
                {
                    this.btnF5.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF5 = value;

                if (this.btnF5 != null)
                {
                    this.btnF5.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF5;
            }
        }

        /// <summary>
        /// F6 gets the 取消 help text from NrmCtl_GotFocus.
        /// </summary>
        public override Button btnF6
        {
            set
            {
                if (this.btnF6 != null)
                {
                    this.btnF6.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF6 = value;

                if (this.btnF6 != null)
                {
                    this.btnF6.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF6;
            }
        }

        public override Button btnF7
        {
            set
            {
                if (this.btnF7 != null)
                {
                    this.btnF7.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF7 = value;

                if (this.btnF7 != null)
                {
                    this.btnF7.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF7;
            }
        }

        public override Button btnF8
        {
            set
            {
                if (this.btnF8 != null)
                {
                    this.btnF8.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF8 = value;

                if (this.btnF8 != null)
                {
                    this.btnF8.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF8;
            }
        }

        public override Button btnF9
        {
            set
            {
                if (this.btnF9 != null)
                {
                    this.btnF9.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF9 = value;
                if (this.btnF9 != null)
                {
                    this.btnF9.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF9;
            }
        }
        #endregion
        #endregion
    }
}
