/*
 * Declares the controls of the 合計集計表 screen that the designer part's InitializeComponent builds.
 * It releases the designer's component container when the form is disposed. On construction it
 * builds the controls and arranges for the window to be centred once it first loads. The fields
 * are internal, so other code in the assembly can reach the controls directly.
 */
namespace MiteRio
{
    /// <summary>
    /// 合計集計表: the screen of the designer piece. Its own code (the handlers of 集計, 詳細設定, F9 to
    /// F11) is not in the first commit, so the screen shows its conditions and closes (F12).
    /// </summary>
    public partial class FRM_LU42_001
    {
        // The screen's controls, as InitializeComponent creates them.
        internal System.Windows.Forms.Panel panel1;
        /// <summary>
        /// chkSaleOther and chkRental are MiteRio.Ctl_ColorCheck boxes, the same type as the
        /// chkGokeiOn, chkCodeOn, chkKaiSheet and chkZeikomi boxes declared below.
        /// </summary>
        internal MiteRio.Ctl_ColorCheck chkSaleOther;
        internal MiteRio.Ctl_ColorCheck chkRental;
        internal System.Windows.Forms.Label Label12;
        internal System.Windows.Forms.Label Label11;
        internal Ctl_GcColorCombo cboJigyou;
        /// <summary>
        /// The sort combos come in numbered pairs of an item combo and a type combo, numbers 1 to
        /// 4; pair 1 is declared further down as cboSortItem1 and cboSortType1.
        /// </summary>
        internal Ctl_GcColorCombo cboSortItem4;
        internal Ctl_GcColorCombo cboSortType4;
        internal Ctl_GcColorCombo cboSortItem3;
        internal Ctl_GcColorCombo cboSortType3;
        internal Ctl_GcColorCombo cboSortItem2;
        internal Ctl_GcColorCombo cboSortType2;
        internal System.Windows.Forms.Panel Panel3;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.Button btnJokenDel;
        internal System.Windows.Forms.Button btnJokenAdd;
        internal System.Windows.Forms.Button btnJokenUpd;
        internal System.Windows.Forms.Label Label18;
        /// <summary>
        /// Code boxes come in Fr/To pairs, each followed by its label: txtHinCdFr/To with
        /// lblHinRmFr/To, and txtTokskCdFr/To with lblTokskRmFr/To.
        /// </summary>
        internal Ctl_GcCdBox txtHinCdTo;
        internal System.Windows.Forms.Label lblHinRmTo;
        internal System.Windows.Forms.Label Label20;
        internal Ctl_GcCdBox txtHinCdFr;
        internal System.Windows.Forms.Label lblHinRmFr;
        internal System.Windows.Forms.Label Label7;
        internal Ctl_GcCdBox txtTokskCdTo;
        internal System.Windows.Forms.Label lblTokskRmTo;
        internal System.Windows.Forms.Label lblTokskTitle;
        internal Ctl_GcCdBox txtTokskCdFr;
        internal System.Windows.Forms.Label lblTokskRmFr;
        internal System.Windows.Forms.Panel Panel2;
        internal System.Windows.Forms.Label Label16;
        internal Ctl_GcColorText txtJokenNm;
        internal GrapeCity.Win.Editors.DropDownButton DropDownButton1;
        internal Ctl_GcColorText txtDirNm;
        internal System.Windows.Forms.Button btnSansyo;
        internal System.Windows.Forms.ListBox lstSelectItem;
        internal System.Windows.Forms.Button btnAllKaijo;
        internal System.Windows.Forms.Button btnAllSelect;
        internal System.Windows.Forms.CheckedListBox lstOutputItem;
        internal System.Windows.Forms.Label Label14;
        internal Ctl_GcColorCombo cboZeiSyutuHou;
        internal System.Windows.Forms.Label Label13;
        internal MiteRio.Ctl_ColorCheck chkGokeiOn3;
        internal MiteRio.Ctl_ColorCheck chkGokeiOn2;
        internal MiteRio.Ctl_ColorCheck chkKaiSheet;
        internal MiteRio.Ctl_ColorCheck chkGokeiOn1;
        internal MiteRio.Ctl_ColorCheck chkCodeOn2;
        internal Ctl_GcColorCombo cboSortItem1;
        /// <summary>
        /// cboSyukei1 to cboSyukei4 each have a matching lblSyukei label with the same number.
        /// </summary>
        internal Ctl_GcColorCombo cboSyukei4;
        internal Ctl_GcColorCombo cboSyukei3;
        internal System.Windows.Forms.Label Label10;
        internal System.Windows.Forms.Label lblSyukei4;
        internal System.Windows.Forms.Label lblSyukei3;
        internal Ctl_GcColorCombo cboSyukei2;
        internal System.Windows.Forms.Label lblSyukei2;
        internal Ctl_GcColorCombo cboSyukei1;
        internal System.Windows.Forms.Label lblSyukei1;
        internal Ctl_GcColorCombo cboOyakoSyuyaku;
        internal Ctl_GcColorCombo cboDenpyo;
        internal System.Windows.Forms.Label Label9;
        internal Ctl_GcColorCombo cboSyosiki;
        internal MiteRio.Ctl_ColorCheck chkCodeOn4;
        internal System.Windows.Forms.Label Label8;
        internal MiteRio.Ctl_ColorCheck chkCodeOn3;
        internal MiteRio.Ctl_ColorCheck chkZeikomi;
        internal MiteRio.Ctl_ColorCheck chkCodeOn1;
        internal System.Windows.Forms.Button btnSyosai;
        internal Ctl_GcColorDate txtDenYmdTo;
        internal Ctl_GcColorDate txtDenYmdFr;
        internal Ctl_GcColorCombo cboSortType1;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label6;
        internal System.Windows.Forms.Label Label5;
        internal System.Windows.Forms.Label Label15;
        internal System.Windows.Forms.Label Label17;
        internal System.Windows.Forms.Label Label1;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal System.Drawing.SizeF AutoScaleDimensions;
        internal System.Drawing.Size ClientSize;

        /// <summary>
        /// Null until InitializeComponent assigns it, so Dispose checks for null first.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            // The container is disposed only on an explicit Dispose, when disposing is true, and
            // not from a finalizer, where other managed objects may already be gone. base.Dispose
            // runs in both cases and releases the form itself.
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        public FRM_LU42_001()
        {
            // Must run first, since every control field is null until it returns. The Load handler
            // added after it runs when the form is first shown, by which time the designer's size
            // is set, so the centring uses the final size.
            InitializeComponent();
            // The designer places the window by hand (StartPosition Manual): the screen's centre, as the other screens put theirs.
            Load += (sender, e) => Com09.COM09_LocateForm(this, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center);
        }
    }
}
