// The code-behind of FRM_C15_001 (運用設定). The first commit holds only the designer piece of this
// form: this file declares the controls that the designer creates and calls InitializeComponent, so
// that the screen builds and opens. Its own behaviour (reading and saving the settings) is not in
// the first commit and is not written here.
namespace MiteRio
{
    public partial class FRM_C15_001
    {
        /// <summary>
        /// Null until InitializeComponent assigns it.
        /// </summary>
        private System.ComponentModel.IContainer components;
        internal System.ComponentModel.BackgroundWorker bgWorkerHyoji;
        internal MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        internal System.ComponentModel.BackgroundWorker bgWorkerKousin;
        internal System.Windows.Forms.Panel pnlSentaku;
        /// <summary>
        /// RadioButton1 to RadioButton4 choose the page; the constructor wires them to
        /// Sentaku_CheckedChanged, which maps 1 to pnlDefault, 2 to pnlKaikei, 3 to pnlHyoji and 4
        /// to pnlSonota.
        /// </summary>
        internal System.Windows.Forms.RadioButton RadioButton4;
        internal System.Windows.Forms.RadioButton RadioButton3;
        internal System.Windows.Forms.RadioButton RadioButton2;
        /// <summary>
        /// FpSpread1/SheetView1 and spdMain/spdMain_Sheet1 are each a FarPoint Spread control with
        /// its sheet; of these, only spdMain is laid out by the constructor.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread FpSpread1;
        internal FarPoint.Win.Spread.SheetView SheetView1;
        internal System.Windows.Forms.RadioButton RadioButton1;
        internal MiteRio.Ctl_GcColorText txtDummy;
        internal FarPoint.Win.Spread.FpSpread spdMain;
        internal FarPoint.Win.Spread.SheetView spdMain_Sheet1;
        /// <summary>
        /// txtItiranDate, cboItiranCombo, txtItiranStr, txtItiranNum and txtItiranMstCd are one
        /// control per kind of value: date, combo, text, number and code box.
        /// </summary>
        internal MiteRio.Ctl_GcColorDate txtItiranDate;
        internal MiteRio.Ctl_GcColorCombo cboItiranCombo;
        internal MiteRio.Ctl_GcColorText txtItiranStr;
        internal MiteRio.Ctl_GcColorNum txtItiranNum;
        /// <summary>
        /// pnlDefault is the first of the four pages that the constructor docks to fill the window.
        /// </summary>
        internal System.Windows.Forms.Panel pnlDefault;
        internal MiteRio.Ctl_GcCdBox txtItiranMstCd;
        internal System.Windows.Forms.Panel pnlKaikei;
        /// <summary>
        /// Each BUGYO setting has a Ctl_GcColorNum box plus a lblTitle label and a plain lbl label
        /// sharing the setting's name, for example txtBUGYO_I_KETA_DENNO with
        /// lblTitleBUGYO_I_KETA_DENNO and lblBUGYO_I_KETA_DENNO.
        /// </summary>
        internal System.Windows.Forms.GroupBox grpBugyo;
        internal System.Windows.Forms.Panel pnlBugyo21;
        internal System.Windows.Forms.Label lblTitleBUGYO_21_WAREKI_HOSEI;
        internal System.Windows.Forms.Label lblBUGYO_21_WAREKI_HOSEI;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_21_WAREKI_HOSEI;
        internal GrapeCity.Win.Editors.SpinButton SpinButton1;
        internal System.Windows.Forms.Panel pnlBugyoI;
        internal System.Windows.Forms.Label lblTitleBUGYO_I_KETA_KMK_CD;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_I_KETA_DENNO;
        internal GrapeCity.Win.Editors.SpinButton SpinButton6;
        internal System.Windows.Forms.Label lblBUGYO_I_KETA_DENNO;
        internal System.Windows.Forms.Label lblBUGYO_I_KETA_KMK_CD;
        internal System.Windows.Forms.Label lblTitleBUGYO_I_KETA_DENNO;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_I_KETA_KMK_CD;
        internal GrapeCity.Win.Editors.SpinButton SpinButton2;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_I_KETA_TORSK_CD;
        internal GrapeCity.Win.Editors.SpinButton SpinButton5;
        internal System.Windows.Forms.Label lblTitleBUGYO_I_KETA_HJO_CD;
        internal System.Windows.Forms.Label lblBUGYO_I_KETA_TORSK_CD;
        internal System.Windows.Forms.Label lblBUGYO_I_KETA_HJO_CD;
        internal System.Windows.Forms.Label lblTitleBUGYO_I_KETA_TORSK_CD;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_I_KETA_HJO_CD;
        internal GrapeCity.Win.Editors.SpinButton SpinButton3;
        internal MiteRio.Ctl_GcColorNum txtBUGYO_I_KETA_BMN_CD;
        internal GrapeCity.Win.Editors.SpinButton SpinButton4;
        internal System.Windows.Forms.Label lblTitleBUGYO_I_KETA_BMN_CD;
        internal System.Windows.Forms.Label lblBUGYO_I_KETA_BMN_CD;
        internal System.Windows.Forms.Panel Panel1;
        /// <summary>
        /// KAIKEI_SOFT, TENKIKYOKA_KBN, AKAKUROTENKI_KBN and SIWAKE_BMN each have a combo with
        /// lblTitle and lbl labels of the same suffix.
        /// </summary>
        internal System.Windows.Forms.Label lblTitleKAIKEI_SOFT;
        internal MiteRio.Ctl_GcColorCombo cboKAIKEI_SOFT;
        internal System.Windows.Forms.Label lblTitleTENKIKYOKA_KBN;
        internal System.Windows.Forms.Label lblKAIKEI_SOFT;
        internal System.Windows.Forms.Label lblTitleAKAKUROTENKI_KBN;
        internal System.Windows.Forms.Label lblSIWAKE_BMN;
        internal MiteRio.Ctl_GcColorCombo cboTENKIKYOKA_KBN;
        internal System.Windows.Forms.Label lblAKAKUROTENKI_KBN;
        internal System.Windows.Forms.Label lblTitleSIWAKE_BMN;
        internal System.Windows.Forms.Label lblTENKIKYOKA_KBN;
        internal MiteRio.Ctl_GcColorCombo cboAKAKUROTENKI_KBN;
        internal MiteRio.Ctl_GcColorCombo cboSIWAKE_BMN;
        internal System.Windows.Forms.Panel pnlHyoji;
        internal System.Windows.Forms.Label lblOpelogSaveMo;
        internal System.Windows.Forms.Label Label14;
        internal MiteRio.Ctl_GcColorText txtOpelogSaveMo;
        internal System.Windows.Forms.Label lblTitleOpelogSaveMo;
        internal System.Windows.Forms.LinkLabel lblFAQ_Url;
        internal MiteRio.Ctl_GcColorText txtFAQ_UserId;
        internal MiteRio.Ctl_GcColorText txtFAQ_VerNo;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.Label Label1;
        /// <summary>
        /// The three option combos, FB_HIKI_NYUKIN_OPTION, HANDY_OPTION and MIHARAI_OPTION, follow
        /// the same cbo, lblTitle and lbl naming.
        /// </summary>
        internal MiteRio.Ctl_GcColorCombo cboFB_HIKI_NYUKIN_OPTION;
        internal MiteRio.Ctl_GcColorCombo cboHANDY_OPTION;
        internal MiteRio.Ctl_GcColorCombo cboMIHARAI_OPTION;
        internal System.Windows.Forms.Label lblTitleFB_HIKI_NYUKIN_OPTION;
        internal System.Windows.Forms.Label lblFB_HIKI_NYUKIN_OPTION;
        internal System.Windows.Forms.Label lblTitleHANDY_OPTION;
        internal System.Windows.Forms.Label lblHANDY_OPTION;
        internal System.Windows.Forms.Label lblMIHARAI_OPTION;
        internal System.Windows.Forms.Label lblTitleMIHARAI_OPTION;
        /// <summary>
        /// spdHyoji is a second Spread control with its own sheet, separate from spdMain.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread spdHyoji;
        internal FarPoint.Win.Spread.SheetView spdHyoji_Sheet1;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal System.Windows.Forms.Panel pnlSetumei;
        internal System.Windows.Forms.Label lblSetumei;
        internal System.Windows.Forms.Panel pnlSonota;
        internal System.Windows.Forms.GroupBox GroupBox3;
        internal System.Windows.Forms.Label Label10;
        internal System.Windows.Forms.Label Label11;
        /// <summary>
        /// Two groups of numbered pairs: chkNykNebiDenku_Siyo_n with txtNykNebiDenku_Rm_n, and
        /// chkNykFuriDenku_Siyo_n with txtNykFuriDenku_Rm_n, for n of 1 and 2.
        /// </summary>
        internal MiteRio.Ctl_ColorCheck chkNykNebiDenku_Siyo_2;
        internal System.Windows.Forms.Label Label7;
        internal MiteRio.Ctl_ColorCheck chkNykNebiDenku_Siyo_1;
        internal MiteRio.Ctl_GcColorText txtNykNebiDenku_Rm_2;
        internal System.Windows.Forms.Label Label5;
        internal MiteRio.Ctl_GcColorText txtNykNebiDenku_Rm_1;
        internal System.Windows.Forms.GroupBox GroupBox1;
        internal MiteRio.Ctl_ColorCheck chkNykFuriDenku_Siyo_2;
        internal System.Windows.Forms.Label Label6;
        internal System.Windows.Forms.Label Label9;
        internal System.Windows.Forms.Label Label8;
        internal MiteRio.Ctl_GcColorText txtNykFuriDenku_Rm_2;
        internal MiteRio.Ctl_ColorCheck chkNykFuriDenku_Siyo_1;
        internal System.Windows.Forms.Label Label12;
        internal MiteRio.Ctl_GcColorText txtNykFuriDenku_Rm_1;
        internal System.Windows.Forms.Label Label13;
        internal System.Windows.Forms.Label Label27;
        /// <summary>
        /// The WEB_REPORT_OP settings (KeiyakuId, ServerNm, DBNm, DBUserNm) are text boxes and
        /// WEB_REPORT_OPTION is a combo, each with lblTitle and lbl labels of the same suffix.
        /// </summary>
        internal System.Windows.Forms.Label lblWEB_REPORT_OP_DBUserNm;
        internal MiteRio.Ctl_GcColorText txtWEB_REPORT_OP_DBUserNm;
        internal System.Windows.Forms.Label lblTitleWEB_REPORT_OP_DBUserNm;
        internal System.Windows.Forms.Label lblWEB_REPORT_OP_DBNm;
        internal MiteRio.Ctl_GcColorText txtWEB_REPORT_OP_DBNm;
        internal System.Windows.Forms.Label lblTitleWEB_REPORT_OP_DBNm;
        internal System.Windows.Forms.Label lblWEB_REPORT_OP_ServerNm;
        internal MiteRio.Ctl_GcColorText txtWEB_REPORT_OP_ServerNm;
        internal System.Windows.Forms.Label lblTitleWEB_REPORT_OP_ServerNm;
        internal System.Windows.Forms.Label lblWEB_REPORT_OP_KeiyakuId;
        internal MiteRio.Ctl_GcColorText txtWEB_REPORT_OP_KeiyakuId;
        internal System.Windows.Forms.Label lblTitleWEB_REPORT_OP_KeiyakuId;
        internal System.Windows.Forms.Label lblWEB_REPORT_OPTION;
        internal MiteRio.Ctl_GcColorCombo cboWEB_REPORT_OPTION;
        internal System.Windows.Forms.Label lblTitleWEB_REPORT_OPTION;

