using System;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
	public partial class FRM_DR01_001 : MiteRio.FRM_COM01_001
	{
		private static string EscapeSqlLiteral(string value)
		{
			return value == null ? "" : value.Replace("'", "''");
		}
		
		private int Read_DR02_MIT_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			Com01Def.Com01Err dbReadRet = default(Com01Def.Com01Err);
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			System.Data.DataSet ds = null;
			typBd stDetails = new typBd();
			
			try
			{
				
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" MBL.*, ");
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString(FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ");
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" DR02_MIT_BD_LOG AS MBL ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = MBL.DENKU_CD AND ");
				sb.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
				sb.AppendLine("   SK.SOUKO_CD = MBL.SOUKO_CD AND ");
				sb.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
				sb.AppendLine("   HS.HIN_SYU_CD = MBL.HIN_SYU_CD AND ");
				sb.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
				sb.AppendLine("   SR.SIRSK_CD = MBL.SIRSK_CD AND ");
				sb.AppendLine("   SR.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				sb.AppendLine("  (MBL.KAZEI_CD = KH.KAZEI) ");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = MBL.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" MBL.MDATA_NO = " + Conversions.ToString(P_OneHd.MDATA_NO) + " AND ");
				sb.AppendLine(" MBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ");
				sb.AppendLine(" MBL.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" MBL.LINE_NO ");
				
				ds = new System.Data.DataSet();
				
				dbReadRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				
				if (dbReadRet != Com01Def.Com01Err.Ok) {
					
					if (dbReadRet == Com01Def.Com01Err.Inv) {
						//見積履歴データボディが読み込めません。
						functionReturnValue = 15;
					}
					else {
						//見積履歴データボディの読み込みに失敗しました。
						PO_ErrMsg = "見積履歴データボディの読み込みに失敗しました。";
					}
					
					return functionReturnValue;
				}
				foreach (int tgtIdx in Enumerable.Range(0, ds.Tables[0].Rows.Count)) {
					if (Conversions.ToInteger(ds.Tables[0].Rows[tgtIdx]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO) {
						P_OneHd.IKKATUZEI_Sum = decimal.Add(P_OneHd.IKKATUZEI_Sum, Conversions.ToDecimal(ds.Tables[0].Rows[tgtIdx]["IKKATUZEI"]));
						continue;
					}
					
					System.Data.DataRow row = ds.Tables[0].Rows[tgtIdx];
					SetToStructBd(ref row, ref stDetails);
					P_OneHd.ZEIOFF_Sum = decimal.Add(P_OneHd.ZEIOFF_Sum, stDetails.ZEIOFF);
					P_OneHd.ZEI_Sum = decimal.Add(P_OneHd.ZEI_Sum, stDetails.ZEI);
					P_OneHd.KIN_Sum = decimal.Add(P_OneHd.KIN_Sum, stDetails.KIN);
					P_OneHd.GENKA_Sum = decimal.Add(P_OneHd.GENKA_Sum, stDetails.GENKA);
					
					if (Operators.CompareString(stDetails.DENKU_CD, "C12", false) != 0 & Operators.CompareString(stDetails.DENKU_CD, "C13", false) != 0) {
						P_OneHd.Jur_Sum = decimal.Add(P_OneHd.Jur_Sum, decimal.Multiply(stDetails.Hin_TANI_JUR, stDetails.SUR));
					}
					
					switch (stDetails.HIN_SYU_BNR) {
						case FKDef.genmHinSyuBnr.Hanbai:
							P_OneHd.Hanbai_Sum = decimal.Add(P_OneHd.Hanbai_Sum, stDetails.KIN);
							break;
						case FKDef.genmHinSyuBnr.Rent_Ikkatu:
							P_OneHd.Rental_Sum = decimal.Add(P_OneHd.Rental_Sum, stDetails.KIN);
							break;
						default:
							P_OneHd.Other_Sum = decimal.Add(P_OneHd.Other_Sum, stDetails.KIN);
							break;
					}
					P_OneHd.Bd.Add(stDetails);
				}
				switch (P_OneHd.TAX_PROC_FL) {
					case FKDef.genmTaxProcFl.DenMeisaiUti:
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
						P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
						break;
					default:
						P_OneHd.ZEI_Denpyo = 0;
						break;
				}
				
				P_OneHd.ArariGak = decimal.Subtract(P_OneHd.KIN_Sum, P_OneHd.GENKA_Sum);
				if (decimal.Compare(P_OneHd.KIN_Sum, 0) == 0) {
					P_OneHd.ArariRit = 0;
				}
				else {
					P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal(decimal.Divide(decimal.Multiply(P_OneHd.ArariGak, 100), P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));
				}
				switch (P_OneHd.TAX_PROC_FL) {
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
						P_OneHd.GokeiKin = decimal.Add(P_OneHd.KIN_Sum, P_OneHd.ZEI_Denpyo);
						break;
					default:
						P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
						break;
				}
				
				functionReturnValue = 0;
				
			}
			catch (Exception ex)
			{
				
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
				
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
				catch (Exception)
				{
				}
			}
			
			return functionReturnValue;
		}
		
		private int Read_D01_MIT_HD(int PI_MDataNo, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			Com01Def.Com01Err dbReadRet = default(Com01Def.Com01Err);
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			System.Data.DataSet ds = null;
			typHd stOneHd = new typHd();
			
			try
			{
				
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" MH.*, ");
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
				sb.AppendLine(" D01_MIT_HD AS MH ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Conversions.ToString(FKDef.genmHaihenFl.UriHaitatu) + " AND ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_CD = MH.HAIT_KBN AND ");
				sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Conversions.ToString(FKDef.genmHaihenFl.UriHenkyaku) + " AND ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_CD = MH.HENK_KBN AND ");
				sb.AppendLine("   HAIHEN_2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON ");
				sb.AppendLine("   M70.SIHARAI_CD = MH.SIHARAI_CD AND ");
				sb.AppendLine("   M70.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON ");
				sb.AppendLine("   M71.MOKUTEKI_CD = MH.MOKUTEKI_CD AND ");
				sb.AppendLine("   M71.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
				sb.AppendLine("   TI.TIKU_CD = MH.TIKU_CD AND ");
				sb.AppendLine("   TI.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
				sb.AppendLine("   TN.TAN_CD = MH.TAN_CD AND ");
				sb.AppendLine("   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
				sb.AppendLine("   JG.JIGYOU_CD = MH.JIGYOU_CD AND ");
				sb.AppendLine("   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
				sb.AppendLine("   TN2.TAN_CD = MH.INPMAN AND ");
				sb.AppendLine("   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" MH.MDATA_NO = " + Conversions.ToString(PI_MDataNo) + " AND ");
				sb.AppendLine(" MH.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				
				ds = new System.Data.DataSet();
				
				dbReadRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				
				if (dbReadRet != Com01Def.Com01Err.Ok) {
					
					if (dbReadRet == Com01Def.Com01Err.Inv) {
						//見積データヘッダが読み込めません。
						functionReturnValue = 15;
					}
					else {
						//見積データヘッダの読み込みに失敗しました。
						PO_ErrMsg = "見積データヘッダの読み込みに失敗しました。";
					}
					
					return functionReturnValue;
				}
				System.Data.DataRow row = ds.Tables[0].Rows[0];
				SetToStructHd(ref row, ref stOneHd);
				if (Read_D02_MIT_BD(ref stOneHd, ref PO_ErrMsg) < 0) {
					
					return functionReturnValue;
				}
				
				m_Rireki.Add(stOneHd);
				
				functionReturnValue = 0;
				
			}
			catch (Exception ex)
			{
				
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
				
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
				catch (Exception)
				{
				}
			}
			
			return functionReturnValue;
		}
		
		private int Read_D02_MIT_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			Com01Def.Com01Err dbReadRet = default(Com01Def.Com01Err);
			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			System.Data.DataSet ds = null;
			typBd stDetails = new typBd();
			
			try
			{
				
				PO_ErrMsg = "";
				sb.Length = 0;
				sb.AppendLine("SELECT ");
				sb.AppendLine(" MB.*, ");
				sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
				sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ");
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString(FKDef.genmHinSyuBnr.Hanbai) + ") AS HIN_SYU_BNR, ");
				sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ");
				sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ");
				sb.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ");
				sb.AppendLine("FROM ");
				sb.AppendLine(" D02_MIT_BD AS MB ");
				sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sb.AppendLine("   DK.DENKU_CD = MB.DENKU_CD AND ");
				sb.AppendLine("   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ");
				sb.AppendLine("   SK.SOUKO_CD = MB.SOUKO_CD AND ");
				sb.AppendLine("   SK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ");
				sb.AppendLine("   HS.HIN_SYU_CD = MB.HIN_SYU_CD AND ");
				sb.AppendLine("   HS.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ");
				sb.AppendLine("   SR.SIRSK_CD = MB.SIRSK_CD AND ");
				sb.AppendLine("   SR.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				sb.AppendLine("  (MB.KAZEI_CD = KH.KAZEI) ");
				sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ");
				sb.AppendLine("   HN.HIN_CD = MB.HIN_CD AND ");
				sb.AppendLine("   HN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine("WHERE ");
				sb.AppendLine(" MB.MDATA_NO = " + Conversions.ToString(P_OneHd.MDATA_NO) + " AND ");
				sb.AppendLine(" MB.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ");
				sb.AppendLine("ORDER BY ");
				sb.AppendLine(" MB.LINE_NO ");
				
				ds = new System.Data.DataSet();
				
				dbReadRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				
				if (dbReadRet != Com01Def.Com01Err.Ok) {
					
					if (dbReadRet == Com01Def.Com01Err.Inv) {
						//見積データボディが読み込めません。
						functionReturnValue = 15;
					}
					else {
						//見積データボディの読み込みに失敗しました。
						PO_ErrMsg = "見積データボディの読み込みに失敗しました。";
					}
					
					return functionReturnValue;
				}
				foreach (int tgtIdx in Enumerable.Range(0, ds.Tables[0].Rows.Count)) {
					if (Conversions.ToInteger(ds.Tables[0].Rows[tgtIdx]["LINE_NO"]) >= FK01.gunyTAX_LAST_LINE_NO) {
						P_OneHd.IKKATUZEI_Sum = decimal.Add(P_OneHd.IKKATUZEI_Sum, Conversions.ToDecimal(ds.Tables[0].Rows[tgtIdx]["IKKATUZEI"]));
						continue;
					}
					
					System.Data.DataRow row = ds.Tables[0].Rows[tgtIdx];
					SetToStructBd(ref row, ref stDetails);
					P_OneHd.ZEIOFF_Sum = decimal.Add(P_OneHd.ZEIOFF_Sum, stDetails.ZEIOFF);
					P_OneHd.ZEI_Sum = decimal.Add(P_OneHd.ZEI_Sum, stDetails.ZEI);
					P_OneHd.KIN_Sum = decimal.Add(P_OneHd.KIN_Sum, stDetails.KIN);
					P_OneHd.GENKA_Sum = decimal.Add(P_OneHd.GENKA_Sum, stDetails.GENKA);
					
					if (Operators.CompareString(stDetails.DENKU_CD, "C12", false) != 0 & Operators.CompareString(stDetails.DENKU_CD, "C13", false) != 0) {
						P_OneHd.Jur_Sum = decimal.Add(P_OneHd.Jur_Sum, decimal.Multiply(stDetails.Hin_TANI_JUR, stDetails.SUR));
					}
					
					switch (stDetails.HIN_SYU_BNR) {
						case FKDef.genmHinSyuBnr.Hanbai:
							P_OneHd.Hanbai_Sum = decimal.Add(P_OneHd.Hanbai_Sum, stDetails.KIN);
							break;
						case FKDef.genmHinSyuBnr.Rent_Ikkatu:
							P_OneHd.Rental_Sum = decimal.Add(P_OneHd.Rental_Sum, stDetails.KIN);
							break;
						default:
							P_OneHd.Other_Sum = decimal.Add(P_OneHd.Other_Sum, stDetails.KIN);
							break;
					}
					P_OneHd.Bd.Add(stDetails);
				}
				switch (P_OneHd.TAX_PROC_FL) {
					case FKDef.genmTaxProcFl.DenMeisaiUti:
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
						P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum;
						break;
					default:
						P_OneHd.ZEI_Denpyo = 0;
						break;
				}
				
				P_OneHd.ArariGak = decimal.Subtract(P_OneHd.KIN_Sum, P_OneHd.GENKA_Sum);
				if (decimal.Compare(P_OneHd.KIN_Sum, 0) == 0) {
					P_OneHd.ArariRit = 0;
				}
				else {
					P_OneHd.ArariRit = Conversions.ToInteger(Com07.COM07_RoundDecimal(decimal.Divide(decimal.Multiply(P_OneHd.ArariGak, 100), P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, false));
				}
				switch (P_OneHd.TAX_PROC_FL) {
					case FKDef.genmTaxProcFl.DenSoto:
					case FKDef.genmTaxProcFl.DenMeisaiSoto:
						P_OneHd.GokeiKin = decimal.Add(P_OneHd.KIN_Sum, P_OneHd.ZEI_Denpyo);
						break;
					default:
						P_OneHd.GokeiKin = P_OneHd.KIN_Sum;
						break;
				}
				
				functionReturnValue = 0;
				
			}
			catch (Exception ex)
			{
				
				StackFrame sf = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
				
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
				catch (Exception)
				{
				}
			}
			
			return functionReturnValue;
		}

		// ---- the screen for the readers above (fields, start, keys, the header log reader, display) ----

		private const string C_MSG_TITLE = "見積更新履歴照会";

		/// <summary>画面のモード</summary>
		private enum MyMode { InitErr, KeyInp, RirekiDsp }

		/// <summary>見積ヘッダ（1 版）と、その明細・集計</summary>
		public struct typHd
		{
			public string KAISYA_CD; public int MDATA_NO; public string MIT_NO; public string DEN_YMD; public string YUKO_KIGEN;
			public string TOKSK_CD; public string TOKSK_NM1; public string TOKSK_NM2; public string TAN_CD; public string TAN_RM;
			public string JIGYOU_CD; public string JIGYOU_RM; public string KENMEI;
			public FKDef.genmGenKakeFl GENKAKE_FL; public FKDef.genmTaxProcFl TAX_PROC_FL;
			public FKDef.genmLogKbn LOG_FL; public string MNT_YMD; public string INPMAN; public string INPMAN_RM;
			public decimal ZEIOFF_Sum; public decimal ZEI_Sum; public decimal KIN_Sum; public decimal GENKA_Sum; public decimal IKKATUZEI_Sum;
			public decimal Jur_Sum; public decimal Rental_Sum; public decimal Hanbai_Sum; public decimal Other_Sum;
			public decimal ZEI_Denpyo; public decimal ArariGak; public int ArariRit; public decimal GokeiKin;
			public List<typBd> Bd;
		}

		/// <summary>見積明細 1 行</summary>
		public struct typBd
		{
			public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public string HIN_CD; public string HIN_NM1; public string KIKAKU;
			public FKDef.genmHinSyuBnr HIN_SYU_BNR; public decimal SUR; public string TANI_NM; public decimal TANKA; public decimal KIN;
			public decimal ZEIOFF; public decimal ZEI; public decimal GENKA; public string BIKOU; public decimal Hin_TANI_JUR;
		}

		private MyMode m_Mode;
		private int m_nMDataNo = 0;
		private List<typHd> m_Rireki = new List<typHd>();
		private int m_nRirekiPos;
		private Font m_fntBold;
		private Font m_fntUnBold;

		public FRM_DR01_001()
		{
			InitializeComponent();
			Load += FRM_DR01_001_Load;
			KeyDown += FRM_DR01_001_KeyDown;
			FormClosing += (s, e) => { try { FK01.FK01_WriteOpeLog("終了", ""); } catch (Exception) { } };
			txtDenNo.Format = "Aa9";
			txtDenNo.KeyDown += txtDenNo_KeyDown;
			txtDenNo.Validating += txtDenNo_Validating;
			txtDenNo.DropDownOpening += (s, e) => e.Cancel = true;
			foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
				b.Click += (s, e) => SubMoveBtnSyori((Button)s);
		}

		private void FRM_DR01_001_Load(object sender, EventArgs e)
		{
			string strErrMsg = "";
			bool bInitComplete = false;
			try {
				if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
				m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
				m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);
				txtDenNo.Text = "";
				SubChangeMode(MyMode.KeyInp);
				bInitComplete = true;
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				if (!bInitComplete) SubChangeMode(MyMode.InitErr);
				if (strErrMsg != "") {
					Show();
					MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
		}

		private void FRM_DR01_001_KeyDown(object sender, KeyEventArgs e)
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

		// 見積No: Enter で表示
		private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode != Keys.Return) return;
			e.Handled = true;
			txtDenNo_Validating(sender, null);
			SubModeRirekiDsp();
		}

		/// <summary>見積No（右詰め 9 桁）から、その見積（現在または履歴）のデータNoを引く</summary>
		private void txtDenNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (!txtDenNo.Modified) return;
			m_nMDataNo = 0;
			if (txtDenNo.Text.Trim() != "") {
				var ds = new DataSet();
				string sql = "SELECT MDATA_NO FROM D01_MIT_HD WHERE KAISYA_CD = @p0 AND MIT_NO = @p1 " +
							 "UNION SELECT MDATA_NO FROM DR01_MIT_HD_LOG WHERE KAISYA_CD = @p0 AND MIT_NO = @p1 ORDER BY MDATA_NO DESC";
				Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sql, ref ds, "", FK01.gstrKaiCd, txtDenNo.Text.Trim().PadLeft(9));
				if (ret == Com01Def.Com01Err.Ok) m_nMDataNo = Convert.ToInt32(ds.Tables[0].Rows[0]["MDATA_NO"]);
				else if (ret != Com01Def.Com01Err.Inv) MessageBox.Show("見積データの読み込みに失敗しました。", C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				ds.Dispose();
			}
			txtDenNo.Modified = false;
		}

		// F6: 見積指定に戻る
		protected override void SubF6Syori()
		{
			if (m_Mode != MyMode.RirekiDsp) return;
			SubChangeMode(MyMode.KeyInp);
			txtDenNo.Focus();
		}

		/// <summary>見積の全版を読んで、最新の版を表示する</summary>
		private void SubModeRirekiDsp()
		{
			string strMsg = "";
			Control ctlFocus = txtDenNo;
			try {
				Enabled = false;
				spd1_Main.RowCount = 0;
				m_Rireki.Clear();
				m_nRirekiPos = 0;
				if (txtDenNo.Text.Trim() == "") { strMsg = "見積Noを入力して下さい。"; return; }
				if (Read_DR01_MIT_HD_LOG(m_nMDataNo, ref strMsg) < 0) return;
				if (Read_D01_MIT_HD(m_nMDataNo, ref strMsg) < 0) return;
				if (m_Rireki.Count == 0) { strMsg = "入力された見積Noは存在しません。"; return; }
				// 現在の見積が最後の履歴と同じなら、現在の版は重ねて出さない
				if (m_Rireki.Count > 1 && m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.None && CompareDataList(m_Rireki[m_Rireki.Count - 1], m_Rireki[m_Rireki.Count - 2]) == 0)
					m_Rireki.RemoveAt(m_Rireki.Count - 1);
				m_nRirekiPos = m_Rireki.Count - 1;
				lblRirekiCnt.Text = m_Rireki.Count.ToString();
				FK01.FK01_WriteOpeLog("表示", "見積No: " + txtDenNo.Text.Trim() + ",  得意先コード: " + m_Rireki[m_nRirekiPos].TOKSK_CD);
				if (RefreshRireki(ref strMsg) != 0) return;
				SubChangeMode(MyMode.RirekiDsp);
				ctlFocus = btnMovePrevious;
			} catch (Exception ex) {
				strMsg = ex.Message;
			} finally {
				Enabled = true;
				if (ctlFocus != null && ctlFocus.Enabled) ctlFocus.Focus();
				if (strMsg != "") MessageBox.Show(strMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}

		/// <summary>表示中の版をラベルと明細に出す</summary>
		private int RefreshRireki(ref string PO_ErrMsg)
		{
			PO_ErrMsg = "";
			try {
				typHd Hd = m_Rireki[m_nRirekiPos];
				txtDenNo.Text = Hd.MIT_NO.Trim();
				lblTokskCd.Text = Hd.TOKSK_CD;
				lblTokskNm.Text = (Hd.TOKSK_NM1 + " " + Hd.TOKSK_NM2).Trim();
				lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
				lblYukoKigen.Text = Hd.YUKO_KIGEN;
				switch (Hd.TAX_PROC_FL) {
					case FKDef.genmTaxProcFl.SeiqSoto: lblZeiKbn.Text = "請求時－外税"; break;
					case FKDef.genmTaxProcFl.DenSoto: lblZeiKbn.Text = "伝票毎－外税"; break;
					case FKDef.genmTaxProcFl.DenUti: lblZeiKbn.Text = "伝票毎－内税"; break;
					case FKDef.genmTaxProcFl.DenMeisaiSoto: lblZeiKbn.Text = "明細毎－外税"; break;
					default: lblZeiKbn.Text = "不課税"; break;
				}
				lblTanCd.Text = Hd.TAN_CD;
				lblTanRm.Text = Hd.TAN_RM;
				lblJigyouRm.Text = Hd.JIGYOU_RM;
				lblKenmei.Text = Hd.KENMEI;
				spd1_Main.RowCount = Hd.Bd.Count;
				for (int i = 0; i < Hd.Bd.Count; i++) {
					typBd b = Hd.Bd[i];
					spd1_Main.RowHeader.Cells[i, 0].Value = b.LINE_NO;
					object[] v = { b.DENKU_RM, b.HIN_CD, b.HIN_NM1, b.KIKAKU, b.SUR.ToString("#,##0.##"), b.TANI_NM, b.TANKA.ToString("#,##0.##"), b.KIN.ToString("#,##0"), b.BIKOU };
					for (int c = 0; c < v.Length; c++) spd1_Main.Cells[i, c].Value = v[c];
				}
				lblGokeiKin.ForeColor = Hd.GokeiKin < 0 ? Color.Red : Color.Black;
				lblGokeiKin.Text = Hd.GokeiKin.ToString("#,##0");
				lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
				lblInpManRm.Text = Hd.INPMAN_RM;
				lblMntYmd.Text = Hd.MNT_YMD;
				switch (Hd.LOG_FL) {
					case FKDef.genmLogKbn.Insert: lblLogFl.Text = "新規"; lblLogFl.ForeColor = Color.Green; break;
					case FKDef.genmLogKbn.Update: lblLogFl.Text = "修正後"; lblLogFl.ForeColor = Color.Blue; break;
					case FKDef.genmLogKbn.Delete: lblLogFl.Text = "削除前"; lblLogFl.ForeColor = Color.Red; break;
					case FKDef.genmLogKbn.None: lblLogFl.Text = "現在"; lblLogFl.ForeColor = Color.Black; break;
					default: lblLogFl.Text = "(不明)"; lblLogFl.ForeColor = Color.Black; break;
				}
				// 削除された見積の最終版
				lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
				btnMoveFirst.Font = btnMovePrevious.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
				btnMoveLast.Font = btnMoveNext.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;
				return 0;
			} catch (Exception ex) {
				PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
				return -255;
			}
		}

		/// <summary>|&lt; &lt; &gt; &gt;| 押下（端ではビープ）</summary>
		private void SubMoveBtnSyori(Button PI_Button)
		{
			string wkErrMsg = "";
			if (PI_Button == btnMoveFirst || PI_Button == btnMovePrevious) {
				if (m_nRirekiPos <= 0) { Interaction.Beep(); return; }
				m_nRirekiPos = PI_Button == btnMoveFirst ? 0 : m_nRirekiPos - 1;
			} else if (PI_Button == btnMoveNext || PI_Button == btnMoveLast) {
				if (m_nRirekiPos >= m_Rireki.Count - 1) { Interaction.Beep(); return; }
				m_nRirekiPos = PI_Button == btnMoveLast ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
			} else return;
			RefreshRireki(ref wkErrMsg);
			if (wkErrMsg != "") MessageBox.Show(wkErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}

		private void SubChangeMode(MyMode PI_Mode)
		{
			m_Mode = PI_Mode;
			bool key = PI_Mode == MyMode.KeyInp;
			bool dsp = PI_Mode == MyMode.RirekiDsp;
			grpKey.Enabled = grpKey.Visible = PI_Mode != MyMode.InitErr;
			txtDenNo.Enabled = key;
			grpHd.Enabled = grpHd.Visible = dsp;
			grpBd.Enabled = grpBd.Visible = dsp;
			pnlRireki.Enabled = pnlRireki.Visible = dsp;
			lblMntPgId.Visible = lblMntPcNm.Visible = false;
			SyoriBtnChg(SyoriBtnIdxCom.F6, dsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
			if (key) {
				lblNotice.Visible = false;
				lblTokskCd.Text = lblTokskNm.Text = "";
			}
		}

		/// <summary>2 つの版が同じなら 0、違えば 50（履歴の印と更新情報は比べない）</summary>
		private int CompareDataList(typHd a, typHd b)
		{
			typHd ha = a, hb = b;
			ha.Bd = hb.Bd = null;
			ha.LOG_FL = hb.LOG_FL = 0; ha.MNT_YMD = hb.MNT_YMD = ""; ha.INPMAN = hb.INPMAN = ""; ha.INPMAN_RM = hb.INPMAN_RM = "";
			if (!ha.Equals(hb) || a.Bd.Count != b.Bd.Count) return 50;
			for (int i = 0; i < a.Bd.Count; i++)
				if (!a.Bd[i].Equals(b.Bd[i])) return 50;
			return 0;
		}

		/// <summary>見積ヘッダのログ（全版、更新日時順）とその明細を m_Rireki に読む。0: 正常 15: なし -255: エラー</summary>
		private int Read_DR01_MIT_HD_LOG(int PI_MDataNo, ref string PO_ErrMsg)
		{
			DataSet ds = null;
			try {
				PO_ErrMsg = "";
				string kaiCd = EscapeSqlLiteral(FK01.gstrKaiCd);
				var sb = new System.Text.StringBuilder();
				sb.AppendLine("SELECT MHL.*, ISNULL(TN.TAN_RM, '') AS TAN_RM, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
				sb.AppendLine("FROM DR01_MIT_HD_LOG AS MHL ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = MHL.TAN_CD AND TN.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = MHL.JIGYOU_CD AND JG.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON TN2.TAN_CD = MHL.INPMAN AND TN2.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine("WHERE MHL.MDATA_NO = " + PI_MDataNo + " AND MHL.KAISYA_CD = '" + kaiCd + "' ");
				sb.AppendLine("ORDER BY MHL.MNT_YMD ");
				ds = new DataSet();
				Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sb.ToString(), ref ds, "");
				if (ret == Com01Def.Com01Err.Inv) return 15;
				if (ret != Com01Def.Com01Err.Ok) { PO_ErrMsg = "見積履歴データヘッダの読み込みに失敗しました。"; return -255; }
				typHd wkHd = default;
				foreach (DataRow r in ds.Tables[0].Rows) {
					DataRow dr = r;
					SetToStructHd(ref dr, ref wkHd);
					if (Read_DR02_MIT_BD_LOG(ref wkHd, ref PO_ErrMsg) < 0) return -255;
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

		private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
		{
			DataRow r = PI_dr;
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, int> n = c => Convert.ToInt32(r[c]);
			PO_Struct = new typHd {
				KAISYA_CD = s("KAISYA_CD"), MDATA_NO = n("MDATA_NO"), MIT_NO = Convert.ToString(r["MIT_NO"]), DEN_YMD = s("DEN_YMD"), YUKO_KIGEN = s("YUKO_KIGEN"),
				TOKSK_CD = s("TOKSK_CD"), TOKSK_NM1 = s("TOKSK_NM1"), TOKSK_NM2 = s("TOKSK_NM2"), TAN_CD = s("TAN_CD"), TAN_RM = s("TAN_RM"),
				JIGYOU_CD = s("JIGYOU_CD"), JIGYOU_RM = s("JIGYOU_RM"), KENMEI = s("KENMEI"),
				GENKAKE_FL = (FKDef.genmGenKakeFl)n("GENKAKE_FL"), TAX_PROC_FL = (FKDef.genmTaxProcFl)n("TAX_PROC_FL"),
				LOG_FL = (FKDef.genmLogKbn)n("LOG_FL"),
				// 明細ログを引く鍵にもなる
				MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
				INPMAN = s("INPMAN"), INPMAN_RM = s("INPMAN_RM"),
				Bd = new List<typBd>()
			};
		}

		private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
		{
			DataRow r = PI_dr;
			Func<string, string> s = c => Convert.ToString(r[c]).Trim();
			Func<string, decimal> d = c => Convert.ToDecimal(r[c]);
			PO_Struct = new typBd {
				LINE_NO = Convert.ToInt32(r["LINE_NO"]), DENKU_CD = s("DENKU_CD"), DENKU_RM = s("DENKU_RM"), HIN_CD = s("HIN_CD"), HIN_NM1 = s("HIN_NM1"), KIKAKU = s("KIKAKU"),
				HIN_SYU_BNR = (FKDef.genmHinSyuBnr)Convert.ToInt32(r["HIN_SYU_BNR"]), SUR = d("SUR"), TANI_NM = s("TANI_NM"), TANKA = d("TANKA"), KIN = d("KIN"),
				ZEIOFF = d("ZEIOFF"), ZEI = d("ZEI"), GENKA = d("GENKA"), BIKOU = s("BIKOU"), Hin_TANI_JUR = d("Hin_TANI_JUR")
			};
		}
	}
}
