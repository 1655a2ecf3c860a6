/*
 * Shows one sales slip and its saved versions, read-only. The versions come from the header and
 * detail log tables plus the current tables, and the user can step through them. There are two
 * entry paths. In the key path the user types or picks a slip number, which sets m_nDataNo;
 * ErrCheck_1 then loads every logged version and then the current row into m_Rireki, and
 * RefreshRireki draws the entry at m_nRirekiPos. In the quick path a data number comes in as a
 * launch parameter, and ErrCheck_QuickDsp and SubModeQuickDsp show only m_Rireki[0]. Each header
 * reader fills the header's Bd list through a detail reader, which also works out the totals,
 * gross profit and grand total. The readers append to m_Rireki, so HensuuClear_On_DataInput must
 * run before each load, and SubChangeMode decides which panels and keys are live.
 */
using System;
using System.Text;
using Microsoft.VisualBasic;
using System.Data;
using GrapeCity.Win.Editors;
using FarPoint.Win.Spread;
using System.Diagnostics;

namespace MiteRio
{
	public partial class FRM_DR11_001 : FRM_COM01_001
	{
		/// <summary>
		/// Reads the detail rows of one logged header version into P_OneHd.Bd and adds the
		/// version's totals onto P_OneHd, which is passed by ref. The caller's header struct is
		/// changed in place. It returns 0 on success, M00_EndCode.NF_END when the adapter reports
		/// Inv, and -255 with PO_ErrMsg set on a database failure or an exception.
		/// </summary>
		private int Read_DR12_URI_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			// -255 is the failure code that every early exit returns unless it is replaced by
			// NF_END or by 0.
			int functionReturnValue = -255;
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			DataSet ds = null;
			typBd OneBd = new typBd();

