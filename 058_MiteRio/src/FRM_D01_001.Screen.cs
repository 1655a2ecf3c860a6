// 見積入力 (D01): the screen of the fragment's code, in its plainest working form. The first commit
// holds only the help lines (ShowSetumei), the key modes new / edit / delete (SubModeAdd_1,
// SubModeEdit_1) and the showing of one detail line (SetSpd_OneLine); this file holds the controls,
// the members and the mode change that those read, and the keys that start them (F7 新規, F8 修正,
// F9 削除, F12 終了). Registering, copying, memo and printing are not in the first commit.
using System;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;

namespace MiteRio
{
	public partial class FRM_D01_001 : FRM_COM01_001
	{
		/// <summary>
		/// Builds the 見積入力 (D01) screen in code and holds the mode state that its help, key and
		/// detail routines read. The constructor lays out the controls, then defines the 53 detail
		/// fields and spread columns, resets m_Target, m_Toksk and m_Seqsk and the default slip
		/// date, and hooks each nested control's Enter and the spread's EnterCell to ShowSetumei.
		/// OnLoad and F7 start new mode through SubModeAdd_1, while F8 and F9 go through
		/// SubModeEdit_1 with Edit_1 or Delete_1. SubChangeMode stores the mode in m_Mode and sets
		/// the enabled key fields, row deletion, function-key states and the mode label to match.
		/// </summary>
		public const string C_GAMEN_NAME = "見積入力";

		/// <summary>画面のモード</summary>
		public enum MyMode
		{
			/// <summary>
			/// InitErr is 0, so it is the value m_Mode holds before any mode has been set.
			/// </summary>
			InitErr = 0,
			Add_1 = 1,
			Edit_1 = 2,
			Delete_1 = 3,
			Add_2 = 4,
			Edit_2 = 5,
			Delete_2 = 6
		}

		/// <summary>明細の項目（m_SpdInfo.Fld の番号）</summary>
		private enum C_FLD
		{
			/// <summary>
			/// Each value is the index into m_SpdInfo.Fld and, because InitSpdInfo gives every
			/// field a Retu equal to its index, also its spread column. The first 25 values match
			/// C_FLD_NM one to one.
			/// </summary>
			GYO_SAKUJYO = 0, SITYU = 1, DENKU = 2, RELAY_JYU = 3, SHCD = 4, SHNMK1 = 5, SHNMK2 = 6, SOKO = 7,
			SHTCD = 8, SURYO = 9, TANI = 10, DETAIL_END_YMD = 11, GENTAN = 12, GENKA = 13, TANKA = 14, KINGAKU = 15,
			TEKICHU_1 = 16, BIKO_1 = 17, SIRCD = 18, SET_MARK = 19, KAAS = 20, KIKAN_SU = 21, ZEIKB = 22,
			KANRI_CHECK_MARK = 23, MEISAI_MEMO = 24
		}

		/// <summary>表示する明細項目の見出し（C_FLD の順）</summary>
		private static readonly string[] C_FLD_NM = {
			"削除", "失注", "伝区", "受注済", "商品コード", "品名", "型番・規格", "倉庫", "商品種別", "数量", "単位",
			"終了日", "原単価", "原価", "単価", "金額", "備考", "備考２", "仕入先", "セット", "構成数", "期間",
			"課税", "チェック", "明細メモ" };
		/// <summary>明細の全項目の数（25 以降は隠し列）</summary>
		private const int C_FLD_CNT = 53;

		/// <summary>
		/// Per-slip values. Initialize puts them back to DATA_NO 0, TAX_PROC_FL SeiqSoto, SIME_TYPE
		/// Tuki and an empty MEMO.
		/// </summary>
		private struct typTarget
		{
			public int DATA_NO;
			public FKDef.genmTaxProcFl TAX_PROC_FL;
			public FKDef.genmSimeType SIME_TYPE;
			public string MEMO;
			public void Initialize()
			{
				DATA_NO = 0;
				TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto;
				SIME_TYPE = FKDef.genmSimeType.Tuki;
				MEMO = "";
			}
		}

		private struct typKjnDate
		{
			/// <summary>伝票日付(新規値)</summary>
			public string DefaultDenYmd;
		}

