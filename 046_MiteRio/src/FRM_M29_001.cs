// The code-behind of FRM_M29_001 (担当者登録). The first commit holds only the designer piece of this
// form: this file declares the controls that the designer creates and calls InitializeComponent, so
// that the screen builds and opens. Its own behaviour (reading, editing and saving the offices,
// departments and staff) is not in the first commit and is not written here.
namespace MiteRio
{
    public partial class FRM_M29_001
    {
        internal FarPoint.Win.Spread.FpSpread spdMaster;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet1;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet2;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet3;
        internal MiteRio.Ctl_GcColorText txtItiranNm;
        internal MiteRio.Ctl_GcColorText txtItiranRm;
        internal MiteRio.Ctl_GcColorText txtItiranYayoiBmn;
        internal MiteRio.Ctl_GcColorText txtItiranBugyoBmn;
        internal System.Windows.Forms.Label lblSetumei;
        internal System.Windows.Forms.Panel pnl2;
        internal System.Windows.Forms.RadioButton radTaisyo3;
        internal System.Windows.Forms.RadioButton radTaisyo2;
        internal System.Windows.Forms.RadioButton radTaisyo1;
        internal MiteRio.Ctl_GcColorText txtItiranCd;
        internal MiteRio.Ctl_GcCdBox txtItiranMstCd;
        internal System.Windows.Forms.ProgressBar progBar;
        internal System.ComponentModel.BackgroundWorker bgWorkerKousin;
        internal MiteRio.Ctl_GcColorCombo cboItiranCombo;
        internal MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        internal MiteRio.Ctl_GcColorCombo cboJigyou;
        internal System.ComponentModel.BackgroundWorker bgWorkerHyoji;
        internal MiteRio.Ctl_GcColorText txtDummy;
        internal MiteRio.Ctl_GcColorText txtItiranTanPass;
        internal MiteRio.Ctl_GcColorText txtItiranBugyoBmn_i;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal MiteRio.Ctl_GcColorText txtItiranDaijinBmn;
        internal MiteRio.Ctl_GcColorText txtItiranStr;

        public FRM_M29_001()
        {
            InitializeComponent();
        }
    }
}
