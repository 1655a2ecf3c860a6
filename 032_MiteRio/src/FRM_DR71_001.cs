/*
 * Shows every saved version of one 入金 voucher, oldest to newest, and lets the user step through
 * them. Typing a 伝票No and pressing Enter resolves it to a DATA_NO, clears the screen, and
 * ErrCheck_1 loads the log versions (DR71/DR72, by MNT_YMD) followed by the current voucher
 * (D71/D72) into m_Rireki, dropping the current one when it matches the newest log version.
 * RefreshRireki draws the entry at m_nRirekiPos; the move buttons or Ctrl+arrow keys change that
 * index and redraw. A DATA_NO passed at start-up instead opens a quick view of the current
 * voucher, or of its deletion history if it is gone.
 */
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
	/// <summary>
	/// Reached through F6. It acts only in RirekiDsp: it returns to key input with focus on the
	/// 伝票No box, and in every other mode it does nothing.
	/// </summary>
	private void SubModeInit()
	{
		string errorMessage = "";
		try
		{
			switch (m_Mode)
			{
			case MyMode.RirekiDsp:
				SubChangeMode(MyMode.KeyInp);
				txtDenNo.Focus();
				if (m_bAutoDenpyoBox)
				{
					// txtDenNo_KeyDown returns at once for any key but Return, so this F4 call has
					// no effect.
					txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
				}
				break;
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			// The message gets the exception text plus the declaring type and name of the method
			// at frame 0, which is this method.
			errorMessage = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType?.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			// An ordinal comparison with ""; nonzero means a message was built, and only then is a
			// box shown.
			if (Operators.CompareString(errorMessage, "", TextCompare: false) != 0)
			{
				MessageBox.Show(errorMessage, "入金更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
	}

	/// <summary>
	/// Must run before each load, because the Read_* methods append to m_Rireki instead of
	/// replacing it; it also empties the grid and the history labels.
	/// </summary>
	private void HensuuClear_On_DataInput()
	{
		string errorMessage = "";
		try
		{
			// Setting RowCount to 0 removes every detail row from the grid before the next version
			// is drawn.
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

	/// <summary>
	/// Returns 0, or -255 with PO_ErrMsg and the control to focus set. Reading the log first and
	/// the current voucher second leaves m_Rireki in time order with the current version last.
	/// </summary>
	private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
	{
		int result = -255;
		try
		{
			PO_FocusCtl = null;
			PO_ErrMsg = "";
			if (Operators.CompareString(txtDenNo.Text, "", TextCompare: false) == 0)
			{
				PO_FocusCtl = txtDenNo;
				PO_ErrMsg = "伝票Noを入力して下さい。";
				return result;
			}
			// Only negative results stop here; 15 (no log rows) is fine, because the current
			// voucher may exist alone.
			int ret = Read_DR71_NYUKN_HD_LOG(m_nDataNo, ref PO_ErrMsg);
			if (ret < 0)
			{
				PO_FocusCtl = txtDenNo;
				return result;
			}
			// 15 here means the current voucher is gone, for example after a deletion, and the
			// list then holds only log versions.
			ret = Read_D71_NYUKN_HD(m_nDataNo, ref PO_ErrMsg);
			if (ret < 0)
			{
				PO_FocusCtl = txtDenNo;
				return result;
			}
			// Both reads empty, which also happens when the typed text was not numeric and
			// m_nDataNo stayed 0.
			if (m_Rireki.Count == 0)
			{
				PO_FocusCtl = txtDenNo;
				PO_ErrMsg = "入力された伝票Noは存在しません。";
				return result;
			}
			// The last entry is the current voucher when its LOG_FL is None, and it is compared
			// only when there is a log version to compare it with.
			if (m_Rireki.Count > 1 && m_Rireki[checked(m_Rireki.Count - 1)].LOG_FL == FKDef.genmLogKbn.None)
			{
				// List<T> returns struct copies, and ref arguments need variables, so both entries
				// are copied out and written back after the call.
				int latestIdx = checked(m_Rireki.Count - 1);
				int previousIdx = checked(m_Rireki.Count - 2);
				typHd latest = m_Rireki[latestIdx];
				typHd previous = m_Rireki[previousIdx];
				ret = CompareDataList(ref latest, ref previous, ref PO_ErrMsg);
				m_Rireki[previousIdx] = previous;
				m_Rireki[latestIdx] = latest;
				switch (ret)
				{
				// 0: the current voucher matches the newest log version, so the duplicate is
				// dropped; 50: they differ and both stay; any other value is an error.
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
			// Opens on the newest version; for example 4 entries give position 3.
			m_nRirekiPos = checked(m_Rireki.Count - 1);
			MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
			// Looks up the customer of the version shown. 0 copies the master record, 15 (not
			// found) resets m_Toksk with Initialize(false), and any other result fails.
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

	/// <summary>
	/// The current voucher is tried first; only when it is missing (15) are its deletion log rows
	/// loaded instead, through PI_DelOnly.
	/// </summary>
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
					// 15 from the log read means the voucher exists neither now nor as a deletion,
					// so the message names the DATA_NO; a negative result keeps the reader's own
					// message.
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
				// Always shows the first loaded entry: the current voucher, or the oldest deletion
				// row.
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
			// A negative result from the current-voucher read ends here with that reader's
			// message.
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

	/// <summary>
	/// Doubles each single quote so the value stays inside its '...' literal; for example a'b
	/// becomes a''b. Null stays null, and concatenation turns it into an empty literal.
	/// </summary>
	private static string EscapeSqlLiteral(string value)
	{
		return value?.Replace("'", "''");
	}

	/// <summary>
	/// Loads every log version of PI_DataNo for the current company, oldest first, each with its
	/// body lines, and appends them to m_Rireki. Returns 0, 15 when no rows match, or -255.
	/// </summary>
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
			// ISNULL turns missing master names into empty strings, so a deleted 担当 or 事業所 gives a
			// blank name instead of DBNull.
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
			// DATA_NO is an int and goes into the SQL as digits; every text value passes through
			// EscapeSqlLiteral.
			sqlCmd = sqlCmd + " NHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ";
			if (PI_DelOnly)
			{
				// With PI_DelOnly the query keeps only delete log rows; ErrCheck_QuickDsp uses
				// this to load a voucher that no longer exists.
				sqlCmd = sqlCmd + " NHL.LOG_FL = " + Conversions.ToString(FKDef.genmLogKbn.Delete) + " AND ";
			}
			sqlCmd = sqlCmd + " NHL.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NHL.MNT_YMD ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != Com01Def.Com01Err.Ok)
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
				// One struct is reused for every row; SetToStructHd gives it a new Bd list and a
				// zero total each time, so versions never share body lists.
				SetToStructHd(ref dataRow, ref onestruct);
				// Body lines are matched by DATA_NO and this version's MNT_YMD text; only a
				// negative result aborts, so a version with no lines is kept.
				if (Read_DR72_NYUKN_BD_LOG(ref onestruct, ref PO_ErrMsg) < 0)
				{
					return result;
				}
				// Add stores a copy of the struct, but the copy shares the Bd list created for
				// this row.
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
			// Disposal errors are caught and dropped so they cannot replace the method's result.
			try
			{
				if (dataSet != null)
				{
					dataSet.Dispose();
					dataSet = null;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	/// <summary>
	/// Reads the log body lines of one version, ordered by LINE_NO, appends them to P_OneHd.Bd, and
	/// adds each KIN to P_OneHd.GokeiKin.
	/// </summary>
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
			// MNT_YMD is the "yyyy/MM/dd HH:mm:ss" text that SetToStructHd made, so the body rows
			// are tied to the header version by that value.
			sqlCmd = sqlCmd + " NBL.MNT_YMD = '" + EscapeSqlLiteral(P_OneHd.MNT_YMD) + "' AND ";
			sqlCmd = sqlCmd + " NBL.KAISYA_CD = '" + EscapeSqlLiteral(FK01.gstrKaiCd) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NBL.LINE_NO ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != Com01Def.Com01Err.Ok)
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
				// GokeiKin starts at 0 in SetToStructHd; for example lines of 3000 and -500 give a
				// total of 2500.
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
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	/// <summary>
	/// Reads the current header for PI_DataNo, adds its body, and appends it as one entry. Returns
	/// 0, 15 when the voucher does not exist, or -255.
	/// </summary>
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
			// The constant LOG_FL column lets SetToStructHd read current rows and log rows the
			// same way.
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
			if (err != Com01Def.Com01Err.Ok)
			{
				if (err == Com01Def.Com01Err.Inv)
				{
					result = 15;
					return result;
				}
				PO_ErrMsg = "入金データヘッダの読み込みに失敗しました。";
				return result;
			}
			// Only the first row is used; Ok is taken to mean at least one row.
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
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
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
			// Filters by the header's trimmed KAISYA_CD, which came from a row already selected by
			// FK01.gstrKaiCd.
			sqlCmd = sqlCmd + " NB.KAISYA_CD = '" + EscapeSqlLiteral(P_OneHd.KAISYA_CD) + "' ";
			sqlCmd += "ORDER BY ";
			sqlCmd += " NB.LINE_NO ";
			dataSet = new System.Data.DataSet();
			Com01Def.Com01Err err = FK01.gcnnMain.ExecuteAdapter(sqlCmd, ref dataSet, "");
			if (err != Com01Def.Com01Err.Ok)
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
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	/// <summary>
	/// Copies one header row into the struct, trimming every text column, and starts a new empty Bd
	/// list with a zero GokeiKin for the body reader to fill.
	/// </summary>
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
		// The invariant culture keeps "/" and ":" as written, whatever the user's regional
		// settings; the text is both shown on screen and used to match body rows.
		PO_Struct.MNT_YMD = Conversions.ToDate(PI_dr["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo);
		PO_Struct.INPMAN = Conversions.ToString(PI_dr["INPMAN"]).Trim();
		PO_Struct.INPMAN_RM = Conversions.ToString(PI_dr["INPMAN_RM"]).Trim();
		PO_Struct.CNTER = Conversions.ToInteger(PI_dr["CNTER"]);
		PO_Struct.GokeiKin = 0m;
		PO_Struct.Bd = new List<typBd>();
		PO_Struct.Bd.Clear();
	}

	/// <summary>
	/// Copies one body row into the struct; KOZA_SYU is 0 when no account matched, through the
	/// query's ISNULL.
	/// </summary>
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

	// ---- the rest of the screen (fields, start, keys, display), written for the pieces above ----

	private const string C_MSG_TITLE = "入金更新履歴照会";

	/// <summary>画面のモード</summary>
	private enum MyMode { InitErr, KeyInp, RirekiDsp, QuickDsp }

	/// <summary>入金ヘッダ（1 版）と、その明細・合計</summary>
	public struct typHd
	{
		public string KAISYA_CD; public int DATA_NO; public int DEN_NO; public string SETL_YMD; public string MON_SIMYMD; public string DEN_YMD;
		public string TOKSK_CD; public string TAN_CD; public string TAN_RM; public string BUKA_CD; public string JIGYOU_CD; public string JIGYOU_RM;
		public string SIME_YMD; public FKDef.genmNyuShaDenSyuFl NYUDEN_SYU_FL; public FKDef.genmSimeType SIME_TYPE;
		public string TEKI_CD; public string TEKI_NM1; public string TEKI_NM2; public int DENH_FL; public FKDef.genmTensoFl TENSO_FL;
		public int SEIQ_FL; public int IMPORT_FL;
		public FKDef.genmLogKbn LOG_FL; public string MNT_PG_ID; public string MNT_PC_NM; public string MNT_YMD;
		public string INPMAN; public string INPMAN_RM; public int CNTER;
		/// <summary>
		/// Not a column: the sum of the Bd lines' KIN, built up by the body readers.
		/// </summary>
		public decimal GokeiKin;
		/// <summary>
		/// A reference: copies of a typHd share the same list, which CompareDataList relies on when
		/// it nulls Bd on its local copies only.
		/// </summary>
		public List<typBd> Bd;
	}

	/// <summary>入金明細 1 行</summary>
	public struct typBd
	{
		public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public string KOZA_CD; public string KOZA_NM; public FKDef.genmKozaSyu KOZA_SYU;
		public string TEG_NO; public string FUR_YMD; public string TEG_YMD; public decimal KIN; public string BIKOU;
		public string SIRSK_CD; public string SIRSK_RM; public int CHECK_MK;
	}

	private MyMode m_Mode;
	/// <summary>
	/// Never set to true by the code here; only SubModeInit reads it.
	/// </summary>
	private bool m_bAutoDenpyoBox = false;
	/// <summary>
	/// Set by txtDenNo_Validating or SubModeQuickDsp; 0 means no voucher was found.
	/// </summary>
	private int m_nDataNo = 0;
	/// <summary>
	/// Window handle of the calling program, taken from a start-up argument; the closing handler
	/// brings that window to the front when it is nonzero.
	/// </summary>
	private int m_Yobidasimoto_Handle = 0;
	/// <summary>
	/// Versions of the loaded voucher, oldest first; m_nRirekiPos indexes the one shown.
	/// </summary>
	private List<typHd> m_Rireki = new List<typHd>();
	private int m_nRirekiPos;
	/// <summary>
	/// Built when the field initializers run, before the constructor body, so it takes
	/// FK01.gcnnMain as it stands at that moment.
	/// </summary>
	private CLS_M32_Toksk m_clsToksk = new CLS_M32_Toksk(ref FK01.gcnnMain);
	private CLS_M32_Toksk.gtypToksk m_Toksk;
	/// <summary>
	/// Both fonts are made in the Load handler from the first move button's font and mark whether
	/// more versions lie in a direction.
	/// </summary>
	private Font m_fntBold;
	private Font m_fntUnBold;

	public FRM_DR71_001()
	{
		InitializeComponent();
		Load += FRM_DR71_001_Load;
		KeyDown += FRM_DR71_001_KeyDown;
		// On closing, the 終了 log is written and the caller's window is brought to the front; every
		// exception is swallowed so closing cannot fail.
		FormClosing += (s, e) => {
			try {
				FK01.FK01_WriteOpeLog("終了", "");
				string msg = "";
				IntPtr hw = (IntPtr)m_Yobidasimoto_Handle;
				if (m_Yobidasimoto_Handle != 0) FK01.FK01_FncToTopGamenEx(ref hw, ref msg);
			} catch (Exception) { }
		};
		txtDenNo.KeyDown += txtDenNo_KeyDown;
		txtDenNo.Validating += txtDenNo_Validating;
		// Cancels every drop-down, so the 伝票No box never opens one.
		txtDenNo.DropDownOpening += (s, e) => e.Cancel = true;
		// Each handler passes its own sender, so one lambda serves all four buttons.
		foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
			b.Click += (s, e) => SubMoveBtnSyori((Button)s);
	}

	private void FRM_DR71_001_Load(object sender, EventArgs e)
	{
		string strErrMsg = "";
		bool bInitComplete = false;
		try {
			// A negative result returns with bInitComplete still false, so the finally switches to
			// InitErr and shows the message.
			if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
			m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
			m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);
		// 起動引数: 呼出元ハンドル、データNo（あればクイック表示）
			if (FK01.gstrAddParam.Length >= 2 && Information.IsNumeric(FK01.gstrAddParam[1]))
				m_Yobidasimoto_Handle = Convert.ToInt32(FK01.gstrAddParam[1]);
			// Start-up arguments: index 1 is the caller's handle and index 2 a DATA_NO; for
			// example {…, "12345", "678"} stores handle 12345 and opens the quick view of DATA_NO
			// 678.
			if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2])) {
				SubModeQuickDsp(Convert.ToInt32(FK01.gstrAddParam[2]));
				// Reads txtDenNo and lblTokskCd after RefreshRireki has filled them inside
				// SubModeQuickDsp.
				FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  得意先コード: " + lblTokskCd.Text);
			} else {
				SubModeKeyInp();
			}
			bInitComplete = true;
		} catch (Exception ex) {
			strErrMsg = ex.Message;
		} finally {
			// Any failed start leaves only the InitErr layout, with the key group hidden.
			if (!bInitComplete) SubChangeMode(MyMode.InitErr);
			if (strErrMsg != "") {
				// Show first, so the form is visible behind the message box.
				Show();
				MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}
	}

	private void FRM_DR71_001_KeyDown(object sender, KeyEventArgs e)
	{
		// Ctrl+↑←→↓ は |< < > >| と同じ
		Button b = null;
		// Ctrl+Up, Left, Right and Down map to first, previous, next and last.
		switch (e.KeyCode) {
			case Keys.Up: b = btnMoveFirst; break;
			case Keys.Left: b = btnMovePrevious; break;
			case Keys.Right: b = btnMoveNext; break;
			case Keys.Down: b = btnMoveLast; break;
		}
		// A button is disabled whenever its panel is, so these keys do nothing outside RirekiDsp.
		if (b != null && e.Control && b.Enabled) {
			e.Handled = true;
			b.Focus();
			SubMoveBtnSyori(b);
		}
	}

	// 伝票No: Enter で表示（入金伝票の参照画面はないので F4 は何もしない）
	private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
	{
		// Only Enter acts. It runs the validation by hand so m_nDataNo is resolved before display,
		// because Validating fires only when focus leaves the box.
		if (e.KeyCode != Keys.Return) return;
		e.Handled = true;
		txtDenNo_Validating(sender, null);
		SubModeRirekiDsp();
	}

	/// <summary>伝票No から、その伝票（現在または履歴）のデータNoを引く</summary>
	private void txtDenNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
	{
		// When the text is unchanged, the DATA_NO found earlier is kept, so pressing Enter again
		// reloads the same voucher.
		if (!txtDenNo.Modified) return;
		m_nDataNo = 0;
		if (Information.IsNumeric(txtDenNo.Text)) {
			var ds = new DataSet();
			// UNION merges matches from the current and log tables, and DESC makes the first row
			// the highest DATA_NO; for example 25 (deleted) and 40 (current) with the same 伝票No
			// give 40.
			string sql = "SELECT DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = @p0 AND DEN_NO = @p1 " +
						 "UNION SELECT DATA_NO FROM DR71_NYUKN_HD_LOG WHERE KAISYA_CD = @p0 AND DEN_NO = @p1 ORDER BY DATA_NO DESC";
			Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sql, ref ds, "", FK01.gstrKaiCd, Convert.ToInt32(txtDenNo.Text));
			if (ret == Com01Def.Com01Err.Ok) m_nDataNo = Convert.ToInt32(ds.Tables[0].Rows[0]["DATA_NO"]);
			else if (ret != Com01Def.Com01Err.Inv) MessageBox.Show("入金データの読み込みに失敗しました。", C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			ds.Dispose();
		}
		txtDenNo.Modified = false;
	}

	// F6: 伝票指定に戻る
	protected override void SubF6Syori() { SubModeInit(); }

	/// <summary>
	/// Resets the key field and DATA_NO, so the next Enter resolves the number afresh.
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
		string strMsg = "";
		Control ctlFocus = null;
		try {
			// The form is disabled while loading to block input, and re-enabled in the finally on
			// every path.
			Enabled = false;
			HensuuClear_On_DataInput();
			// On failure the mode does not change, and the finally moves focus to the control
			// ErrCheck_1 chose.
			if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0) return;
			lblRirekiCnt.Text = m_Rireki.Count.ToString();
			FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  得意先コード: " + m_Rireki[m_nRirekiPos].TOKSK_CD);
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
			// A copy of the entry, but its Bd is the same list as in m_Rireki.
			typHd Hd = m_Rireki[m_nRirekiPos];
			txtDenNo.Text = Hd.DEN_NO.ToString();
			lblTokskCd.Text = Hd.TOKSK_CD;
			// A blank customer code marks a customer missing from the master and shows a red
			// notice instead of a name.
			if (Strings.Trim(m_Toksk.CD) == "") {
				lblTokskNm.ForeColor = Color.Red;
				lblTokskNm.Text = "（得意先マスタが削除されています）";
			} else {
				lblTokskNm.ForeColor = Color.Black;
				lblTokskNm.Text = Strings.Trim(m_Toksk.NM1) + " " + Strings.Trim(m_Toksk.NM2);
			}
			lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
			lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(Hd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
			lblSimeType.Text = Hd.SIME_TYPE == FKDef.genmSimeType.Tudo ? "都度" : "月締";
			// Maeuke shows 前受, MaeFuri shows 前受振替, and every other value shows 通常.
			lblDenpyoSyu.Text = Hd.NYUDEN_SYU_FL == FKDef.genmNyuShaDenSyuFl.Maeuke ? "前受" : Hd.NYUDEN_SYU_FL == FKDef.genmNyuShaDenSyuFl.MaeFuri ? "前受振替" : "通常";
			lblTanCd.Text = Hd.TAN_CD;
			lblTanRm.Text = Hd.TAN_RM;
			lblJigyouRm.Text = Hd.JIGYOU_RM;
			lblTekiCd.Text = Hd.TEKI_CD;
			lblTekiNm1.Text = Hd.TEKI_NM1;
			lblTekiNm2.Text = Hd.TEKI_NM2;
			if (SetSpdFromList(Hd.Bd, ref PO_ErrMsg) != 0) return -255;
			SetNumericLabelText(lblGokeiKin, Hd.GokeiKin);
			// Shown 1-based; position 0 of 3 versions shows 1 beside the count 3.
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
			// 削除された伝票の最終版
			lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
			// Bold marks a direction with more versions; with 3 versions at position 0, first and
			// previous are normal and next and last are bold.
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

	/// <summary>|&lt; &lt; &gt; &gt;| 押下（端ではビープ）</summary>
	private void SubMoveBtnSyori(Button PI_Button)
	{
		// At either end it only beeps; otherwise it moves the position and redraws. For example,
		// Next at position 2 of 3 versions beeps.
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
		// One flag per layout: InitErr hides even the key group, KeyInp enables only the 伝票No box,
		// and both display modes show the header and the lines.
		bool err = PI_Mode == MyMode.InitErr;
		bool key = PI_Mode == MyMode.KeyInp;
		bool dsp = PI_Mode == MyMode.RirekiDsp || PI_Mode == MyMode.QuickDsp;
		grpKey.Enabled = grpKey.Visible = !err;
		txtDenNo.Enabled = key;
		grpHd.Enabled = grpHd.Visible = dsp;
		grpBd.Enabled = grpBd.Visible = dsp;
		// The history panel and its move buttons appear only in RirekiDsp; the quick view shows a
		// single version without them.
		pnlRireki.Enabled = pnlRireki.Visible = PI_Mode == MyMode.RirekiDsp;
		lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
		// F6 (back to 伝票No input) is usable only in RirekiDsp.
		SyoriBtnChg(SyoriBtnIdxCom.F6, PI_Mode == MyMode.RirekiDsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
		if (key) {
			lblNotice.Visible = false;
			foreach (Label l in new[] { lblTokskCd, lblTokskNm }) l.Text = "";
		}
	}

	/// <summary>
	/// Sizes the grid to the list and fills each row: LINE_NO in the row header, then nine columns
	/// in order, with the amount as "#,##0" text and CHECK_MK as a bool.
	/// </summary>
	private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
	{
		PO_ErrMsg = "";
		try {
			spd1_Main.RowCount = PI_Bd.Count;
			for (int i = 0; i < PI_Bd.Count; i++) {
				typBd b = PI_Bd[i];
				spd1_Main.RowHeader.Cells[i, 0].Value = b.LINE_NO;
				object[] v = { b.DENKU_RM, b.KOZA_NM, b.TEG_NO, Com06.ToYMDFormat(b.FUR_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD),
					Com06.ToYMDFormat(b.TEG_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), b.KIN.ToString("#,##0"), b.BIKOU, b.SIRSK_RM, b.CHECK_MK != 0 };
				for (int c = 0; c < v.Length; c++) spd1_Main.Cells[i, c].Value = v[c];
			}
			return 0;
		} catch (Exception ex) {
			PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			return -255;
		}
	}

	/// <summary>
	/// Negative numbers are shown in red; for example -1500 shows "-1,500" in red, and a value that
	/// is not numeric leaves the label blank.
	/// </summary>
	private void SetNumericLabelText(Label PI_Label, object PI_Value)
	{
		if (PI_Label == null) return;
		bool isNumeric = Information.IsNumeric(PI_Value);
		PI_Label.ForeColor = isNumeric && Convert.ToDecimal(PI_Value) < 0 ? Color.Red : Color.Black;
		PI_Label.Text = isNumeric ? Convert.ToDecimal(PI_Value).ToString("#,##0") : "";
	}

	/// <summary>2 つの版が同じなら 0、違えば 50（履歴の印と更新情報は比べない）</summary>
	private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
	{
		PO_ErrMsg = "";
		typHd a = PI_OneHd1, b = PI_OneHd2;
		a.Bd = b.Bd = null;
		a.LOG_FL = b.LOG_FL = 0; a.MNT_YMD = b.MNT_YMD = ""; a.MNT_PG_ID = b.MNT_PG_ID = ""; a.MNT_PC_NM = b.MNT_PC_NM = "";
		a.INPMAN = b.INPMAN = ""; a.INPMAN_RM = b.INPMAN_RM = ""; a.CNTER = b.CNTER = 0;
		// Any header difference or a different line count gives 50 before any line is compared.
		if (!a.Equals(b) || PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count) return 50;
		for (int i = 0; i < PI_OneHd1.Bd.Count; i++)
			if (!PI_OneHd1.Bd[i].Equals(PI_OneHd2.Bd[i])) return 50;
		return 0;
	}

	/// <summary>呼出元が渡したデータNoの伝票（現在、なければ削除の履歴）を表示する</summary>
	private void SubModeQuickDsp(int PI_DataNo)
	{
		string strMsg = "";
		bool bOk = false;
		try {
			Enabled = false;
			HensuuClear_On_DataInput();
			m_nDataNo = PI_DataNo;
			if (ErrCheck_QuickDsp(ref strMsg) != 0) return;
			lblRirekiCnt.Text = m_Rireki.Count.ToString();
			if (RefreshRireki(ref strMsg) != 0) return;
			SubChangeMode(MyMode.QuickDsp);
			bOk = true;
		} catch (Exception ex) {
			strMsg = ex.Message;
		} finally {
			if (!bOk) SubChangeMode(MyMode.InitErr);
			Enabled = true;
			Show();
			if (bOk) btnF12.Focus();
			if (strMsg != "") MessageBox.Show(strMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}
	}
}