		private struct typGamenKyoka
		{
			/// <summary>スプレッドの行削除可否</summary>
			public bool RowDel;
		}

		/// <summary>
		/// Only SubChangeMode writes this. SpdSetCellState_OneLine reads it to lock the detail
		/// cells in the delete modes.
		/// </summary>
		private MyMode m_Mode;
		private typTarget m_Target;
		private typKjnDate m_KjnDate;
		/// <summary>
		/// SubChangeMode sets RowDel true in every mode except Delete_1 and Delete_2.
		/// </summary>
		private typGamenKyoka m_GamenKyoka;
		private CLS_M32_Toksk.gtypToksk m_Toksk;
		private CLS_M32_Toksk.gtypToksk m_Seqsk;
		private SpdComm2.gtypSpdInfo m_SpdInfo;
		private int m_SetOyaMaxSeq;

		/// <summary>
		/// The order matters. InitializeComponent must create spd1_Main before InitSpdInfo sizes
		/// its columns, and every control must exist before AllControls walks them to attach
		/// Ctrl_Enter.
		/// </summary>
		public FRM_D01_001()
		{
			InitializeComponent();
			InitSpdInfo();
			m_Target.Initialize();
			m_Toksk.Initialize(false);
			m_Seqsk.Initialize(false);
			m_KjnDate.DefaultDenYmd = DateTime.Today.ToString("yyyy/MM/dd");
			foreach (Control c in AllControls(this)) c.Enter += Ctrl_Enter;
			// Spread cells report help through this event rather than Enter. The control name is
			// passed as empty, together with the cell's row and column.
			spd1.EnterCell += (s, e) => ShowSetumei("", e.Row, e.Column);
		}

		/// <summary>すべての子コントロール（入れ子を含む）</summary>
		private static System.Collections.Generic.IEnumerable<Control> AllControls(Control PI_Parent)
		{
			// Walks the tree lazily and depth-first, yielding each control before its children.
			// For example, pnlMitState comes before its three option buttons.
			foreach (Control c in PI_Parent.Controls)
			{
				yield return c;
				foreach (Control cc in AllControls(c)) yield return cc;
			}
		}

		private void Ctrl_Enter(object sender, EventArgs e)
		{
			// The spread is skipped because its help follows the current cell through EnterCell.
			if (sender is FpSpread) return;
			Control c = (Control)sender;
			// A panel of option buttons (状況, 現掛区分) has one help line for its buttons.
			if (c is RadioButton && c.Parent != null) c = c.Parent;
			ShowSetumei(c.Name);
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			// base.OnLoad runs first, then the screen opens in new mode.
			SubModeAdd_1();
		}

		protected override void SubF7Syori() { SubModeAdd_1(); }
		/// <summary>
		/// F8 and F9 share SubModeEdit_1 and differ only in the mode passed.
		/// </summary>
		protected override void SubF8Syori() { SubModeEdit_1(MyMode.Edit_1); }
		protected override void SubF9Syori() { SubModeEdit_1(MyMode.Delete_1); }

		/// <summary>明細の項目定義: 表示 25 項目を 1 段に並べ、残りは隠し列</summary>
		private void InitSpdInfo()
		{
			// With one 段, each field takes its own column: field i sits at column i. Fields 0 to
			// 24 are shown with their C_FLD_NM header, and fields 25 to 52 are hidden with empty
			// headers.
			m_SpdInfo.DanSuu = 1;
			m_SpdInfo.FldCnt_All = C_FLD_CNT;
			m_SpdInfo.FldCnt_Dsp = C_FLD_NM.Length;
			m_SpdInfo.ColCnt_All = C_FLD_CNT;
			m_SpdInfo.ColCnt_Dsp = C_FLD_NM.Length;
			m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[C_FLD_CNT];
			spd1_Main.ColumnCount = C_FLD_CNT;
			for (int i = 0; i < C_FLD_CNT; i++)
			{
				m_SpdInfo.Fld[i].Initialize();
				m_SpdInfo.Fld[i].Retu = i;
				m_SpdInfo.Fld[i].IsDisp = i < C_FLD_NM.Length;
				m_SpdInfo.Fld[i].Nm = i < C_FLD_NM.Length ? C_FLD_NM[i] : "";
				spd1_Main.ColumnHeader.Cells[0, i].Value = m_SpdInfo.Fld[i].Nm;
				spd1_Main.Columns[i].Visible = m_SpdInfo.Fld[i].IsDisp;
			}
			// 倉庫は倉庫を使うときだけ
			spd1_Main.Columns[(int)C_FLD.SOKO].Visible = FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari;
		}

