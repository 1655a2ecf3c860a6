/*
 * Code-behind for a settings dialog with an output-column grid. The constructor wires the OK and
 * Cancel buttons to set DialogResult and close the form, so whoever opens this dialog reads the
 * outcome from ShowDialog. btnSelectOutput and menuItemChange both route to SelectOutputItem.
 * ProcessCmdKey turns F5 and Esc into clicks on those buttons, so the same handlers run wherever
 * the focus is. SelectOutputItem opens FRM_LZ01_003 modally and writes the picked caption and key
 * into row 0 of the active column of spdOutputItem's active sheet.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// 入出庫明細表　詳細設定. Only the layout (Frm_LZ01_002.Designer.cs) is in the part: this is the
    /// code-behind that the layout needs, its controls, and the dialog's own buttons (OK(F5), ｷｬﾝｾﾙ(ESC))
    /// and 出力項目変更, which asks FRM_LZ01_003 for the item of the selected output column.
    /// </summary>
    public partial class FRM_LZ01_002
    {
        private System.ComponentModel.IContainer components;

        public FRM_LZ01_002()
        {
            // The control properties below are auto-properties that start as null, so the Click
            // subscriptions that follow must come after InitializeComponent; subscribing first
            // would throw a NullReferenceException.
            InitializeComponent();
            // Setting DialogResult before Close makes the caller's ShowDialog return OK; Cancel
            // does the same with DialogResult.Cancel, so both buttons end the modal loop with a
            // distinct result.
            btnOk.Click += (s, e) => { this.DialogResult = DialogResult.OK; Close(); };
            btnCancel.Click += (s, e) => { this.DialogResult = DialogResult.Cancel; Close(); };
            // The button and the context-menu item call the same method, so a change to
            // SelectOutputItem affects both entry points alike.
            btnSelectOutput.Click += (s, e) => SelectOutputItem();
            menuItemChange.Click += (s, e) => SelectOutputItem();
        }

        /// <summary>F5 = OK, Esc = ｷｬﾝｾﾙ, whichever control has the focus.</summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            // ProcessCmdKey sees command keys before the focused control, so F5 and Esc act even
            // while the spread or a combo has focus. keyData carries modifier bits, so Shift+F5 or
            // Ctrl+Esc match no case and fall through to the base.
            switch (keyData)
            {
                // PerformClick raises btnOk's Click, which runs the lambda from the constructor.
                // Returning true marks the key as handled, so the focused control never receives
                // it.
                case Keys.F5: btnOk.PerformClick(); return true;
                case Keys.Escape: btnCancel.PerformClick(); return true;
            }
            // Every other key, including Tab and the arrows, keeps its normal handling.
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>The output column selected in spdOutputItem gets the item picked in FRM_LZ01_003 (its caption as the cell text, its key as the tag).</summary>
        private void SelectOutputItem()
        {
            // The sheet is captured before the dialog opens, so the column written afterwards is
            // taken from the sheet that was active when the command was given.
            var sheet = spdOutputItem.ActiveSheet;
            using (var frm = new FRM_LZ01_003())
            {
                // The && short-circuits: if the new FRM_LZ01_003 already carries
                // DialogResult.Abort, ShowDialog is never called and ok is false. Otherwise only
                // an OK result from the dialog counts as a selection; Cancel, Abort or any other
                // result leaves the grid unchanged.
                bool ok = frm.DialogResult != DialogResult.Abort && frm.ShowDialog(this) == DialogResult.OK;
                // Under Mono with no window manager nothing hands this screen the keys back.
                spdOutputItem.Focus();
                // This return comes after the Focus call, so focus goes back to the grid whether
                // or not an item was chosen.
                if (!ok) return;
                // Math.Max turns a negative ActiveColumnIndex into 0. For example, an index of -1
                // writes to column 0, and an index of 3 writes to column 3.
                int col = Math.Max(sheet.ActiveColumnIndex, 0);
                // Row 0 of the column shows the chosen item's caption. The cell's Tag stores the
                // identifier alongside it, so the displayed text and the key stay in the same
                // cell.
                sheet.Cells[0, col].Text = frm.m_koumokuNm;
                // Both values are read inside the using block, before the dialog is disposed at
                // its end.
                sheet.Cells[0, col].Tag = frm.m_koumokuID;
            }
        }

        /// <summary>
        /// The controls are exposed as internal virtual auto-properties. The code here touches only
        /// btnOk, btnCancel, btnSelectOutput, menuItemChange and spdOutputItem; the rest are held
        /// for the layout.
        /// </summary>
        internal virtual System.Windows.Forms.Label Label2 { get; set; }
        internal virtual System.Windows.Forms.Panel Panel1 { get; set; }
        internal virtual Ctl_GcColorCombo cboJoken { get; set; }
        internal virtual System.Windows.Forms.Button btnHozonSakujo { get; set; }
        internal virtual System.Windows.Forms.Button btnHozonUwagaki { get; set; }
        internal virtual System.Windows.Forms.Button btnHozonNamae { get; set; }
        internal virtual Ctl_ColorCheck chkKaiPage { get; set; }
        internal virtual Ctl_GcColorCombo cboKey3 { get; set; }
        internal virtual Ctl_GcColorCombo cboKey2 { get; set; }
        internal virtual Ctl_GcColorCombo cboKey1 { get; set; }
        internal virtual System.Windows.Forms.TabControl tab1 { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage4 { get; set; }
        internal virtual System.Windows.Forms.Label lblSyukeiType { get; set; }
        internal virtual Ctl_ColorCheck chkSouGokeiOn { get; set; }
        internal virtual System.Windows.Forms.Label Label52 { get; set; }
        internal virtual System.Windows.Forms.Label lblLineCount { get; set; }
        internal virtual System.Windows.Forms.Label Label50 { get; set; }
        internal virtual System.Windows.Forms.Label Label1 { get; set; }
        internal virtual System.Windows.Forms.Label Label17 { get; set; }
        internal virtual System.Windows.Forms.Label Label13 { get; set; }
        internal virtual System.Windows.Forms.Label Label5 { get; set; }
        internal virtual Ctl_ColorCheck chkGokeiOn3 { get; set; }
        internal virtual Ctl_ColorCheck chkGokeiOn2 { get; set; }
        internal virtual Ctl_ColorCheck chkGokeiOn1 { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage5 { get; set; }
        internal virtual System.Windows.Forms.Panel Panel2 { get; set; }
        internal virtual System.Windows.Forms.Panel pnlKoumokuGoukei { get; set; }
        internal virtual System.Windows.Forms.Label lblKoumokuGoukei { get; set; }
        internal virtual System.Windows.Forms.Label Label49 { get; set; }
        /// <summary>
        /// spdOutputItem is the grid that SelectOutputItem writes into. It has two sheets, and the
        /// write goes to whichever one is ActiveSheet at that moment, not necessarily Sheet1.
        /// </summary>
        internal virtual FarPoint.Win.Spread.FpSpread spdOutputItem { get; set; }
        internal virtual FarPoint.Win.Spread.SheetView spdOutputItem_Sheet1 { get; set; }
        internal virtual FarPoint.Win.Spread.SheetView spdOutputItem_Sheet2 { get; set; }
        internal virtual System.Windows.Forms.Button btnMoveLeft { get; set; }
        internal virtual System.Windows.Forms.Button btnDelColumn { get; set; }
        internal virtual System.Windows.Forms.Button btnAddColumn { get; set; }
        internal virtual System.Windows.Forms.Button btnMoveRight { get; set; }
        /// <summary>
        /// Clicking this button has the same effect as menuItemChange on the context menu: both
        /// open FRM_LZ01_003 for the active column.
        /// </summary>
        internal virtual System.Windows.Forms.Button btnSelectOutput { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage1 { get; set; }
        internal virtual System.Windows.Forms.Panel pnlTab1 { get; set; }
        internal virtual Ctl_GcColorDate txtChgYmdTo { get; set; }
        internal virtual Ctl_GcColorDate txtChgYmdFr { get; set; }
        internal virtual System.Windows.Forms.Label Label60 { get; set; }
        internal virtual System.Windows.Forms.Label Label61 { get; set; }
        internal virtual System.Windows.Forms.Label Label7 { get; set; }
        internal virtual Ctl_GcColorCombo cboSyoriKbn { get; set; }
        internal virtual Ctl_GcCdBox txtNyuSoukoCd { get; set; }
        internal virtual System.Windows.Forms.Label lblNyuSoukoRm { get; set; }
        internal virtual Ctl_GcCdBox txtSyuSoukoCd { get; set; }
        internal virtual System.Windows.Forms.Label lblSyuSoukoRm { get; set; }
        internal virtual System.Windows.Forms.Label Label10 { get; set; }
        internal virtual System.Windows.Forms.Label Label3 { get; set; }
        internal virtual System.Windows.Forms.Label Label12 { get; set; }
        internal virtual Ctl_GcColorText txtJyuNoFr { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton2 { get; set; }
        internal virtual Ctl_GcColorText txtJyuNoTo { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton1 { get; set; }
        internal virtual Ctl_GcColorText txtDenNoFr { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton11 { get; set; }
        internal virtual Ctl_GcColorText txtDenNoTo { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton12 { get; set; }
        internal virtual System.Windows.Forms.Label Label8 { get; set; }
        internal virtual System.Windows.Forms.Label Label6 { get; set; }
        internal virtual System.Windows.Forms.Label Label15 { get; set; }
        internal virtual System.Windows.Forms.Label Label16 { get; set; }
        internal virtual System.Windows.Forms.Label lblInpmanRm { get; set; }
        internal virtual System.Windows.Forms.Label Label9 { get; set; }
        internal virtual Ctl_GcCdBox txtInpman { get; set; }
        internal virtual System.Windows.Forms.Label lblNounyuTitle { get; set; }
        internal virtual System.Windows.Forms.Label lblTekiyouHukumu { get; set; }
        internal virtual Ctl_GcColorText txtTekiyou { get; set; }
        internal virtual System.Windows.Forms.Label lblGotantouTitle { get; set; }
        internal virtual System.Windows.Forms.Label lblTikuTitle { get; set; }
        internal virtual System.Windows.Forms.Label lblTekiyouTitle { get; set; }
        internal virtual System.Windows.Forms.Label Label14 { get; set; }
        internal virtual System.Windows.Forms.Label Label70 { get; set; }
        internal virtual System.Windows.Forms.Label lblTanRm { get; set; }
        internal virtual Ctl_GcColorCombo cboJigyou { get; set; }
        internal virtual System.Windows.Forms.Label lblBukaRm { get; set; }
        internal virtual Ctl_GcCdBox txtBukaCd { get; set; }
        internal virtual Ctl_GcCdBox txtTanCd { get; set; }
        internal virtual System.Windows.Forms.Label lblJyuNoTitle { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage2 { get; set; }
        internal virtual System.Windows.Forms.Panel pnlTab2 { get; set; }
        internal virtual System.Windows.Forms.Label Label23 { get; set; }
        internal virtual Ctl_GcColorNum txtKinTo { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton10 { get; set; }
        internal virtual Ctl_GcColorCombo cboDenkuRm { get; set; }
        internal virtual Ctl_GcColorNum txtTankaTo { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton9 { get; set; }
        internal virtual Ctl_GcCdBox txtHinCdFr { get; set; }
        internal virtual System.Windows.Forms.Label lblHinRmFr { get; set; }
        internal virtual Ctl_GcColorNum txtSurTo { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton8 { get; set; }
        internal virtual Ctl_GcCdBox txtHinCdTo { get; set; }
        internal virtual System.Windows.Forms.Label lblHinRmTo { get; set; }
        internal virtual System.Windows.Forms.Panel pnlMark { get; set; }
        internal virtual Ctl_ColorRadio radMarkAll { get; set; }
        internal virtual Ctl_ColorRadio radMarkNasi { get; set; }
        internal virtual Ctl_ColorRadio radMarkAri { get; set; }
        internal virtual Ctl_GcColorText txtHinmei { get; set; }
        internal virtual System.Windows.Forms.Label Label55 { get; set; }
        internal virtual Ctl_GcColorText txtKikaku { get; set; }
        internal virtual System.Windows.Forms.Label Label57 { get; set; }
        internal virtual System.Windows.Forms.Label Label33 { get; set; }
        internal virtual System.Windows.Forms.Label Label79 { get; set; }
        internal virtual Ctl_GcColorNum txtSurFr { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton3 { get; set; }
        internal virtual System.Windows.Forms.Label Label78 { get; set; }
        internal virtual Ctl_GcColorNum txtTankaFr { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton4 { get; set; }
        internal virtual Ctl_GcColorNum txtKinFr { get; set; }
        internal virtual GrapeCity.Win.Editors.DropDownButton DropDownButton5 { get; set; }
        internal virtual System.Windows.Forms.Label Label73 { get; set; }
        internal virtual Ctl_GcColorText txtBikou { get; set; }
        internal virtual System.Windows.Forms.Label Label56 { get; set; }
        internal virtual System.Windows.Forms.Label Label24 { get; set; }
        internal virtual System.Windows.Forms.Label Label25 { get; set; }
        internal virtual System.Windows.Forms.Label Label28 { get; set; }
        internal virtual System.Windows.Forms.Label Label36 { get; set; }
        internal virtual System.Windows.Forms.Label Label29 { get; set; }
        internal virtual System.Windows.Forms.Label Label34 { get; set; }
        internal virtual System.Windows.Forms.Label Label82 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinNm2Title { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage3 { get; set; }
        internal virtual System.Windows.Forms.Panel pnlTab3 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinBnrNm3 { get; set; }
        internal virtual Ctl_GcCdBox txtHinBnrCd3 { get; set; }
        internal virtual Ctl_GcCdBox txtHinBnrCd1 { get; set; }
        internal virtual Ctl_GcCdBox txtHinBnrCd2 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinBnrNm2 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinBnrNm1 { get; set; }
        internal virtual System.Windows.Forms.Label Label75 { get; set; }
        internal virtual Ctl_GcColorText txtHinKbn1 { get; set; }
        internal virtual Ctl_GcColorText txtHinKbn2 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinKbnNm5 { get; set; }
        internal virtual Ctl_GcColorText txtHinKbn3 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinKbnNm4 { get; set; }
        internal virtual Ctl_GcColorText txtHinKbn4 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinKbnNm3 { get; set; }
        internal virtual Ctl_GcColorText txtHinKbn5 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinKbnNm2 { get; set; }
        internal virtual System.Windows.Forms.Label lblHinKbnNm1 { get; set; }
        internal virtual System.Windows.Forms.Label Label42 { get; set; }
        internal virtual System.Windows.Forms.Label Label41 { get; set; }
        internal virtual System.Windows.Forms.TabPage TabPage6 { get; set; }
        internal virtual System.Windows.Forms.Panel pnl6 { get; set; }
        internal virtual Ctl_GcColorText txtDesignSheetNm { get; set; }
        internal virtual System.Windows.Forms.Button btnShowDesignXls { get; set; }
        internal virtual System.Windows.Forms.Label Label51 { get; set; }
        internal virtual System.Windows.Forms.Label Label46 { get; set; }
        /// <summary>
        /// Esc reaches this button through ProcessCmdKey, so closing with the keyboard also yields
        /// DialogResult.Cancel.
        /// </summary>
        internal virtual System.Windows.Forms.Button btnCancel { get; set; }
        /// <summary>
        /// F5 reaches this button through ProcessCmdKey via PerformClick, so the key and the mouse
        /// run the same handler.
        /// </summary>
        internal virtual System.Windows.Forms.Button btnOk { get; set; }
        internal virtual System.Windows.Forms.Label Label21 { get; set; }
        internal virtual GrapeCity.Win.Editors.GcShortcut GcShortcut1 { get; set; }
        internal virtual Ctl_GcColorCombo cboPrinter { get; set; }
        internal virtual System.Windows.Forms.ContextMenuStrip ContextMenuStrip1 { get; set; }
        internal virtual System.Windows.Forms.ToolStripMenuItem menuItemToLeft { get; set; }
        internal virtual System.Windows.Forms.ToolStripMenuItem menuItemToRight { get; set; }
        /// <summary>
        /// This menu item's Click is subscribed in the constructor to SelectOutputItem, the same
        /// handler as btnSelectOutput.
        /// </summary>
        internal virtual System.Windows.Forms.ToolStripMenuItem menuItemChange { get; set; }
    }
}
