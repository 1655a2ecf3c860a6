// The code-behind of FRM_FK03_HTU_MEI (発注明細検索, the purchase-order line look-up that D31's
// grid opens with F4 on 発注No): the first commit holds its conditions check and its SQL; this
// file declares the controls that they read, in their plainest form, runs the search in the
// background (bgwKnsk) and shows the found lines; 選択 hands the chosen line back.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_FK03_HTU_MEI : System.Windows.Forms.Form
    {
        private const string C_GAMEN_NAME = "発注明細検索";

        /// <summary>
        /// Filled by the worker with the result under table name "BD"; the completion handler reads
        /// that table and binds an empty "BD" table when it is absent.
        /// </summary>
        private DataSet m_ds;
        private string m_sBaseSql = "";
        private string m_sHdSql = "";
        /// <summary>
        /// The query the worker runs, so it must hold the search SQL before bgwKnsk is started.
        /// </summary>
        private string m_sBdSql = "";
        private bool m_RefreshOnly_On_Knsk;
        /// <summary>
        /// Tracks whether pnlJoken2 is shown, so each click on btnJoken2 flips it.
        /// </summary>
        private bool m_IsDispJoken2;
        private SheetView m_shtActiveChild;

        /// <summary>選択した発注明細（発注データNo・明細SEQ）</summary>
        public int SelHDataNo { get; private set; }
        /// <summary>
        /// Both are set only by btnSelect_Click, just before DialogResult becomes OK, so after any
        /// other close they keep their default 0.
        /// </summary>
        public int SelHMeiSeq { get; private set; }

        private System.ComponentModel.IContainer components;
        internal Panel pnlJoken1;
        internal Panel pnlJoken2;
        internal Ctl_GcCdBox txtSirskCd;
        internal Ctl_GcColorText txtHtuNo_Fr;
        internal Ctl_GcColorText txtHtuNo_To;
        internal Ctl_GcColorText txtJyuNo;
        internal Ctl_ColorCheck chkHtuState_Htu;
        internal Ctl_ColorCheck chkHtuState_Yyk;
        internal Ctl_ColorRadio radNyuukaFl_Mi;
        internal Ctl_ColorRadio radNyuukaFl_All;
        internal Ctl_ColorRadio radNyuukaFl_Both;
        internal Ctl_GcColorDate txtHtuYmd_Fr;
        internal Ctl_GcColorDate txtHtuYmd_To;
        internal Ctl_GcColorDate txtStartYmd_Fr;
        internal Ctl_GcColorDate txtStartYmd_To;
        internal Ctl_GcColorDate txtHaitYmd_Fr;
        internal Ctl_GcColorDate txtHaitYmd_To;
        internal Ctl_GcColorDate txtEndYmd_Fr;
        internal Ctl_GcColorDate txtEndYmd_To;
        internal Ctl_GcColorCombo cboHaitKbn;
        internal Ctl_GcColorCombo cboHenkKbn;
        internal Ctl_GcColorCombo cboJigyou;
        internal Ctl_GcColorCombo cboHinSyu;
        internal Ctl_GcCdBox txtChokusoCd;
        internal Ctl_GcColorText txtBukaCd;
        internal Ctl_GcCdBox txtTanCd;
        internal Ctl_GcColorText txtTekiNm_Like;
        internal Ctl_GcColorText txtHinCd;
        internal Ctl_GcColorText txtKenmei_Like;
        internal Ctl_GcColorText txtHinNm_Like;
        internal Ctl_GcColorText txtBikou_Like;
        internal Ctl_GcColorText txtInpmanCd;
        internal Ctl_ColorRadio radCheckMk_On;
        internal Ctl_ColorRadio radCheckMk_Off;
        internal Ctl_ColorRadio radCheckMk_Both;
        internal Ctl_ColorRadio radSortField_DenYmd;
        internal Ctl_ColorRadio radSortField_HtuNo;
        internal Ctl_ColorRadio radSortOrder_Asc;
        internal Ctl_ColorRadio radSortOrder_Desc;
        internal Button btnSearch;
        internal Button btnJoken2;
        internal Button btnSelect;
        internal Button btnCancel;
        internal FpSpread spd1;
        internal SheetView spd1_Main;
        internal BackgroundWorker bgwKnsk;

        /// <summary>
        /// Opens with the supplier condition blank.
        /// </summary>
        public FRM_FK03_HTU_MEI() : this("") { }

        /// <param name="PI_SirskCd">仕入先コード（検索条件の初期値）</param>
        public FRM_FK03_HTU_MEI(string PI_SirskCd)
        {
            InitializeComponent();
            // A null supplier code is stored as "", so the box never holds null.
            txtSirskCd.Text = PI_SirskCd ?? "";
        }

        /// <summary>
        /// Controls are laid out by Put with a running x, y cursor that is reset to 4, 4 for
        /// pnlJoken2. Each radio set sits in its own panel because WinForms makes radios in one
        /// container exclusive; pnlOrder is nested inside pnlSort so sort order and sort field are
        /// chosen separately.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            bgwKnsk = new BackgroundWorker();
            bgwKnsk.DoWork += bgwKnsk_DoWork;
            bgwKnsk.RunWorkerCompleted += bgwKnsk_RunWorkerCompleted;
            pnlJoken1 = new Panel { Name = "pnlJoken1", Location = new Point(4, 4), Size = new Size(900, 104) };
            pnlJoken2 = new Panel { Name = "pnlJoken2", Location = new Point(4, 110), Size = new Size(900, 80), Visible = false };
            int x = 4, y = 4;
            txtSirskCd = Put(pnlJoken1, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk, orgNeedValidCheck = false }, "txtSirskCd", "仕入先", ref x, ref y, 80);
            txtHtuNo_Fr = Put(pnlJoken1, new Ctl_GcColorText(), "txtHtuNo_Fr", "発注No", ref x, ref y, 80);
            txtHtuNo_To = Put(pnlJoken1, new Ctl_GcColorText(), "txtHtuNo_To", "～", ref x, ref y, 80);
            txtJyuNo = Put(pnlJoken1, new Ctl_GcColorText(), "txtJyuNo", "受注No", ref x, ref y, 80);
            chkHtuState_Htu = Put(pnlJoken1, new Ctl_ColorCheck { Text = "発注", Checked = true }, "chkHtuState_Htu", "状況", ref x, ref y, 56);
            chkHtuState_Yyk = Put(pnlJoken1, new Ctl_ColorCheck { Text = "予約", Checked = true }, "chkHtuState_Yyk", "", ref x, ref y, 56);
            var pnlNyuuka = Put(pnlJoken1, new Panel(), "pnlNyuuka", "入荷", ref x, ref y, 190);
            radNyuukaFl_Mi = new Ctl_ColorRadio { Name = "radNyuukaFl_Mi", Text = "未入荷", Location = new Point(0, 0), Size = new Size(64, 20), Checked = true };
            radNyuukaFl_All = new Ctl_ColorRadio { Name = "radNyuukaFl_All", Text = "全数", Location = new Point(64, 0), Size = new Size(56, 20) };
            radNyuukaFl_Both = new Ctl_ColorRadio { Name = "radNyuukaFl_Both", Text = "全て", Location = new Point(120, 0), Size = new Size(56, 20) };
            pnlNyuuka.Controls.AddRange(new Control[] { radNyuukaFl_Mi, radNyuukaFl_All, radNyuukaFl_Both });
            txtHtuYmd_Fr = Put(pnlJoken1, new Ctl_GcColorDate(), "txtHtuYmd_Fr", "発注日", ref x, ref y, 96);
            txtHtuYmd_To = Put(pnlJoken1, new Ctl_GcColorDate(), "txtHtuYmd_To", "～", ref x, ref y, 96);
            txtStartYmd_Fr = Put(pnlJoken1, new Ctl_GcColorDate(), "txtStartYmd_Fr", "開始日", ref x, ref y, 96);
            txtStartYmd_To = Put(pnlJoken1, new Ctl_GcColorDate(), "txtStartYmd_To", "～", ref x, ref y, 96);
            txtHaitYmd_Fr = Put(pnlJoken1, new Ctl_GcColorDate(), "txtHaitYmd_Fr", "配達日", ref x, ref y, 96);
            txtHaitYmd_To = Put(pnlJoken1, new Ctl_GcColorDate(), "txtHaitYmd_To", "～", ref x, ref y, 96);
            txtEndYmd_Fr = Put(pnlJoken1, new Ctl_GcColorDate(), "txtEndYmd_Fr", "終了日", ref x, ref y, 96);
            txtEndYmd_To = Put(pnlJoken1, new Ctl_GcColorDate(), "txtEndYmd_To", "～", ref x, ref y, 96);
            btnSearch = Put(pnlJoken1, new Button { Text = "検索" }, "btnSearch", "", ref x, ref y, 70);
            btnJoken2 = Put(pnlJoken1, new Button { Text = "詳細条件" }, "btnJoken2", "", ref x, ref y, 80);
            x = 4; y = 4;
            cboHaitKbn = Put(pnlJoken2, new Ctl_GcColorCombo(), "cboHaitKbn", "配達区分", ref x, ref y, 90);
            cboHenkKbn = Put(pnlJoken2, new Ctl_GcColorCombo(), "cboHenkKbn", "返却区分", ref x, ref y, 90);
            cboJigyou = Put(pnlJoken2, new Ctl_GcColorCombo(), "cboJigyou", "事業所", ref x, ref y, 90);
            cboHinSyu = Put(pnlJoken2, new Ctl_GcColorCombo(), "cboHinSyu", "商品種別", ref x, ref y, 90);
            txtChokusoCd = Put(pnlJoken2, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso }, "txtChokusoCd", "直送先", ref x, ref y, 80);
            txtBukaCd = Put(pnlJoken2, new Ctl_GcColorText(), "txtBukaCd", "部課", ref x, ref y, 60);
            txtTanCd = Put(pnlJoken2, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto }, "txtTanCd", "担当者", ref x, ref y, 60);
            txtTekiNm_Like = Put(pnlJoken2, new Ctl_GcColorText(), "txtTekiNm_Like", "摘要", ref x, ref y, 120);
            txtHinCd = Put(pnlJoken2, new Ctl_GcColorText(), "txtHinCd", "商品", ref x, ref y, 80);
            txtKenmei_Like = Put(pnlJoken2, new Ctl_GcColorText(), "txtKenmei_Like", "件名", ref x, ref y, 120);
            txtHinNm_Like = Put(pnlJoken2, new Ctl_GcColorText(), "txtHinNm_Like", "品名", ref x, ref y, 120);
            txtBikou_Like = Put(pnlJoken2, new Ctl_GcColorText(), "txtBikou_Like", "備考", ref x, ref y, 120);
            txtInpmanCd = Put(pnlJoken2, new Ctl_GcColorText(), "txtInpmanCd", "入力者", ref x, ref y, 60);
            var pnlCheck = Put(pnlJoken2, new Panel(), "pnlCheckMk", "ﾁｪｯｸ", ref x, ref y, 160);
            radCheckMk_On = new Ctl_ColorRadio { Name = "radCheckMk_On", Text = "有", Location = new Point(0, 0), Size = new Size(50, 20) };
            radCheckMk_Off = new Ctl_ColorRadio { Name = "radCheckMk_Off", Text = "無", Location = new Point(50, 0), Size = new Size(50, 20) };
            radCheckMk_Both = new Ctl_ColorRadio { Name = "radCheckMk_Both", Text = "全て", Location = new Point(100, 0), Size = new Size(56, 20), Checked = true };
            pnlCheck.Controls.AddRange(new Control[] { radCheckMk_On, radCheckMk_Off, radCheckMk_Both });
            var pnlSort = Put(pnlJoken2, new Panel(), "pnlSort", "並び", ref x, ref y, 240);
            radSortField_DenYmd = new Ctl_ColorRadio { Name = "radSortField_DenYmd", Text = "発注日", Location = new Point(0, 0), Size = new Size(64, 20), Checked = true };
            radSortField_HtuNo = new Ctl_ColorRadio { Name = "radSortField_HtuNo", Text = "発注No", Location = new Point(64, 0), Size = new Size(64, 20) };
            var pnlOrder = new Panel { Location = new Point(130, 0), Size = new Size(110, 20) };
            radSortOrder_Asc = new Ctl_ColorRadio { Name = "radSortOrder_Asc", Text = "昇順", Location = new Point(0, 0), Size = new Size(54, 20), Checked = true };
            radSortOrder_Desc = new Ctl_ColorRadio { Name = "radSortOrder_Desc", Text = "降順", Location = new Point(54, 0), Size = new Size(54, 20) };
            pnlOrder.Controls.AddRange(new Control[] { radSortOrder_Asc, radSortOrder_Desc });
            pnlSort.Controls.AddRange(new Control[] { radSortField_DenYmd, radSortField_HtuNo, pnlOrder });

            spd1 = new FpSpread { Name = "spd1", Location = new Point(4, 194), Size = new Size(900, 300) };
            spd1_Main = new SheetView { SheetName = "Main", OperationMode = OperationMode.RowMode };
            spd1.Sheets.AddRange(new SheetView[] { spd1_Main });
            btnSelect = new Button { Name = "btnSelect", Text = "選択", Location = new Point(720, 500), Size = new Size(86, 28), Enabled = false };
            btnCancel = new Button { Name = "btnCancel", Text = "キャンセル", Location = new Point(816, 500), Size = new Size(86, 28), DialogResult = DialogResult.Cancel };
            btnSearch.Click += (s, e) => SearchData();
            btnJoken2.Click += (s, e) => DispJoken2(!m_IsDispJoken2);
            btnSelect.Click += btnSelect_Click;
            spd1.CellDoubleClick += (s, e) => { if (btnSelect.Enabled) btnSelect.PerformClick(); };
            Controls.AddRange(new Control[] { pnlJoken1, pnlJoken2, spd1, btnSelect, btnCancel });
            CancelButton = btnCancel;
            Text = C_GAMEN_NAME;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(910, 536);
        }

        private T Put<T>(Panel PI_Pnl, T PI_Ctl, string PI_Name, string PI_Title, ref int x, ref int y, int PI_Width) where T : Control
        {
            // A blank title takes no width, a one-character title such as "～" takes 18 px, and any
            // other title takes 56 px.
            int titleW = PI_Title == "" ? 0 : (PI_Title.Length == 1 ? 18 : 56);
            // Wraps to a new 25 px row when the title and control would pass the panel's right
            // edge less 4. For example, in the 900 px pnlJoken1 at x = 760, a 56 px title plus a
            // 96 px date box gives 912 > 896, so x becomes 4 and y grows by 25.
            if (x + titleW + PI_Width > PI_Pnl.Width - 4)
            {
                x = 4;
                y += 25;
            }
            // The label is 2 px narrower than its slot and 3 px lower, to line up with the
            // control's text.
            if (titleW > 0) PI_Pnl.Controls.Add(new Label { Text = PI_Title, Location = new Point(x, y + 3), Size = new Size(titleW - 2, 20) });
            PI_Ctl.Name = PI_Name;
            PI_Ctl.Location = new Point(x + titleW, y);
            PI_Ctl.Size = new Size(PI_Width, 22);
            PI_Pnl.Controls.Add(PI_Ctl);
            // Moves the cursor past the title and control plus a 6 px gap. With "発注日" and width
            // 96, x grows by 158.
            x += titleW + PI_Width + 6;
            return PI_Ctl;
        }

        // 詳細条件（pnlJoken2）の表示・非表示
        private void DispJoken2(bool PI_Disp)
        {
            m_IsDispJoken2 = PI_Disp;
            pnlJoken2.Visible = PI_Disp;
        }

        private void bgwKnsk_DoWork(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread and only fills m_ds, touching no controls.
            var err = FK01.gcnnMain.ExecuteAdapter(m_sBdSql, ref m_ds, "BD");
            // Ok and Inv both count as success (0); every other code becomes -255.
            e.Result = err == Com01Def.Com01Err.Ok || err == Com01Def.Com01Err.Inv ? 0 : -255;
        }

        // The found lines (one row each); the first row is chosen.
        private void bgwKnsk_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Re-enabled first so the form is usable on every exit path below.
            Enabled = true;
            if (Conversions.ToInteger(e.Result) != 0 || e.Error != null)
            {
                MessageBox.Show("発注データの読み込みに失敗しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            DataTable t = m_ds.Tables.Contains("BD") ? m_ds.Tables["BD"] : new DataTable("BD");
            spd1_Main.DataSource = t;
            // This also gates the grid's double-click, which only clicks 選択 while it is enabled.
            btnSelect.Enabled = t.Rows.Count > 0;
            if (t.Rows.Count == 0)
            {
                MessageBox.Show("該当するデータはありません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            // Makes row 0 the active row, so 選択 at once returns the first line.
            spd1_Main.SetActiveCell(0, 0);
            spd1.Focus();
        }

        private void btnSelect_Click(object sender, EventArgs e)
        {
            DataTable t = spd1_Main.DataSource as DataTable;
            int r = spd1_Main.ActiveRowIndex;
            // Without a bound table or with an active row out of range, it returns and the form
            // stays open.
            if (t == null || r < 0 || r >= t.Rows.Count) return;
            // The result must contain HDATA_NO and HMEI_SEQ columns.
            SelHDataNo = Conversions.ToInteger(t.Rows[r]["HDATA_NO"]);
            SelHMeiSeq = Conversions.ToInteger(t.Rows[r]["HMEI_SEQ"]);
            // On a modal form, setting DialogResult closes it.
            DialogResult = DialogResult.OK;
        }
    }
}