        public FRM_C15_001()
        {
            // Has to come first, because each control field is null until it returns and the lines
            // below use them.
            InitializeComponent();
            // The designer leaves its pages where they were drawn, over one another and past the window:
            // each fills the work area, and the button above it shows it (導入設定・規定値設定: the
            // settings grid, 会計連動, その他; オプション's button is hidden).
            foreach (var pnl in new System.Windows.Forms.Panel[] { pnlDefault, pnlKaikei, pnlHyoji, pnlSonota }) pnl.Dock = System.Windows.Forms.DockStyle.Fill;
            // BringToFront moves spdMain to the front of its parent's z-order. WinForms docks
            // controls from the back of that order, so a Fill control at the front takes the space
            // its docked siblings leave and is drawn over them.
            spdMain.Dock = System.Windows.Forms.DockStyle.Fill;
            spdMain.BringToFront();
            // All four buttons share one handler. It is attached before the next line so that
            // checking RadioButton1, when that changes its value, raises CheckedChanged and hides
            // the other buttons' pages.
            foreach (var rad in new[] { RadioButton1, RadioButton2, RadioButton3, RadioButton4 }) rad.CheckedChanged += Sentaku_CheckedChanged;
            RadioButton1.Checked = true;
            // The designer places the window by hand (StartPosition Manual): the screen's centre, as the other screens put theirs.
            Load += (sender, e) => Com09.COM09_LocateForm(this, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center);
        }

        /// <summary>
        /// Sets each page's Visible from its button's Checked state, recomputing all four on every
        /// call. When a switch unchecks one button and checks another, both may raise
        /// CheckedChanged, so this can run twice; no call depends on which button raised it, so
        /// after the last call only the pages of checked buttons show. Moving from RadioButton1 to
        /// RadioButton3 leaves pnlHyoji visible and the other three hidden.
        /// </summary>
        private void Sentaku_CheckedChanged(object sender, System.EventArgs e)
        {
            pnlDefault.Visible = RadioButton1.Checked;
            pnlKaikei.Visible = RadioButton2.Checked;
            pnlHyoji.Visible = RadioButton3.Checked;
            pnlSonota.Visible = RadioButton4.Checked;
        }
    }
}
