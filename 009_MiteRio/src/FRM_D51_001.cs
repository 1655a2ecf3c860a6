/*
 * Builds the stock-count grid for one warehouse. GetMeisaiData runs the query from MakeSqlRead,
 * which joins each in-use, stock-managed item with its opening balance and its summed movements.
 * It turns each row into a typMeisai in m_Meisai. SetSpdFromList writes such a list into
 * spd1_Main, one row block per record, and SpdInput_On_TanaSur recomputes a block's gap when its
 * counted quantity changes. GetLastSirTnk and CalcSoukoAvgTnk derive unit prices rounded to
 * gKetaTANKA_SYOSU_CALC places. The int-returning methods report failure through their return code
 * and PO_ErrMsg instead of throwing.
 */
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Text;
using System.Windows.Forms;

namespace MiteRio
{
	public partial class FRM_D51_001 : FRM_COM01_001
	{
		/// <summary>
		/// Doubles every single quote so the value can sit inside a quoted SQL literal, and turns
		/// null into an empty string; for example A'B becomes A''B.
		/// </summary>
		private static string SqlEscape(string value)
		{
			return (value ?? "").Replace("'", "''");
		}

		/// <summary>
		/// Returns 0 with m_Meisai filled, 15 when the query reports Inv (treated as no matching
		/// items), and -255 for any other query error or exception; the message goes to PO_ErrMsg.
		/// </summary>
		private int GetMeisaiData(ref string PO_ErrMsg)
		{
			checked
			{
				// -255 is the default, so it is what the caller gets for non-Inv query errors and
				// for exceptions.
				int result = -255;
				DataSet dataSet = null;
				try
				{
					PO_ErrMsg = "";
					// Cleared before querying, so rows from an earlier search never survive a
					// failed reload; an exception part-way through the loop can still leave a
					// partial list.
					m_Meisai.Clear();
					string sQL = MakeSqlRead();
					dataSet = new DataSet();
					Com01Def.Com01Err com01Err = FK01.gcnnMain.ExecuteAdapter(sQL, ref dataSet);
					if (com01Err != Com01Def.Com01Err.Ok)
					{
						// Inv gets its own code and a message telling the user to check the
						// warehouse item registration and the item's category membership.
						if (com01Err == Com01Def.Com01Err.Inv)
						{
							result = 15;
							PO_ErrMsg = "指定された倉庫・" + FK01.gstrHIN_BNR1 + "のﾃﾞｰﾀが存在しません。" + Constants.vbCrLf + "指定された倉庫に商品在庫が登録されていない、もしくは指定された" + FK01.gstrHIN_BNR1 + "に商品が属していません。" + Constants.vbCrLf + "『倉庫別商品登録』で商品在庫のデータが登録されている、もしくは『商品登録』で" + FK01.gstrHIN_BNR1 + "に属している商品が存在するか確認して下さい。";
						}
						else
						{
							PO_ErrMsg = "倉庫別商品在庫マスタ、商品マスタ、倉庫商品累計の読み込みに失敗しました。";
						}
					}
					else
					{
						int lastIndex = dataSet.Tables[0].Rows.Count - 1;
						for (int i = 0; i <= lastIndex; i++)
						{
							DataRow dataRow = dataSet.Tables[0].Rows[i];
							typMeisai item = default(typMeisai);
							item.Initialize();
							item.HIN_CD = Conversions.ToString(dataRow["HIN_CD"]).Trim();
							item.HIN_NM1 = Conversions.ToString(dataRow["HIN_NM"]).Trim();
							item.KIKAKU = Conversions.ToString(dataRow["HIN_NM2"]).Trim();
							item.TANI_NM = Conversions.ToString(dataRow["TANI_NM"]).Trim();
							// Book quantity is the opening balance plus the summed non-rent
							// movements; for example, opening 10 and movements 5 give 15.
							item.TYOUBO_SUR = Conversions.ToDecimal(dataRow["ST_KAZN_SUR"]) + Conversions.ToDecimal(dataRow["RUIKEI_SUR"]);
							// RUIKEI_SUR_Rent is the summed SUR of Rent_Ikkatu rows and is negated
							// here, so a sum of -3 becomes 3.
							item.RENT_SUR = Conversions.ToDecimal(dataRow["RUIKEI_SUR_Rent"]) * decimal.MinusOne;
							// The count starts at book minus rent, so the gap starts at zero and
							// agrees with SpdInput_On_TanaSur: 15 - 3 = 12 counted, and 15 - 3 -
							// 12 = 0.
							item.TANA_SUR = item.TYOUBO_SUR - item.RENT_SUR;
							item.GAP_SUR = 0m;
							// Any TANA_HOU other than LastSir is labelled as the in-stock unit
							// price method.
							FKDef.genmTanaHou gnmTanaHou = (FKDef.genmTanaHou)Conversions.ToInteger(dataRow["TANA_HOU"]);
							if (gnmTanaHou == FKDef.genmTanaHou.LastSir)
							{
								item.TANA_HOU_NM = "最終仕入";
							}
							else
							{
								item.TANA_HOU_NM = "在庫単価";
							}
							item.BIKOU = "";
							item.CHECK_MK = false;
							// The Hin_, Shm_ and Shr_ fields keep the raw master and total values
							// beside the display fields; the opening and cumulative quantity and
							// amount match CalcSoukoAvgTnk's inputs.
							item.Hin_ZAIKO_TNK_NUKI = Conversions.ToDecimal(dataRow["ZAIKO_TNK_NUKI"]);
							item.Hin_TANI_JUR = Conversions.ToDecimal(dataRow["TANI_JUR"]);
							item.Hin_TANA_HOU = (FKDef.genmTanaHou)Conversions.ToInteger(dataRow["TANA_HOU"]);
							item.Hin_KNG_HSU_FL = (FKDef.genmKngHsuFl)Conversions.ToInteger(dataRow["KNG_HSU_FL"]);
							item.Shm_ST_KAZN_YMD = Conversions.ToString(dataRow["ST_KAZN_YMD"]).Trim();
							item.Shm_ST_KAZN_SUR = Conversions.ToDecimal(dataRow["ST_KAZN_SUR"]);
							item.Shm_ST_KAZN_KIN_NUKI = Conversions.ToDecimal(dataRow["ST_KAZN_KIN_NUKI"]);
							item.Shr_RUIKEI_SUR = Conversions.ToDecimal(dataRow["RUIKEI_SUR"]);
							item.Shr_RUIKEI_ZEIOFF = Conversions.ToDecimal(dataRow["RUIKEI_ZEIOFF"]);
							m_Meisai.Add(item);
						}
						result = 0;
					}
				}
				catch (Exception ex)
				{
					// The message carries the exception text plus the declaring type and method
					// name, and the result stays -255.
					ProjectData.SetProjectError(ex);
					StackFrame frame = new StackTrace().GetFrame(0);
					PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
					ProjectData.ClearProjectError();
				}
				finally
				{
					// Disposal has its own try block, so an error while disposing cannot replace
					// the result already set.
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
		}

		/// <summary>
		/// Produces one row per item in the master for the current company. Both joins are LEFT
		/// JOINs, so an item with no balance or movement rows still appears, and ISNULL turns its
		/// missing totals into zero. KZ is the warehouse's opening-balance row; RUI sums every
		/// other row in the date window.
		/// </summary>
		private string MakeSqlRead()
		{
			checked
			{
				StringBuilder stringBuilder = new StringBuilder();
				stringBuilder.Length = 0;
				stringBuilder.AppendLine("SELECT ");
				stringBuilder.AppendLine(" M52.HIN_CD, M52.CNTER, ");
				// ST_KAZN_YMD is the configured stock start date and is the same on every row.
				stringBuilder.AppendLine(" '" + FK01.gunyZAIKO_KAISI_YMD + "' AS ST_KAZN_YMD, ");
				stringBuilder.AppendLine(" ISNULL(KZ.SUR,0) AS ST_KAZN_SUR, ");
				stringBuilder.AppendLine(" ISNULL(KZ.ZEIOFF,0) AS ST_KAZN_KIN_NUKI, ");
				stringBuilder.AppendLine(" ISNULL(RUI.RUIKEI_SUR,0) AS RUIKEI_SUR,  ");
				stringBuilder.AppendLine(" ISNULL(RUI.RUIKEI_ZEIOFF,0) AS RUIKEI_ZEIOFF, ");
				stringBuilder.AppendLine(" ISNULL(RUI.RUIKEI_SUR_Rent,0) AS RUIKEI_SUR_Rent, ");
				stringBuilder.AppendLine(" M52.HIN_NM, M52.HIN_NM2, ");
				stringBuilder.AppendLine(" M52.TANA_HOU, M52.TANI_JUR, ");
				stringBuilder.AppendLine(" M52.ZAIKO_TNK_NUKI, ");
				stringBuilder.AppendLine(" M52.KNG_HSU_FL, M52.TANI_NM ");
				stringBuilder.AppendLine("FROM M52_HIN AS M52 ");
				stringBuilder.AppendLine("LEFT JOIN  ");
				stringBuilder.AppendLine("( ");
				stringBuilder.AppendLine("SELECT  ");
				stringBuilder.AppendLine("HIN_CD, ");
				stringBuilder.AppendLine("SUR, ");
				stringBuilder.AppendLine("ZEIOFF ");
				stringBuilder.AppendLine("FROM  ");
				stringBuilder.AppendLine("R31_SOUKO_HIN ");
				stringBuilder.AppendLine("WHERE  ");
				stringBuilder.AppendLine("SOUKO_CD ='" + SqlEscape(Strings.Trim(txtSoukoCd.Text)) + "' AND ");
				// An empty DEN_BNR_CD with DATA_NO 0 marks the opening-balance row; RUI excludes
				// exactly these rows with NOT(...) so they are not counted twice.
				stringBuilder.AppendLine("DEN_BNR_CD = '' AND DATA_NO =0 AND ");
				stringBuilder.AppendLine("KAISYA_CD ='" + FK01.gstrKaiCd + "'  ");
				stringBuilder.AppendLine(") AS KZ ON ");
				stringBuilder.AppendLine("KZ.HIN_CD = M52.HIN_CD ");
				stringBuilder.AppendLine("LEFT JOIN ");
				stringBuilder.AppendLine("( ");
				stringBuilder.AppendLine("SELECT  ");
				stringBuilder.AppendLine(" R31.HIN_CD, ");
				// Three conditional sums split the movements: Rent_Ikkatu rows go only into
				// RUIKEI_SUR_Rent, all others into RUIKEI_SUR and RUIKEI_ZEIOFF. A row with no
				// matching M62 category has a NULL HIN_SYU_BNR, fails the WHEN and is counted as
				// regular.
				stringBuilder.AppendLine("ISNULL(SUM(CASE M62.HIN_SYU_BNR WHEN " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Rent_Ikkatu) + " THEN 0 ELSE R31.SUR END ), 0) AS RUIKEI_SUR, ");
				stringBuilder.AppendLine("ISNULL(SUM(CASE M62.HIN_SYU_BNR WHEN " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Rent_Ikkatu) + " THEN 0 ELSE R31.ZEIOFF END ), 0) AS RUIKEI_ZEIOFF, ");
				stringBuilder.AppendLine("ISNULL(SUM(CASE M62.HIN_SYU_BNR WHEN " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Rent_Ikkatu) + " THEN R31.SUR ELSE 0 END ), 0) AS RUIKEI_SUR_Rent ");
				stringBuilder.AppendLine("FROM  ");
				stringBuilder.AppendLine("R31_SOUKO_HIN AS R31 ");
				stringBuilder.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ");
				stringBuilder.AppendLine("  (R31.KAISYA_CD = M62.KAISYA_CD AND ");
				stringBuilder.AppendLine("   R31.HIN_SYU_CD = M62.HIN_SYU_CD) ");
				stringBuilder.AppendLine("WHERE  ");
				stringBuilder.AppendLine(" R31.SOUKO_CD ='" + SqlEscape(Strings.Trim(txtSoukoCd.Text)) + "' AND ");
				stringBuilder.AppendLine(" NOT(R31.DEN_BNR_CD = '' AND R31.DATA_NO =0) AND ");
				// The stock-basis setting picks the date column. The window runs from just after
				// the start date up to and including the entered date, compared as strings. Rows
				// dated on the start date fall to the opening balance, and txtDenYmd is used
				// untrimmed.
				if (FK01.gunyZAIKO_KJN == FKDef.genmZaikoKjn.HaitYmd)
				{
					stringBuilder.AppendLine(" R31.INOUT_YMD > '" + FK01.gunyZAIKO_KAISI_YMD + "' AND ");
					stringBuilder.AppendLine(" R31.INOUT_YMD <= '" + SqlEscape(txtDenYmd.Text) + "' AND ");
				}
				else
				{
					stringBuilder.AppendLine(" R31.DEN_YMD > '" + FK01.gunyZAIKO_KAISI_YMD + "' AND ");
					stringBuilder.AppendLine(" R31.DEN_YMD <= '" + SqlEscape(txtDenYmd.Text) + "' AND ");
				}
				stringBuilder.AppendLine(" R31.KAISYA_CD ='" + FK01.gstrKaiCd + "' ");
				stringBuilder.AppendLine("GROUP BY  ");
				stringBuilder.AppendLine(" R31.HIN_CD ");
				stringBuilder.AppendLine(") AS RUI ON ");
				stringBuilder.AppendLine("RUI.HIN_CD = M52.HIN_CD ");
				stringBuilder.AppendLine("WHERE  ");
				// Each condition ends in AND and the company condition closes the clause, so the
				// optional filters can be appended without leaving a dangling AND.
				stringBuilder.AppendLine(" M52.SIYO_KBN = " + Conversions.ToString((int)FKDef.genmSiyoKbn.SiyoOn) + " AND ");
				stringBuilder.AppendLine(" M52.ZAIKO_YOUHI = " + Conversions.ToString((int)FKDef.genmZaikoYouhi.Need) + " AND ");
				// An empty category or range box adds no filter; the two range bounds are
				// independent, inclusive and compared as strings.
				if (Operators.CompareString(Strings.Trim(txtHinBnrCd.Text), "", TextCompare: false) != 0)
				{
					stringBuilder.AppendLine(" M52.HIN_BNR_CD1 = '" + SqlEscape(Strings.Trim(txtHinBnrCd.Text)) + "' AND ");
				}
				if (Operators.CompareString(Strings.Trim(txtHinCd_Fr.Text), "", TextCompare: false) != 0)
				{
					stringBuilder.AppendLine(" M52.HIN_CD >= '" + SqlEscape(Strings.Trim(txtHinCd_Fr.Text)) + "' AND ");
				}
				if (Operators.CompareString(Strings.Trim(txtHinCd_To.Text), "", TextCompare: false) != 0)
				{
					stringBuilder.AppendLine(" M52.HIN_CD <= '" + SqlEscape(Strings.Trim(txtHinCd_To.Text)) + "' AND ");
				}
				stringBuilder.AppendLine(" M52.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
				return stringBuilder.ToString();
			}
		}

