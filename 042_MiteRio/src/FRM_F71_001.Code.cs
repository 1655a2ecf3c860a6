/*
 * Declares the controls of the closing day and fiscal month change screen, builds them in the
 * constructor, and registers the screen with FK01 once it is shown. The fields form a key area, a
 * detail area and an explanation panel. In the key area, a radio pair sets the master type and a
 * code box with a drop-down button enters the target. In the detail area, labels show the current
 * settings and editable code boxes, combos and a date box take the new ones. OnShown passes the
 * program ID from MDL_F71_Main and the window handle to FK01.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// F71 締日・決算月変更：画面（デザイナ部分 FRM_F71_001.cs）の部品と起動。この画面の処理（検索、実行）は
    /// 最初のコミットにないので、画面を開いて閉じることだけができる。
    /// </summary>
    public partial class FRM_F71_001
    {
        /// <summary>
        /// Screen name, kept apart from the program ID used in OnShown.
        /// </summary>
        public const string C_GAMEN_NAME = "締日・決算月変更";
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Progress animation control placed on the form.
        /// </summary>
        internal Ani_ProgressRev Ani_ProgressRev1;
        internal System.Windows.Forms.GroupBox grpKey;
        internal System.Windows.Forms.Panel pnlKey;
        internal System.Windows.Forms.Panel pnlMstType;
        /// <summary>
        /// The two radio buttons share pnlMstType, so checking one clears the other.
        /// </summary>
        internal Ctl_ColorRadio radMstType_Siha;
        internal Ctl_ColorRadio radMstType_Seiq;
        internal System.Windows.Forms.Label lblMstType_Title;
        /// <summary>
        /// Target code entry; DropDownButton2 belongs to it, and lblTargetRm, lblTargetNm1 and
        /// lblTargetNm2 sit beside it as display labels.
        /// </summary>
        internal Ctl_GcColorText txtTargetCd;
        internal GrapeCity.Win.Editors.DropDownButton DropDownButton2;
        internal System.Windows.Forms.Label lblTargetRm;
        internal System.Windows.Forms.Label lblTarget_Title;
        internal System.Windows.Forms.GroupBox grpSyousai;
        internal System.Windows.Forms.Panel pnlSyousai;
        /// <summary>
        /// Controls ending in _Old are labels that only display values, while the matching _New
        /// controls accept input; each code has a name label next to it.
        /// </summary>
        internal System.Windows.Forms.Label lblHonketKaisyuCd_Old;
        internal System.Windows.Forms.Label lblChuketKaisyuCd_Old;
        internal System.Windows.Forms.Label lblKaisyuCd1_Old;
        internal System.Windows.Forms.Label lblHonketKaisyuNm_New;
        internal Ctl_GcCdBox txtHonketKaisyuCd_New;
        internal System.Windows.Forms.Label lblChuketKaisyuNm_New;
        internal Ctl_GcCdBox txtChuketKaisyuCd_New;
        internal System.Windows.Forms.Label lblHonketKaisyuNm_Old;
        internal System.Windows.Forms.Label lblChuketKaisyuNm_Old;
        internal System.Windows.Forms.Label lblKaisyuNm1_Old;
        internal System.Windows.Forms.Label lblKaisyuNm1_New;
        internal Ctl_GcCdBox txtKaisyuCd1_New;
        internal System.Windows.Forms.Label Label6;
        internal System.Windows.Forms.Label Label2;
        internal System.Windows.Forms.Label Label25;
        internal System.Windows.Forms.Label lblNextDay_Of_OldSimeYmd_Limit;
        internal System.Windows.Forms.Label Label27;
        internal System.Windows.Forms.Label Label23;
        internal System.Windows.Forms.Label lblOldSimeYmd_Limit;
        internal System.Windows.Forms.Label Label16;
        /// <summary>
        /// Month and day are picked in separate combos, labelled by the neighbouring _Tuki and _Hi
        /// labels for each setting.
        /// </summary>
        internal Ctl_GcColorCombo cboHonketDD_New;
        internal Ctl_GcColorCombo cboHonketMM_New;
        internal Ctl_GcColorCombo cboChuketDD_New;
        internal Ctl_GcColorCombo cboChuketMM_New;
        internal System.Windows.Forms.Label lblHonket_Hi_New;
        internal System.Windows.Forms.Label lblHonket_Tuki_New;
        internal System.Windows.Forms.Label lblHonket_New_Title;
        internal System.Windows.Forms.Label lblChuket_Hi_New;
        internal System.Windows.Forms.Label lblChuket_Tuki_New;
        internal System.Windows.Forms.Label lblChuket_New_Title;
        /// <summary>
        /// New value for the first closing setting, with lblSimeYmd1_Old showing the current one.
        /// </summary>
        internal Ctl_GcColorCombo cboSimeYmd1_New;
        internal System.Windows.Forms.Label Label9;
        internal System.Windows.Forms.Label Label14;
        internal System.Windows.Forms.Label lblSeiqKakuteiYmd;
        internal System.Windows.Forms.Label lblSeiqKakuteiYmd_Title;
        internal System.Windows.Forms.Label lblSeiqSimYmd;
        internal System.Windows.Forms.Label Label11;
        internal System.Windows.Forms.Label lblHonket_Hi_Old;
        internal System.Windows.Forms.Label lblHonketDD_Old;
        internal System.Windows.Forms.Label lblHonket_Tuki_Old;
        internal System.Windows.Forms.Label lblHonketMM_Old;
        internal System.Windows.Forms.Label lblHonket_Old_Title;
        internal System.Windows.Forms.Label lblChuket_Hi_Old;
        internal System.Windows.Forms.Label lblChuketDD_Old;
        internal System.Windows.Forms.Label lblChuket_Tuki_Old;
        internal System.Windows.Forms.Label lblChuketMM_Old;
        internal System.Windows.Forms.Label lblChuket_Old_Title;
        internal System.Windows.Forms.Label lblSimeYmd1_Old;
        internal System.Windows.Forms.Label Label3;
        internal System.Windows.Forms.Label lblTargetNm2;
        internal System.Windows.Forms.Label Label5;
        internal System.Windows.Forms.Label lblTargetNm1;
        internal System.Windows.Forms.Label Label1;
        internal System.Windows.Forms.Label Label4;
        /// <summary>
        /// Date editor for the first closing date under the new setting.
        /// </summary>
        internal Ctl_GcColorDate txtNewSimeYmd_1st;
        internal System.Windows.Forms.Label lblDenYmd_Title;
        internal System.Windows.Forms.Label Label18;
        internal System.Windows.Forms.Panel pnlSetumei;
        /// <summary>
        /// Explanation text shown inside pnlSetumei.
        /// </summary>
        internal System.Windows.Forms.Label lblSetumei;
        /// <summary>
        /// Shortcut key component from the GrapeCity editors library.
        /// </summary>
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal System.Drawing.SizeF AutoScaleDimensions;
        internal System.Drawing.Size ClientSize;
        internal System.Drawing.Size MinimumSize;

        public FRM_F71_001()
        {
            // Every control field stays null until InitializeComponent creates it, so no control
            // may be touched before this call.
            InitializeComponent();
        }

        protected override void OnShown(EventArgs e)
        {
            // The base call runs first and raises the Shown event before the screen is registered.
            base.OnShown(e);
            //画面表示の登録
            string sMsg = "";
            // The window handle already exists once the form is shown, so FK01 receives the live
            // handle of this screen.
            FK01.FK01_UpdateActivePG(MDL_F71_Main.C_PG_ID, Handle, ref sMsg);
        }
    }
}
