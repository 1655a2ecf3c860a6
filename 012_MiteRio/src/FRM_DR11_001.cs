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
		/// Reads the logged line items for one slip version (DATA_NO, MNT_YMD, KAISYA_CD) into
		/// P_OneHd and adds to its running sums, so those sums must start from zero. Returns 0 on
		/// success, 15 when the query result is Inv, and -255 with PO_ErrMsg set on any other
		/// failure.
		/// </summary>
		private int Read_DR12_URI_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			DataSet ds = null;
			typBd OneBd = new typBd();

			try {
				PO_ErrMsg = "";
				{
					// Single quotes are doubled because values are pasted into the SQL text.
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");
					string mntYmd = (P_OneHd.MNT_YMD ?? "").Replace("'", "''");
					string hdKaiCd = (P_OneHd.KAISYA_CD ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UBL.*, ");
					// Every joined name is ISNULL-wrapped so a missing master row gives an empty
					// name or 0 instead of a null column that could fail when read.
					sb.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
					sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
					sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
					// A product kind with no master row gets category 0 and is totalled under
					// Other_Sum.
					sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + 0 + ") AS HIN_SYU_BNR, ");
					sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
					// A product with no master row gets unit weight 0 and adds nothing to Jur_Sum.
					sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ");
					sb.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM ");
					sb.AppendLine("FROM ");
					sb.AppendLine(" DR12_URI_BD_LOG AS UBL ");
					sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ");
					sb.AppendLine("   JB.JDATA_NO = UBL.JDATA_NO AND ");
					sb.AppendLine("   JB.JMEI_SEQ = UBL.JMEI_SEQ AND ");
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
					// The tax-class join has no company filter, unlike the other masters.
					sb.AppendLine("   KZ.KAZEI = UBL.KAZEI_CD ");
					sb.AppendLine("WHERE ");
					// Lines come back in LINE_NO order, so Bd keeps slip line order.
					sb.AppendLine(" UBL.DATA_NO = " + P_OneHd.DATA_NO + " AND ");
					sb.AppendLine(" UBL.MNT_YMD = '" + mntYmd + "' AND ");
					sb.AppendLine(" UBL.KAISYA_CD = '" + hdKaiCd + "' ");
					sb.AppendLine("ORDER BY ");
					sb.AppendLine(" UBL.LINE_NO ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = 15;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上履歴データボディの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					// An empty result adds no lines, and a normal slip then gets zero totals and
					// 0% margin.
					for (int i = 0; i <= ds.Tables[0].Rows.Count - 1; i++) {
						// The lump-sum total slip (DEN_NO 999999999) takes every row as is,
						// skipping the tax-row split, the weight and category sums and the margin
						// step; only IKKATUZEI is added, into GokeiKin.
						if (P_OneHd.DEN_NO == 999999999) {
							DataRow row = ds.Tables[0].Rows[i];
							// OneBd is one instance reused for every row, so each Add gets
							// whatever SetToStructBd leaves in it for that row.
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.GokeiKin = P_OneHd.GokeiKin + OneBd.IKKATUZEI;
							P_OneHd.Bd.Add(OneBd);

						} else if (Convert.ToInt32(ds.Tables[0].Rows[i]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO) {
							//「TAX_ROW_***」は表示データ外
							P_OneHd.IKKATUZEI_Sum += Convert.ToDecimal(ds.Tables[0].Rows[i]["IKKATUZEI"]);

						} else {
							DataRow row = ds.Tables[0].Rows[i];
							SetToStructBd(ref row, ref OneBd);
							P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF;
							P_OneHd.ZEI_Sum += OneBd.ZEI;
							P_OneHd.KIN_Sum += OneBd.KIN;
							P_OneHd.GENKA_Sum += OneBd.GENKA;
							switch (OneBd.DENKU_CD) {
								// Codes 512, 513, 522, 523, 532 and 533 still count toward amount,
								// tax and cost above but are left out of the weight total.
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
									P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + (OneBd.Hin_TANI_JUR * OneBd.SUR);
									break;
							}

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

					if (P_OneHd.DEN_NO != 999999999) {
						// Only the three slip-level tax modes carry the summed line tax to the
						// slip; every other mode shows slip tax as 0.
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
						// A slip with zero sales, including one with no lines, shows 0% rather
						// than dividing by zero.
						if (P_OneHd.KIN_Sum == 0) {
							P_OneHd.ArariRit = 0;
						} else {
							// Margin percent is rounded to a whole number, e.g. profit 1,234 on
							// sales 10,000 gives 12.34 and shows 12.
							P_OneHd.ArariRit = Convert.ToInt32(Com07.COM07_RoundDecimal(((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));
						}

						// Only the tax-exclusive modes add slip tax to the total; DenMeisaiUti
						// keeps ZEI_Denpyo but leaves GokeiKin at KIN_Sum.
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
				System.Exception excep = ex;
				StackFrame sf = new StackTrace().GetFrame(0);
				// The error text names this method's type and name from the current stack frame.
				PO_ErrMsg = excep.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			} finally {
				if (ds != null) ds.Dispose();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Reads one slip header by DATA_NO for the login company, loads its lines, and adds the
		/// result to m_Rireki. Return codes match the line readers.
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
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UH.*, ");
					// LOG_FL is fixed at 0 so the header is marked as the current slip rather than
					// a logged version.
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
					// One master table serves both codes: flag 0 gives the delivery-type name and
					// flag 1 the return-type name.
					sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + 0 + " AND ");
					sb.AppendLine("   HAIHEN_1.HAIHEN_CD = UH.HAIT_KBN AND ");
					sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + kaiCd + "'");
					sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
					sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + 1 + " AND ");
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
					sb.AppendLine(" UH.DATA_NO = " + PI_DataNo + " AND ");
					sb.AppendLine(" UH.KAISYA_CD = '" + kaiCd + "' ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = 15;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上データヘッダの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					// Rows[0] is taken with no count check, so a missing DATA_NO throws and is
					// reported through the catch with -255.
					DataRow row = ds.Tables[0].Rows[0];
					SetToStructHd(ref row, ref OneHd);
					// A line-read failure returns before Add, so m_Rireki never gets a header with
					// partly loaded lines; a 15 from the line reader is not below 0 and still adds
					// it.
					if (Read_D12_URI_BD(ref OneHd, ref PO_ErrMsg) < 0)
						return functionReturnValue;

					this.m_Rireki.Add(OneHd);
					functionReturnValue = 0;
					return functionReturnValue;
				}
			} catch (Exception ex) {
				System.Exception excep = ex;
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = excep.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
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
			int functionReturnValue = -255;
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			DataSet ds = null;
			typBd OneBd = new typBd();

			try {
				PO_ErrMsg = "";
				{
					string kaiCd = (FK01.gstrKaiCd ?? "").Replace("'", "''");
					string hdKaiCd = (P_OneHd.KAISYA_CD ?? "").Replace("'", "''");

					sb.Length = 0;
					sb.AppendLine("SELECT ");
					sb.AppendLine(" UB.*, ");
					sb.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ");
					sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
					sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
					sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + 0 + ") AS HIN_SYU_BNR, ");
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
					sb.AppendLine(" UB.DATA_NO = " + P_OneHd.DATA_NO + " AND ");
					sb.AppendLine(" UB.KAISYA_CD = '" + hdKaiCd + "' ");
					sb.AppendLine("ORDER BY ");
					sb.AppendLine(" UB.LINE_NO ");

					ds = new DataSet();
					Com01Def.Com01Err emErrRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds);
					switch (emErrRet) {
						case Com01Def.Com01Err.Inv:
							functionReturnValue = 15;
							return functionReturnValue;
						default:
							PO_ErrMsg = "売上データボディの読み込みに失敗しました。";
							return functionReturnValue;
						case Com01Def.Com01Err.Ok:
							break;
					}

					for (int i = 0; i <= ds.Tables[0].Rows.Count - 1; i++) {
						// The lump-sum total slip (DEN_NO 999999999) takes every row unfiltered
						// and only adds each line's IKKATUZEI to GokeiKin; none of the per-line
						// sums below apply to it.
						if (P_OneHd.DEN_NO == 999999999) {
							//［一括合計行］（999999999）の場合
							DataRow row = ds.Tables[0].Rows[i];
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
									// Unlike the log reader, receipt codes 511, 521 and 531 fall
									// here and add weight with SUR's own sign.
									P_OneHd.Jur_Sum = P_OneHd.Jur_Sum + (OneBd.Hin_TANI_JUR * OneBd.SUR);
									break;
							}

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
							P_OneHd.ArariRit = Convert.ToInt32(Com07.COM07_RoundDecimal(((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown));
						}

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
				System.Exception excep = ex;
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = excep.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
			} finally {
				if (ds != null) ds.Dispose();

			}

			return functionReturnValue;
		}
	}

}