		/// <summary>
		/// Finds the ex-tax unit price on the newest purchase line for the item. It skips
		/// Rent_Ikkatu and Messon categories and slip categories whose TANKA_UPD_FL is Nasi, and it
		/// can be limited to a cost date. No matching line is a success with price 0; other errors
		/// return -255.
		/// </summary>
		private int GetLastSirTnk(string PI_HinCd, FKDef.genmTaxProcFl PI_TaxProcFl, int PI_Zeirit, string PI_GenkaKjnYmd, ref decimal PO_LastSirTnk, ref string PO_ErrMsg)
		{
			checked
			{
				int result = -255;
				DataSet dataSet = null;
				try
				{
					PO_LastSirTnk = 0m;
					PO_ErrMsg = "";
					string sQL = "";
					sQL += "SELECT TOP 1 ";
					sQL += " SB.TANKA_ZEIOFF ";
					sQL += "FROM ";
					sQL += " D31_SIR_HD AS SH ";
					sQL += " INNER JOIN D32_SIR_BD AS SB ON ";
					sQL += "  (SH.KAISYA_CD = SB.KAISYA_CD AND ";
					sQL += "   SH.DATA_NO = SB.DATA_NO) ";
					sQL += " INNER JOIN C06_DENKU AS DN ON ";
					sQL += "  (SB.KAISYA_CD = DN.KAISYA_CD AND ";
					sQL += "   SB.DENKU_CD = DN.DENKU_CD) ";
					sQL += " INNER JOIN M42_SIRSK AS SR ON ";
					sQL += "  (SH.KAISYA_CD = SR.KAISYA_CD AND ";
					sQL += "   SH.SIRSK_CD = SR.SIRSK_CD) ";
					// Although this is a LEFT JOIN, the NOT IN test in WHERE rejects a NULL
					// category, because NULL NOT IN (...) is unknown, so lines without a category
					// are excluded.
					sQL += " LEFT JOIN M62_HIN_SYU AS M62 ON ";
					sQL += "  (SB.KAISYA_CD = M62.KAISYA_CD AND ";
					sQL += "   SB.HIN_SYU_CD = M62.HIN_SYU_CD) ";
					sQL += "WHERE ";
					sQL = sQL + " SB.HIN_CD = '" + SqlEscape(Strings.Trim(PI_HinCd)) + "' AND ";
					sQL = sQL + " M62.HIN_SYU_BNR NOT IN (" + Conversions.ToString((int)FKDef.genmHinSyuBnr.Rent_Ikkatu) + ", " + Conversions.ToString((int)FKDef.genmHinSyuBnr.Messon) + ") AND ";
					sQL = sQL + " DN.TANKA_UPD_FL <> " + Conversions.ToString((int)FKDef.genmTankaUpdFl.Nasi) + " AND ";
					// A blank cost date means no upper date limit; otherwise the date is converted
					// by Com06_99toDD before it is compared.
					if (Operators.CompareString(Strings.Trim(PI_GenkaKjnYmd), "", TextCompare: false) != 0)
					{
						sQL = sQL + " SH.DEN_YMD <= '" + Com06.Com06_99toDD(PI_GenkaKjnYmd) + "' AND ";
					}
					sQL = sQL + " SH.KAISYA_CD = '" + FK01.gstrKaiCd + "' ";
					sQL += "ORDER BY ";
					// With TOP 1, the latest slip date wins; data number, line number and sequence
					// settle ties on the same date.
					sQL += " SH.DEN_YMD DESC, SH.DATA_NO DESC, SB.LINE_NO DESC, SB.MEI_SEQ DESC ";
					dataSet = new DataSet();
					Com01Def.Com01Err com01Err = FK01.gcnnMain.ExecuteAdapter(sQL, ref dataSet);
					if (com01Err != Com01Def.Com01Err.Ok)
					{
						// Inv means no qualifying purchase line, treated as success with the price
						// left at 0.
						if (com01Err == Com01Def.Com01Err.Inv)
						{
							result = 0;
						}
						else
						{
							PO_ErrMsg = "最終仕入単価の取得に失敗しました。" + "\r\n" + "（仕入データ、伝区マスタ、仕入先マスタの読み込みエラー）";
						}
					}
					else
					{
						decimal lastSirTnk = Conversions.ToDecimal(dataSet.Tables[0].Rows[0]["TANKA_ZEIOFF"]);
						// Under DenUti the price is raised by the tax rate in percent: 100 at a
						// rate of 10 becomes 110.
						if (PI_TaxProcFl == FKDef.genmTaxProcFl.DenUti)
						{
							lastSirTnk = new decimal(Convert.ToDouble(lastSirTnk) * (1.0 + PI_Zeirit / 100.0));
						}
						// Rounded to gKetaTANKA_SYOSU_CALC decimal places in UpDown mode.
						lastSirTnk = Conversions.ToDecimal(Com07.COM07_RoundDecimal(lastSirTnk, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown));
						PO_LastSirTnk = lastSirTnk;
						result = 0;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					StackFrame frame = new StackTrace().GetFrame(0);
					PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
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
		}

		/// <summary>
		/// Weighted average price: (opening amount + cumulative amount) / (opening quantity +
		/// cumulative quantity). For example, 10 units worth 1000 plus 5 worth 600 gives 1600 / 15
		/// = 106.666..., which is then rounded. A total quantity of zero yields 0 rather than
		/// dividing by zero.
		/// </summary>
		private int CalcSoukoAvgTnk(decimal PI_StKaznSur, decimal PI_StKaznKinNuki, decimal PI_RuikeiSur, decimal PI_RuikeiZeioff, ref decimal PO_SoukoAvgTnk, ref string PO_ErrMsg)
		{
			int result = -255;
			try
			{
				PO_SoukoAvgTnk = 0m;
				PO_ErrMsg = "";
				decimal soukoAvgTnk = ((!(PI_StKaznSur + PI_RuikeiSur == 0m)) ? ((PI_StKaznKinNuki + PI_RuikeiZeioff) / (PI_StKaznSur + PI_RuikeiSur)) : 0m);
				soukoAvgTnk = Conversions.ToDecimal(Com07.COM07_RoundDecimal(soukoAvgTnk, FK01.gKetaTANKA_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown));
				PO_SoukoAvgTnk = soukoAvgTnk;
				result = 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// Removes all grid rows, then adds a row block for each record through AddNewRow. Each
		/// block spans DanSuu sheet rows, and Fld[n] gives a field's row offset (Dan) and column
		/// (Retu). After the last record it locks the grid if needed and places the cursor. An
		/// empty list leaves no rows and still returns 0.
		/// </summary>
		private int SetSpdFromList(List<typMeisai> PI_Bd, ref string PO_ErrMsg)
		{
			checked
			{
				int result = -255;
				try
				{
					PO_ErrMsg = "";
					spd1_Main.RowCount = 0;
					int lastIndex = PI_Bd.Count - 1;
					int recIdx = 0;
					while (true)
					{
						if (recIdx > lastIndex)
						{
							// When the screen does not allow editing, every displayed cell on
							// every row is locked and marked as skipped.
							if (!m_GamenKyoka.EditValue)
							{
								SheetView sheet = spd1_Main;
								if (sheet.RowCount > 0)
								{
									sheet.Cells[0, 0, sheet.RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1].Locked = true;
									SpdComm.SetCellState(ref spd1_Main, 0, 0, sheet.RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip);
								}
							}
							if (spd1_Main.RowCount > 0)
							{
								// The active cell first goes to the first unfrozen cell to scroll
								// to the top-left. SearchNextCell then searches from 0,0 for the
								// first editable cell into m_curRow and m_curCol, and the editor
								// opens there.
								int frozenRowCount = 0;
								int frozenColumnCount = 0;
								SheetView activeSheet = spd1.ActiveSheet;
								if (activeSheet.FrozenRowCount > 0)
								{
									frozenRowCount = activeSheet.FrozenRowCount;
								}
								if (activeSheet.FrozenColumnCount > 0)
								{
									frozenColumnCount = activeSheet.FrozenColumnCount;
								}
								activeSheet.SetActiveCell(frozenRowCount, frozenColumnCount);
								spd1.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left);
								SheetView searchSheet = spd1.ActiveSheet;
								SpdComm2.SearchNextCell(ref m_SpdInfo, ref searchSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, ref m_curRow, ref m_curCol);
								spd1.ActiveSheet = searchSheet;
								spd1.ActiveSheet.SetActiveCell(m_curRow, m_curCol);
								spd1.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left);
								ShowEditor(m_curRow, m_curCol);
							}
							result = 0;
							break;
						}
						ref SpdComm2.gtypSpdInfo spdInfo = ref m_SpdInfo;
						SpdComm2.AddNewRow(ref spdInfo, ref spd1_Main, spd1_Main.RowCount);
						// With DanSuu 2, record 3 starts at sheet row 6, and a field with Dan 1
						// lands on row 7.
						int firstRow = recIdx * spdInfo.DanSuu;
						bool modified = false;
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[0].Dan, spdInfo.Fld[0].Retu, PI_Bd[recIdx].HIN_CD, ref modified);
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[1].Dan, spdInfo.Fld[1].Retu, PI_Bd[recIdx].HIN_NM1, ref modified);
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[2].Dan, spdInfo.Fld[2].Retu, PI_Bd[recIdx].KIKAKU, ref modified);
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[3].Dan, spdInfo.Fld[3].Retu, PI_Bd[recIdx].TANI_NM, ref modified);
						SpdComm.SetCellValue_Decimal(ref spd1_Main, firstRow + spdInfo.Fld[4].Dan, spdInfo.Fld[4].Retu, PI_Bd[recIdx].TYOUBO_SUR, ref modified);
						SpdComm.SetCellValue_Decimal(ref spd1_Main, firstRow + spdInfo.Fld[5].Dan, spdInfo.Fld[5].Retu, PI_Bd[recIdx].RENT_SUR, ref modified);
						SpdComm.SetCellValue_Decimal(ref spd1_Main, firstRow + spdInfo.Fld[6].Dan, spdInfo.Fld[6].Retu, PI_Bd[recIdx].TANA_SUR, ref modified);
						SpdComm.SetCellValue_Decimal(ref spd1_Main, firstRow + spdInfo.Fld[7].Dan, spdInfo.Fld[7].Retu, PI_Bd[recIdx].GAP_SUR, ref modified);
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[8].Dan, spdInfo.Fld[8].Retu, PI_Bd[recIdx].TANA_HOU_NM, ref modified);
						SpdComm.SetCellValue_String(ref spd1_Main, firstRow + spdInfo.Fld[9].Dan, spdInfo.Fld[9].Retu, PI_Bd[recIdx].BIKOU, ref modified);
						SpdComm.SetCellValue_Boolean(ref spd1_Main, firstRow + spdInfo.Fld[10].Dan, spdInfo.Fld[10].Retu, PI_Bd[recIdx].CHECK_MK, ref modified);
						// Cell states are set after the values, one block at a time.
						SpdSetCellState_OneLine(firstRow);
						recIdx++;
						continue;
					}
				}
				catch (Exception ex)
				{
					ProjectData.SetProjectError(ex);
					StackFrame frame = new StackTrace().GetFrame(0);
					PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
					ProjectData.ClearProjectError();
				}
				return result;
			}
		}

		/// <summary>
		/// Recomputes the gap as book minus rent minus counted for the block starting at
		/// PI_FirstRow; for example, 15 - 3 - 10 = 2. A zero gap also clears the remark and the
		/// check mark, while a non-zero gap leaves them as they are. Errors appear in a message box
		/// instead of being returned.
		/// </summary>
		private void SpdInput_On_TanaSur(int PI_FirstRow)
		{
			string strMsg = "";
			try
			{
				checked
				{
					ref SpdComm2.gtypSpdInfo spdInfo = ref m_SpdInfo;
					decimal tyouboSur = SpdComm.GetCellValue_Decimal(ref spd1_Main, PI_FirstRow + spdInfo.Fld[4].Dan, spdInfo.Fld[4].Retu);
					decimal rentSur = SpdComm.GetCellValue_Decimal(ref spd1_Main, PI_FirstRow + spdInfo.Fld[5].Dan, spdInfo.Fld[5].Retu);
					decimal tanaSur = SpdComm.GetCellValue_Decimal(ref spd1_Main, PI_FirstRow + spdInfo.Fld[6].Dan, spdInfo.Fld[6].Retu);
					decimal gapSur = tyouboSur - rentSur - tanaSur;
					bool modified = false;
					SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + spdInfo.Fld[7].Dan, spdInfo.Fld[7].Retu, gapSur, ref modified);
					if (gapSur == 0m)
					{
						SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + spdInfo.Fld[9].Dan, spdInfo.Fld[9].Retu, "", ref modified);
						SpdComm.SetCellValue_Boolean(ref spd1_Main, PI_FirstRow + spdInfo.Fld[10].Dan, spdInfo.Fld[10].Retu, false, ref modified);
					}
					SpdSetCellState_OneLine(PI_FirstRow);
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame frame = new StackTrace().GetFrame(0);
				strMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			finally
			{
				// The message box appears only when the catch block captured an exception message.
				if (Operators.CompareString(strMsg, "", TextCompare: false) != 0)
				{
					MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}
	}
}
