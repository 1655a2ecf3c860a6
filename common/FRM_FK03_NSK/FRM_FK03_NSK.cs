// 入出庫参照, the in/out slip look-up that FK03Nsk.ShowSansyo opens (DR41, D41): the first commit
// holds its search SQL (MakeSqlRead in FRM_FK03_NSK.SearchSql.cs); this code-behind declares the
// controls that it reads, in their plainest form, runs the search and lists the slips (with the
// deleted ones from the log, marked ■, when 削除伝票 含める); 選択 hands the DATA_NOs of the picked
// rows back (SelDataNoLst), which FK03Nsk reads after ShowDialog.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_FK03_NSK
    {
        /// <summary>
        /// Serves as both the window caption and the title of each message box this form shows.
        /// </summary>
        private const string C_GAMEN_NAME = "入出庫参照";

        /// <summary>
        /// The DataSet behind the grid's current list. Each successful search replaces it, and it
        /// is disposed with the form.
        /// </summary>
        private DataSet m_ds;

        /// <summary>選択した伝票のデータNO（一覧の順）</summary>
        public List<int> SelDataNoLst { get; } = new List<int>();

        /// <summary>
        /// These are created in code by InitializeComponent. Each condition box sits with its title
        /// in a small panel of its own inside pnlJoken.
        /// </summary>
        internal FlowLayoutPanel pnlJoken;
        internal Ctl_GcColorDate txtNshYmd_Fr, txtNshYmd_To, txtLastChgYmd_Fr;
        internal Ctl_GcColorText txtDenNo_Fr, txtDenNo_To, txtTotalKin_Fr, txtTotalKin_To, txtJyuNo, txtTekiNm_Like, txtHinNm_Like, txtBikou_Like;
        internal Ctl_GcColorCombo cboNskKbn, cboJigyou;
        internal Ctl_GcCdBox txtNyuSoukoCd, txtSyuSoukoCd, txtBukaCd, txtTanCd, txtHinCd, txtInpmanCd;
        internal Ctl_ColorRadio radCheckMk_On, radCheckMk_Off, radCheckMk_All;
        internal Ctl_ColorRadio radLogData_Include, radLogData_Declude;
        internal Ctl_ColorRadio radSortField_DenYmd, radSortField_ChgYmd, radSortField_DenNo, radSortOrder_Asc, radSortOrder_Desc;
        internal Panel pnlLogData;
        internal Button btnSearch, btnSelect, btnCancel;
        internal DataGridView grdMain;
        internal Label lblCount;

        /// <param name="PI_CanMultiSelect">複数選択可</param>
        /// <param name="PI_LogUsable">削除伝票（履歴）を表示できる</param>
        /// <param name="PI_LogInclude">削除伝票を含めるの初期値</param>
        public FRM_FK03_NSK(bool PI_CanMultiSelect, bool PI_LogUsable, bool PI_LogInclude)
        {
            // An early return after a failed combo fill still runs the finally block. That block
            // shows msg and marks the form Abort whenever msg is not empty.
            string msg = "";
            try
            {
                InitializeComponent();
                grdMain.MultiSelect = PI_CanMultiSelect;
                // The parent is the titled panel that Add made, so hiding it hides the 削除伝票
                // caption along with both radios.
                pnlLogData.Parent.Visible = PI_LogUsable;
                // 含める is checked only when deleted slips may be shown. For example, PI_LogUsable
                // false with PI_LogInclude true still leaves 含めない checked, so the hidden option
                // adds nothing.
                radLogData_Include.Checked = PI_LogUsable && PI_LogInclude;
                radLogData_Declude.Checked = !radLogData_Include.Checked;
                if (FK04.FK04_SetCombo_Denku_2(true, "7", "", ref msg, cboNskKbn) < 0) return;
                if (FK04.FK04_SetCombo_Jigyou(true, ref msg, cboJigyou) < 0) return;
                // msg is reset so that, once both combos are filled, only an exception from here
                // on reaches the message box.
                msg = "";
                // The first list covers the slips from the first of last month on, as in the other slip look-ups.
                DateTime first = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(false).Substring(0, 7) + "/01", Com06.DATESTR_TYPE.SLASH_YMD);
                // The server time's year and month plus "/01" give the first of the current month.
                // Stepping back one month gives the first of the previous month.
                txtNshYmd_Fr.Value = first.AddMonths(-1);
            }
            catch (Exception ex)
            {
                // The exception text is reported by the finally block below, which then sets
                // Abort.
                msg = ex.Message;
            }
            finally
            {
                if (msg != "")
                {
                    MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // FK03Nsk drops the form when it reports Abort after construction.
                    DialogResult = DialogResult.Abort;
                }
            }
        }

        /// <summary>
        /// Builds the whole form in code. The order of the Add calls is the flow and tab order of
        /// the conditions. grdMain is added first so it docks last and fills what the top and
        /// bottom panels leave. 選択 stays disabled until a search lists rows. A double click on the
        /// header row (RowIndex -1) selects nothing.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            pnlJoken = new FlowLayoutPanel { Name = "pnlJoken", Dock = DockStyle.Top, Height = 152, Padding = new Padding(4) };
            txtNshYmd_Fr = Add(new Ctl_GcColorDate(), "txtNshYmd_Fr", "入出庫日", 100);
            txtNshYmd_To = Add(new Ctl_GcColorDate(), "txtNshYmd_To", "～", 100);
            txtDenNo_Fr = Add(new Ctl_GcColorText { Format = "9", MaxLength = 9 }, "txtDenNo_Fr", "伝票No", 80);
            txtDenNo_To = Add(new Ctl_GcColorText { Format = "9", MaxLength = 9 }, "txtDenNo_To", "～", 80);
            cboNskKbn = Add(new Ctl_GcColorCombo(), "cboNskKbn", "処理区分", 100);
            txtNyuSoukoCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko }, "txtNyuSoukoCd", "入庫倉庫", 60);
            txtSyuSoukoCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko }, "txtSyuSoukoCd", "出庫倉庫", 60);
            txtLastChgYmd_Fr = Add(new Ctl_GcColorDate(), "txtLastChgYmd_Fr", "最終更新日", 100);
            cboJigyou = Add(new Ctl_GcColorCombo(), "cboJigyou", "事業所", 100);
            txtBukaCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka }, "txtBukaCd", "部課", 60);
            txtTanCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto }, "txtTanCd", "担当者", 60);
            txtJyuNo = Add(new Ctl_GcColorText { MaxLength = 9 }, "txtJyuNo", "受注No", 80);
            txtTekiNm_Like = Add(new Ctl_GcColorText(), "txtTekiNm_Like", "摘要", 120);
            txtHinCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin }, "txtHinCd", "商品", 110);
            txtHinNm_Like = Add(new Ctl_GcColorText(), "txtHinNm_Like", "品名・規格", 120);
            txtBikou_Like = Add(new Ctl_GcColorText(), "txtBikou_Like", "備考", 120);
            txtInpmanCd = Add(new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto }, "txtInpmanCd", "入力者", 60);
            txtTotalKin_Fr = Add(new Ctl_GcColorText { MaxLength = 13 }, "txtTotalKin_Fr", "合計金額", 100);
            txtTotalKin_To = Add(new Ctl_GcColorText { MaxLength = 13 }, "txtTotalKin_To", "～", 100);
            Panel pnlCheckMk = Add(new Panel(), "pnlCheckMk", "ﾁｪｯｸ", 150);
            radCheckMk_On = Radio(pnlCheckMk, "radCheckMk_On", "有", 0, 44);
            radCheckMk_Off = Radio(pnlCheckMk, "radCheckMk_Off", "無", 44, 44);
            radCheckMk_All = Radio(pnlCheckMk, "radCheckMk_All", "全て", 88, 60);
            radCheckMk_All.Checked = true;
            pnlLogData = Add(new Panel(), "pnlLogData", "削除伝票", 160);
            radLogData_Include = Radio(pnlLogData, "radLogData_Include", "含める", 0, 70);
            radLogData_Declude = Radio(pnlLogData, "radLogData_Declude", "含めない", 70, 86);
            Panel pnlSortField = Add(new Panel(), "pnlSortField", "並び順", 250);
            radSortField_DenYmd = Radio(pnlSortField, "radSortField_DenYmd", "入出庫日", 0, 80);
            radSortField_ChgYmd = Radio(pnlSortField, "radSortField_ChgYmd", "最終更新日", 80, 94);
            radSortField_DenNo = Radio(pnlSortField, "radSortField_DenNo", "伝票No", 174, 74);
            radSortField_DenYmd.Checked = true;
            Panel pnlSortOrder = Add(new Panel(), "pnlSortOrder", "", 120);
            radSortOrder_Asc = Radio(pnlSortOrder, "radSortOrder_Asc", "昇順", 0, 58);
            radSortOrder_Desc = Radio(pnlSortOrder, "radSortOrder_Desc", "降順", 58, 58);
            radSortOrder_Desc.Checked = true;
            btnSearch = Add(new Button { Text = "検索(F1)" }, "btnSearch", "", 90);

            grdMain = new DataGridView
            {
                Name = "grdMain", Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
                ReadOnly = true, SelectionMode = DataGridViewSelectionMode.FullRowSelect, RowHeadersVisible = false, AutoGenerateColumns = false, StandardTab = true
            };
            foreach (string[] col in new[] { new[] { "LOG_FL_Dsp", "削除", "40" }, new[] { "DEN_NO", "伝票No", "75" }, new[] { "DEN_YMD_Dsp", "入出庫日", "85" },
                                            new[] { "DENKU_RM", "処理区分", "70" }, new[] { "NYUSOUKO_RM", "入庫倉庫", "110" }, new[] { "SYUSOUKO_RM", "出庫倉庫", "110" },
                                            new[] { "TEKI_NM1", "摘要", "140" }, new[] { "TAN_RM", "担当者", "90" }, new[] { "JIGYOU_RM", "事業所", "90" }, new[] { "INPMAN_RM", "入力者", "90" } })
                grdMain.Columns.Add(new DataGridViewTextBoxColumn { Name = col[0], DataPropertyName = col[0], HeaderText = col[1], Width = int.Parse(col[2]) });

            var pnlFoot = new Panel { Name = "pnlFoot", Dock = DockStyle.Bottom, Size = new Size(920, 40) };
            lblCount = new Label { Name = "lblCount", AutoSize = true, Location = new Point(8, 14) };
            btnSelect = new Button { Name = "btnSelect", Text = "選択(F5)", Size = new Size(90, 28), Location = new Point(724, 6), Anchor = AnchorStyles.Top | AnchorStyles.Right, Enabled = false };
            btnCancel = new Button { Name = "btnCancel", Text = "ｷｬﾝｾﾙ(Esc)", Size = new Size(90, 28), Location = new Point(820, 6), Anchor = AnchorStyles.Top | AnchorStyles.Right };
            pnlFoot.Controls.AddRange(new Control[] { lblCount, btnSelect, btnCancel });

            btnSearch.Click += (s, e) => SearchData();
            btnSelect.Click += (s, e) => SelectData();
            btnCancel.Click += (s, e) => Close();
            grdMain.CellDoubleClick += (s, e) => { if (e.RowIndex >= 0) SelectData(); };
            VisibleChanged += FRM_FK03_NSK_VisibleChanged;
            Disposed += (s, e) => m_ds?.Dispose();

            Controls.Add(grdMain);
            Controls.Add(pnlJoken);
            Controls.Add(pnlFoot);
            Text = C_GAMEN_NAME;
            ClientSize = new Size(920, 560);
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            ResumeLayout(false);
        }

        /// <summary>A condition on pnlJoken: its title (none when "") and the box PI_Ctl, PI_Width wide.</summary>
        private T Add<T>(T PI_Ctl, string PI_Name, string PI_Title, int PI_Width) where T : Control
        {
            // An empty title gives width 0, so the box starts at the panel's left edge. Otherwise
            // the measured text width plus a 4 px gap is used.
            int titleW = PI_Title == "" ? 0 : TextRenderer.MeasureText(PI_Title, Font).Width + 4;
            // The panel is exactly title plus box wide, so pnlJoken wraps these panels as whole
            // units.
            var pnl = new Panel { Size = new Size(titleW + PI_Width, 24), Margin = new Padding(2) };
            if (titleW > 0) pnl.Controls.Add(new Label { Text = PI_Title, Location = new Point(0, 4), Size = new Size(titleW, 18) });
            PI_Ctl.Name = PI_Name;
            // The box is placed right after the title, 22 px high inside the 24 px panel.
            PI_Ctl.SetBounds(titleW, 1, PI_Width, 22);
            pnl.Controls.Add(PI_Ctl);
            pnlJoken.Controls.Add(pnl);
            return PI_Ctl;
        }

        /// <summary>
        /// The caller gives each radio's x position. For example, 0, 44 and 88 with widths 44, 44
        /// and 60 set three radios side by side in the 150 px チェック panel. Radios sharing a panel
        /// act as one exclusive group.
        /// </summary>
        private static Ctl_ColorRadio Radio(Control PI_Pnl, string PI_Name, string PI_Text, int PI_X, int PI_Width)
        {
            var rad = new Ctl_ColorRadio { Name = PI_Name, Text = PI_Text, Location = new Point(PI_X, 1), Size = new Size(PI_Width, 20) };
            PI_Pnl.Controls.Add(rad);
            return rad;
        }

        /// <summary>検索（MakeSqlRead の条件で）して一覧に出す</summary>
        private void SearchData()
        {
            string sql = "", msg = "";
            Cursor = Cursors.WaitCursor;
            // Any result other than 0 skips the query and shows whatever msg MakeSqlRead set.
            if (MakeSqlRead(ref sql, ref msg) == 0)
            {
                var ds = new DataSet();
                var err = FK01.gcnnMain.ExecuteAdapter(sql, ref ds, "");
                // Both Ok and Inv replace the list. Any other result keeps the previous list and
                // DataSet and reports the error.
                if (err == Com01Def.Com01Err.Ok || err == Com01Def.Com01Err.Inv)
                {
                    // The grid is unbound before the old DataSet is disposed, so it never shows a
                    // disposed table.
                    grdMain.DataSource = null;
                    m_ds?.Dispose();
                    m_ds = ds;
                    // With no table in the result the grid stays unbound, so the count shows 0件
                    // and 選択 is disabled.
                    if (ds.Tables.Count > 0) grdMain.DataSource = ds.Tables[0];
                }
                else
                {
                    msg = "入出庫データの読み込みに失敗しました。\r\n" + FK01.gcnnMain.ErrorMessage;
                }
            }
            Cursor = Cursors.Default;
            // The count and the button follow the grid even after a failure, when the earlier list
            // is still shown.
            lblCount.Text = grdMain.Rows.Count + "件";
            btnSelect.Enabled = grdMain.Rows.Count > 0;
            if (msg != "")
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            else if (grdMain.Rows.Count > 0)
                ActiveControl = grdMain;
        }

        /// <summary>選択行（複数選択可では選択中の全行、一覧の順）のデータNOを渡して閉じる</summary>
        private void SelectData()
        {
            SelDataNoLst.Clear();
            var rows = new List<int>();
            // SelectedRows need not come in list order, so row indexes are collected and sorted
            // before DATA_NOs are read.
            if (grdMain.MultiSelect)
                foreach (DataGridViewRow r in grdMain.SelectedRows) rows.Add(r.Index);
            // In single-select mode, or when nothing is selected, the current row alone is used.
            if (rows.Count == 0 && grdMain.CurrentRow != null) rows.Add(grdMain.CurrentRow.Index);
            rows.Sort();
            foreach (int i in rows)
                SelDataNoLst.Add(Convert.ToInt32(((DataRowView)grdMain.Rows[i].DataBoundItem).Row["DATA_NO"]));
            // With no row picked the form stays open and SelDataNoLst is left empty.
            if (SelDataNoLst.Count > 0) DialogResult = DialogResult.OK;
        }

        /// <summary>F1=検索、F5=選択、Esc=キャンセル、Enter=（一覧で）選択・（条件で）次へ</summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            switch (keyData)
            {
                case Keys.F1:
                    // The box being edited is left first, so that its value is taken.
                    btnSearch.Focus();
                    SearchData();
                    return true;
                case Keys.F5:
                    // F5 does nothing until a search has listed at least one row.
                    if (btnSelect.Enabled) SelectData();
                    return true;
                case Keys.Escape:
                    Close();
                    return true;
                case Keys.Return:
                    // Enter on the list picks the rows instead of moving to the next row.
                    // Elsewhere it moves to the next tab stop, wrapping from the last back to the
                    // first.
                    if (ActiveControl == grdMain) SelectData();
                    else SelectNextControl(ActiveControl, true, true, true, true);
                    return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>
        /// 表示の度に今の条件で検索し直す。隠れたら呼出元の入力中の項目にフォーカスを戻す（呼出元のメッセージループで）。
        /// </summary>
        private void FRM_FK03_NSK_VisibleChanged(object sender, EventArgs e)
        {
            if (Visible)
            {
                // This also runs on the first showing, so the opening list uses the date set in
                // the constructor.
                SearchData();
                return;
            }
            Com09.COM09_FocusOwnerLater(this);
        }
    }
}
