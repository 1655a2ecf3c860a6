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
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString(FKDef.genmHinSyuBnr.Non) + ") AS HIN_SYU_BNR, ");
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
						case FKDef.genmHinSyuBnr.Hanbay:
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
					case FKDef.genmTaxProcFl.Density:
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
				sb.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Conversions.ToString(FKDef.genmHaihenFl.Hait_kbn) + " AND ");
				sb.AppendLine("   HAIHEN_1.HAIHEN_CD = MH.HAIT_KBN AND ");
				sb.AppendLine("   HAIHEN_1.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ");
				sb.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
				sb.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Conversions.ToString(FKDef.genmHaihenFl.Henk_kbn) + " AND ");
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
				sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + Conversions.ToString(FKDef.genmHinSyuBnr.Non) + ") AS HIN_SYU_BNR, ");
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
						case FKDef.genmHinSyuBnr.Hanbay:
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
					case FKDef.genmTaxProcFl.Density:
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
	}
}
