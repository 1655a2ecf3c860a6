// The code-behind of FRM_D21_001 (発注入力). The first commit holds only a piece of this form (the
// help texts ShowSetumei, the key-entry modes SubModeAdd_1 and SubModeEdit_1): this file declares the
// controls and fields that the piece uses, builds them in their plainest form (InitializeComponent),
// switches the screen between its modes (SubChangeMode) and joins the function keys to the modes.
// Reading, checking and saving a purchase order are not in the first commit and are not written here.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D21_001 : FRM_COM01_001
    {
        /// <summary>
        /// Screen name shared by the window caption and the title label, so both always show the
        /// same text.
        /// </summary>
        private const string C_GAMEN_NAME = "発注入力";

        /// <summary>
        /// SubChangeMode treats Add_1 as the only value that opens the 受注No, 仕入先 and 税処理区分 key
        /// fields, and every other value leaves them disabled.
        /// </summary>
        private enum MyMode
        {
            InitErr = 0,
            Add_1 = 1,
            Edit_1 = 2,
            Delete_1 = 3,
            Add_2 = 4,
            Edit_2 = 5,
            Delete_2 = 6,
        }

        // 採番結果
        private struct typSaiban
        {
            /// <summary>
            /// Read by SubChangeMode: only the Nyuryoku method leaves 発注No writable in Add_1; any
            /// other method makes it read-only there.
            /// </summary>
            public FKDef.genmSaibanHou SAIBANHOU;
            public int DATA_NO;
            public int DEN_NO;
            public int MIN_NO;
            public int MAX_NO;
        }

        // 日付の基準
        private struct typKjnDate
        {
            public string StartUpSysYmd;
            public string DefaultDenYmd;
        }

        // 入力中の伝票のキー
        private struct typTarget
        {
            public int DATA_NO;
            public int JDATA_NO;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmTaxProcFl TAX_PROC_FL;

            /// <summary>
            /// The defaults Kake and SeiqSoto match the screen's starting state: radGenkakeFl_Kake
            /// starts checked, and SeiqSoto is item 0 of cboTaxProcFl through
            /// SetSelectedIndex_CboTaxProcFl.
            /// </summary>
            public void Initialize()
            {
                DATA_NO = 0;
                JDATA_NO = 0;
                GENKAKE_FL = FKDef.genmGenKakeFl.Kake;
                TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto;
            }
        }

        /// <summary>
        /// Written only by SubChangeMode, so it always names the mode whose control and button
        /// state is on screen.
        /// </summary>
        private MyMode m_Mode;
        private typSaiban m_Saiban;
        /// <summary>
        /// Both members hold eight-digit yyyyMMdd strings filled in at Load, and the default slip
        /// date starts equal to the start-up date.
        /// </summary>
        private typKjnDate m_KjnDate;
        private typTarget m_Target;
        internal CLS_M42_Sirsk.gtypSirsk m_Sirsk;
        internal CLS_M42_Sirsk.gtypSirsk m_Sihsk;
        /// <summary>
        /// Describes the grid to SpdComm2: one tier, field and column counts both equal to the 20
        /// headers, and field i mapped to column i through Retu.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;

        private System.ComponentModel.IContainer components;
        internal Panel pnlKey;
        internal Panel pnlHd;
        internal Panel pnlSetumei;
        internal Label lblSetumei;
        internal Ctl_GcColorText txtHtuNo;
        internal Ctl_GcColorText txtJyuNo;
        internal Ctl_GcCdBox txtSirskCd;
        internal Label lblSirskNm;
        internal Ctl_GcColorCombo cboTaxProcFl;
        internal Panel pnlHtuState;
        internal Ctl_ColorRadio radHtuState_Htu;
        internal Ctl_ColorRadio radHtuState_Yyk;
        internal Ctl_GcColorDate txtDenYmd;
        internal Ctl_GcColorText txtSiyoNittei;
        internal Ctl_GcColorDate txtStartYmd;
        internal Ctl_GcColorDate txtHaitYmd;
        internal Ctl_GcColorText txtHaitTime;
        internal Ctl_GcColorCombo cboHaitKbn;
        internal Ctl_GcColorText txtHaitJoken;
        internal Ctl_GcColorDate txtEndYmd;
        internal Ctl_GcColorText txtHenkTime;
        internal Ctl_GcColorCombo cboHenkKbn;
        internal Ctl_GcColorText txtHenkJoken;
        internal Ctl_GcColorText txtKikan;
        internal Ctl_GcCdBox txtTanCd;
        internal Ctl_GcColorText txtGotantou;
        internal Ctl_GcCdBox txtChokusoCd;
        internal Ctl_GcColorText txtChokusoNm1;
        internal Ctl_GcColorText txtChokusoNm2;
        internal Ctl_GcColorText txtPostNo;
        internal Ctl_GcColorText txtAdr1;
        internal Ctl_GcColorText txtAdr2;
        internal Ctl_GcColorText txtTelNo;
        internal Ctl_GcCdBox txtTikuCd;
        internal Ctl_GcColorText txtKenmei;
        internal Ctl_GcColorText txtTekiCd;
        internal Ctl_GcColorText txtTekiNm1;
        internal Ctl_GcColorText txtTekiNm2;
        internal Panel pnlGenkakeFl;
        internal Ctl_ColorRadio radGenkakeFl_Kake;
        internal Ctl_ColorRadio radGenkakeFl_Cash;
        internal Button btnMemo;
        internal Label lblFilePath;
        internal Button btnFileSansyo;
        internal Button btnFileClear;
        internal Ctl_ColorCheck chkDenchoUpload;
        internal Ctl_GcColorText txtTorihikiHou;
        internal Ctl_ColorCheck chkSokuden_Chu;
        internal Ctl_GcColorNum txtZeiSum;
        internal FarPoint.Win.Spread.FpSpread spd1;
        internal FarPoint.Win.Spread.SheetView spd1_Main;

        public FRM_D21_001()
        {
            InitializeComponent();
        }

        // The plainest form of the screen: the key fields (pnlKey), the header fields (pnlHd), the
        // grid and the help line; each field shows its help text when it takes the focus.
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            pnlKey = new Panel { Name = "pnlKey", Location = new Point(4, 4), Size = new Size(1000, 56) };
            pnlHd = new Panel { Name = "pnlHd", Location = new Point(4, 62), Size = new Size(1000, 226) };
            pnlSetumei = new Panel { Name = "pnlSetumei", Location = new Point(4, 290), Size = new Size(1000, 22), BorderStyle = BorderStyle.FixedSingle };
            lblSetumei = new Label { Name = "lblSetumei", Dock = DockStyle.Fill };
            pnlSetumei.Controls.Add(lblSetumei);

            int x = 8, y = 4;
            txtHtuNo = Put(pnlKey, new Ctl_GcColorText(), "txtHtuNo", "発注No", ref x, ref y, 90);
            txtJyuNo = Put(pnlKey, new Ctl_GcColorText(), "txtJyuNo", "受注No", ref x, ref y, 90);
            txtSirskCd = Put(pnlKey, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk }, "txtSirskCd", "仕入先", ref x, ref y, 80);
            lblSirskNm = Put(pnlKey, new Label(), "lblSirskNm", "", ref x, ref y, 200);
            cboTaxProcFl = Put(pnlKey, new Ctl_GcColorCombo(), "cboTaxProcFl", "税処理区分", ref x, ref y, 110);
            foreach (string t in new[] { "請求時外税", "伝票外税", "伝票内税", "非課税" })
            {
                cboTaxProcFl.Items.AddRange(new[] { new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem(t)) });
            }

            x = 8; y = 4;
            pnlHtuState = Put(pnlHd, new Panel(), "pnlHtuState", "状況", ref x, ref y, 130);
            radHtuState_Htu = new Ctl_ColorRadio { Name = "radHtuState_Htu", Text = "発注", Location = new Point(0, 0), Size = new Size(60, 20), Checked = true };
            radHtuState_Yyk = new Ctl_ColorRadio { Name = "radHtuState_Yyk", Text = "予約", Location = new Point(62, 0), Size = new Size(60, 20) };
            pnlHtuState.Controls.AddRange(new Control[] { radHtuState_Htu, radHtuState_Yyk });
            txtDenYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtDenYmd", "発注日", ref x, ref y, 100);
            txtSiyoNittei = Put(pnlHd, new Ctl_GcColorText(), "txtSiyoNittei", "使用日程", ref x, ref y, 160);
            txtStartYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtStartYmd", "開始日", ref x, ref y, 100);
            txtHaitYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtHaitYmd", "納品日", ref x, ref y, 100);
            txtHaitTime = Put(pnlHd, new Ctl_GcColorText(), "txtHaitTime", "納品時間", ref x, ref y, 60);
            cboHaitKbn = Put(pnlHd, new Ctl_GcColorCombo(), "cboHaitKbn", "納品区分", ref x, ref y, 90);
            txtHaitJoken = Put(pnlHd, new Ctl_GcColorText(), "txtHaitJoken", "納品条件", ref x, ref y, 160);
            txtEndYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtEndYmd", "返却日", ref x, ref y, 100);
            txtHenkTime = Put(pnlHd, new Ctl_GcColorText(), "txtHenkTime", "返却時間", ref x, ref y, 60);
            cboHenkKbn = Put(pnlHd, new Ctl_GcColorCombo(), "cboHenkKbn", "返却区分", ref x, ref y, 90);
            txtHenkJoken = Put(pnlHd, new Ctl_GcColorText(), "txtHenkJoken", "返却条件", ref x, ref y, 160);
            txtKikan = Put(pnlHd, new Ctl_GcColorText(), "txtKikan", "期間", ref x, ref y, 80);
            txtTanCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto }, "txtTanCd", "担当者", ref x, ref y, 60);
            txtGotantou = Put(pnlHd, new Ctl_GcColorText(), "txtGotantou", "ご担当", ref x, ref y, 120);
            txtChokusoCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso }, "txtChokusoCd", "直送先", ref x, ref y, 80);
            txtChokusoNm1 = Put(pnlHd, new Ctl_GcColorText(), "txtChokusoNm1", "直送先名1", ref x, ref y, 160);
            txtChokusoNm2 = Put(pnlHd, new Ctl_GcColorText(), "txtChokusoNm2", "直送先名2", ref x, ref y, 160);
            txtPostNo = Put(pnlHd, new Ctl_GcColorText(), "txtPostNo", "〒", ref x, ref y, 80);
            txtAdr1 = Put(pnlHd, new Ctl_GcColorText(), "txtAdr1", "住所1", ref x, ref y, 200);
            txtAdr2 = Put(pnlHd, new Ctl_GcColorText(), "txtAdr2", "住所2", ref x, ref y, 200);
            txtTelNo = Put(pnlHd, new Ctl_GcColorText(), "txtTelNo", "TEL", ref x, ref y, 110);
            txtTikuCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku }, "txtTikuCd", "地区", ref x, ref y, 60);
            txtKenmei = Put(pnlHd, new Ctl_GcColorText(), "txtKenmei", "件名", ref x, ref y, 200);
            txtTekiCd = Put(pnlHd, new Ctl_GcColorText(), "txtTekiCd", "摘要", ref x, ref y, 60);
            txtTekiNm1 = Put(pnlHd, new Ctl_GcColorText(), "txtTekiNm1", "摘要1", ref x, ref y, 200);
            txtTekiNm2 = Put(pnlHd, new Ctl_GcColorText(), "txtTekiNm2", "摘要2", ref x, ref y, 200);
            pnlGenkakeFl = Put(pnlHd, new Panel(), "pnlGenkakeFl", "現掛区分", ref x, ref y, 130);
            radGenkakeFl_Kake = new Ctl_ColorRadio { Name = "radGenkakeFl_Kake", Text = "掛", Location = new Point(0, 0), Size = new Size(60, 20), Checked = true };
            radGenkakeFl_Cash = new Ctl_ColorRadio { Name = "radGenkakeFl_Cash", Text = "現金", Location = new Point(62, 0), Size = new Size(60, 20) };
            pnlGenkakeFl.Controls.AddRange(new Control[] { radGenkakeFl_Kake, radGenkakeFl_Cash });
            btnMemo = Put(pnlHd, new Button { Text = "メモ" }, "btnMemo", "", ref x, ref y, 60);
            lblFilePath = Put(pnlHd, new Label(), "lblFilePath", "ファイル", ref x, ref y, 200);
            btnFileSansyo = Put(pnlHd, new Button { Text = "参照" }, "btnFileSansyo", "", ref x, ref y, 60);
            btnFileClear = Put(pnlHd, new Button { Text = "クリア" }, "btnFileClear", "", ref x, ref y, 60);
            chkDenchoUpload = Put(pnlHd, new Ctl_ColorCheck { Text = "電帳" }, "chkDenchoUpload", "", ref x, ref y, 60);
            txtTorihikiHou = Put(pnlHd, new Ctl_GcColorText(), "txtTorihikiHou", "取引方法", ref x, ref y, 120);
            chkSokuden_Chu = Put(pnlHd, new Ctl_ColorCheck { Text = "即時発行" }, "chkSokuden_Chu", "", ref x, ref y, 90);
            txtZeiSum = Put(pnlHd, new Ctl_GcColorNum(), "txtZeiSum", "内/外税計", ref x, ref y, 100);

            // The grid: one line per slip line, the twenty fields of the help texts side by side.
            spd1 = new FarPoint.Win.Spread.FpSpread { Name = "spd1", Location = new Point(4, 316), Size = new Size(1000, 300) };
            spd1_Main = new FarPoint.Win.Spread.SheetView { SheetName = "Main" };
            spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { spd1_Main });
            string[] heads = { "削", "伝区", "入荷区分", "商品コード", "品名", "型番・規格", "倉庫", "商品種別", "発注数量", "単位",
                "明細終了日", "明細期間", "発注単価", "発注金額", "備考", "備考2", "受注No/行No", "", "チェック", "課税区分" };
            spd1_Main.ColumnCount = heads.Length;
            spd1_Main.RowCount = 10;
            m_SpdInfo.DanSuu = 1;
            m_SpdInfo.FldCnt_Dsp = heads.Length;
            m_SpdInfo.FldCnt_All = heads.Length;
            m_SpdInfo.ColCnt_Dsp = heads.Length;
            m_SpdInfo.ColCnt_All = heads.Length;
            m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[heads.Length];
            for (int i = 0; i < heads.Length; i++)
            {
                m_SpdInfo.Fld[i].Initialize();
                m_SpdInfo.Fld[i].Retu = i;
                spd1_Main.ColumnHeader.Cells[0, i].Value = heads[i];
            }
            spd1.EnterCell += (s, e) => ShowSetumei(spd1.Name, e.Row, e.Column);
            spd1.CellClick += (s, e) => ShowSetumei(spd1.Name, e.Row, e.Column);

            pnl1.Dock = DockStyle.Fill;
            pnl1.Controls.Add(spd1);
            pnl1.Controls.Add(pnlHd);
            pnl1.Controls.Add(pnlKey);
            pnl1.Controls.Add(pnlSetumei);
            foreach (Button b in new[] { btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11, btnF12 })
            {
                b.Enter += (s, e) => ShowSetumei(((Control)s).Name);
            }
            btnF5.Text = "更新";
            btnF6.Text = "取消";
            btnF7.Text = "新規";
            btnF8.Text = "修正";
            btnF9.Text = "削除";
            btnF10.Text = "複写";
            btnF11.Text = "";
            btnF12.Text = "終了";
            lblFrmTitle.Text = C_GAMEN_NAME;
            Text = C_GAMEN_NAME;
            ClientSize = new Size(1010, 720);
            Load += FRM_D21_001_Load;
        }

        // Places a field (and its title) in the panel, left to right, wrapping at the panel's width.
        private T Put<T>(Panel PI_Pnl, T PI_Ctl, string PI_Name, string PI_Title, ref int x, ref int y, int PI_Width) where T : Control
        {
            // A titled field gets 70 px for its label, which is drawn 68 px wide so a 2 px gap is
            // left before the field; an empty title takes no space.
            int titleW = PI_Title == "" ? 0 : 70;
            // Wraps when the field would pass the panel's right margin. For example, at x = 900 a
            // titled field 100 wide needs 900 + 70 + 100 = 1070 > 992 on the 1000 px panel, so it
            // moves to x = 8, 26 px lower. A field wider than the panel is still placed on the new
            // row without a further check.
            if (x + titleW + PI_Width > PI_Pnl.Width - 8)
            {
                x = 8;
                y += 26;
            }
            if (titleW > 0)
            {
                PI_Pnl.Controls.Add(new Label { Text = PI_Title, Location = new Point(x, y + 3), Size = new Size(titleW - 2, 20) });
            }
            PI_Ctl.Name = PI_Name;
            PI_Ctl.Location = new Point(x + titleW, y);
            PI_Ctl.Size = new Size(PI_Width, 22);
            // The name is captured per control, so each field shows its own help text when it
            // takes the focus.
            PI_Ctl.Enter += (s, e) => ShowSetumei(PI_Name);
            PI_Pnl.Controls.Add(PI_Ctl);
            // Moves the cursor past the field plus an 8 px gap. For example, txtHtuNo at x = 8
            // gives 8 + 70 + 90 + 8 = 176 for txtJyuNo.
            x += titleW + PI_Width + 8;
            return PI_Ctl;
        }

        private void FRM_D21_001_Load(object sender, EventArgs e)
        {
            // The date is taken once, when the form loads, so the default slip date stays fixed
            // for the whole session.
            m_KjnDate.StartUpSysYmd = DateTime.Today.ToString("yyyyMMdd");
            m_KjnDate.DefaultDenYmd = m_KjnDate.StartUpSysYmd;
            // The same entry point as F7, so the screen first appears as it does after pressing
            // 新規.
            SubModeAdd_1();
        }

        // 税処理区分の選択（コンボの並び: 請求時外税, 伝票外税, 伝票内税, その他）
        private void SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl PI_TaxProcFl)
        {
            // The indexes follow the order in which InitializeComponent adds the four items. Any
            // value not listed, including the 非課税 item, selects index 3.
            switch (PI_TaxProcFl)
            {
                case FKDef.genmTaxProcFl.SeiqSoto: cboTaxProcFl.SelectedIndex = 0; break;
                case FKDef.genmTaxProcFl.DenSoto: cboTaxProcFl.SelectedIndex = 1; break;
                case FKDef.genmTaxProcFl.DenUti: cboTaxProcFl.SelectedIndex = 2; break;
                default: cboTaxProcFl.SelectedIndex = 3; break;
            }
        }

        // Key entry (Add_1 / Edit_1 / Delete_1): only the key fields take input; the 発注No is typed
        // only where the numbering is manual or an existing order is named.
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            pnlKey.Enabled = true;
            // During key entry the header and the grid take no input; only pnlKey stays enabled.
            pnlHd.Enabled = false;
            spd1.Enabled = false;
            bool add = PI_Mode == MyMode.Add_1;
            // In Edit_1 and Delete_1 the field is always writable, so an existing order can be
            // named. In Add_1 it is read-only unless the numbering method is Nyuryoku.
            txtHtuNo.ReadOnly = add && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku;
            txtJyuNo.Enabled = add;
            txtSirskCd.Enabled = add;
            cboTaxProcFl.Enabled = add;
            // F5 and F6 are out of use during key entry. Among F7 to F9 the button of the current
            // mode is InUse and the other two stay CanUse, so the user can switch modes. F12 stays
            // usable.
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F7, add ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode == MyMode.Edit_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode == MyMode.Delete_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse);
        }

        protected override void SubF7Syori() { SubModeAdd_1(); }
        /// <summary>
        /// F8 and F9 share one routine, and the mode argument is the only difference between edit
        /// and delete.
        /// </summary>
        protected override void SubF8Syori() { SubModeEdit_1(MyMode.Edit_1); }
        protected override void SubF9Syori() { SubModeEdit_1(MyMode.Delete_1); }
    }
}
