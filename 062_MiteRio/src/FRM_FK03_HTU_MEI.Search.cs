/*
 * Validates the search conditions on the form, turns them into SQL text for a joined order-header
 * and order-line query, and starts the bgwKnsk background worker. SearchData drives the flow:
 * ErrCheck_Joken trims and checks the inputs, MakeSqlRead builds a base SELECT with one WHERE
 * clause per filled condition, and MakeSqlRead_Hd and MakeSqlRead_Bd turn that text into a
 * one-row-per-header query and an ordered per-line query. The three SQL strings and a fresh
 * DataSet are stored in form fields before the worker starts, and a refresh-only call skips the
 * rebuild and reuses the stored SQL. The other helpers set which child grid sheet takes row
 * selection, expand or collapse grid rows, and double single quotes in literals.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Data;
using System.Diagnostics;
using System.Text;
using System.Windows.Forms;

namespace MiteRio
{
	public partial class FRM_FK03_HTU_MEI : System.Windows.Forms.Form
	{
		/// <summary>
		/// Returns 0 when the conditions are usable and -255 otherwise, with PO_ErrMsg holding the
		/// message and PO_FocusCtl the control to focus. Checks stop at the first failure, so only
		/// one problem is reported per call.
		/// </summary>
		private Int32 ErrCheck_Joken(ref Control PO_FocusCtl, ref string PO_ErrMsg)
		{
			// Stays -255 on every early return and in the catch; only the end of the try sets 0.
			Int32 functionReturnValue = -255;

			try
			{

				PO_FocusCtl = null;
				PO_ErrMsg = "";

				// The trimmed text is written back into the boxes, and MakeSqlRead tests several
				// of them against "" without trimming, so it must run after this method. The date
				// boxes are not written back here.
				txtSirskCd.Text = txtSirskCd.Text.Trim();
				txtHtuNo_Fr.Text = txtHtuNo_Fr.Text.Trim();
				txtHtuNo_To.Text = txtHtuNo_To.Text.Trim();
				txtJyuNo.Text = txtJyuNo.Text.Trim();
				txtChokusoCd.Text = txtChokusoCd.Text.Trim();
				txtBukaCd.Text = txtBukaCd.Text.Trim();
				txtTanCd.Text = txtTanCd.Text.Trim();
				txtTekiNm_Like.Text = txtTekiNm_Like.Text.Trim();
				txtHinCd.Text = txtHinCd.Text.Trim();
				txtKenmei_Like.Text = txtKenmei_Like.Text.Trim();
				txtHinNm_Like.Text = txtHinNm_Like.Text.Trim();
				txtBikou_Like.Text = txtBikou_Like.Text.Trim();
				txtInpmanCd.Text = txtInpmanCd.Text.Trim();

				// An order-number range is checked only when both ends are filled; a single bound
				// is always accepted.
				if (!(txtHtuNo_Fr.Text == "") & !(txtHtuNo_To.Text == ""))
				{
					// Both ends are left-padded to nine characters so ordinal order follows
					// numeric order for digit strings of up to nine characters: "12" is below "9"
					// as plain text, but "       12" is above "        9" once padded, so 12 to 9
					// is rejected and 9 to 12 passes.
					if (string.CompareOrdinal(txtHtuNo_Fr.Text.PadLeft(9), txtHtuNo_To.Text.PadLeft(9)) > 0)
					{
						PO_ErrMsg = "発注Noの範囲指定が不正です。";
						PO_FocusCtl = txtHtuNo_To;
						return functionReturnValue;
					}
				}
				// With both status boxes off, MakeSqlRead could only build an empty IN list, so
				// this case is stopped here.
				if (chkHtuState_Htu.Checked == false & chkHtuState_Yyk.Checked == false)
				{
					PO_ErrMsg = "状況が全てOFFだと該当するデータはありません。";
					PO_FocusCtl = chkHtuState_Htu;
					return functionReturnValue;
				}

				// Emptiness is tested on trimmed text but the untrimmed text is compared, so
				// ordinal order matches date order only when both boxes hold the same fixed-width
				// layout.
				if (Strings.Trim(txtHtuYmd_Fr.Text) != "" & Strings.Trim(txtHtuYmd_To.Text) != "")
				{
					// 発注日の範囲指定チェック
					if (string.CompareOrdinal(txtHtuYmd_Fr.Text, txtHtuYmd_To.Text) > 0)
					{
						PO_ErrMsg = "発注日の範囲指定が不正です。";
						PO_FocusCtl = txtHtuYmd_To;
						return functionReturnValue;
					}
				}

				if (Strings.Trim(txtStartYmd_Fr.Text) != "" & Strings.Trim(txtStartYmd_To.Text) != "")
				{
					// 開始日の範囲指定チェック
					if (string.CompareOrdinal(txtStartYmd_Fr.Text, txtStartYmd_To.Text) > 0)
					{
						PO_ErrMsg = "開始日の範囲指定が不正です。";
						PO_FocusCtl = txtStartYmd_To;
						return functionReturnValue;
					}
				}

				if (Strings.Trim(txtHaitYmd_Fr.Text) != "" & Strings.Trim(txtHaitYmd_To.Text) != "")
				{
					// 配達日の範囲指定チェック
					if (string.CompareOrdinal(txtHaitYmd_Fr.Text, txtHaitYmd_To.Text) > 0)
					{
						PO_ErrMsg = "配達日の範囲指定が不正です。";
						PO_FocusCtl = txtHaitYmd_To;
						return functionReturnValue;
					}
				}
				if (Strings.Trim(txtEndYmd_Fr.Text) != "" & Strings.Trim(txtEndYmd_To.Text) != "")
				{
					// 終了日の範囲指定チェック
					if (string.CompareOrdinal(txtEndYmd_Fr.Text, txtEndYmd_To.Text) > 0)
					{
						PO_ErrMsg = "終了日の範囲指定が不正です。";
						PO_FocusCtl = txtEndYmd_To;
						return functionReturnValue;
					}
				}

				// ***** ***** ***** CHECK OK ***** ***** *****
				functionReturnValue = 0;
			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				// Frame 0 is this method's own frame, so the message names this method and its
				// class after the exception text.
				StackFrame PL_CallerMethod = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + PL_CallerMethod.GetMethod().ReflectedType.ToString() + "\r\n" + PL_CallerMethod.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Starts a search: with PI_RefreshOnly false it validates and rebuilds all SQL first; with
		/// true it reuses m_sBaseSql, m_sHdSql and m_sBdSql from the last successful build. The
		/// form stays disabled while the worker runs.
		/// </summary>
		private void SearchData(bool PI_RefreshOnly = false)
		{
			string PL_ErrMsg = "";
			Control PL_FocusCtl = null;
			// Set only after RunWorkerAsync returns; the finally block uses it to tell a started
			// search from any failure or early return.
			bool PL_StartFlg = false;

			try
			{
				Enabled = false;

				// Stored in a field before the worker starts, not kept as a local.
				m_RefreshOnly_On_Knsk = PI_RefreshOnly;

				// The grid is unbound and emptied before new data is fetched, so stale rows never
				// stay on screen alongside a new search.
				spd1_Main.DataSource = null;
				spd1_Main.RowCount = 0;

				if (m_RefreshOnly_On_Knsk == false)
				{
					// A failed check returns here; the finally block then shows PO_ErrMsg and
					// moves focus to the control the check named.
					if (ErrCheck_Joken(ref PL_FocusCtl, ref PL_ErrMsg) != 0)
					{
						return;
					}
					if (MakeSqlRead(ref m_sBaseSql, ref PL_ErrMsg) != 0)
					{
						return;
					}
					// Header and line queries both wrap the same base text, so they always share
					// one set of filters.
					if (MakeSqlRead_Hd(m_sBaseSql, ref m_sHdSql, ref PL_ErrMsg) != 0)
					{
						return;
					}
					if (MakeSqlRead_Bd(m_sBaseSql, ref m_sBdSql, ref PL_ErrMsg) != 0)
					{
						return;
					}
				}

				// The previous DataSet is disposed and replaced before the worker starts, so
				// results of an earlier search are not mixed in.
				if (m_ds != null)
				{
					m_ds.Dispose();
					m_ds = null;
				}
				m_ds = new DataSet();

				// BackgroundWorker throws InvalidOperationException if it is still busy; the catch
				// below then takes the failure path with that message.
				bgwKnsk.RunWorkerAsync();

				PL_StartFlg = true;
			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame PL_CallerMethod = new StackTrace().GetFrame(0);

				PL_ErrMsg = ex.Message + "\r\n\r\n" + PL_CallerMethod.GetMethod().ReflectedType.ToString() + "\r\n" + PL_CallerMethod.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			finally
			{
				// Runs on validation failure, SQL build failure or exception. The stored SQL is
				// cleared, so a later refresh-only call has no earlier query to reuse.
				if (PL_StartFlg == false)
				{
					try
					{
						spd1_Main.DataSource = null;
						spd1_Main.RowCount = 0;

						m_ds = null;
						m_sBaseSql = "";
						m_sHdSql = "";
						m_sBdSql = "";

						btnSelect.Enabled = false;
					}

					catch (Exception ex)
					{
						ProjectData.SetProjectError(ex);
						ProjectData.ClearProjectError();
					}
					Enabled = true;

					try
					{
						if (PL_FocusCtl != null)
						{
							// Controls inside a panel whose name starts with "pnlJoken2" sit in a
							// section that may be hidden, so it is shown via DispJoken2 before
							// focusing. A parent name shorter than nine characters throws here,
							// the catch below absorbs it, and focus is then not moved.
							if (PL_FocusCtl.Parent.Name.Substring(0, 9) == "pnlJoken2")
							{
								if (m_IsDispJoken2 == false)
								{
									DispJoken2(true);
								}
							}
							if (PL_FocusCtl.Enabled == true)
							{
								PL_FocusCtl.Focus();
							}
						}
						PL_FocusCtl = null;
					}

					catch (Exception ex)
					{
						ProjectData.SetProjectError(ex);
						ProjectData.ClearProjectError();
					}
					// Empty when the failure carried no message; otherwise the message box comes
					// after focus and the grid reset.
					if (!string.IsNullOrEmpty(PL_ErrMsg))
					{
						MessageBox.Show(text: PL_ErrMsg, caption: C_GAMEN_NAME, buttons: MessageBoxButtons.OK, icon: MessageBoxIcon.Exclamation);
					}
				}
			}
		}

		/// <summary>
		/// Builds the shared base SELECT: each order header (D21) joined to its lines (D22) by
		/// company and data number, plus display names from master tables. The inner join drops
		/// headers with no lines, while the left joins with ISNULL give '' when a master row is
		/// absent. Returns 0 on success and -255 on exception.
		/// </summary>
		private Int32 MakeSqlRead(ref string PO_Sql, ref string PO_ErrMsg)
		{
			StringBuilder Sql = new StringBuilder();
			Int32 functionReturnValue = -255;

			try
			{
				PO_Sql = "";
				PO_ErrMsg = "";

				Sql.Length = 0;
				Sql.AppendLine("SELECT ");
				Sql.AppendLine(" D21.KAISYA_CD, ");
				Sql.AppendLine(" D21.HDATA_NO, ");
				Sql.AppendLine(" D21.HTU_NO, ");
				Sql.AppendLine(" D21.JYU_NO, ");
				// Slices the eight-character DEN_YMD at positions 1-4, 5-6 and 7-8 and joins them
				// with slashes for display.
				Sql.AppendLine(@" (SUBSTRING(D21.DEN_YMD, 1, 4) + '/' + ");
				Sql.AppendLine(@"  SUBSTRING(D21.DEN_YMD, 5, 2) + '/' + ");
				Sql.AppendLine(@"  SUBSTRING(D21.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ");
				Sql.AppendLine(@" (CASE D21.HTU_STATE ");
				Sql.AppendLine(@"   WHEN 0 THEN '発注' ");
				Sql.AppendLine(@"   WHEN 1 THEN '予約' ");
				Sql.AppendLine(@"   ELSE '' ");
				Sql.AppendLine(@"  END) AS HTU_STATE_NM, ");
				Sql.AppendLine(" D21.KENMEI, ");
				Sql.AppendLine(" D21.CHOKUSO_NM1, ");
				Sql.AppendLine(" ISNULL(M42.SIRSK_RM, '') AS SIRSK_RM, ");
				Sql.AppendLine(" ISNULL(M29_EIG.TAN_RM, '') AS TAN_RM, ");
				Sql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ");

				Sql.AppendLine(" D22.HMEI_SEQ, ");
				Sql.AppendLine(" D22.LINE_NO, ");
				Sql.AppendLine(@" (CASE D22.NYUUKA_FL ");
				Sql.AppendLine(@"   WHEN 1 THEN '全数' ");
				Sql.AppendLine(@"   WHEN 2 THEN '一部' ");
				Sql.AppendLine(@"   ELSE '未納' ");
				Sql.AppendLine(@"  END) AS NYUUKA_RM, ");
				Sql.AppendLine(" D22.HIN_CD, ");
				Sql.AppendLine(" D22.HIN_NM1, ");
				Sql.AppendLine(" D22.SUR, ");
				Sql.AppendLine(" D22.TANKA, ");
				Sql.AppendLine(" D22.KIN, ");
				Sql.AppendLine(" ISNULL(C06.DENKU_RM, '') AS DENKU_RM, ");
				Sql.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ");
				Sql.AppendLine(" ISNULL(M62.HIN_SYU_RM, '') AS HIN_SYU_RM ");

				Sql.AppendLine("FROM ");
				Sql.AppendLine(" D21_HTU_HD AS D21 ");

				Sql.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ");
				Sql.AppendLine("  (D21.KAISYA_CD = M42.KAISYA_CD AND ");
				Sql.AppendLine("   D21.SIRSK_CD = M42.SIRSK_CD) ");

				Sql.AppendLine(" LEFT JOIN M29_TANTO AS M29_EIG ON ");
				Sql.AppendLine("  (D21.KAISYA_CD = M29_EIG.KAISYA_CD AND ");
				Sql.AppendLine("   D21.TAN_CD = M29_EIG.TAN_CD) ");

				Sql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ");
				Sql.AppendLine("  (D21.KAISYA_CD = M29_INP.KAISYA_CD AND ");
				Sql.AppendLine("   D21.INPMAN = M29_INP.TAN_CD) ");

				Sql.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ");
				Sql.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ");
				Sql.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ");

				Sql.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ");
				Sql.AppendLine("  (D22.KAISYA_CD = C06.KAISYA_CD AND ");
				Sql.AppendLine("   D22.DENKU_CD = C06.DENKU_CD) ");

				Sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ");
				Sql.AppendLine("  (D22.KAISYA_CD = M50.KAISYA_CD AND ");
				Sql.AppendLine("   D22.SOUKO_CD = M50.SOUKO_CD) ");

				Sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ");
				Sql.AppendLine("  (D22.KAISYA_CD = M62.KAISYA_CD AND ");
				Sql.AppendLine("   D22.HIN_SYU_CD = M62.HIN_SYU_CD) ");

				Sql.AppendLine("WHERE ");
				// Every condition ends with AND and the company-code test at the end closes the
				// chain without one, so any subset of filled conditions still forms a valid WHERE
				// clause.
				Sql.AppendLine(" D22.DENKU_CD NOT IN ('965', '975', '985') AND ");

				Sql.AppendLine(" D22.DENKU_CD <> '090' AND ");      // '備考、見出し（伝区090）は除く

				if (txtSirskCd.Text.Trim() != "")
				{
					Sql.AppendLine(" D21.SIRSK_CD = '" + SqlEsc(txtSirskCd.Text.Trim()) + "' AND ");
				}

				if (txtHtuNo_Fr.Text != "")
				{
					// Padded the same way as in ErrCheck_Joken so the SQL string comparison agrees
					// with the range check.
					Sql.AppendLine(" D21.HTU_NO >= '" + SqlEsc(txtHtuNo_Fr.Text.Trim().PadLeft(9)) + "' AND ");
				}
				if (txtHtuNo_To.Text != "")
				{
					// A number made only of spaces compares below any padded bound, so an upper
					// bound alone would otherwise match it.
					Sql.AppendLine(" LTRIM(D21.HTU_NO) <> '' AND ");       // '"不足"や"-----"を除く
					Sql.AppendLine(" D21.HTU_NO <= '" + SqlEsc(txtHtuNo_To.Text.Trim().PadLeft(9)) + "' AND ");
				}

				// With both boxes checked no clause is added; with only one checked the list is
				// "0" or "1", matching the CASE labels above. The case with neither checked is
				// stopped by ErrCheck_Joken.
				if (!(chkHtuState_Htu.Checked && chkHtuState_Yyk.Checked))
				{
					string PL_value = "";
					if (chkHtuState_Htu.Checked)
					{
						if (PL_value != "")
						{
							PL_value += ", ";
						}
						PL_value += "0";
					}
					if (chkHtuState_Yyk.Checked)
					{
						if (PL_value != "")
						{
							PL_value += ", ";
						}
						PL_value += "1";
					}
					Sql.AppendLine(" D21.HTU_STATE IN (" + PL_value + ") AND ");
				}

				if (txtJyuNo.Text != "")
				{
					Sql.AppendLine(" D21.JYU_NO = '" + SqlEsc(txtJyuNo.Text.Trim().PadLeft(9)) + "' AND ");
				}

				// NYUUKA_FL 1 is the fully received state in the CASE above, so this option keeps
				// lines not yet fully received and the next keeps only fully received lines. With
				// neither option checked, no receipt filter is added.
				if (radNyuukaFl_Mi.Checked)
				{
					Sql.AppendLine(" D22.DENKU_CD <> '090' AND ");
					Sql.AppendLine(" D22.NYUUKA_FL <> 1 AND ");
				}
				else if (radNyuukaFl_All.Checked)
				{
					Sql.AppendLine(" D22.NYUUKA_FL = 1 AND ");
				}

				if (Strings.Trim(txtHtuYmd_Fr.Text) != "")
				{
					Sql.AppendLine(" D21.DEN_YMD >= '" + SqlEsc(txtHtuYmd_Fr.Text) + "' AND ");
				}
				if (Strings.Trim(txtHtuYmd_To.Text) != "")
				{
					Sql.AppendLine(" D21.DEN_YMD <= '" + SqlEsc(txtHtuYmd_To.Text) + "' AND ");
				}
				if (Strings.Trim(txtStartYmd_Fr.Text) != "")
				{
					Sql.AppendLine(" D21.START_YMD >= '" + SqlEsc(txtStartYmd_Fr.Text) + "' AND ");
				}
				if (Strings.Trim(txtStartYmd_To.Text) != "")
				{
					Sql.AppendLine(" D21.START_YMD <= '" + SqlEsc(txtStartYmd_To.Text) + "' AND ");
				}

				if (Strings.Trim(txtHaitYmd_Fr.Text) != "")
				{
					Sql.AppendLine(" D21.HAIT_YMD >= '" + SqlEsc(txtHaitYmd_Fr.Text) + "' AND ");
				}
				if (Strings.Trim(txtHaitYmd_To.Text) != "")
				{
					Sql.AppendLine(" D21.HAIT_YMD <= '" + SqlEsc(txtHaitYmd_To.Text) + "' AND ");
				}

				// Index 0 means no filter; any later item adds its Tag value.
				if (cboHaitKbn.SelectedIndex > 0)
				{
					Sql.AppendLine(" D21.HAIT_KBN = '" + Strings.Trim(Conversions.ToString(cboHaitKbn.SelectedItem.Tag)) + "' AND ");
				}
				if (Strings.Trim(txtEndYmd_Fr.Text) != "")
				{
					Sql.AppendLine(" D22.MEI_END_YMD >= '" + SqlEsc(txtEndYmd_Fr.Text) + "' AND ");
				}
				if (Strings.Trim(txtEndYmd_To.Text) != "")
				{
					Sql.AppendLine(" D22.MEI_END_YMD <= '" + SqlEsc(txtEndYmd_To.Text) + "' AND ");
				}

				if (cboHenkKbn.SelectedIndex > 0)
				{
					Sql.AppendLine(" D21.HENK_KBN = '" + Strings.Trim(Conversions.ToString(cboHenkKbn.SelectedItem.Tag)) + "' AND ");
				}
				if (Strings.Trim(txtChokusoCd.Text) != "")
				{
					Sql.AppendLine(" D21.CHOKUSO_CD = '" + SqlEsc(Strings.Trim(txtChokusoCd.Text)) + "' AND ");
				}

				if (cboJigyou.SelectedIndex > 0)
				{
					Sql.AppendLine(" D21.JIGYOU_CD = '" + Strings.Trim(Conversions.ToString(cboJigyou.SelectedItem.Tag)) + "' AND ");
				}
				if (Strings.Trim(txtBukaCd.Text) != "")
				{
					Sql.AppendLine(" D21.BUKA_CD = '" + SqlEsc(Strings.Trim(txtBukaCd.Text)) + "' AND ");
				}
				if (Strings.Trim(txtTanCd.Text) != "")
				{
					Sql.AppendLine(" D21.TAN_CD = '" + SqlEsc(Strings.Trim(txtTanCd.Text)) + "' AND ");
				}

				if (Strings.Trim(txtTekiNm_Like.Text) != "")
				{
					// The same trimmed text is searched in both TEKI_NM columns; N'' keeps the
					// pattern Unicode for Japanese text.
					Sql.AppendLine(" (D21.TEKI_NM1 LIKE N'%" + SqlEsc(Strings.Trim(txtTekiNm_Like.Text)) + "%'" + " OR D21.TEKI_NM2 LIKE N'%" + SqlEsc(Strings.Trim(txtTekiNm_Like.Text)) + "%') AND ");
				}

				if (Strings.Trim(txtHinCd.Text) != "")
				{
					Sql.AppendLine(" D22.HIN_CD = '" + SqlEsc(Strings.Trim(txtHinCd.Text)) + "' AND ");
				}

				if (Strings.Trim(txtKenmei_Like.Text) != "")
				{
					Sql.AppendLine(" (D21.KENMEI LIKE N'%" + SqlEsc(Strings.Trim(txtKenmei_Like.Text)) + "%')" + " AND ");
				}

				if (Strings.Trim(txtHinNm_Like.Text) != "")
				{
					// Matches the product name or the KIKAKU column, whichever contains the text.
					Sql.AppendLine(" (D22.HIN_NM1 LIKE N'%" + SqlEsc(Strings.Trim(txtHinNm_Like.Text)) + "%'" + " OR D22.KIKAKU LIKE N'%" + SqlEsc(Strings.Trim(txtHinNm_Like.Text)) + "%') AND ");
				}

				if (cboHinSyu.SelectedIndex > 0)
				{
					Sql.AppendLine(" D22.HIN_SYU_CD = '" + Strings.Trim(Conversions.ToString(cboHinSyu.SelectedItem.Tag)) + "' AND ");
				}

				if (Strings.Trim(txtBikou_Like.Text) != "")
				{
					Sql.AppendLine(" (D22.BIKOU LIKE N'%" + SqlEsc(Strings.Trim(txtBikou_Like.Text)) + "%')" + " AND ");
				}

				if (radCheckMk_On.Checked)
				{
					Sql.AppendLine(" D22.CHECK_MK = 1 AND ");
				}
				else if (radCheckMk_Off.Checked)
				{
					Sql.AppendLine(" D22.CHECK_MK = 0 AND ");
				}

				if (Strings.Trim(txtInpmanCd.Text) != "")
				{
					Sql.AppendLine(" D21.INPMAN = '" + SqlEsc(Strings.Trim(txtInpmanCd.Text)) + "' AND ");
				}

				// FK01.gstrKaiCd limits every query to the current company and also ends the AND
				// chain.
				Sql.AppendLine(" D21.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");

				PO_Sql = Sql.ToString();

				functionReturnValue = 0;
			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame PL_CallerMethod = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + PL_CallerMethod.GetMethod().ReflectedType.ToString() + "\r\n" + PL_CallerMethod.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Wraps the base SELECT as a derived table named D21, so the outer query reads the base
		/// aliases such as DEN_YMD_Dsp and SIRSK_RM. Grouping on the header columns folds each
		/// header's many line rows into one row. The base text has no ORDER BY, which SQL Server
		/// does not allow in a derived table without TOP, so ordering is added only here.
		/// </summary>
		private Int32 MakeSqlRead_Hd(string PI_BaseSql, ref string PO_HdSql, ref string PO_ErrMsg)
		{
			StringBuilder Sql = new StringBuilder();
			Int32 functionReturnValue = -255;

			try
			{
				PO_HdSql = "";
				PO_ErrMsg = "";

				Sql.Length = 0;
				Sql.AppendLine("SELECT DISTINCT ");
				Sql.AppendLine(" D21.KAISYA_CD, ");
				Sql.AppendLine(" D21.HDATA_NO, ");
				Sql.AppendLine(" D21.HTU_NO, ");
				Sql.AppendLine(" D21.JYU_NO, ");
				Sql.AppendLine(" D21.DEN_YMD_Dsp, ");
				Sql.AppendLine(" D21.HTU_STATE_NM, ");
				Sql.AppendLine(" D21.KENMEI, ");
				Sql.AppendLine(" D21.CHOKUSO_NM1, ");
				Sql.AppendLine(" D21.SIRSK_RM, ");
				Sql.AppendLine(" D21.TAN_RM, ");
				Sql.AppendLine(" D21.INPMAN_RM ");
				Sql.AppendLine("FROM ");
				Sql.AppendLine(" ( ");
				Sql.AppendLine(PI_BaseSql);
				Sql.AppendLine(" ) AS D21 ");

				Sql.AppendLine("GROUP BY ");
				Sql.AppendLine(" D21.KAISYA_CD, ");
				Sql.AppendLine(" D21.HDATA_NO, ");
				Sql.AppendLine(" D21.HTU_NO, ");
				Sql.AppendLine(" D21.JYU_NO, ");
				Sql.AppendLine(" D21.DEN_YMD_Dsp, ");
				Sql.AppendLine(" D21.HTU_STATE_NM, ");
				Sql.AppendLine(" D21.KENMEI, ");
				Sql.AppendLine(" D21.CHOKUSO_NM1, ");
				Sql.AppendLine(" D21.SIRSK_RM, ");
				Sql.AppendLine(" D21.TAN_RM, ");
				Sql.AppendLine(" D21.INPMAN_RM ");

				Sql.AppendLine("ORDER BY ");
				// Sorting by DEN_YMD_Dsp gives the same order as the raw date because the slashed
				// form has fixed width. Ties fall back to HTU_NO then HDATA_NO, as in
				// MakeSqlRead_Bd, so headers and their lines come out in matching order.
				if (radSortField_DenYmd.Checked)
				{
					if (radSortOrder_Desc.Checked)
					{
						Sql.AppendLine(" D21.DEN_YMD_Dsp DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC ");
					}
					else
					{
						Sql.AppendLine(" D21.DEN_YMD_Dsp ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC ");
					}
				}
				else
				{
					if (radSortOrder_Desc.Checked)
					{
						Sql.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC ");
					}
					else
					{
						Sql.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC ");
					}
				}

				PO_HdSql = Sql.ToString();

				functionReturnValue = 0;
			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame PL_CallerMethod = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + PL_CallerMethod.GetMethod().ReflectedType.ToString() + "\r\n" + PL_CallerMethod.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Appends ORDER BY directly to the base SELECT, so line rows come out grouped under their
		/// headers in the same order as the header query, then by line number and sequence.
		/// </summary>
		private Int32 MakeSqlRead_Bd(string PI_BaseSql, ref string PO_BdSql, ref string PO_ErrMsg)
		{
			StringBuilder Sql = new StringBuilder();
			Int32 functionReturnValue = -255;

			try
			{
				PO_BdSql = "";
				PO_ErrMsg = "";

				Sql.Length = 0;
				Sql.AppendLine(PI_BaseSql);

				Sql.AppendLine("ORDER BY ");
				if (radSortField_DenYmd.Checked)
				{
					if (radSortOrder_Desc.Checked)
					{
						// Each branch ends with a comma because the line-order keys below complete
						// the list.
						Sql.AppendLine(" D21.DEN_YMD DESC, D21.HTU_NO DESC, D21.HDATA_NO DESC, ");
					}
					else
					{
						Sql.AppendLine(" D21.DEN_YMD ASC, D21.HTU_NO ASC, D21.HDATA_NO ASC, ");
					}
				}
				else
				{
					if (radSortOrder_Desc.Checked)
					{
						Sql.AppendLine(" D21.HTU_NO DESC, D21.HDATA_NO DESC, ");
					}
					else
					{
						Sql.AppendLine(" D21.HTU_NO ASC, D21.HDATA_NO ASC, ");
					}
				}
				Sql.AppendLine(" D22.LINE_NO ASC, D22.HMEI_SEQ ASC ");

				PO_BdSql = Sql.ToString();

				functionReturnValue = 0;
			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				StackFrame PL_CallerMethod = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + PL_CallerMethod.GetMethod().ReflectedType.ToString() + "\r\n" + PL_CallerMethod.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Only the child sheet under PI_ParentRow gets RowMode; every other child sheet becomes
		/// read-only, so one expanded detail list at a time takes row selection.
		/// </summary>
		private void Spd_SetChildSheetsOperationMode(int PI_ParentRow)
		{
			ArrayList PL_Sheets = spd1_Main.GetChildSheets();

			foreach (FarPoint.Win.Spread.SheetView PL_Sheet in PL_Sheets)
			{
				if (PL_Sheet.ParentRowIndex == PI_ParentRow)
				{
					PL_Sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode;
				}
				else
				{
					PL_Sheet.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly;
				}
			}
		}

		/// <summary>
		/// Passes -1 as the row index and then picks which sheet view gets activity. When expanding
		/// and a child sheet is remembered in m_shtActiveChild, that child's view and active cell
		/// are restored; on collapse, or with no remembered child, the main sheet's view and active
		/// cell are used.
		/// </summary>
		private void Spd_ExpandAllRow(bool PI_expand)
		{
			spd1_Main.ExpandRow(-1, PI_expand);
			if (PI_expand == true && m_shtActiveChild != null)
			{
				FarPoint.Win.Spread.SpreadView l1Workbook = spd1.GetRootWorkbook();
				l1Workbook.SetActiveWorkbook(l1Workbook.GetSpreadView(m_shtActiveChild, 0, 0));

				m_shtActiveChild.SetActiveCell(m_shtActiveChild.ActiveRowIndex, m_shtActiveChild.ActiveColumnIndex);
			}
			else
			{
				FarPoint.Win.Spread.SpreadView l1Workbook = spd1.GetRootWorkbook();
				l1Workbook.SetActiveWorkbook(l1Workbook.GetSpreadView(spd1_Main, 0, 0));

				spd1_Main.SetActiveCell(spd1_Main.ActiveRowIndex, spd1_Main.ActiveColumnIndex);
			}
			spd1.Focus();
		}

		private static string SqlEsc(string PI_Value)
		{
			// Null becomes "" and each single quote is doubled, so a'b becomes a''b inside an SQL
			// literal.
			return (PI_Value ?? "").Replace("'", "''");
		}

	}
}