		/// <summary>税処理区分のリストの位置（0 請求時外税, 1 伝票外税, 2 伝票内税, 3 明細外税）</summary>
		private void SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl PI_TaxProcFl)
		{
			// The indexes follow the order of the items given to AddCombo for cboTaxProcFl. Any
			// value other than the first three lands on index 3.
			switch (PI_TaxProcFl)
			{
				case FKDef.genmTaxProcFl.SeiqSoto: cboTaxProcFl.SelectedIndex = 0; break;
				case FKDef.genmTaxProcFl.DenSoto: cboTaxProcFl.SelectedIndex = 1; break;
				case FKDef.genmTaxProcFl.DenUti: cboTaxProcFl.SelectedIndex = 2; break;
				default: cboTaxProcFl.SelectedIndex = 3; break;
			}
		}

		/// <summary>
		/// モードを変える: 伝票指定（_1）では見積Noと、新規のときだけ得意先・税処理区分が入力でき、
		/// 明細の行削除は新規・修正で使える。ファンクションキーは今のモードのキーが処理中になる。
		/// </summary>
		private void SubChangeMode(MyMode PI_Mode)
		{
			m_Mode = PI_Mode;
			bool add = PI_Mode == MyMode.Add_1 || PI_Mode == MyMode.Add_2;
			// In Add_1 and Add_2 the number box opens only when g_Saiban.SAIBANHOU is Nyuryoku. In
			// every other mode it is enabled.
			txtMitNo.Enabled = !add || MDL_Main.g_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku;
			txtTokskCd.Enabled = add;
			cboTaxProcFl.Enabled = add;
			m_GamenKyoka.RowDel = PI_Mode != MyMode.Delete_1 && PI_Mode != MyMode.Delete_2;
			SyoriBtnChg(SyoriBtnIdxCom.F7, add ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
			SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode == MyMode.Edit_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
			SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode == MyMode.Delete_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
			// Add_2, Edit_2 and Delete_2 blank the label. In Edit_2 and Delete_2, F7, F8 and F9
			// all stay CanUse.
			switch (PI_Mode)
			{
				case MyMode.Add_1: lblMode.Text = "新規"; break;
				case MyMode.Edit_1: lblMode.Text = "修正"; break;
				case MyMode.Delete_1: lblMode.Text = "削除"; break;
				default: lblMode.Text = ""; break;
			}
		}

		/// <summary>明細 1 行のセルのロック: 表示項目のうち行削除・失注・数量・単価・備考が入力できる</summary>
		private void SpdSetCellState_OneLine(int PI_FirstRow)
		{
			// The local is the variable passed by ref, so spd1_Main itself is left alone even if
			// the callee reassigns the reference.
			SheetView sheet = spd1_Main;
			int[] edit = { (int)C_FLD.SITYU, (int)C_FLD.SURYO, (int)C_FLD.TANKA, (int)C_FLD.TEKICHU_1, (int)C_FLD.BIKO_1 };
			// Starts at field 1, so the row-delete column (field 0) keeps whatever state it
			// already has. Hidden fields from 25 on are not touched.
			for (int i = 1; i < C_FLD_NM.Length; i++)
			{
				// Five fields can be edited, and none can in Delete_1 or Delete_2. For example, in
				// Edit_1 SURYO (9) opens but TANI (10) stays locked.
				bool canEdit = Array.IndexOf(edit, i) >= 0 && m_Mode != MyMode.Delete_1 && m_Mode != MyMode.Delete_2;
				// The cell row is the block's first row plus the field's Dan, and the column is
				// its Retu.
				SpdComm.SetCellState_Editable(ref sheet, PI_FirstRow + m_SpdInfo.Fld[i].Dan, m_SpdInfo.Fld[i].Retu, canEdit);
			}
		}

		#region 画面
		private Panel pnlKey, pnlHead, pnlMitState, pnlGenkakeFl;
		private Label lblSetumei, lblJyuRelayFl, lblMode;
		private GcTextBox txtMitNo, txtTokskCd, txtTokskNm1, txtTokskNm2, txtSiyoNittei, txtHaitTime, txtHaitJoken,
			txtHenkTime, txtHenkJoken, txtTanCd, txtNounyuCd, txtNounyuNm1, txtNounyuNm2, txtPostNo, txtAdr1, txtAdr2,
			txtTelNo, txtTikuCd, txtTokskTno, txtKenmei, txtTekiCd, txtTekiNm1, txtTekiNm2, txtTorihikiHou, txtYukoKigen;
		private GcDate txtDenYmd, txtKikanEndYmd, txtStartYmd, txtHaitYmd, txtEndYmd;
		private GcNumber txtJyuKakudo, txtKikan, txtZeiSum;
		private GcComboBox cboTaxProcFl, cboSimeType, cboHaitKbn, cboHenkKbn, cboGotantou, cboSiharai, cboMokuteki;
		private RadioButton optMitState0, optMitState1, optMitState2, optGenkake0, optGenkake1;
		private Button btnMemo;
		private CheckBox chkSokuden_Mit;
		private FpSpread spd1;
		private SheetView spd1_Main;

		/// <summary>
		/// Lays the controls out row by row with a running x. Each Add helper places an optional
		/// caption and then the control, advancing x. x is reset at the start of every row; pnlHead
		/// rows step by 30 from y 0 to y 210.
		/// </summary>
		private void InitializeComponent()
		{
			SuspendLayout();
			pnl1.SuspendLayout();
			lblFrmTitle.Text = C_GAMEN_NAME;
			Text = "";
			ClientSize = new Size(1260, 900);
			pnl1.Dock = DockStyle.Fill;

			pnlKey = new Panel { Name = "pnlKey", Location = new Point(8, 8), Size = new Size(1240, 60) };
			lblMode = new Label { Name = "lblMode", Location = new Point(4, 6), Size = new Size(60, 24), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(255, 153, 0), ForeColor = Color.White };
			int x = 70;
			txtMitNo = AddText(pnlKey, "txtMitNo", "見積No", ref x, 0, 90);
			lblJyuRelayFl = new Label { Name = "lblJyuRelayFl", Text = "受注済", Visible = false, Location = new Point(x, 6), Size = new Size(60, 24), BackColor = Color.LightPink };
			x += 66;
			txtTokskCd = AddText(pnlKey, "txtTokskCd", "得意先", ref x, 0, 90);
			txtTokskNm1 = AddText(pnlKey, "txtTokskNm1", "", ref x, 0, 250);
			txtTokskNm2 = AddText(pnlKey, "txtTokskNm2", "", ref x, 0, 250);
			cboTaxProcFl = AddCombo(pnlKey, "cboTaxProcFl", "税処理", ref x, 0, 110, "請求時外税", "伝票外税", "伝票内税", "明細外税");
			x = 70;
			cboSimeType = AddCombo(pnlKey, "cboSimeType", "締切", ref x, 30, 70, "月締", "都度");
			pnlKey.Controls.Add(lblMode);
			pnlKey.Controls.Add(lblJyuRelayFl);

			pnlHead = new Panel { Name = "pnlHead", Location = new Point(8, 72), Size = new Size(1240, 250) };
			pnlMitState = new Panel { Name = "pnlMitState", Location = new Point(4, 4), Size = new Size(240, 24) };
			optMitState0 = new RadioButton { Name = "optMitState0", Text = "見積", Location = new Point(0, 0), Size = new Size(70, 22), Checked = true };
			optMitState1 = new RadioButton { Name = "optMitState1", Text = "確定", Location = new Point(75, 0), Size = new Size(70, 22) };
			optMitState2 = new RadioButton { Name = "optMitState2", Text = "失注", Location = new Point(150, 0), Size = new Size(70, 22) };
			pnlMitState.Controls.AddRange(new Control[] { optMitState0, optMitState1, optMitState2 });
			pnlHead.Controls.Add(pnlMitState);
			x = 250;
			txtDenYmd = AddDate(pnlHead, "txtDenYmd", "見積日", ref x, 0);
			txtJyuKakudo = AddNumber(pnlHead, "txtJyuKakudo", "受注確度", ref x, 0, 60);
			txtSiyoNittei = AddText(pnlHead, "txtSiyoNittei", "使用日程", ref x, 0, 200);
			x = 4;
			txtStartYmd = AddDate(pnlHead, "txtStartYmd", "開始日", ref x, 30);
			txtKikanEndYmd = AddDate(pnlHead, "txtKikanEndYmd", "終了日", ref x, 30);
			txtKikan = AddNumber(pnlHead, "txtKikan", "期間", ref x, 30, 60);
			txtTanCd = AddText(pnlHead, "txtTanCd", "担当者", ref x, 30, 70);
			cboGotantou = AddCombo(pnlHead, "cboGotantou", "ご担当者", ref x, 30, 150);
			x = 4;
			txtHaitYmd = AddDate(pnlHead, "txtHaitYmd", "納品日", ref x, 60);
			txtHaitTime = AddText(pnlHead, "txtHaitTime", "時刻", ref x, 60, 60);
			cboHaitKbn = AddCombo(pnlHead, "cboHaitKbn", "納品区分", ref x, 60, 100);
			txtHaitJoken = AddText(pnlHead, "txtHaitJoken", "納品条件", ref x, 60, 250);
			x = 4;
			txtEndYmd = AddDate(pnlHead, "txtEndYmd", "返却日", ref x, 90);
			txtHenkTime = AddText(pnlHead, "txtHenkTime", "時刻", ref x, 90, 60);
			cboHenkKbn = AddCombo(pnlHead, "cboHenkKbn", "返却区分", ref x, 90, 100);
			txtHenkJoken = AddText(pnlHead, "txtHenkJoken", "返却条件", ref x, 90, 250);
			x = 4;
			txtNounyuCd = AddText(pnlHead, "txtNounyuCd", "納入先", ref x, 120, 70);
			txtNounyuNm1 = AddText(pnlHead, "txtNounyuNm1", "", ref x, 120, 200);
			txtNounyuNm2 = AddText(pnlHead, "txtNounyuNm2", "", ref x, 120, 200);
			txtPostNo = AddText(pnlHead, "txtPostNo", "〒", ref x, 120, 80);
			txtTelNo = AddText(pnlHead, "txtTelNo", "TEL", ref x, 120, 120);
			x = 4;
			txtAdr1 = AddText(pnlHead, "txtAdr1", "住所", ref x, 150, 300);
			txtAdr2 = AddText(pnlHead, "txtAdr2", "", ref x, 150, 300);
			txtTikuCd = AddText(pnlHead, "txtTikuCd", "地区", ref x, 150, 60);
			txtTokskTno = AddText(pnlHead, "txtTokskTno", "先方注文No", ref x, 150, 120);
			x = 4;
			txtKenmei = AddText(pnlHead, "txtKenmei", "件名", ref x, 180, 250);
			txtTekiCd = AddText(pnlHead, "txtTekiCd", "摘要", ref x, 180, 60);
			txtTekiNm1 = AddText(pnlHead, "txtTekiNm1", "", ref x, 180, 220);
			txtTekiNm2 = AddText(pnlHead, "txtTekiNm2", "", ref x, 180, 220);
			pnlGenkakeFl = new Panel { Name = "pnlGenkakeFl", Location = new Point(x, 180), Size = new Size(130, 24) };
			optGenkake0 = new RadioButton { Name = "optGenkake0", Text = "掛", Location = new Point(0, 0), Size = new Size(60, 22), Checked = true };
			optGenkake1 = new RadioButton { Name = "optGenkake1", Text = "現金", Location = new Point(62, 0), Size = new Size(64, 22) };
			pnlGenkakeFl.Controls.AddRange(new Control[] { optGenkake0, optGenkake1 });
			pnlHead.Controls.Add(pnlGenkakeFl);
			x = 4;
			txtTorihikiHou = AddText(pnlHead, "txtTorihikiHou", "取引方法", ref x, 210, 200);
			cboSiharai = AddCombo(pnlHead, "cboSiharai", "支払方法", ref x, 210, 120);
			cboMokuteki = AddCombo(pnlHead, "cboMokuteki", "使用目的", ref x, 210, 120);
			txtYukoKigen = AddText(pnlHead, "txtYukoKigen", "有効期限", ref x, 210, 120);
			btnMemo = new Button { Name = "btnMemo", Text = "メモ", Location = new Point(x, 210), Size = new Size(60, 24) };
			chkSokuden_Mit = new CheckBox { Name = "chkSokuden_Mit", Text = "即時発行", Location = new Point(x + 70, 210), Size = new Size(90, 24) };
			pnlHead.Controls.Add(btnMemo);
			pnlHead.Controls.Add(chkSokuden_Mit);

			spd1 = new FpSpread { Name = "spd1", Location = new Point(8, 326), Size = new Size(1240, 420) };
			spd1_Main = new SheetView { SheetName = "Sheet1", RowCount = 20 };
			spd1.Sheets.Add(spd1_Main);
			x = 900;
			txtZeiSum = AddNumber(pnl1, "txtZeiSum", "内/外税計", ref x, 752, 120);
			lblSetumei = new Label { Name = "lblSetumei", Location = new Point(8, 782), Size = new Size(1240, 40), BorderStyle = BorderStyle.FixedSingle };

			pnl1.Controls.AddRange(new Control[] { pnlKey, pnlHead, spd1, lblSetumei });
			btnF5.Text = "更新"; btnF6.Text = "取消"; btnF7.Text = "新規"; btnF8.Text = "修正";
			btnF9.Text = "削除"; btnF10.Text = "複写"; btnF11.Text = ""; btnF12.Text = "終了";
			pnl1.ResumeLayout(false);
			ResumeLayout(false);
		}

		/// <summary>
		/// An empty caption returns null and leaves x unchanged, so an unlabelled box such as
		/// txtTokskNm1 sits right after the previous control. Otherwise x moves past the measured
		/// text plus 4, and the label sits 4 lower than the 24-high control.
		/// </summary>
		private static Label AddLabel(Control PI_Parent, string PI_Text, ref int x, int y)
		{
			if (PI_Text == "") return null;
			var lbl = new Label { Text = PI_Text, Location = new Point(x, y + 4), AutoSize = true };
			PI_Parent.Controls.Add(lbl);
			x += TextRenderer.MeasureText(PI_Text, lbl.Font).Width + 4;
			return lbl;
		}

		/// <summary>
		/// Example: at x 70 with caption 見積No, the label goes at 70 and x grows by the text width
		/// plus 4. The 90-wide box then follows, and x ends 98 further on.
		/// </summary>
		private static GcTextBox AddText(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y, int w)
		{
			AddLabel(PI_Parent, PI_Label, ref x, y);
			var c = new GcTextBox { Name = PI_Name, Location = new Point(x, y), Size = new Size(w, 24) };
			PI_Parent.Controls.Add(c);
			x += w + 8;
			return c;
		}

		private static GcDate AddDate(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y)
		{
			AddLabel(PI_Parent, PI_Label, ref x, y);
			var c = new GcDate { Name = PI_Name, Location = new Point(x, y), Size = new Size(110, 24) };
			PI_Parent.Controls.Add(c);
			// Date boxes have a fixed width of 110, and x advances by 118, matching the w + 8 step
			// of the other helpers.
			x += 118;
			return c;
		}

		private static GcNumber AddNumber(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y, int w)
		{
			AddLabel(PI_Parent, PI_Label, ref x, y);
			var c = new GcNumber { Name = PI_Name, Location = new Point(x, y), Size = new Size(w, 24) };
			PI_Parent.Controls.Add(c);
			x += w + 8;
			return c;
		}

		private static GcComboBox AddCombo(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y, int w, params string[] PI_Items)
		{
			AddLabel(PI_Parent, PI_Label, ref x, y);
			var c = new GcComboBox { Name = PI_Name, Location = new Point(x, y), Size = new Size(w, 24) };
			// Items keep the given order, which the indexes in SetSelectedIndex_CboTaxProcFl rely
			// on.
			foreach (string s in PI_Items) c.Items.Add(s);
			PI_Parent.Controls.Add(c);
			x += w + 8;
			return c;
		}
		#endregion
	}
}
