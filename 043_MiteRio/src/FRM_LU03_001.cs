/*
 * Declares the controls of the 見積明細表 screen as internal fields, so every partial piece of the form
 * can reach them. The fields are date pairs, code boxes, combos, check boxes, a spread with two
 * sheets, a report control and a shortcut component. The constructor builds them, and Dispose
 * frees the component container together with the form.
 */
namespace MiteRio
{
    /// <summary>
    /// 見積明細表: the screen of the designer piece. Its own code (the handlers of 集計, 詳細設定, F9 to
    /// F11) is not in the first commit, so the screen shows its conditions and closes (F12).
    /// </summary>
    public partial class FRM_LU03_001
    {
        // The screen's controls, as InitializeComponent creates them.
        internal System.Windows.Forms.Panel Panel1;
        internal System.Windows.Forms.Label Label7;
        internal System.Windows.Forms.Label Label15;
        internal System.Windows.Forms.Label lblTanRm;
        internal Ctl_GcColorCombo cboJigyou;
        internal Ctl_GcCdBox txtTanCd;
        internal Ctl_ColorCheck chkMitStateSittyu;
        internal Ctl_ColorCheck chkMitStateKari;
        internal Ctl_ColorCheck chkMitStateMitumori;
        internal System.Windows.Forms.Label Label10;
        internal Ctl_GcColorCombo cboJoken;
        internal Ctl_GcColorDate txtEndYmdTo;
        internal Ctl_GcColorDate txtEndYmdFr;
        internal System.Windows.Forms.Label Label26;
        internal System.Windows.Forms.Label Label27;
        internal Ctl_GcColorDate txtHaitYmdTo;
        internal Ctl_GcColorDate txtHaitYmdFr;
        internal System.Windows.Forms.Label Label20;
        internal System.Windows.Forms.Label Label22;
        internal Ctl_GcColorDate txtStartYmdTo;
        internal Ctl_GcColorDate txtStartYmdFr;
        internal System.Windows.Forms.Label Label31;
        internal System.Windows.Forms.Label Label30;
        internal System.Windows.Forms.Label Label3;
        internal Ctl_GcCdBox txtHinCdTo;
        internal Ctl_GcCdBox txtHinCdFr;
        internal System.Windows.Forms.Label Label9;
        internal Ctl_GcCdBox txtTokskCd;
        internal System.Windows.Forms.Label lblTokskRm;
        internal Ctl_ColorCheck chkPreview;
        internal System.Windows.Forms.Button btnSyosai;
        internal System.Windows.Forms.Button btnSearch;
        internal Ctl_GcColorDate txtDenYmdTo;
        internal Ctl_GcColorDate txtDenYmdFr;
        internal Ctl_GcColorCombo cboKey3;
        internal Ctl_GcColorCombo cboKey2;
        internal Ctl_GcColorCombo cboKey1;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.Label Label8;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label5;
        internal System.Windows.Forms.Label Label6;
        internal System.Windows.Forms.Label Label1;
        internal FarPoint.Win.Spread.FpSpread spdMain;
        internal FarPoint.Win.Spread.SheetView spdMain_Sheet2;
        internal FarPoint.Win.Spread.SheetView spdMain_Sheet1;
        internal AdvanceSoftware.VBReport.CellReport XlsxReport1;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal System.Windows.Forms.ToolTip ToolTip1;
        internal System.Drawing.SizeF AutoScaleDimensions;
        internal System.Drawing.Size ClientSize;

        /// <summary>
        /// This container holds the form's non-visual components. It stays null when none were
        /// created, and the Dispose test below checks for that.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            // The container is freed only on an explicit Dispose (disposing true) and only when it
            // exists. The base call then frees the form's own handle and controls.
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        public FRM_LU03_001()
        {
            // This call must come first: every control field above stays null until it has run.
            InitializeComponent();
        }
    }
}
