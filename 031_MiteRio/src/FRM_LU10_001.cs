// The code-behind of FRM_LU10_001 (請求締切). The first commit holds only the designer piece of this
// form: this file declares the controls that the designer creates and calls InitializeComponent, so
// that the screen builds and opens. Its own behaviour (the billing cut-off run) is not in the first
// commit and is not written here.
namespace MiteRio
{
    public partial class FRM_LU10_001
    {
        // The screen's title, which the designer reads.
        private const string C_GAMEN_NAME = "請求締切";
        /// <summary>
        /// Container for components the designer attaches to the form; it stays null unless
        /// InitializeComponent assigns it.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Every control is declared internal, not private, so other classes in the same assembly
        /// can reach these fields directly.
        /// </summary>
        internal Ani_ProgressRev Ani_ProgressRev1;
        /// <summary>
        /// grpJoken1, grpJoken2 and grpKekka are GroupBoxes declared next to Panels of matching
        /// names; which control holds which is set in InitializeComponent, not by these
        /// declarations.
        /// </summary>
        internal System.Windows.Forms.GroupBox grpJoken1;
        internal System.Windows.Forms.Panel pnlJoken1;
        internal System.Windows.Forms.Label lblWarning;
        internal System.Windows.Forms.Panel pnlKakutei;
        internal Ctl_ColorRadio radMikakutei;
        internal Ctl_ColorRadio radKakutei;
        internal System.Windows.Forms.Label Label8;
        internal System.Windows.Forms.Button btnSearch;
        internal Ctl_GcColorDate txtSimeYmd;
        internal System.Windows.Forms.Label lblSimeYmd_Title;
        internal System.Windows.Forms.Label Label1;
        /// <summary>
        /// Code boxes and labels come in _Fr and _To pairs with matching suffixes, such as
        /// txtSeqskCd_Fr with lblSeqskRm_Fr.
        /// </summary>
        internal Ctl_GcCdBox txtSeqskCd_Fr;
        internal System.Windows.Forms.Label lblSeqskRm_Fr;
        internal Ctl_GcCdBox txtSeqskCd_To;
        internal System.Windows.Forms.Label lblSeqskRm_To;
        internal System.Windows.Forms.Label Label4;
        internal Ctl_GcColorDate txtKariSimeYmd;
        internal System.Windows.Forms.Label lblKariSimeYmd_Title;
        internal System.Windows.Forms.GroupBox grpJoken2;
        internal System.Windows.Forms.Panel pnlJoken2;
        internal Ctl_GcColorCombo cboNyukinGrpKbn;
        internal System.Windows.Forms.Label Label5;
        internal Ctl_GcColorText txtTokskKbn5;
        internal System.Windows.Forms.Label lblTokskKbn5;
        internal Ctl_GcColorText txtTokskKbn4;
        internal System.Windows.Forms.Label lblTokskKbn4;
        internal Ctl_GcColorText txtTokskKbn3;
        internal Ctl_GcColorText txtTokskKbn2;
        internal System.Windows.Forms.Label lblTokskKbn2;
        internal Ctl_GcColorText txtTokskKbn1;
        internal System.Windows.Forms.Label lblTokskKbn1;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label lblTanRm;
        internal Ctl_GcCdBox txtTanCd;
        internal System.Windows.Forms.Label Label14;
        internal Ctl_GcColorCombo cboJigyou;
        internal System.Windows.Forms.Label Label9;
        internal System.Windows.Forms.Label lblTokskBnrRm;
        internal Ctl_GcCdBox txtTokskBnr;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.Label lblTokskKbn3;
        internal System.Windows.Forms.Panel pnlSetumei;
        internal System.Windows.Forms.Label lblSetumei;
        internal System.Windows.Forms.GroupBox grpKekka;
        internal System.Windows.Forms.Panel pnlKekka_Spd;
        /// <summary>
        /// spd1 is a FarPoint Spread grid, and spd1_Main is a SheetView, the object through which
        /// one sheet's rows and cells are read and set.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread spd1;
        internal FarPoint.Win.Spread.SheetView spd1_Main;
        internal System.Windows.Forms.Panel pnlKekka_Btn;
        internal System.Windows.Forms.Button btnSankou;
        internal System.Windows.Forms.Button btnNone;
        internal System.Windows.Forms.Button btnAll;
        internal System.Windows.Forms.Button btnSyousai;
        /// <summary>
        /// A GrapeCity editors component, held like the controls as a field that
        /// InitializeComponent fills.
        /// </summary>
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal Ctl_ColorCheck chkKaisyuOnly;
        internal Ctl_ColorCheck chkNotRecalc_IkkatuZei;
        internal System.Windows.Forms.Label lblNotRecalc_IkkatuZei_Title;

        /// <summary>
        /// Only InitializeComponent runs here, so every field above is null until that call assigns
        /// it; any code that touches controls must run after construction.
        /// </summary>
        public FRM_LU10_001()
        {
            InitializeComponent();
        }
    }
}
