using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
	// 棚卸: what the form's code reads and the part does not hold: the detail line typMeisai, the
	// screen's permission, the grid's field layout (11 columns), the start of the form and the
	// handlers that start its jobs (表示 / F1 loads the detail, leaving the counted quantity
	// recalculates the line).
	public partial class FRM_D51_001
	{
		public const string C_GAMEN_NAME = "棚卸";

		/// <summary>One stock-take line: the product, its book, rented and counted quantities and what the price rests on.</summary>
		private struct typMeisai
		{
			public string HIN_CD;
			public string HIN_NM1;
			public string KIKAKU;
			public string TANI_NM;
			public decimal TYOUBO_SUR;
			public decimal RENT_SUR;
			public decimal TANA_SUR;
			public decimal GAP_SUR;
			public string TANA_HOU_NM;
			public string BIKOU;
			public bool CHECK_MK;
			public decimal Hin_ZAIKO_TNK_NUKI;
			public decimal Hin_TANI_JUR;
			public FKDef.genmTanaHou Hin_TANA_HOU;
			public FKDef.genmKngHsuFl Hin_KNG_HSU_FL;
			public string Shm_ST_KAZN_YMD;
			public decimal Shm_ST_KAZN_SUR;
			public decimal Shm_ST_KAZN_KIN_NUKI;
			public decimal Shr_RUIKEI_SUR;
			public decimal Shr_RUIKEI_ZEIOFF;

			public void Initialize()
			{
				HIN_CD = ""; HIN_NM1 = ""; KIKAKU = ""; TANI_NM = ""; TANA_HOU_NM = ""; BIKOU = ""; Shm_ST_KAZN_YMD = "";
				TYOUBO_SUR = 0m; RENT_SUR = 0m; TANA_SUR = 0m; GAP_SUR = 0m; CHECK_MK = false;
				Hin_ZAIKO_TNK_NUKI = 0m; Hin_TANI_JUR = 0m; Hin_TANA_HOU = 0; Hin_KNG_HSU_FL = 0;
				Shm_ST_KAZN_SUR = 0m; Shm_ST_KAZN_KIN_NUKI = 0m; Shr_RUIKEI_SUR = 0m; Shr_RUIKEI_ZEIOFF = 0m;
			}
		}

		/// <summary>What the screen lets the user do.</summary>
		private struct typGamenKyoka
		{
			/// <summary>スプレッド値変更可否(True:可 False:不可)</summary>
			public bool EditValue;
		}

		private readonly List<typMeisai> m_Meisai = new List<typMeisai>();
		private typGamenKyoka m_GamenKyoka;
		private SpdComm2.gtypSpdInfo m_SpdInfo;
		private int m_curRow;
		private int m_curCol;

		/// <summary>The fields of a line: heading, cell style, and whether the user types into it.</summary>
		private static readonly string[,] C_FLD = {
			{ "商品コード", "styText" }, { "商品名", "styText" }, { "規格・型番", "styText" }, { "単位", "styText" },
			{ "帳簿数", "stySur" }, { "貸出数", "stySur" }, { "棚卸数", "stySurEdit" }, { "差異", "stySur" },
			{ "評価方法", "styText" }, { "備考", "styTextEdit" }, { "確認", "styCheck" } };

		public FRM_D51_001()
		{
			InitializeComponent();
			string strMsg = "";
			try
			{
				int kyoka = 0;
				if (FK01.FK01_GetKengen(MDL_D51_Main.C_PG_ID, FK01.gstrInpMan, ref kyoka, ref strMsg) != 0) return;
				m_GamenKyoka.EditValue = FK01.FK01_Kengen_CanEdit(kyoka);
				if (SetSpdDefine(ref strMsg) < 0) return;
				txtDenYmd.Text = DateTime.Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo);
				foreach (Button btn in new[] { btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11 }) btn.Text = "";
				for (int i = (int)SyoriBtnIdxCom.F5; i <= (int)SyoriBtnIdxCom.F11; i++) SyoriBtnChg((SyoriBtnIdxCom)i, SyoriBtnState.OutOfUse);
				ActiveControl = txtDenYmd;
			}
			catch (Exception ex)
			{
				strMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			}
			finally
			{
				if (strMsg != "")
				{
					MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					DialogResult = DialogResult.Abort;
				}
			}
		}

		/// <summary>The grid's columns, headings and styles, and m_SpdInfo: one row a line, one column a field.</summary>
		private int SetSpdDefine(ref string PO_ErrMsg)
		{
			if (SpdComm.AddNamedStyle_Text(spd1, "styText", ref PO_ErrMsg) < 0) return -255;
			if (SpdComm.AddNamedStyle_Text(spd1, "styTextEdit", ref PO_ErrMsg, 40, false) < 0) return -255;
			if (SpdComm.AddNamedStyle_Currency(spd1, "stySur", FK01.gKetaSUR_SYOSU_DISP, -999999999, 999999999, true, ref PO_ErrMsg) < 0) return -255;
			if (SpdComm.AddNamedStyle_Currency(spd1, "stySurEdit", FK01.gKetaSUR_SYOSU_DISP, -999999999, 999999999, true, ref PO_ErrMsg, PI_Locked: false) < 0) return -255;
			if (SpdComm.AddNamedStyle_CheckBox(spd1, "styCheck", ref PO_ErrMsg) < 0) return -255;
			int cnt = C_FLD.GetLength(0);
			spd1_Main.ColumnCount = cnt;
			spd1_Main.RowCount = 0;
			m_SpdInfo.DanSuu = 1;
			m_SpdInfo.ColCnt_Dsp = cnt;
			m_SpdInfo.ColCnt_All = cnt;
			m_SpdInfo.FldCnt_Dsp = cnt;
			m_SpdInfo.FldCnt_All = cnt;
			m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[cnt];
			for (int i = 0; i < cnt; i++)
			{
				bool edit = i == 6 || i == 9 || i == 10;
				m_SpdInfo.Fld[i].Initialize();
				m_SpdInfo.Fld[i].Nm = C_FLD[i, 0];
				m_SpdInfo.Fld[i].Dan = 0;
				m_SpdInfo.Fld[i].Retu = i;
				m_SpdInfo.Fld[i].IsDisp = true;
				m_SpdInfo.Fld[i].IsYuko = true;
				m_SpdInfo.Fld[i].IsSkip = !edit;
				m_SpdInfo.Fld[i].CanEditAsNewRow = edit;
				m_SpdInfo.Fld[i].CellStyleNm = C_FLD[i, 1];
				spd1_Main.ColumnHeader.Cells[0, i].Text = C_FLD[i, 0];
				spd1_Main.Columns[i].Width = i == 1 ? 200 : (i == 2 || i == 9 ? 140 : 80);
			}
			return 0;
		}

		private void FRM_D51_001_Load(object sender, EventArgs e)
		{
			string strMsg = "";
			if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strMsg) < 0)
				MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}

		private void FRM_D51_001_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.F1 && e.Modifiers == Keys.None)
			{
				e.Handled = true;
				btnSearch_Click(null, EventArgs.Empty);
			}
		}

		/// <summary>表示: reads the stock-take detail of the conditions and shows it in the grid.</summary>
		private void btnSearch_Click(object sender, EventArgs e)
		{
			string strMsg = "";
			try
			{
				Enabled = false;
				Cursor = Cursors.WaitCursor;
				FK01.FK01_WriteOpeLog("表示", "棚卸日: " + txtDenYmd.Text + ", 倉庫: " + txtSoukoCd.Text + ", 商品: " + txtHinCd_Fr.Text + " ～ " + txtHinCd_To.Text);
				spd1_Main.RowCount = 0;
				if (GetMeisaiData(ref strMsg) != 0) return;
				SetSpdFromList(m_Meisai, ref strMsg);
			}
			finally
			{
				Enabled = true;
				Cursor = Cursors.Default;
				if (strMsg != "") MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}

		/// <summary>Leaving a counted quantity recalculates its line.</summary>
		private void spd1_LeaveCell(object sender, LeaveCellEventArgs e)
		{
			if (e.Row >= 0 && e.Row < spd1_Main.RowCount && e.Column == m_SpdInfo.Fld[6].Retu)
				SpdInput_On_TanaSur(e.Row - m_SpdInfo.Fld[6].Dan);
		}

		/// <summary>Puts the active cell on PI_Row / PI_Col and shows it, the grid taking the input.</summary>
		private void ShowEditor(int PI_Row, int PI_Col)
		{
			if (PI_Row < 0 || PI_Row >= spd1_Main.RowCount || PI_Col < 0 || PI_Col >= spd1_Main.ColumnCount) return;
			m_curRow = PI_Row;
			m_curCol = PI_Col;
			spd1.ActiveSheet.SetActiveCell(PI_Row, PI_Col);
			spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest);
			spd1.Focus();
		}

		/// <summary>
		/// The counted quantity can be typed while the screen allows editing; the note and the check
		/// only where the line has a difference (SpdInput_On_TanaSur clears them when it has none).
		/// </summary>
		private void SpdSetCellState_OneLine(int PI_FirstRow)
		{
			SheetView sht = spd1_Main;
			decimal gap = SpdComm.GetCellValue_Decimal(ref sht, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu);
			SpdComm.SetCellState_Editable(ref sht, PI_FirstRow + m_SpdInfo.Fld[6].Dan, m_SpdInfo.Fld[6].Retu, m_GamenKyoka.EditValue);
			SpdComm.SetCellState_Editable(ref sht, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, m_GamenKyoka.EditValue && gap != 0m);
			SpdComm.SetCellState_Editable(ref sht, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu, m_GamenKyoka.EditValue && gap != 0m);
		}
	}
}
