using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio;

public partial class FRM_DR71_001 : FRM_COM01_001
{
	private void SubModeInit()
	{
		string errorMessage = "";
		try
		{
			switch (m_Mode)
			{
			case MyMode.RirekiDsp:
				SubChangeMode(MyMode.KeyInp);
				((Control)txtDenNo).Focus();
				if (m_bAutoDenpyoBox)
				{
					txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
				}
				break;
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			errorMessage = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			if (Operators.CompareString(errorMessage, "", TextCompare: false) != 0)
			{
				MessageBox.Show(errorMessage, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
	}

	private void HensuuClear_On_DataInput()
	{
		string errorMessage = "";
		try
		{
			spd1_Main.RowCount = 0;
			m_Rireki.Clear();
			m_nRirekiPos = 0;
			lblRirekiPos.Text = "";
			lblRirekiCnt.Text = "";
			lblInpManRm.Text = "";
			lblMntYmd.Text = "";
			lblLogFl.Text = "";
			lblMntPgId.Text = "";
			lblMntPcNm.Text = "";
			lblDenpyoSyu.Text = "";
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			errorMessage = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			if (Operators.CompareString(errorMessage, "", TextCompare: false) != 0)
			{
				MessageBox.Show(errorMessage, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
	}

	private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
	{
		int result = -255;
		try
		{
			PO_FocusCtl = null;
			PO_ErrMsg = "";
			if (Operators.CompareString(((Control)txtDenNo).Text, "", TextCompare: false) == 0)
			{
				PO_FocusCtl = txtDenNo;
				PO_ErrMsg = "伝票Noを入力して下さい。";
				return result;
			}
			int ret = Read_DR71_NYUKN_HD_LOG(m_nDataNo, ref PO_ErrMsg);
			if (ret < 0)
			{
				PO_FocusCtl = txtDenNo;
				return result;
			}
			ret = Read_D71_NYUKN_HD(m_nDataNo, ref PO_ErrMsg);
			if (ret < 0)
			{
				PO_FocusCtl = txtDenNo;
				return result;
			}
			if (m_Rireki.Count == 0)
			{
				PO_FocusCtl = txtDenNo;
				PO_ErrMsg = "入力された伝票Noは存在しません。";
				return result;
			}
			if (m_Rireki.Count > 1 && m_Rireki[checked(m_Rireki.Count - 1)].LOG_FL == 0)
			{
				int latestIdx = checked(m_Rireki.Count - 1);
				int previousIdx = checked(m_Rireki.Count - 2);
				typHd latest = m_Rireki[latestIdx];
				typHd previous = m_Rireki[previousIdx];
				ret = CompareDataList(ref latest, ref previous, ref PO_ErrMsg);
				m_Rireki[previousIdx] = previous;
				m_Rireki[latestIdx] = latest;
				switch (ret)
				{
				case 0:
					m_Rireki.RemoveAt(checked(m_Rireki.Count - 1));
					break;
				default:
					PO_FocusCtl = txtDenNo;
					return result;
				case 50:
					break;
				}
			}
			m_nRirekiPos = checked(m_Rireki.Count - 1);
			MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
			ret = m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, ref findSiyoKbn);
			switch (ret)
			{
			default:
				PO_FocusCtl = txtDenNo;
				return result;
			case 0:
				m_Toksk = m_clsToksk.myData;
				break;
			case 15:
				m_Toksk.Initialize(false);
				break;
			}
			return 0;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
			return result;
		}
	}

	private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
	{
		int result = -255;
		try
		{
			PO_ErrMsg = "";
			int ret = Read_D71_NYUKN_HD(m_nDataNo, ref PO_ErrMsg);
			if (ret == 0 || ret == 15)
			{
				if (ret == 15)
				{
					ret = Read_DR71_NYUKN_HD_LOG(m_nDataNo, ref PO_ErrMsg, PI_DelOnly: true);
					if (ret != 0)
					{
						if (ret == 15)
						{
							PO_ErrMsg = "指定された入金伝票は存在しません。\r\n（入金データヘッダ　データNo[" + Conversions.ToString(m_nDataNo) + "]）";
						}
						return result;
					}
				}
				m_nRirekiPos = 0;
				MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
				ret = m_clsToksk.GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg, ref findSiyoKbn);
				switch (ret)
				{
				default:
					return result;
				case 0:
					m_Toksk = m_clsToksk.myData;
					break;
				case 15:
					m_Toksk.Initialize(false);
					break;
				}
				return 0;
			}
			return result;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
			return result;
		}
	}

	private static string EscapeSqlLiteral(string value)
	{
		return value?.Replace("'", "''");
	}

	private int Read_DR71_NYUKN_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
	{
		int result = -255;
		System.Data.DataSet dataSet = null;
		typHd onestruct = default(typHd);
		try
		{
			PO_ErrMsg = "";
			string sqlCmd = "";
			sqlCmd += "SELECT ";
			sqlCmd += " NHL.*, ";
			sqlCmd += " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
			sqlCmd += " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
			sqlCmd += " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
			sqlCmd += "FROM ";
			sqlCmd += " DR71_NYUKN_HD_LOG AS NHL ";
			sqlCmd += " LEFT JOIN M29_TANTO AS TN ON ";
			sqlCmd += "   TN.TAN_CD = NHL.TAN_CD AND ";
			sqlCmd = sqlCmd + "   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
			sqlCmd += "   JG.JIGYOU_CD = NHL.JIGYOU_CD AND ";
			sqlCmd = sqlCmd + "   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M29_TANTO AS TN2 ON ";
			sqlCmd += "   TN2.TAN_CD = NHL.INPMAN AND ";
			sqlCmd = sqlCmd + "   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "WHERE ";
			sqlCmd = sqlCmd + " NHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ";
			if (PI_DelOnly)
			{
				sqlCmd = sqlCmd + " NHL.LOG_FL = " + Conversions.ToString(FKDef.genmLogKbn.LOG4) + " AND ";
			}
			sqlCmd = sqlCmd + " NHL.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NHL.MNT_YMD ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != 0)
			{
				if (err == Com01Def.Com01Err.Inv)
				{
					result = 15;
					return result;
				}
				PO_ErrMsg = "入金履歴データヘッダの読み込みに失敗しました。";
				return result;
			}
			int lastRow = checked(dataSet.Tables[0].Rows.Count - 1);
			for (int rowIdx = 0; rowIdx <= lastRow; rowIdx++)
			{
				DataRow dataRow = dataSet.Tables[0].Rows[rowIdx];
				SetToStructHd(ref dataRow, ref onestruct);
				if (Read_DR72_NYUKN_BD_LOG(ref onestruct, ref PO_ErrMsg) < 0)
				{
					return result;
				}
				m_Rireki.Add(onestruct);
			}
			result = 0;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			try
			{
				if (dataSet != null)
				{
					dataSet.Dispose();
					dataSet = null;
				}
			}
			catch (Exception ex2)
			{
				ProjectData.SetProjectError(ex2);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	private int Read_DR72_NYUKN_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
	{
		int result = -255;
		System.Data.DataSet dataSet = null;
		typBd onestruct = default(typBd);
		try
		{
			PO_ErrMsg = "";
			string sqlCmd = "";
			sqlCmd += "SELECT ";
			sqlCmd += " NBL.*, ";
			sqlCmd += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
			sqlCmd += " ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ";
			sqlCmd += " ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ";
			sqlCmd += " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ";
			sqlCmd += "FROM ";
			sqlCmd += " DR72_NYUKN_BD_LOG AS NBL ";
			sqlCmd += " LEFT JOIN C06_DENKU AS DK ON ";
			sqlCmd += "   DK.DENKU_CD = NBL.DENKU_CD AND ";
			sqlCmd = sqlCmd + "   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M24_KOZA AS KZ ON ";
			sqlCmd += "   KZ.KOZA_CD =  NBL.KOZA_CD AND ";
			sqlCmd = sqlCmd + "   KZ.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M42_SIRSK AS SR ON ";
			sqlCmd += "   SR.SIRSK_CD = NBL.SIRSK_CD AND ";
			sqlCmd = sqlCmd + "   SR.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "WHERE ";
			sqlCmd = sqlCmd + " NBL.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ";
			sqlCmd = sqlCmd + " NBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ";
			sqlCmd = sqlCmd + " NBL.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NBL.LINE_NO ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != 0)
			{
				if (err == Com01Def.Com01Err.Inv)
				{
					result = 15;
					return result;
				}
				PO_ErrMsg = "入金履歴データボディの読み込みに失敗しました。";
				return result;
			}
			int lastRow = checked(dataSet.Tables[0].Rows.Count - 1);
			for (int rowIdx = 0; rowIdx <= lastRow; rowIdx++)
			{
				DataRow dataRow = dataSet.Tables[0].Rows[rowIdx];
				SetToStructBd(ref dataRow, ref onestruct);
				P_OneHd.GokeiKin = decimal.Add(P_OneHd.GokeiKin, onestruct.KIN);
				P_OneHd.Bd.Add(onestruct);
			}
			result = 0;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			try
			{
				if (dataSet != null)
				{
					dataSet.Dispose();
					dataSet = null;
				}
			}
			catch (Exception ex2)
			{
				ProjectData.SetProjectError(ex2);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	private int Read_D71_NYUKN_HD(int PI_DataNo, ref string PO_ErrMsg)
	{
		int result = -255;
		System.Data.DataSet dataSet = null;
		typHd onestruct = default(typHd);
		try
		{
			PO_ErrMsg = "";
			string sqlCmd = "";
			sqlCmd += "SELECT ";
			sqlCmd += " NH.*, ";
			sqlCmd += " 0 AS LOG_FL, ";
			sqlCmd += " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
			sqlCmd += " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
			sqlCmd += " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
			sqlCmd += "FROM ";
			sqlCmd += " D71_NYUKN_HD AS NH ";
			sqlCmd += " LEFT JOIN M29_TANTO AS TN ON ";
			sqlCmd += "   TN.TAN_CD = NH.TAN_CD AND ";
			sqlCmd = sqlCmd + "   TN.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
			sqlCmd += "   JG.JIGYOU_CD = NH.JIGYOU_CD AND";
			sqlCmd = sqlCmd + "   JG.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M29_TANTO AS TN2 ON ";
			sqlCmd += "   TN2.TAN_CD = NH.INPMAN AND ";
			sqlCmd = sqlCmd + "   TN2.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "WHERE ";
			sqlCmd = sqlCmd + " NH.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ";
			sqlCmd = sqlCmd + " NH.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != 0)
			{
				if (err == Com01Def.Com01Err.Inv)
				{
					result = 15;
					return result;
				}
				PO_ErrMsg = "入金データヘッダの読み込みに失敗しました。";
				return result;
			}
			DataRow dataRow = dataSet.Tables[0].Rows[0];
			SetToStructHd(ref dataRow, ref onestruct);
			if (Read_D72_NYUKN_BD(ref onestruct, ref PO_ErrMsg) < 0)
			{
				return result;
			}
			m_Rireki.Add(onestruct);
			result = 0;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			try
			{
				if (dataSet != null)
				{
					dataSet.Dispose();
					dataSet = null;
				}
			}
			catch (Exception ex2)
			{
				ProjectData.SetProjectError(ex2);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	private int Read_D72_NYUKN_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
	{
		int result = -255;
		System.Data.DataSet dataSet = null;
		typBd onestruct = default(typBd);
		try
		{
			PO_ErrMsg = "";
			string sqlCmd = "";
			sqlCmd += "SELECT ";
			sqlCmd += " NB.*, ";
			sqlCmd += " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
			sqlCmd += " ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ";
			sqlCmd += " ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ";
			sqlCmd += " ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ";
			sqlCmd += "FROM ";
			sqlCmd += " D72_NYUKN_BD AS NB ";
			sqlCmd += " LEFT JOIN C06_DENKU AS DK ON ";
			sqlCmd += "   DK.DENKU_CD = NB.DENKU_CD AND ";
			sqlCmd = sqlCmd + "   DK.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M24_KOZA AS KZ ON ";
			sqlCmd += "   KZ.KOZA_CD = NB.KOZA_CD AND ";
			sqlCmd = sqlCmd + "   KZ.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += " LEFT JOIN M42_SIRSK AS SR ON ";
			sqlCmd += "   SR.SIRSK_CD = NB.SIRSK_CD AND ";
			sqlCmd = sqlCmd + "   SR.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "WHERE ";
			sqlCmd = sqlCmd + " NB.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ";
			sqlCmd = sqlCmd + " NB.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NB.LINE_NO ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != 0)
			{
				if (err == Com01Def.Com01Err.Inv)
				{
					result = 15;
					return result;
				}
				PO_ErrMsg = "入金データボディの読み込みに失敗しました。";
				return result;
			}
			int lastRow = checked(dataSet.Tables[0].Rows.Count - 1);
			for (int rowIdx = 0; rowIdx <= lastRow; rowIdx++)
			{
				DataRow dataRow = dataSet.Tables[0].Rows[rowIdx];
				SetToStructBd(ref dataRow, ref onestruct);
				P_OneHd.GokeiKin = decimal.Add(P_OneHd.GokeiKin, onestruct.KIN);
				P_OneHd.Bd.Add(onestruct);
			}
			result = 0;
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			try
			{
				if (dataSet != null)
				{
					dataSet.Dispose();
					dataSet = null;
				}
			}
			catch (Exception ex2)
			{
				ProjectData.SetProjectError(ex2);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
	{
		PO_Struct.KAISYA_CD = Conversions.ToString(PI_dr["KAISYA_CD"]).Trim();
		PO_Struct.DATA_NO = Conversions.ToInteger(PI_dr["DATA_NO"]);
		PO_Struct.DEN_NO = Conversions.ToInteger(PI_dr["DEN_NO"]);
		PO_Struct.SETL_YMD = Conversions.ToString(PI_dr["SETL_YMD"]).Trim();
		PO_Struct.MON_SIMYMD = Conversions.ToString(PI_dr["MON_SIMYMD"]).Trim();
		PO_Struct.DEN_YMD = Conversions.ToString(PI_dr["DEN_YMD"]).Trim();
		PO_Struct.TOKSK_CD = Conversions.ToString(PI_dr["TOKSK_CD"]).Trim();
		PO_Struct.TAN_CD = Conversions.ToString(PI_dr["TAN_CD"]).Trim();
		PO_Struct.TAN_RM = Conversions.ToString(PI_dr["TAN_RM"]).Trim();
		PO_Struct.BUKA_CD = Conversions.ToString(PI_dr["BUKA_CD"]).Trim();
		PO_Struct.JIGYOU_CD = Conversions.ToString(PI_dr["JIGYOU_CD"]).Trim();
		PO_Struct.JIGYOU_RM = Conversions.ToString(PI_dr["JIGYOU_RM"]).Trim();
		PO_Struct.SIME_YMD = Conversions.ToString(PI_dr["SIME_YMD"]).Trim();
		PO_Struct.NYUDEN_SYU_FL = (FKDef.genmNyuShaDenSyuFl)Conversions.ToInteger(PI_dr["NYUDEN_SYU_FL"]);
		PO_Struct.SIME_TYPE = (FKDef.genmSimeType)Conversions.ToInteger(PI_dr["SIME_TYPE"]);
		PO_Struct.TEKI_CD = Conversions.ToString(PI_dr["TEKI_CD"]).Trim();
		PO_Struct.TEKI_NM1 = Conversions.ToString(PI_dr["TEKI_NM1"]).Trim();
		PO_Struct.TEKI_NM2 = Conversions.ToString(PI_dr["TEKI_NM2"]).Trim();
		PO_Struct.DENH_FL = Conversions.ToInteger(PI_dr["DENH_FL"]);
		PO_Struct.TENSO_FL = (FKDef.genmTensoFl)Conversions.ToInteger(PI_dr["TENSO_FL"]);
		PO_Struct.SEIQ_FL = Conversions.ToInteger(PI_dr["SEIQ_FL"]);
		PO_Struct.IMPORT_FL = Conversions.ToInteger(PI_dr["IMPORT_FL"]);
		PO_Struct.LOG_FL = (FKDef.genmLogKbn)Conversions.ToInteger(PI_dr["LOG_FL"]);
		PO_Struct.MNT_PG_ID = Conversions.ToString(PI_dr["MNT_PG_ID"]).Trim();
		PO_Struct.MNT_PC_NM = Conversions.ToString(PI_dr["MNT_PC_NM"]).Trim();
		PO_Struct.MNT_YMD = Conversions.ToDate(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo);
		PO_Struct.INPMAN = Conversions.ToString(PI_dr["INPMAN"]).Trim();
		PO_Struct.INPMAN_RM = Conversions.ToString(PI_dr["INPMAN_RM"]).Trim();
		PO_Struct.CNTER = Conversions.ToInteger(PI_dr["CNTER"]);
		PO_Struct.GokeiKin = 0m;
		PO_Struct.Bd = new List<typBd>();
		PO_Struct.Bd.Clear();
	}

	private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
	{
		PO_Struct.LINE_NO = Conversions.ToInteger(PI_dr["LINE_NO"]);
		PO_Struct.DENKU_CD = Conversions.ToString(PI_dr["DENKU_CD"]).Trim();
		PO_Struct.DENKU_RM = Conversions.ToString(PI_dr["DENKU_RM"]).Trim();
		PO_Struct.KOZA_CD = Conversions.ToString(PI_dr["KOZA_CD"]).Trim();
		PO_Struct.KOZA_NM = Conversions.ToString(PI_dr["KOZA_NM"]).Trim();
		PO_Struct.KOZA_SYU = (FKDef.genmKozaSyu)Conversions.ToInteger(PI_dr["KOZA_SYU"]);
		PO_Struct.TEG_NO = Conversions.ToString(PI_dr["TEG_NO"]).Trim();
		PO_Struct.FUR_YMD = Conversions.ToString(PI_dr["FUR_YMD"]).Trim();
		PO_Struct.TEG_YMD = Conversions.ToString(PI_dr["TEG_YMD"]).Trim();
		PO_Struct.KIN = Conversions.ToDecimal(PI_dr["KIN"]);
		PO_Struct.BIKOU = Conversions.ToString(PI_dr["BIKOU"]).Trim();
		PO_Struct.SIRSK_CD = Conversions.ToString(PI_dr["SIRSK_CD"]).Trim();
		PO_Struct.SIRSK_RM = Conversions.ToString(PI_dr["SIRSK_RM"]).Trim();
		PO_Struct.CHECK_MK = Conversions.ToInteger(PI_dr["CHECK_MK"]);
	}
}