			try {
				PO_ErrMsg = "";
				{
					// Single quotes are doubled so that each value stays inside its quoted SQL
					// string literal when it is concatenated in below.
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");
					string mntYmd = (P_OneHd.MNT_YMD ?? "").Replace("'", "''");
					string hdKaiCd = (P_OneHd.KAISYA_CD ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UBL.*, ");
					// A detail with no matching order line gets JLINE_NO 0, and SetToStructBd can
					// then read it as an int without meeting DBNull.
					sb.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
					sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
					sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
					// A product kind with no master row gets category 0 (Hanbai) and is totalled
					// under Hanbai_Sum.
					sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + (int)FKDef.genmHinSyuBnr.Hanbai + ") AS HIN_SYU_BNR, ");
					sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
					// A product with no master row weighs 0 per unit, so it adds nothing to
					// Jur_Sum.
					sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ");
					sb.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM ");
					sb.AppendLine("FROM ");
					sb.AppendLine(" DR12_URI_BD_LOG AS UBL ");
					sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
					sb.AppendLine("   JB.JDATA_NO = UBL.JDATA_NO AND ");
					sb.AppendLine("   JB.JMEI_SEQ = UBL.JMEI_SEQ AND ");
					// The master lookups are filtered by the logged-in company code (kaiCd), while
					// the detail rows themselves are filtered further down by the header's own
					// KAISYA_CD (hdKaiCd).
					sb.AppendLine("   JB.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
					sb.AppendLine("   DK.DENKU_CD = UBL.DENKU_CD AND ");
					sb.AppendLine("   DK.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
					sb.AppendLine("   SK.SOUKO_CD = UBL.SOUKO_CD AND ");
					sb.AppendLine("   SK.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
					sb.AppendLine("   HS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ");
					sb.AppendLine("   HS.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
					sb.AppendLine("   SR.SIRSK_CD = UBL.SIRSK_CD AND ");
					sb.AppendLine("   SR.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
					sb.AppendLine("   HN.HIN_CD = UBL.HIN_CD AND ");
					sb.AppendLine("   HN.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ");
					// The tax-class lookup joins on the code alone, with no company condition.
					sb.AppendLine("   KZ.KAZEI = UBL.KAZEI_CD ");
					sb.AppendLine("WHERE ");
					// DATA_NO together with MNT_YMD picks the details of this one logged version,
					// so several versions of the same slip never mix. MNT_YMD is the "yyyy/MM/dd
					// HH:mm:ss" text that SetToStructHd built from the header row.
					sb.AppendLine(" UBL.DATA_NO = " + P_OneHd.DATA_NO + " AND ");
					sb.AppendLine(" UBL.MNT_YMD = '" + mntYmd + "' AND ");
					sb.AppendLine(" UBL.KAISYA_CD = '" + hdKaiCd + "' ");
					sb.AppendLine("ORDER BY ");
					// Ordering by LINE_NO keeps Bd, and so the spread rows, in line order.
					sb.AppendLine(" UBL.LINE_NO ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					// The position of the case labels does not matter in C#. Inv returns NF_END
					// with no message; any other result that is not Ok sets the message and
					// returns -255; only Ok reaches the loop.
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = M00_EndCode.NF_END;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上履歴データボディの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					// Each row goes down exactly one of three branches: bulk-total header, tax
					// line at or above gunyTAX_LAST_LINE_NO, or ordinary line. Only the first and
					// third branches add the row to Bd.
					for (int i = 0; i <= ds.Tables[0].Rows.Count - 1; i++) {
						// For the header DEN_NO 999999999, every row is kept whatever its LINE_NO,
						// and only IKKATUZEI is added into GokeiKin. No other sum moves, and the
						// header-level step after the loop is skipped.
						if (P_OneHd.DEN_NO == 999999999) {
							DataRow row = ds.Tables[0].Rows[i];
							// typBd is a struct, so Bd.Add stores a copy. Reusing OneBd on the
							// next row does not change rows already in the list.
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.GokeiKin = P_OneHd.GokeiKin + OneBd.IKKATUZEI;
							P_OneHd.Bd.Add(OneBd);

						} else if (Convert.ToInt32(ds.Tables[0].Rows[i]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO) {
							//「TAX_ROW_***」は表示データ外
							P_OneHd.IKKATUZEI_Sum += Convert.ToDecimal(ds.Tables[0].Rows[i]["IKKATUZEI"]);

						} else {
							// Ordinary detail line: its amounts go into the running sums, its
							// weight into Jur_Sum and its amount into one of three category
							// totals, and then the line is kept for display.
							DataRow row = ds.Tables[0].Rows[i];
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF;
							P_OneHd.ZEI_Sum += OneBd.ZEI;
							P_OneHd.KIN_Sum += OneBd.KIN;
							P_OneHd.GENKA_Sum += OneBd.GENKA;
							// The six codes listed first add no weight. The three codes after them
							// subtract weight, and any other code adds Hin_TANI_JUR × SUR.
							switch (OneBd.DENKU_CD) {
								case "512":
								case "513":
								case "522":
								case "523":
								case "532":
								case "533":
									//商品定数・ｺ-ﾙﾄﾞ在庫・返品は集計しない
									break;
								case "511":
								case "521":
								case "531":
									//入荷は総重量が-になるため計算前に-を付ける
									P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + (OneBd.Hin_TANI_JUR * (-1 * OneBd.SUR));
									break;
								default:
									// Example: Hin_TANI_JUR 2.5 and SUR 4 add 10 to Jur_Sum. This
									// branch of the log reader is the only one that negates for
									// 511, 521 and 531; Read_D12_URI_BD sends those codes here.
									P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + (OneBd.Hin_TANI_JUR * OneBd.SUR);
									break;
							}

							// Each line's KIN goes into exactly one of Rental_Sum, Hanbai_Sum or
							// Other_Sum. A product kind with no master row counts under Hanbai
							// because of the ISNULL default in the query.
							switch (OneBd.HIN_SYU_BNR) {
								case FKDef.genmHinSyuBnr.Rent_Ikkatu:
									P_OneHd.Rental_Sum += OneBd.KIN;
									break;
								case FKDef.genmHinSyuBnr.Hanbai:
									P_OneHd.Hanbai_Sum += OneBd.KIN;
									break;
								default:
									P_OneHd.Other_Sum += OneBd.KIN;
									break;
							}
							P_OneHd.Bd.Add(OneBd);
						}
					}

					// The header-level figures below are worked out once, after every line has
					// been summed.
					if (P_OneHd.DEN_NO != 999999999) {
						// Only the three listed tax flags show the summed line tax as the slip
						// tax; every other flag shows 0.
						switch (P_OneHd.TAX_PROC_FL) {
							case FKDef.genmTaxProcFl.DenMeisaiSoto:
							case FKDef.genmTaxProcFl.DenMeisaiUti:
							case FKDef.genmTaxProcFl.DenSoto:
								P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
								break;
							default:
								P_OneHd.ZEI_Denpyo = 0;
								break;
						}
						// Example: KIN_Sum 10,000 and GENKA_Sum 7,000 give ArariGak 3,000.
						P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
						// A slip with zero sales amount gets a 0% rate and never divides by zero.
						// Negative KIN_Sum still divides.
						if (P_OneHd.KIN_Sum == 0) {
							P_OneHd.ArariRit = 0;
						} else {
							// Example: ArariGak 3,000 over KIN_Sum 10,000 gives 3,000 × 100 /
							// 10,000 = 30, and the result is rounded to 0 decimal places in UpDown
							// mode before it is converted to int.
							P_OneHd.ArariRit = Convert.ToInt32(Com07.COM07_RoundDecimal(((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));
						}

						// Only the two external-tax flags add ZEI_Denpyo to the total. Example:
						// KIN_Sum 10,000 plus ZEI_Denpyo 1,000 gives GokeiKin 11,000. DenMeisaiUti
						// shows the tax but keeps GokeiKin at KIN_Sum.
						switch (P_OneHd.TAX_PROC_FL) {
							case FKDef.genmTaxProcFl.DenMeisaiSoto:
							case FKDef.genmTaxProcFl.DenSoto:
								P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
								break;
							default:
								P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
								break;
						}

					}

					functionReturnValue = 0;
					return functionReturnValue;
				}
			} catch (Exception ex) {
				// Frame 0 is this method, so the message names the class and method where the
				// exception was caught.
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			} finally {
				// The DataSet is disposed on every path, including the early returns inside the
				// switch.
				if (ds != null) ds.Dispose();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Loads the current header row for PI_DataNo and its current details, then appends that
		/// one version to the end of m_Rireki. It returns 0, NF_END when the adapter reports Inv,
		/// or -255 with PO_ErrMsg set. If the detail read fails, nothing is appended.
		/// </summary>
		private int Read_D11_URI_HD(int PI_DataNo, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;

			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			DataSet ds = null;
			typHd OneHd = new typHd();

			try {
				PO_ErrMsg = "";
				{
					// The header company here is the logged-in company, so the master joins and
					// the WHERE clause use the same code.
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UH.*, ");
					sb.AppendLine(" 0 AS LOG_FL, ");    //上書き保存用にﾛｸﾞﾌﾗｸﾞ追加
					sb.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
					sb.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
					sb.AppendLine(" ISNULL(M70.SIHARAI_NM, '') AS SIHARAI_NM, ");
					sb.AppendLine(" ISNULL(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ");
					sb.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ");
					sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
					sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
					sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
					sb.AppendLine("FROM ");
					sb.AppendLine(" D11_URI_HD AS UH ");
					sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
					// M37_HAIHEN is joined twice with different HAIHEN_FL values, so delivery and
					// return codes that share a HAIHEN_CD still resolve to their own names.
					sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + (int)FKDef.genmHaihenFl.UriHaitatu + " AND ");
					sb.AppendLine("   HAIHEN_1.HAIHEN_CD = UH.HAIT_KBN AND ");
					sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
					sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + (int)FKDef.genmHaihenFl.UriHenkyaku + " AND ");
					sb.AppendLine("   HAIHEN_2.HAIHEN_CD = UH.HENK_KBN AND ");
					sb.AppendLine("   HAIHEN_2.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON ");
					sb.AppendLine("   M70.SIHARAI_CD = UH.SIHARAI_CD AND ");
					sb.AppendLine("   M70.KAISYA_CD = '" + kaiCd + "' ");
					sb.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON ");
					sb.AppendLine("   M71.MOKUTEKI_CD = UH.MOKUTEKI_CD AND ");
					sb.AppendLine("   M71.KAISYA_CD = '" + kaiCd + "' ");
					sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
					sb.AppendLine("   TI.TIKU_CD = UH.TIKU_CD AND ");
					sb.AppendLine("   TI.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
					sb.AppendLine("   TN.TAN_CD = UH.TAN_CD AND ");
					sb.AppendLine("   TN.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
					sb.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ");
					sb.AppendLine("   JG.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
					sb.AppendLine("   TN2.TAN_CD = UH.INPMAN AND ");
					sb.AppendLine("   TN2.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine("WHERE ");
					// No MNT_YMD filter is used here: the current table holds one header per data
					// number and company, and only the first row returned is read.
					sb.AppendLine(" UH.DATA_NO = " + PI_DataNo + " AND ");
					sb.AppendLine(" UH.KAISYA_CD = '" + kaiCd + "' ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = M00_EndCode.NF_END;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上データヘッダの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					// Only the first row is turned into a header. SetToStructHd gives it a fresh
					// empty Bd list.
					DataRow row = ds.Tables[0].Rows[0];
					SetToStructHd(ref row, ref OneHd);
					// The detail reader fills OneHd by ref, both its Bd list and all its sums,
					// before the struct is copied into m_Rireki.
					if (Read_D12_URI_BD(ref OneHd, ref PO_ErrMsg) < 0)
						return functionReturnValue;

					// Because it is called after Read_DR11_URI_HD_LOG in ErrCheck_1, the current
					// version lands after every logged version.
					this.m_Rireki.Add(OneHd);
					functionReturnValue = 0;
					return functionReturnValue;
				}
			} catch (Exception ex) {
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			} finally {
				if (ds != null)
					ds.Dispose();

			}

			return functionReturnValue;
		}

		/// <summary>
		/// 売上ﾃﾞｰﾀﾎﾞﾃﾞｨ情報を読み込む
		/// </summary>
		/// <param name="P_OneHd">売上ﾃﾞｰﾀﾍｯﾀﾞｰ情報</param>
		/// <param name="PO_ErrMsg">ｴﾗｰ時ｴﾗｰﾒｯｾｰｼﾞ</param>
		/// <returns>0～:正常終了    0未満:ErrCode</returns>
		private int Read_D12_URI_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			// Works like Read_DR12_URI_BD_LOG, but on the current detail table. The WHERE clause
			// has no MNT_YMD, and the weight switch has no negating branch. It returns 0, NF_END
			// or -255 on the same terms.
			int functionReturnValue = -255;
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			DataSet ds = null;
			typBd OneBd = new typBd();

			try {
				PO_ErrMsg = "";
				{
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");
					// The detail rows are filtered by the header's stored company code, not by the
					// login code.
					string hdKaiCd = (P_OneHd.KAISYA_CD ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UB.*, ");
					sb.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
					sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
					sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + (int)FKDef.genmHinSyuBnr.Hanbai + ") AS HIN_SYU_BNR, ");
					sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
					sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ");
					sb.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM ");
					sb.AppendLine("FROM ");
					sb.AppendLine(" D12_URI_BD AS UB ");
					sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
					sb.AppendLine("   JB.JDATA_NO = UB.JDATA_NO AND ");
					sb.AppendLine("   JB.JMEI_SEQ = UB.JMEI_SEQ AND ");
					sb.AppendLine("   JB.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
					sb.AppendLine("   DK.DENKU_CD = UB.DENKU_CD AND ");
					sb.AppendLine("   DK.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
					sb.AppendLine("   SK.SOUKO_CD = UB.SOUKO_CD AND ");
					sb.AppendLine("   SK.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
					sb.AppendLine("   HS.HIN_SYU_CD = UB.HIN_SYU_CD AND ");
					sb.AppendLine("   HS.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
					sb.AppendLine("   SR.SIRSK_CD = UB.SIRSK_CD AND ");
					sb.AppendLine("   SR.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
					sb.AppendLine("   HN.HIN_CD = UB.HIN_CD AND ");
					sb.AppendLine("   HN.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ");
					sb.AppendLine("   KZ.KAZEI = UB.KAZEI_CD ");
					sb.AppendLine("WHERE ");
					// Current details are keyed only by data number and company, because the
					// current table holds one version.
					sb.AppendLine(" UB.DATA_NO = " + P_OneHd.DATA_NO + " AND ");
					sb.AppendLine(" UB.KAISYA_CD = '" + hdKaiCd + "' ");
					sb.AppendLine("ORDER BY ");
					sb.AppendLine(" UB.LINE_NO ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = M00_EndCode.NF_END;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上データボディの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					// Same three-way split as in the log reader: bulk-total header, tax line at or
					// above gunyTAX_LAST_LINE_NO (summed into IKKATUZEI_Sum only, never
					// displayed), or ordinary line.
					for (int i = 0; i <= ds.Tables[0].Rows.Count - 1; i++) {
						if (P_OneHd.DEN_NO == 999999999) {
							//［一括合計行］（999999999）の場合
							DataRow row = ds.Tables[0].Rows[i];
							// SetToStructBd replaces OneBd completely, and Add copies the struct,
							// so the earlier entries in Bd stay as they were.
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.GokeiKin = P_OneHd.GokeiKin + OneBd.IKKATUZEI;
							P_OneHd.Bd.Add(OneBd);
						} else if (Convert.ToInt32(ds.Tables[0].Rows[i]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO) {
							//「TAX_ROW」は表示データ外
							P_OneHd.IKKATUZEI_Sum += Convert.ToDecimal(ds.Tables[0].Rows[i]["IKKATUZEI"]);
						} else {
							DataRow row = ds.Tables[0].Rows[i];
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF;
							P_OneHd.ZEI_Sum += OneBd.ZEI;
							P_OneHd.KIN_Sum += OneBd.KIN;
							P_OneHd.GENKA_Sum += OneBd.GENKA;

							// Here 511, 521 and 531 fall to the default and add positive weight.
							// Example: Hin_TANI_JUR 2.5 and SUR 4 add 10.
							switch (OneBd.DENKU_CD) {
								case "512":
								case "513":
								case "522":
								case "523":
								case "532":
								case "533":
									//商品定数・ｺ-ﾙﾄﾞ在庫・返品は集計しない
									break;
								default:
									P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + (OneBd.Hin_TANI_JUR * OneBd.SUR);
									break;
							}

							// The category totals use only KIN, not tax, so their sum equals
							// KIN_Sum.
							switch (OneBd.HIN_SYU_BNR) {
								case FKDef.genmHinSyuBnr.Rent_Ikkatu:
									P_OneHd.Rental_Sum += OneBd.KIN;
									break;
								case FKDef.genmHinSyuBnr.Hanbai:
									P_OneHd.Hanbai_Sum += OneBd.KIN;
									break;
								default:
									P_OneHd.Other_Sum += OneBd.KIN;
									break;
							}
							P_OneHd.Bd.Add(OneBd);
						}
					}

					//一括合計行のときは、計算しない
					if (P_OneHd.DEN_NO != 999999999) {
						switch (P_OneHd.TAX_PROC_FL) {
							case FKDef.genmTaxProcFl.DenMeisaiSoto:
							case FKDef.genmTaxProcFl.DenMeisaiUti:
							case FKDef.genmTaxProcFl.DenSoto:
								P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
								break;
							default:
								P_OneHd.ZEI_Denpyo = 0;
								break;
						}
						P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum;
						if (P_OneHd.KIN_Sum == 0) {
							P_OneHd.ArariRit = 0;
						} else {
							// Example: KIN_Sum 3,000 and GENKA_Sum 1,000 give ArariGak 2,000;
							// 2,000 × 100 / 3,000 = 66.66…, which is rounded to 0 places by
							// COM07_RoundDecimal and then converted to int.
							P_OneHd.ArariRit = Convert.ToInt32(Com07.COM07_RoundDecimal(((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));
						}

						switch (P_OneHd.TAX_PROC_FL) {
							case FKDef.genmTaxProcFl.DenMeisaiSoto:
							case FKDef.genmTaxProcFl.DenSoto:
								// The grand total includes tax only for the two external-tax
								// flags. For DenSoto with KIN_Sum 5,000 and ZEI_Sum 500 it is
								// 5,500.
								P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo;
								break;
							default:
								P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
								break;
						}

					}

					functionReturnValue = 0;
					return functionReturnValue;
				}
			} catch (Exception ex) {
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			} finally {
				if (ds != null) ds.Dispose();

			}

			return functionReturnValue;
		}
			// ---- the rest of the screen (fields, start, keys, display), written for the pieces above ----

		private const string C_MSG_TITLE = "売上参照";

		/// <summary>画面のモード</summary>
		private enum MyMode { InitErr, KeyInp, RirekiDsp, QuickDsp }

		/// <summary>明細スプレッドの項目</summary>
		private enum m_enm_spd1_Main
		{
			/// <summary>
			/// The member order is the field index. SetSpdInfo's position table and the value array
			/// in SetSpdFromList are both read by this index, so all three must stay in step.
			/// </summary>
			JDATA_NO, JLINE_NO, DENKU_RM, HIN_CD, HIN_NM1, KIKAKU, SOUKO_RM, SUR, HIN_SYU_RM, TANI_NM,
			MEI_END_YMD, GENTANKA, TANKA, GENKA, KIN, BIKOU, BIKOU2, SIRSK_RM, SET_OYAKO, KOUSEI_SUR,
			KIKAN, KAZEI_RM, CHECK_MK
		}

		/// <summary>売上ヘッダ（1 版）と、その明細・集計</summary>
		public struct typHd
		{
			/// <summary>
			/// One version of a sales header: database fields copied by SetToStructHd, followed by
			/// totals that only the detail readers fill in. CompareDataList relies on struct
			/// equality over these fields, so adding a field changes what counts as "the same
			/// version".
			/// </summary>
			public string KAISYA_CD; public int DATA_NO; public string SETL_YMD; public string MON_SIMYMD;
			public string DEN_YMD; public string SIYO_NITTEI; public string START_YMD; public string KIKAN_END_YMD;
			public string HAIT_YMD; public string HAIT_TIME; public string HAIT_KBN; public string HAIT_KBN_NM; public string HAIT_JOKEN;
			public string END_YMD; public string HENK_TIME; public string HENK_KBN; public string HENK_KBN_NM; public string HENK_JOKEN;
			public string KIKAN; public string TIKU_CD; public string TIKU_NM; public int DEN_NO; public string SEQSK_CD;
			public string TOKSK_CD; public string TOKSK_NM1; public string TOKSK_NM2; public string GOTANTOU;
			public FKDef.genmSimeType SIME_TYPE; public FKDef.genmGenKakeFl GENKAKE_FL; public FKDef.genmTaxProcFl TAX_PROC_FL;
			public int JDATA_NO; public string JYU_NO; public string TOKSK_TNO; public string TAN_CD; public string TAN_RM;
			public string JIGYOU_CD; public string JIGYOU_RM; public string KENMEI; public string NOUNYU_CD; public string NOUNYU_NM1;
			public string NOUNYU_NM2; public string POST_NO; public string ADR1; public string ADR2; public string TELNO;
			public string SIME_YMD; public string KAISYU_YMD; public int KEIJO_FL; public string TEKI_CD; public string TEKI_NM1;
			public string TEKI_NM2; public string MEMO; public string TORIHIKI_HOU; public string SIHARAI_NM; public string MOKUTEKI_NM;
			public FKDef.genmSyukkaKenpinFl SYUKKA_KENPIN_FL; public int IMPORT_FL;
			public FKDef.genmLogKbn LOG_FL; public string MNT_PG_ID; public string MNT_PC_NM; public string MNT_YMD;
			public string INPMAN; public string INPMAN_RM; public int CNTER;
			/// <summary>
			/// These totals start at zero in SetToStructHd's new struct and are only added to by
			/// Read_D12_URI_BD or Read_DR12_URI_BD_LOG.
			/// </summary>
			public decimal ZEIOFF_Sum; public decimal ZEI_Sum; public decimal KIN_Sum; public decimal GENKA_Sum; public decimal IKKATUZEI_Sum;
			public decimal Jur_Sum; public decimal Rental_Sum; public decimal Hanbai_Sum; public decimal Other_Sum;
			public decimal ZEI_Denpyo; public decimal ArariGak; public int ArariRit; public decimal GokeiKin;
			/// <summary>
			/// The list is a reference, so copies of a typHd share one Bd list. SetToStructHd gives
			/// each header a new list so that versions do not share details.
			/// </summary>
			public System.Collections.Generic.List<typBd> Bd;
		}

		/// <summary>売上明細 1 行</summary>
		public struct typBd
		{
			/// <summary>
			/// One detail line. Every field comes from the detail query, including the joined names
			/// and the product's unit weight.
			/// </summary>
			public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public int JDATA_NO; public string JYU_NO; public int JLINE_NO;
			public string SOUKO_CD; public string SOUKO_RM; public string HIN_CD; public string HIN_NM1; public string KIKAKU;
			public string HIN_SYU_CD; public string HIN_SYU_RM; public FKDef.genmHinSyuBnr HIN_SYU_BNR; public decimal KOUSEI_SUR;
			public FKDef.genmSetOyakoFl SET_OYAKO_FL; public string KAZEI_CD; public string KAZEI_RM; public decimal SUR; public string TANI_NM;
			public decimal TANKA; public decimal KIN; public decimal ZEIOFF; public decimal ZEI; public decimal IKKATUZEI;
			public decimal GENTANKA; public decimal GENKA; public string MEI_END_YMD; public string KIKAN; public string BIKOU; public string BIKOU2;
			/// <summary>
			/// Unit weight from the product master, 0 when the product is missing. It is multiplied
			/// by SUR for Jur_Sum.
			/// </summary>
			public string SIRSK_CD; public string SIRSK_RM; public int CHECK_MK; public decimal Hin_TANI_JUR;
		}

		/// <summary>
		/// Last mode set by SubChangeMode. SubModeInit reads it so that F6 acts only in history
		/// display.
		/// </summary>
		private MyMode m_Mode;
		/// <summary>
		/// True when the last picker call returned a selection. F6 then reopens the picker
		/// automatically.
		/// </summary>
		private bool m_bAutoDenpyoBox = false;
		/// <summary>
		/// Data number chosen through the picker, the validated slip number or the launch
		/// parameter. It is 0 when the typed number had no match.
		/// </summary>
		private int m_nDataNo = 0;
		/// <summary>
		/// Window handle of the calling screen, taken from the launch parameters. When it is
		/// non-zero the form brings that window to the top on closing.
		/// </summary>
		private int m_Yobidasimoto_Handle = 0;
		/// <summary>
		/// Loaded versions, oldest logged first and the current row last in the key path. The
		/// readers only append, so it must be cleared before each load.
		/// </summary>
		private System.Collections.Generic.List<typHd> m_Rireki = new System.Collections.Generic.List<typHd>();
		/// <summary>
		/// Index into m_Rireki of the version on screen. The move buttons keep it between 0 and
		/// Count - 1.
		/// </summary>
		private int m_nRirekiPos;
		/// <summary>
		/// Field layout of the two-tier detail spread, built once by SetSpdInfo in the constructor.
		/// </summary>
		private SpdComm2.gtypSpdInfo m_SpdInfo;
		/// <summary>
		/// Customer reader used by ErrCheck_1 and ErrCheck_QuickDsp. Its myData is copied into
		/// m_Toksk on a hit.
		/// </summary>
		private CLS_M32_Toksk m_clsToksk = new CLS_M32_Toksk(ref FK01.gcnnMain);
		private CLS_M32_Toksk.gtypToksk m_Toksk;
		/// <summary>
		/// Bold and plain versions of the move-button font, built in Load. RefreshRireki swaps them
		/// to show which directions have more versions.
		/// </summary>
		private System.Drawing.Font m_fntBold;
		private System.Drawing.Font m_fntUnBold;
		/// <summary>
		/// Background colours for the upper and lower row of each two-row detail in the spread.
		/// </summary>
		private System.Drawing.Color m_SpdRowBakcColor_Upper = FK01.gcolorLightBlue;
		private System.Drawing.Color m_SpdRowBakcColor_Lower = System.Drawing.Color.White;

		/// <summary>
		/// Wires up the events after the designer setup. If any step throws, the message is shown
		/// and DialogResult is set to Abort.
		/// </summary>
		public FRM_DR11_001()
		{
			InitializeComponent();
			string ErMsg = "";
			try {
				Text = lblFrmTitle.Text;
				lblSetumei.Text = "";
				// The spread layout must exist before any detail is drawn, because SetSpdFromList
				// reads Fld[] for cell positions.
				SetSpdInfo();
				Load += FRM_DR11_001_Load;
				EnabledChanged += FRM_DR11_001_EnabledChanged;
				KeyDown += FRM_DR11_001_KeyDown;
				FormClosing += FRM_DR11_001_FormClosing;
				txtDenNo.KeyDown += txtDenNo_KeyDown;
				txtDenNo.Validating += txtDenNo_Validating;
				// Opening the slip-number drop-down is cancelled and sent to the F4 handler
				// instead, so the picker screen opens.
				txtDenNo.DropDownOpening += (s, e) => { e.Cancel = true; txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4)); };
				foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
					b.Click += (s, e) => SubMoveBtnSyori((Button)s);
				btnMemo.Click += btnMemo_Click;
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
		/// Registers the screen as active, builds the fonts, then chooses the quick or the key path
		/// from the launch parameters. If anything fails before the end, the finally block switches
		/// to InitErr.
		/// </summary>
		private void FRM_DR11_001_Load(object sender, EventArgs e)
		{
			string strErrMsg = "";
			bool bInitComplete = false;
			try {
				// If the active-program update fails, this early return leaves bInitComplete
				// false, so the screen goes to InitErr and shows the returned message.
				if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
				// The fonts are derived from the button's own font, so only the Bold style bit
				// differs between them.
				m_fntBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | System.Drawing.FontStyle.Bold);
				m_fntUnBold = new System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~System.Drawing.FontStyle.Bold);
				spd1_Main.RowCount = 0;
				lblNotice.Visible = false;
				// 起動引数: 呼出元ハンドル、データNo（あればクイック表示）
				if (FK01.gstrAddParam.Length >= 2 && Information.IsNumeric(FK01.gstrAddParam[1]))
					m_Yobidasimoto_Handle = Convert.ToInt32(FK01.gstrAddParam[1]);
				// Parameter [2], when numeric, is a data number and starts the quick one-version
				// display. Without it the screen waits for a slip number.
				if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2])) {
					SubModeQuickDsp(Convert.ToInt32(FK01.gstrAddParam[2]));
					// The operation log is written after the quick display, so it records the slip
					// number and customer code that were put on screen.
					FK01.FK01_WriteOpeLog("表示", "売上No: " + txtDenNo.Text + ",  得意先コード: " + lblTokskCd.Text);
				} else {
					SubModeKeyInp();
				}
				bInitComplete = true;
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				// Any path that did not reach the end of the try block disables and hides the
				// whole screen.
				if (!bInitComplete) SubChangeMode(MyMode.InitErr);
				if (strErrMsg != "") {
					// Show first, so the warning has a visible owner during Load.
					Show();
					MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		/// <summary>
		/// Disabling the form during loads shows a wait cursor and starts the progress animation;
		/// enabling stops both.
		/// </summary>
		private void FRM_DR11_001_EnabledChanged(object sender, EventArgs e)
		{
			if (Enabled) { Cursor = Cursors.Default; Ani_ProgressRev1.EndDsp(); }
			else { Cursor = Cursors.WaitCursor; Ani_ProgressRev1.StartDsp(); }
		}

		/// <summary>
		/// Ctrl with an arrow key acts like the matching move button.
		/// </summary>
		private void FRM_DR11_001_KeyDown(object sender, KeyEventArgs e)
		{
			// Ctrl+↑←→↓ は |< < > >| と同じ
			Button b = null;
			switch (e.KeyCode) {
				case Keys.Up: b = btnMoveFirst; break;
				case Keys.Left: b = btnMovePrevious; break;
				case Keys.Right: b = btnMoveNext; break;
				case Keys.Down: b = btnMoveLast; break;
			}
			// Button.Enabled is false while its parent panel is disabled, so the shortcut works
			// only in history display mode.
			if (b != null && e.Control && b.Enabled) {
				e.Handled = true;
				b.Focus();
				SubMoveBtnSyori(b);
			}
		}

		/// <summary>
		/// Logs the close, ends the reference screen and brings the caller's window back to the
		/// top. Any exception is swallowed so that closing is never blocked.
		/// </summary>
		private void FRM_DR11_001_FormClosing(object sender, FormClosingEventArgs e)
		{
			try {
				FK01.FK01_WriteOpeLog("終了", "");
				FK03Uri.EndSansyo();
				string msg = "";
				IntPtr hw = (IntPtr)m_Yobidasimoto_Handle;
				if (m_Yobidasimoto_Handle != 0) FK01.FK01_FncToTopGamenEx(ref hw, ref msg);
			} catch (Exception) {
			}
		}

		/// <summary>
		/// F4 or Space opens the picker and displays on a pick. Return validates the typed number,
		/// opens the picker if the box is empty, and displays if a number is then present.
		/// </summary>
		private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
		{
			var lst = new System.Collections.Generic.List<FK03Uri.gtypFK03Uri>();
			switch (e.KeyCode) {
				case Keys.F4:
				case Keys.Space:
					// The key is left unhandled when the box is read-only.
					if (txtDenNo.ReadOnly) return;
					e.Handled = true;
					if (ShowSansyo(lst)) SubModeRirekiDsp();
					break;
				case Keys.Return:
					e.Handled = true;
					// A null CancelEventArgs is accepted because txtDenNo_Validating never uses
					// its argument.
					txtDenNo_Validating(sender, null);
					if (txtDenNo.Text.Trim() == "") ShowSansyo(lst);
					// This check runs after the picker, so a number picked there goes straight to
					// display. If the user cancels with the box empty, nothing is shown.
					if (txtDenNo.Text.Trim() != "") SubModeRirekiDsp();
					break;
			}
		}

		/// <summary>売上伝票の参照画面（FK03Uri）で選んだ伝票を入れる。選べば True</summary>
		private bool ShowSansyo(System.Collections.Generic.List<FK03Uri.gtypFK03Uri> lst)
		{
			// Opens the sales-slip picker with every recording flag, log data included. On a pick
			// it fills the box and m_nDataNo from the first result. It returns true only when the
			// picker returned 0.
			Form owner = this;
			int nRtn = FK03Uri.ShowSansyo(ref owner, ref lst, FK03Uri.genmFK03InitialCond_KeijoFl.Any, false, false, FK03Uri.genmFK03UriInitialCond_LogData.Include);
			string msg = "";
			IntPtr h = Handle;
			// The picker is a separate window, so this form is brought back to the top after it
			// closes.
			FK01.FK01_FncToTopGamen(ref h, ref msg);
			// Records whether this pick succeeded, so that F6 can reopen the picker only after a
			// successful pick.
			m_bAutoDenpyoBox = nRtn == 0;
			if (nRtn != 0) return false;
			txtDenNo.Text = lst[0].DEN_NO.ToString();
			// The text was set by code, so Modified is cleared and Validating does not look the
			// number up again.
			txtDenNo.Modified = false;
			m_nDataNo = lst[0].DATA_NO;
			return true;
		}

		/// <summary>
		/// Looks up the typed slip number, with log data, and sets m_nDataNo. On a miss it sets 0.
		/// It runs only when the user changed the text.
		/// </summary>
		private void txtDenNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (!txtDenNo.Modified) return;
			string strErrMsg = "";
			var lst = new System.Collections.Generic.List<FK03Uri.gtypFK03Uri>();
			int nRtn = M00_EndCode.NF_END;
			// Empty or non-numeric input is never looked up; it is treated as not found.
			if (txtDenNo.Text != "" && Information.IsNumeric(txtDenNo.Text))
				nRtn = FK03Uri.GetDenpyoLstWithLog(Convert.ToInt32(txtDenNo.Text), ref lst, ref strErrMsg);
			// A hit shows the normalised number and sets the data number of the first match.
			if (nRtn == 0) {
				// 同じ伝票Noが複数あれば最初のもの
				txtDenNo.Text = lst[0].DEN_NO.ToString();
				m_nDataNo = lst[0].DATA_NO;
			} else {
				// 該当なしの伝票Noは残し、表示時の入力チェックで知らせる
				if (txtDenNo.Text == "") txtDenNo.Text = "";
				m_nDataNo = 0;
				// A plain not-found is silent here. Any other failure shows the reader's message.
				if (nRtn != M00_EndCode.NF_END) MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
			// Clearing Modified stops the same text from being looked up again on the next
			// validation.
			txtDenNo.Modified = false;
		}

		private void btnMemo_Click(object sender, EventArgs e)
		{
			// The memo dialog is modal and disposed on return. RefreshRireki and SubModeQuickDsp
			// put the memo into MDL_Main.g_sMemo before it opens.
			using (var f = new FRM_DR11_002()) f.ShowDialog(this);
		}

		// F6: 初期表示に戻る
		protected override void SubF6Syori() { SubModeInit(); }

		/// <summary>
		/// Applies one mode to the panels and the F6 key. InitErr hides everything; KeyInp shows
		/// only the key area with the slip box enabled; RirekiDsp shows everything including the
		/// history navigation; QuickDsp shows header and details but no navigation and no slip
		/// entry.
		/// </summary>
		private void SubChangeMode(MyMode PI_Mode)
		{
			m_Mode = PI_Mode;
			bool err = PI_Mode == MyMode.InitErr;
			bool key = PI_Mode == MyMode.KeyInp;
			bool dsp = PI_Mode == MyMode.RirekiDsp || PI_Mode == MyMode.QuickDsp;
			// The key group stays visible in every mode except InitErr.
			grpKey.Enabled = grpKey.Visible = !err;
			// 伝票Noは入力モードでだけ入力できる
			txtDenNo.Enabled = key;
			grpHd.Enabled = grpHd.Visible = dsp;
			grpBd.Enabled = grpBd.Visible = dsp;
			pnlRireki.Enabled = pnlRireki.Visible = PI_Mode == MyMode.RirekiDsp;
			lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
			// F6 is usable only in history display, which matches the mode check in SubModeInit.
			SyoriBtnChg(SyoriBtnIdxCom.F6, PI_Mode == MyMode.RirekiDsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
			// Entering key mode clears the loaded versions and the spread, then empties the value
			// labels.
			if (key) {
				HensuuClear_On_DataInput();
				lblNotice.Visible = false;
				lblImport.Visible = false;
				// 表示欄（見出し以外のラベル）を空に
				ClearLabels(grpKey, grpHd, pnlBd_Total, pnlRireki);
			}
		}

		/// <summary>
		/// Recursively blanks the text of value labels, walking into nested containers. Labels
		/// qualify only if their name starts with "lbl" and does not end in _Title or _Sama;
		/// lblNotice and lblImport are also left alone.
		/// </summary>
		private static void ClearLabels(params Control[] PI_Container)
		{
			foreach (Control c in PI_Container) {
				foreach (Control w in c.Controls) {
					// A Label is never walked into, even if it has children. Only non-label
					// containers are searched recursively.
					if (w is Label && w.Name.StartsWith("lbl") && !w.Name.EndsWith("_Title") && !w.Name.EndsWith("_Sama") && w.Name != "lblNotice" && w.Name != "lblImport") w.Text = "";
					else if (w.HasChildren && !(w is Label)) ClearLabels(w);
				}
			}
		}

		/// <summary>
		/// Builds a two-tier layout with one field for each m_enm_spd1_Main member. Each field
		/// takes its column (Retu) and tier (Dan) from the position table. The display and total
		/// column counts end at the highest column plus one.
		/// </summary>
		private void SetSpdInfo()
		{
			m_SpdInfo.DanSuu = 2;
			// CHECK_MK is the last member, so this gives 23 fields, and the position table has 23
			// pairs.
			m_SpdInfo.FldCnt_All = m_SpdInfo.FldCnt_Dsp = (int)m_enm_spd1_Main.CHECK_MK + 1;
			m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[m_SpdInfo.FldCnt_All];
			m_SpdInfo.BlankCellValue = "";
			// 列・段はデザイナの見出しのとおり
			int[,] pos = { { 0, 0 }, { 0, 1 }, { 1, 0 }, { 2, 0 }, { 2, 1 }, { 3, 0 }, { 4, 0 }, { 4, 1 }, { 5, 0 }, { 5, 1 },
				{ 6, 0 }, { 7, 0 }, { 7, 1 }, { 8, 0 }, { 8, 1 }, { 9, 0 }, { 9, 1 }, { 10, 1 }, { 11, 0 }, { 11, 1 },
				{ 12, 0 }, { 12, 1 }, { 13, 1 } };
			// Example: field 7 (SUR) takes pair {4, 1}, so it sits in column 4 of the lower tier.
			for (int i = 0; i < m_SpdInfo.FldCnt_All; i++) {
				m_SpdInfo.Fld[i].Initialize();
				m_SpdInfo.Fld[i].Nm = ((m_enm_spd1_Main)i).ToString();
				m_SpdInfo.Fld[i].Retu = pos[i, 0];
				m_SpdInfo.Fld[i].Dan = pos[i, 1];
				m_SpdInfo.Fld[i].IsDisp = true;
				m_SpdInfo.Fld[i].IsSkip = true;
				m_SpdInfo.Fld[i].ValueAsNewRow = "";
				// The highest column in the table is 13, so ColCnt_Dsp and ColCnt_All end at 14.
				if (pos[i, 0] + 1 > m_SpdInfo.ColCnt_Dsp) m_SpdInfo.ColCnt_Dsp = m_SpdInfo.ColCnt_All = pos[i, 0] + 1;
			}
		}

		/// <summary>表示中の版をラベルと明細に出す</summary>
		private int RefreshRireki(ref string PO_ErrMsg)
		{
			// Copies the version at m_nRirekiPos into the labels, the option buttons and the
			// spread. It also updates the position counter, the log state and the move-button
			// fonts. It returns 0, or -255 with PO_ErrMsg if the spread fill or any step throws.
			PO_ErrMsg = "";
			try {
				// An index outside m_Rireki throws and is turned into the -255 return, so callers
				// must keep m_nRirekiPos in range.
				typHd Hd = m_Rireki[m_nRirekiPos];
				txtDenNo.Text = Hd.DEN_NO.ToString();
				lblJyuNo.Text = Hd.JYU_NO;
				lblTokskCd.Text = Hd.TOKSK_CD;
				lblTokskNm1.Text = Hd.TOKSK_NM1;
				lblTokskNm2.Text = Hd.TOKSK_NM2;
				SetZeiKbnText(Hd.GENKAKE_FL, Hd.TAX_PROC_FL);
				lblSimeType.Text = Hd.SIME_TYPE == FKDef.genmSimeType.Tudo ? "都度" : "月締";
				chkKeijoFl.Checked = Hd.KEIJO_FL != 0;
				lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
				lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(Hd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
				// The collection date and its title show only when SIME_TYPE is non-zero.
				lblKaisyuYmd_Title.Visible = lblKaisyuYmd.Visible = Hd.SIME_TYPE != 0;
				lblKaisyuYmd.Text = Hd.KAISYU_YMD.Trim() != "" ? Com06.ToYMDFormat(Com06.Com06_99toDD(Hd.KAISYU_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD) : "";
				lblSiyoNittei.Text = Hd.SIYO_NITTEI;
				lblStartYmd.Text = YmdWeek(Hd.START_YMD);
				lblKikanEndYmd.Text = YmdWeek(Hd.KIKAN_END_YMD);
				lblHaitYmd.Text = YmdWeek(Hd.HAIT_YMD);
				lblHaitTime.Text = Hd.HAIT_TIME;
				lblHaitKbn.Text = Hd.HAIT_KBN_NM;
				lblHaitJoken.Text = Hd.HAIT_JOKEN;
				lblEndYmd.Text = YmdWeek(Hd.END_YMD);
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
				lblTokskTno.Text = Hd.TOKSK_TNO;
				lblKenmei.Text = Hd.KENMEI;
				lblSyukkaKenpinFl.Text = Hd.SYUKKA_KENPIN_FL == FKDef.genmSyukkaKenpinFl.Sumi ? "済" : "未";
				lblTekiCd.Text = Hd.TEKI_CD;
				lblTekiNm1.Text = Hd.TEKI_NM1;
				lblTekiNm2.Text = Hd.TEKI_NM2;
				switch (Hd.GENKAKE_FL) {
					case FKDef.genmGenKakeFl.Cash: radGenkakeFl_Cash.Checked = true; break;
					case FKDef.genmGenKakeFl.Mae: radGenkakeFl_Mae.Checked = true; break;
					default: radGenkakeFl_Kake.Checked = true; break;
				}
				// The full memo goes to the shared variable that the memo dialog reads. The label
				// shows a single-line copy with line breaks turned into spaces.
				MDL_Main.g_sMemo = Hd.MEMO;
				lblMemo.Text = Hd.MEMO.Trim().Replace("\r", " ").Replace("\n", " ");
				lblTorihikiHou.Text = Hd.TORIHIKI_HOU;
				lblSiharai.Text = Hd.SIHARAI_NM;
				lblMokuteki.Text = Hd.MOKUTEKI_NM;
				lblImport.Visible = Hd.IMPORT_FL != 0;

				// If the spread fill fails, its message is passed on and the totals below are left
				// as they were.
				if (SetSpdFromList(Hd.Bd, ref PO_ErrMsg) != 0) return -255;

				SetNumericLabelText(lblRentalSum, Hd.Rental_Sum);
				SetNumericLabelText(lblHanbaiSum, Hd.Hanbai_Sum);
				SetNumericLabelText(lblOtherSum, Hd.Other_Sum);
				SetNumericLabelText(lblArariGak, Hd.ArariGak);
				SetNumericLabelText(lblArariRitu, Hd.ArariRit);
				SetNumericLabelText(lblInpKinSum, Hd.KIN_Sum);
				SetNumericLabelText(lblZeiSum, Hd.ZEI_Denpyo);
				// The tax-total title depends on the tax flag. For flags other than the three
				// listed, both the title and the value are hidden.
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
				SetNumericLabelText(lblJurSum, Hd.Jur_Sum);

				// The position is shown 1-based. Example: m_nRirekiPos 0 of 3 shows "1" over "3".
				lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
				lblRirekiCnt.Text = m_Rireki.Count.ToString();
				lblInpManRm.Text = Hd.INPMAN_RM;
				lblMntYmd.Text = Hd.MNT_YMD;
				switch (Hd.LOG_FL) {
					case FKDef.genmLogKbn.Insert: lblLogFl.Text = "新規"; lblLogFl.ForeColor = System.Drawing.Color.Green; break;
					case FKDef.genmLogKbn.Update: lblLogFl.Text = "修正後"; lblLogFl.ForeColor = System.Drawing.Color.Blue; break;
					case FKDef.genmLogKbn.Delete: lblLogFl.Text = "削除前"; lblLogFl.ForeColor = System.Drawing.Color.Red; break;
					case FKDef.genmLogKbn.None: lblLogFl.Text = "現在"; lblLogFl.ForeColor = System.Drawing.Color.Black; break;
					default: lblLogFl.Text = "(不明)"; lblLogFl.ForeColor = System.Drawing.Color.Black; break;
				}
				// 削除された伝票の最終版
				lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
				// Bold marks the directions that still have versions. Example: position 0 of 3
				// gives plain first/previous and bold next/last.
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
		/// Formats a date string as "yyyy/MM/dd" with invariant digits and appends the weekday in
		/// brackets, which uses the current culture. A blank input gives "".
		/// </summary>
		private static string YmdWeek(string PI_Ymd)
		{
			if (PI_Ymd.Trim() == "") return "";
			DateTime d = Com06.Com06_ToDate(PI_Ymd, Com06.DATESTR_TYPE.YMD);
			return d.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + d.ToString("(ddd)");
		}

		/// <summary>
		/// Builds the label as sales type, "－", then tax handling. Example: Kake with DenSoto gives
		/// "掛売上－伝票毎－外税". An unknown sales type gives six spaces, and any tax flag not listed gives
		/// the last label.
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
		/// Shows a number with thousands separators and no decimals, in red when negative. Example:
		/// 1234567 shows "1,234,567". A value that is not numeric gives an empty black label.
		/// </summary>
		private void SetNumericLabelText(Label PI_Label, object PI_Value)
		{
			if (PI_Label == null) return;
			bool isNumeric = Information.IsNumeric(PI_Value);
			PI_Label.ForeColor = isNumeric && Convert.ToDecimal(PI_Value) < 0 ? System.Drawing.Color.Red : System.Drawing.Color.Black;
			PI_Label.Text = isNumeric ? Convert.ToDecimal(PI_Value).ToString("#,##0") : "";
		}

		/// <summary>
		/// Sizes the spread to two rows per detail and writes every field into its tier and column.
		/// It returns 0, or -255 with PO_ErrMsg on an exception.
		/// </summary>
		private int SetSpdFromList(System.Collections.Generic.List<typBd> PI_Bd, ref string PO_ErrMsg)
		{
			PO_ErrMsg = "";
			try {
				// 行数を明細数に合わせる
				int want = PI_Bd.Count * m_SpdInfo.DanSuu;
				// Surplus rows left by a longer version are cut off first.
				if (spd1_Main.RowCount > want) spd1_Main.RowCount = want;
				// The loop reads RowCount again after each AddNewRow, so it ends only when that
				// call has grown the sheet to the target. Rows r and r + 1 are then coloured as
				// the upper and lower tier.
				for (int r = spd1_Main.RowCount; r < want; r = spd1_Main.RowCount) {
					var sheet = spd1_Main;
					SpdComm2.AddNewRow(ref m_SpdInfo, ref sheet, r, SpdComm2.cellBorderType.Meisai_Top, null);
					spd1_Main.Cells[r, 0, r, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Upper;
					spd1_Main.Cells[r + 1, 0, r + 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Lower;
				}
				for (int i = 0; i < PI_Bd.Count; i++) {
					typBd b = PI_Bd[i];
					// Detail i starts at row i × 2. Example: detail 1 uses rows 2 and 3.
					int row = i * m_SpdInfo.DanSuu;
					spd1_Main.RowHeader.Cells[row, 0].Value = b.LINE_NO;
					// The values are in field-index order. The JDATA_NO field shows JYU_NO, the
					// order line number is blank for unlinked lines, and the warehouse is blank
					// unless warehouse use is enabled.
					object[] v = { b.JYU_NO, b.JDATA_NO == 0 ? "" : b.JLINE_NO.ToString(), b.DENKU_RM, b.HIN_CD, b.HIN_NM1, b.KIKAKU,
						FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari ? b.SOUKO_RM : "", b.SUR.ToString("#,##0.##"), b.HIN_SYU_RM, b.TANI_NM,
						Com06.ToYMDFormat(b.MEI_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), b.GENTANKA.ToString("#,##0.##"), b.TANKA.ToString("#,##0.##"),
						b.GENKA.ToString("#,##0"), b.KIN.ToString("#,##0"), b.BIKOU, b.BIKOU2,
						b.SIRSK_RM, b.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya ? "セット" : "", b.KOUSEI_SUR.ToString("#,##0.##"), b.KIKAN, b.KAZEI_RM, b.CHECK_MK != 0 };
					// Each value goes to its field's tier row and column. Example: JLINE_NO (tier
					// 1, column 0) of detail 1 lands in cell [3, 0].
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
			// Moves m_nRirekiPos to the first, previous, next or last version and redraws. At an
			// end it beeps and does nothing. Example: at position 1 of 3, Previous gives 0 and
			// Last gives 2.
			string wkErrMsg = "";
			if (PI_Button == btnMoveFirst || PI_Button == btnMovePrevious) {
				if (m_nRirekiPos <= 0) { Interaction.Beep(); return; }
				m_nRirekiPos = PI_Button == btnMoveFirst ? 0 : m_nRirekiPos - 1;
			} else if (PI_Button == btnMoveNext || PI_Button == btnMoveLast) {
				if (m_nRirekiPos >= m_Rireki.Count - 1) { Interaction.Beep(); return; }
				m_nRirekiPos = PI_Button == btnMoveLast ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
			} else return;
			// Only a move that happened redraws; any error message from the redraw is shown here.
			RefreshRireki(ref wkErrMsg);
			if (wkErrMsg != "") MessageBox.Show(wkErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}

		/// <summary>2 つの版が同じなら 0、違えば 50</summary>
		private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
		{
			// Compares two versions while ignoring who saved them, when, from where, the log flag
			// and the counter. It returns 0 when every other header field, the detail count and
			// every detail line are equal, and 50 otherwise.
			PO_ErrMsg = "";
			typHd a = PI_OneHd1, b = PI_OneHd2;
			var ha = a; var hb = b;
			// The copies have their Bd set to null so that the struct compare does not compare
			// list references. The details are compared one by one below using the originals.
			ha.Bd = hb.Bd = null;
			ha.LOG_FL = hb.LOG_FL = 0; ha.MNT_YMD = hb.MNT_YMD = ""; ha.MNT_PG_ID = hb.MNT_PG_ID = ""; ha.MNT_PC_NM = hb.MNT_PC_NM = "";
			ha.INPMAN = hb.INPMAN = ""; ha.INPMAN_RM = hb.INPMAN_RM = ""; ha.CNTER = hb.CNTER = 0;
			// Struct Equals compares field by field, so every header field not blanked above must
			// match, and the detail counts must be the same.
			if (!ha.Equals(hb) || a.Bd.Count != b.Bd.Count) return 50;
			for (int i = 0; i < a.Bd.Count; i++)
				if (!a.Bd[i].Equals(b.Bd[i])) return 50;
			return 0;
		}

		/// <summary>
		/// Turns a header row into a new typHd with trimmed strings, ints, enum casts and a fresh
		/// empty Bd list. A DBNull in any int column makes Convert.ToInt32 throw, which is caught
		/// by the reader that called it.
		/// </summary>
		private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
		{
			DataRow r = PI_dr;
			// Convert.ToString turns DBNull into "", so text columns never come back null.
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, int> n = c => Convert.ToInt32(r[c]);
			PO_Struct = new typHd {
				KAISYA_CD = s("KAISYA_CD"), DATA_NO = n("DATA_NO"), SETL_YMD = s("SETL_YMD"), MON_SIMYMD = s("MON_SIMYMD"),
				DEN_YMD = s("DEN_YMD"), SIYO_NITTEI = s("SIYO_NITTEI"), START_YMD = s("START_YMD"), KIKAN_END_YMD = s("KIKAN_END_YMD"),
				HAIT_YMD = s("HAIT_YMD"), HAIT_TIME = s("HAIT_TIME"), HAIT_KBN = s("HAIT_KBN"), HAIT_KBN_NM = s("HAIT_KBN_NM"), HAIT_JOKEN = s("HAIT_JOKEN"),
				END_YMD = s("END_YMD"), HENK_TIME = s("HENK_TIME"), HENK_KBN = s("HENK_KBN"), HENK_KBN_NM = s("HENK_KBN_NM"), HENK_JOKEN = s("HENK_JOKEN"),
				KIKAN = s("KIKAN"), TIKU_CD = s("TIKU_CD"), TIKU_NM = s("TIKU_NM"), DEN_NO = n("DEN_NO"), SEQSK_CD = s("SEQSK_CD"),
				TOKSK_CD = s("TOKSK_CD"), TOKSK_NM1 = s("TOKSK_NM1"), TOKSK_NM2 = s("TOKSK_NM2"), GOTANTOU = s("GOTANTOU"),
				SIME_TYPE = (FKDef.genmSimeType)n("SIME_TYPE"), GENKAKE_FL = (FKDef.genmGenKakeFl)n("GENKAKE_FL"), TAX_PROC_FL = (FKDef.genmTaxProcFl)n("TAX_PROC_FL"),
				JDATA_NO = n("JDATA_NO"), JYU_NO = s("JYU_NO"), TOKSK_TNO = s("TOKSK_TNO"), TAN_CD = s("TAN_CD"), TAN_RM = s("TAN_RM"),
				JIGYOU_CD = s("JIGYOU_CD"), JIGYOU_RM = s("JIGYOU_RM"), KENMEI = s("KENMEI"), NOUNYU_CD = s("NOUNYU_CD"), NOUNYU_NM1 = s("NOUNYU_NM1"),
				NOUNYU_NM2 = s("NOUNYU_NM2"), POST_NO = s("POST_NO"), ADR1 = s("ADR1"), ADR2 = s("ADR2"), TELNO = s("TELNO"),
				SIME_YMD = s("SIME_YMD"), KAISYU_YMD = s("KAISYU_YMD"), KEIJO_FL = n("KEIJO_FL"), TEKI_CD = s("TEKI_CD"), TEKI_NM1 = s("TEKI_NM1"),
				TEKI_NM2 = s("TEKI_NM2"), MEMO = s("MEMO"), TORIHIKI_HOU = s("TORIHIKI_HOU"), SIHARAI_NM = s("SIHARAI_NM"), MOKUTEKI_NM = s("MOKUTEKI_NM"),
				SYUKKA_KENPIN_FL = (FKDef.genmSyukkaKenpinFl)n("SYUKKA_KENPIN_FL"), IMPORT_FL = n("IMPORT_FL"),
				LOG_FL = (FKDef.genmLogKbn)n("LOG_FL"), MNT_PG_ID = s("MNT_PG_ID"), MNT_PC_NM = s("MNT_PC_NM"),
				// 明細ログを引く鍵にもなる
				MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
				INPMAN = s("INPMAN"), INPMAN_RM = s("INPMAN_RM"), CNTER = n("CNTER"),
				Bd = new System.Collections.Generic.List<typBd>()
			};
		}

		/// <summary>
		/// Turns a detail row into a new typBd with trimmed strings, ints, enum casts and decimals.
		/// A DBNull in a numeric column throws, and the calling reader catches it.
		/// </summary>
		private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
		{
			DataRow r = PI_dr;
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, int> n = c => Convert.ToInt32(r[c]);
			Func<string, decimal> d = c => Convert.ToDecimal(r[c]);
			PO_Struct = new typBd {
				LINE_NO = n("LINE_NO"), DENKU_CD = s("DENKU_CD"), DENKU_RM = s("DENKU_RM"), JDATA_NO = n("JDATA_NO"), JYU_NO = s("JYU_NO"), JLINE_NO = n("JLINE_NO"),
				SOUKO_CD = s("SOUKO_CD"), SOUKO_RM = s("SOUKO_RM"), HIN_CD = s("HIN_CD"), HIN_NM1 = s("HIN_NM1"), KIKAKU = s("KIKAKU"),
				HIN_SYU_CD = s("HIN_SYU_CD"), HIN_SYU_RM = s("HIN_SYU_RM"), HIN_SYU_BNR = (FKDef.genmHinSyuBnr)n("HIN_SYU_BNR"), KOUSEI_SUR = d("KOUSEI_SUR"),
				SET_OYAKO_FL = (FKDef.genmSetOyakoFl)n("SET_OYAKO_FL"), KAZEI_CD = s("KAZEI_CD"), KAZEI_RM = s("KAZEI_RM"), SUR = d("SUR"), TANI_NM = s("TANI_NM"),
				TANKA = d("TANKA"), KIN = d("KIN"), ZEIOFF = d("ZEIOFF"), ZEI = d("ZEI"), IKKATUZEI = d("IKKATUZEI"),
				GENTANKA = d("GENTANKA"), GENKA = d("GENKA"), MEI_END_YMD = s("MEI_END_YMD"), KIKAN = s("KIKAN"), BIKOU = s("BIKOU"), BIKOU2 = s("BIKOU2"),
				SIRSK_CD = s("SIRSK_CD"), SIRSK_RM = s("SIRSK_RM"), CHECK_MK = n("CHECK_MK"), Hin_TANI_JUR = d("Hin_TANI_JUR")
			};
		}


        // 入力項目のクリア
        private void SubModeKeyInp()
        {
            // Resets the slip number, data number, customer and heading labels. It switches to key
            // mode and puts the focus in the slip box. Any error is shown after the focus is set.
            string strMsg = "";
            Control ctlFocus = null;

            try
            {
                // 伝票No
                txtDenNo.Text = "";
                txtDenNo.Modified = false;

                // データNo
                m_nDataNo = 0;

                // 受注No
                lblJyuNo.Text = "";

                // 得意先コード
                lblTokskCd.Text = "";
                // Clears the cached customer so that no earlier slip's customer carries over.
                m_Toksk.Initialize();
                // 得意先名１
                lblTokskNm1.Text = "";
                // 得意先名２
                lblTokskNm2.Text = "";

                // 税区分
                lblZeiKbn.Text = "";

                // 締区分
                lblSimeType.Text = "";

                ctlFocus = txtDenNo;
                SubChangeMode(MyMode.KeyInp);
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Show first, because Load calls this before the form is visible and focus
                    // cannot move to a hidden control.
                    Show();
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        // If the target cannot take focus, the first tab stop in the key panel
                        // gets it.
                        SelectNextControl(pnlKey, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // 売上問合せ表示
        private void SubModeRirekiDsp()
        {
            // Loads all versions of the chosen slip, shows the newest, and switches to history
            // mode with the focus on Previous. On a load error the mode is left as it was, and the
            // focus goes to the control ErrCheck_1 picked.
            string strMsg = "";
            Control ctlFocus = null;

            try
            {
                // The form is disabled during the load, which shows the wait cursor. The finally
                // block enables it again on every path, early returns included.
                Enabled = false;
                // 項目ｸﾘｱ
                HensuuClear_On_DataInput();
                // エラーチェック 1
                if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0)
                    return;

                // 得意先コード
                lblTokskCd.Text = m_Rireki[m_nRirekiPos].TOKSK_CD;
                // 得意先名１
                lblTokskNm1.Text = m_Rireki[m_nRirekiPos].TOKSK_NM1;
                // 得意先名２
                lblTokskNm2.Text = m_Rireki[m_nRirekiPos].TOKSK_NM2;

                // 履歴件数
                lblRirekiCnt.Text = m_Rireki.Count.ToString();
                // 最終状態
                lblNotice.Visible = false;

                // The log is written only after a successful load, so it records the loaded slip
                // and customer.
                FK01.FK01_WriteOpeLog("表示", "売上No: " + txtDenNo.Text + ",  得意先コード: " + lblTokskCd.Text);

                // 履歴を更新
                if (RefreshRireki(ref strMsg) != 0)
                    return;

                // The mode changes only after RefreshRireki succeeds, so a failed redraw leaves
                // the screen in key mode.
                SubChangeMode(MyMode.RirekiDsp);
                ctlFocus = btnMovePrevious;
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // The form is enabled before the focus is set, because disabled controls cannot
                // take focus.
                Enabled = true;
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // クイック
        private void SubModeQuickDsp(int PI_DataNo)
        {
            // Loads the slip for PI_DataNo through ErrCheck_QuickDsp and shows only m_Rireki[0].
            // The current row is used first, and the deleted-log row when the current one is gone.
            // On success the focus goes to F12; on any failure the finally block switches to
            // InitErr.
            string strMsg = "";
            Control ctlFocus = null;

            bool bFocusNG = false;

            try
            {
                Enabled = false;
                // 項目ｸﾘｱ
                HensuuClear_On_DataInput();

                // ErrCheck_QuickDsp reads this field, so it has to be set before the check.
                m_nDataNo = PI_DataNo;
                // エラーチェック
                if (ErrCheck_QuickDsp(ref strMsg) != 0)
                    return;

                // 伝票No
                FRM_DR11_001.typHd pHd;
                // Quick display always shows the first entry; history navigation stays hidden in
                // this mode.
                pHd = m_Rireki[0];
                txtDenNo.Text = pHd.DEN_NO.ToString();
                // 受注No
                lblJyuNo.Text = pHd.JYU_NO;
                // 得意先コード
                lblTokskCd.Text = pHd.TOKSK_CD;
                // 得意先名１
                lblTokskNm1.Text = pHd.TOKSK_NM1;
                // 得意先名２
                lblTokskNm2.Text = pHd.TOKSK_NM2;
                // 税区分
                SetZeiKbnText(pHd.GENKAKE_FL, pHd.TAX_PROC_FL);
                if (pHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                    lblSimeType.Text = "都度";
                else
                    lblSimeType.Text = "月締";
                pHd = default;

                FRM_DR11_001.typHd p1 = m_Rireki[0];
                chkKeijoFl.Checked = p1.KEIJO_FL != 0;
                // 伝票日
                lblDenYmd.Text = WinUtil.Com06.ToYMDFormat(p1.DEN_YMD, WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                // 締日
                lblSimeYmd.Text = WinUtil.Com06.ToYMDFormat(WinUtil.Com06.Com06_99toDD(p1.SIME_YMD), WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);

                // 締区分
                if ((int)p1.SIME_TYPE == 0)
                {
                    // 都度
                    lblKaisyuYmd_Title.Visible = false;
                    lblKaisyuYmd.Visible = false;
                }
                else
                {
                    // 月締
                    lblKaisyuYmd_Title.Visible = true;
                    lblKaisyuYmd.Visible = true;
                    if (p1.KAISYU_YMD.Trim() != "")
                        lblKaisyuYmd.Text = WinUtil.Com06.ToYMDFormat(WinUtil.Com06.Com06_99toDD(p1.KAISYU_YMD), WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                    else
                        lblKaisyuYmd.Text = "";
                }

                // 使用日程
                lblSiyoNittei.Text = p1.SIYO_NITTEI;

                // 着日
                lblStartYmd.Text = p1.START_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.START_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.START_YMD).ToString("(ddd)") : "";

                // 直接搬入　＝　回収期間終了日
                lblKikanEndYmd.Text = p1.KIKAN_END_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.KIKAN_END_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.KIKAN_END_YMD).ToString("(ddd)") : "";

                // 配送日
                lblHaitYmd.Text = p1.HAIT_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.HAIT_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.HAIT_YMD).ToString("(ddd)") : "";
                // 配送時間帯
                lblHaitTime.Text = p1.HAIT_TIME;
                // 配送区分
                lblHaitKbn.Text = p1.HAIT_KBN_NM;
                // 配送条件
                lblHaitJoken.Text = p1.HAIT_JOKEN;

                // 終了日
                lblEndYmd.Text = p1.END_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.END_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.END_YMD).ToString("(ddd)") : "";
                // 返却時間帯
                lblHenkTime.Text = p1.HENK_TIME;
                // 返却区分
                lblHenkKbn.Text = p1.HENK_KBN_NM;
                // 返却条件
                lblHenkJoken.Text = p1.HENK_JOKEN;

                // 期間
                lblKikan.Text = p1.KIKAN;

                // 担当者
                lblTanCd.Text = p1.TAN_CD;
                // 担当者
                lblTanRm.Text = p1.TAN_RM;
                // 事業所
                lblJigyouRm.Text = p1.JIGYOU_RM;

                // 御担当者
                lblGotantou.Text = p1.GOTANTOU;

                // 納入先コード
                lblNounyuCd.Text = p1.NOUNYU_CD;
                // 納入先名１
                lblNounyuNm1.Text = p1.NOUNYU_NM1;
                // 納入先名２
                lblNounyuNm2.Text = p1.NOUNYU_NM2;
                // 郵便番号
                lblPostNo.Text = p1.POST_NO;
                // 納入先住所１
                lblAdr1.Text = p1.ADR1;
                // 納入先住所２
                lblAdr2.Text = p1.ADR2;

                // 納入先電話番号
                lblTelNo.Text = p1.TELNO;

                // 地区
                lblTikuCd.Text = p1.TIKU_CD;
                lblTikuNm.Text = p1.TIKU_NM;

                // 得意先Ｔ番号
                lblTokskTno.Text = p1.TOKSK_TNO;

                // 件名
                lblKenmei.Text = p1.KENMEI;

                // 出荷検品状態
                lblSyukkaKenpinFl.Text = (p1.SYUKKA_KENPIN_FL == FKDef.genmSyukkaKenpinFl.Sumi) ? "済" : "未";

                // 適用
                lblTekiCd.Text = p1.TEKI_CD;
                lblTekiNm1.Text = p1.TEKI_NM1;
                lblTekiNm2.Text = p1.TEKI_NM2;

                // 現掛区分
                switch (p1.GENKAKE_FL)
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

                // 摘要
                MDL_Main.g_sMemo = p1.MEMO;
                lblMemo.Text = p1.MEMO.Trim().Replace("\r", " ").Replace("\n", " ");

                // 取引方法
                lblTorihikiHou.Text = p1.TORIHIKI_HOU;

                // 支払条件
                lblSiharai.Text = p1.SIHARAI_NM;
                // 目的
                lblMokuteki.Text = p1.MOKUTEKI_NM;
                // Import
                if (p1.IMPORT_FL == 0)
                    lblImport.Visible = false;
                else
                    lblImport.Visible = true;
                p1 = default;

                // 順番 を 返品時に表示、それ以外は非表示にする
                spd1_Main.Columns[m_SpdInfo.Fld[(int)m_enm_spd1_Main.JDATA_NO].Retu].Visible = m_Rireki[0].JDATA_NO != 0;

                // If the spread fill fails, it returns early with bFocusNG still false, so the
                // screen ends in InitErr.
                if (SetSpdFromList(m_Rireki[0].Bd, ref strMsg) != 0)
                    return;

                // The data-loss notice shows when this version was read from the log with the
                // Delete flag, which is the case when ErrCheck_QuickDsp fell back to deleted
                // entries.
                FRM_DR11_001.typHd ws_P1 = m_Rireki[0];

                // 訂正済み
                lblNotice.Visible = ws_P1.LOG_FL == FKDef.genmLogKbn.Delete;

                SetNumericLabelText(lblRentalSum, ws_P1.Rental_Sum);
                SetNumericLabelText(lblHanbaiSum, ws_P1.Hanbai_Sum);
                SetNumericLabelText(lblOtherSum, ws_P1.Other_Sum);
                SetNumericLabelText(lblArariGak, ws_P1.ArariGak);
                SetNumericLabelText(lblArariRitu, ws_P1.ArariRit);

                // 入金対象
                SetNumericLabelText(lblInpKinSum, ws_P1.KIN_Sum);

                // 消費税額 或は 外税
                SetNumericLabelText(lblZeiSum, ws_P1.ZEI_Denpyo);
                switch (ws_P1.TAX_PROC_FL)
                {
                    case FKDef.genmTaxProcFl.DenSoto:
                    case FKDef.genmTaxProcFl.DenMeisaiSoto:
                        {
                            // 外税
                            lblZeiSum_Title.Text = "外税計";
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    case FKDef.genmTaxProcFl.DenUti:
                        {
                            // 内税
                            lblZeiSum_Title.Text = "内税計";
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    default:
                        {
                            // 非課税
                            lblZeiSum_Title.Text = "";
                            lblZeiSum_Title.Visible = false;
                            lblZeiSum.Visible = false;
                            break;
                        }
                }

                // 合計額
                SetNumericLabelText(lblGokeiKin, ws_P1.GokeiKin);
                // 充当残高
                SetNumericLabelText(lblJurSum, ws_P1.Jur_Sum);

                ws_P1 = default;
                SubChangeMode(MyMode.QuickDsp);
                ctlFocus = btnF12;
                // This flag is set only here, on full success, and it stops the finally block from
                // switching to InitErr.
                bFocusNG = true;
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // Any exit before the end, whether a check failed, the spread failed or an
                // exception was thrown, hides the screen.
                if (!bFocusNG)
                    SubChangeMode(MyMode.InitErr);
                Enabled = true;

                Show();
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // 初期表示に戻る
        private void SubModeInit()
        {
            // F6 handler. In history mode it goes back to key mode, and if the last picker call
            // selected a slip it reopens the picker straight away. In other modes it does nothing.
            string strMsg = "";

            try
            {
                if (m_Mode == MyMode.RirekiDsp)
                {
                    // 入力モードへ移行
                    SubChangeMode(MyMode.KeyInp);
                    txtDenNo.Focus();

                    // 強制でF4処理を行う
                    if (m_bAutoDenpyoBox)
                    {
                        // A simulated F4 runs the picker and, on a pick, displays the new slip
                        // without another key press.
                        txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                    }
                }
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // データ入力エリアの変数クリア & 画面クリア
        private void HensuuClear_On_DataInput()
        {
            // Empties the spread, the version list, the position and the footer labels. It must
            // run before each load, because the readers append to m_Rireki.
            string strMsg = "";

            try
            {
                // スプレッド
                spd1_Main.RowCount = 0;

                // リスト
                m_Rireki.Clear();

                // 履歴位置
                m_nRirekiPos = 0;

                // 履歴件数
                lblRirekiPos.Text = "";
                lblRirekiCnt.Text = "";

                // 入力者
                lblInpManRm.Text = "";

                // 最終更新日時
                lblMntYmd.Text = "";

                // 訂正区分
                lblLogFl.Text = "";

                // プログラムID
                lblMntPgId.Text = "";

                // PC名
                lblMntPcNm.Text = "";
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>入力チェック 
    /// </summary>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Checks the slip number, then loads all logged versions and the current version for
            // m_nDataNo into m_Rireki. It may drop a duplicate newest entry, points m_nRirekiPos
            // at the newest and loads the customer. It returns 0, or -255 with a message and a
            // focus target.
            int functionReturnValue = -255;
            try
            {
                PO_FocusCtl = null;
                PO_ErrMsg = "";

                // An empty box is rejected before any database read.
                if (txtDenNo.Text == "")
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    goto FuncEnd;
                }

                // データヘッダ＿ログ読込み
                int iRet = Read_DR11_URI_HD_LOG(m_nDataNo, ref PO_ErrMsg);
                // The log is read before the current header, so the current version ends up as the
                // last entry.
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                // データヘッダ読込み
                iRet = Read_D11_URI_HD(m_nDataNo, ref PO_ErrMsg);
                // A negative result from the current-header read is treated as a failure, with the
                // reader's message.
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                // 無かったら終了
                if (m_Rireki.Count == 0)
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    goto FuncEnd;
                }

                // 最終データが削除行ならば
                if (m_Rireki.Count > 1 && m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.None)
                {
                    // When there are at least two versions and the newest is tagged None, it is
                    // compared with the one before it, ignoring the maintenance fields.
                    FRM_DR11_001.typHd lastHd = m_Rireki[m_Rireki.Count - 1];
                    FRM_DR11_001.typHd prevHd = m_Rireki[m_Rireki.Count - 2];
                    iRet = CompareDataList(ref lastHd, ref prevHd, ref PO_ErrMsg);
                    m_Rireki[m_Rireki.Count - 2] = prevHd;
                    m_Rireki[m_Rireki.Count - 1] = lastHd;
                    switch (iRet)
                    {
                        case 50:
                            {
                                // 削除モード内容表示で終了 (削除ログのままで)
                                break;
                            }

                        // An identical newest entry adds nothing, so it is removed. Example: [log
                        // v1, log v2, current] where current equals v2 leaves [v1, v2].
                        case 0:
                            {
                                // 削除ログを消す
                                // 最終データと、その一つ前が同じならば削除行而己である
                                m_Rireki.RemoveAt(m_Rireki.Count - 1);
                                break;
                            }

                        default:
                            {
                                PO_FocusCtl = txtDenNo;
                                goto FuncEnd;
                            }
                    }
                }

                // 得意先名称取得
                m_nRirekiPos = m_Rireki.Count - 1;
                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                // The customer is read for the newest version, with all usage classes. Not found
                // clears m_Toksk, and any other failure fails the check.
                iRet = m_clsToksk
                           .GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg,
                                        ref findSiyoKbn);
                if (iRet == 0)
                    m_Toksk = m_clsToksk.myData;
                else if (iRet == M00_EndCode.NF_END)
                    m_Toksk.Initialize();
                else
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                // Success: m_Rireki is loaded and m_nRirekiPos is on the newest entry.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        FuncEnd:
            ;
            return functionReturnValue;
        }

        /// <summary>入力チェック - クイック表示
    /// </summary>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            // Loads the current header for m_nDataNo. When that reports not found, it loads only
            // the deleted log entries instead and reports a not-found message if there are none.
            // It then loads the customer of entry 0 and returns 0, or -255 with PO_ErrMsg.
            int functionReturnValue = -255;
            try
            {
                PO_ErrMsg = "";

                // データヘッダ読込み
                int iRet = Read_D11_URI_HD(m_nDataNo, ref PO_ErrMsg);
                if (iRet != 0)
                {
                    // A read error other than not found keeps the reader's message and fails.
                    if (iRet == M00_EndCode.NF_END)
                    {
                        // 前月以前
                        iRet = Read_DR11_URI_HD_LOG(m_nDataNo, ref PO_ErrMsg, PI_DelOnly: true);
                        // With PI_DelOnly true, only log rows flagged Delete are appended. They
                        // are in MNT_YMD order, so entry 0 is the earliest of them.
                        if (iRet == 0)
                            goto iOK;
                        if (iRet == M00_EndCode.NF_END)
                            PO_ErrMsg = "指定された売上伝票は存在しません。" + "\r\n" + "（売上データヘッダ　データNo[" + m_nDataNo.ToString() + "]）";
                    }
                    goto FuncEnd;
                }

                // Both successful paths join here, with at least one entry in m_Rireki.
                iOK:
                m_nRirekiPos = 0;
                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                iRet = m_clsToksk
                           .GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg,
                                        ref findSiyoKbn);
                if (iRet == 0)
                    m_Toksk = m_clsToksk.myData;
                else if (iRet == M00_EndCode.NF_END)
                    m_Toksk.Initialize();
                else
                    goto FuncEnd;

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        FuncEnd:
            ;
            return functionReturnValue;
        }

        /// <summary>データを読み込む  データヘッダログ
    /// </summary>
        private int Read_DR11_URI_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            // Appends every logged version of PI_DataNo to m_Rireki in MNT_YMD order, each with
            // its own details and totals. PI_DelOnly limits this to Delete-flagged rows. It
            // returns 0, NF_END when the adapter reports Inv, or -255 with PO_ErrMsg.
            int functionReturnValue = -255;
            Com01Def.Com01Err iRet;

            System.Text.StringBuilder SbSQL = new System.Text.StringBuilder();
            System.Data.DataSet Ds = null;
            FRM_DR11_001.typHd RH = default;

            try
            {
                PO_ErrMsg = "";

                // ヘッダ
                SbSQL.Length = 0;
                SbSQL.AppendLine("SELECT ");
                SbSQL.AppendLine(" UHL.*, ");
                SbSQL.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
                SbSQL.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
                SbSQL.AppendLine(" ISNULL(M70.SIHARAI_NM, '') AS SIHARAI_NM, ");
                SbSQL.AppendLine(" ISNULL(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ");
                SbSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ");
                SbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                SbSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                SbSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                SbSQL.AppendLine("FROM ");
                SbSQL.AppendLine(" DR11_URI_HD_LOG AS UHL ");
                SbSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
                SbSQL.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Convert.ToInt32(FKDef.genmHaihenFl.UriHaitatu) + " AND ");
                SbSQL.AppendLine("   HAIHEN_1.HAIHEN_CD = UHL.HAIT_KBN AND ");
                SbSQL.AppendLine("   HAIHEN_1.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
                SbSQL.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Convert.ToInt32(FKDef.genmHaihenFl.UriHenkyaku) + " AND ");
                SbSQL.AppendLine("   HAIHEN_2.HAIHEN_CD = UHL.HENK_KBN AND ");
                SbSQL.AppendLine("   HAIHEN_2.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON ");
                SbSQL.AppendLine("   M70.SIHARAI_CD = UHL.SIHARAI_CD AND ");
                SbSQL.AppendLine("   M70.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON ");
                SbSQL.AppendLine("   M71.MOKUTEKI_CD = UHL.MOKUTEKI_CD AND ");
                SbSQL.AppendLine("   M71.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
                SbSQL.AppendLine("   TI.TIKU_CD = UHL.TIKU_CD AND ");
                SbSQL.AppendLine("   TI.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                SbSQL.AppendLine("   TN.TAN_CD = UHL.TAN_CD AND ");
                SbSQL.AppendLine("   TN.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                SbSQL.AppendLine("   JG.JIGYOU_CD = UHL.JIGYOU_CD AND ");
                SbSQL.AppendLine("   JG.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                SbSQL.AppendLine("   TN2.TAN_CD = UHL.INPMAN AND ");
                SbSQL.AppendLine("   TN2.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine("WHERE ");
                SbSQL.AppendLine(" UHL.DATA_NO = " + Convert.ToString(PI_DataNo) + " AND ");
                // This extra condition sits between the DATA_NO and KAISYA_CD clauses, so the
                // trailing AND stays valid either way.
                if (PI_DelOnly)
                    SbSQL.AppendLine(" UHL.LOG_FL = " + Convert.ToInt32(FKDef.genmLogKbn.Delete) + " AND ");
                SbSQL.AppendLine(" UHL.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine("ORDER BY ");
                // Oldest first, so the position counter and the move buttons step through the
                // versions in time order.
                SbSQL.AppendLine(" UHL.MNT_YMD ");

                Ds = new System.Data.DataSet();
                iRet = FK01.gcnnMain.ExecuteAdapter(SbSQL.ToString(), ref Ds);
                // Inv gives NF_END with no message; any other failure sets the message; both paths
                // skip the row loop.
                if (iRet != Com01Def.Com01Err.Ok)
                {
                    if (iRet == Com01Def.Com01Err.Inv)
                        functionReturnValue = M00_EndCode.NF_END;
                    else
                        // DBエラー
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。";
                    goto FuncEnd;
                }

                // データ格納
                for (int i = 0, loopTo = Ds.Tables[0].Rows.Count - 1; i <= loopTo; i++)
                {
                    // SetToStructHd replaces RH with a new struct and a new Bd list for each row,
                    // so each appended version owns its details.
                    var row = Ds.Tables[0].Rows[i];
                    SetToStructHd(ref row, ref RH);

                    // 明細ＳＥＬＥＣＴ
                    if (Read_DR12_URI_BD_LOG(ref RH, ref PO_ErrMsg) < 0)
                        goto FuncEnd;

                    // リストに追加
                    m_Rireki.Add(RH);
                }

                // If a detail read fails mid-loop, the versions already appended stay in m_Rireki
                // and -255 is returned.
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        // The DataSet is disposed on every path, and any error during disposal is swallowed.
        FuncEnd:
            ;
            try
            {
                if (Ds != null)
                {
                    Ds.Dispose();
                    Ds = null;
                }
            }
            catch (Exception ex)
            {
            }

            return functionReturnValue;
        }
    }

}
