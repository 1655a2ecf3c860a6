using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing;

namespace MiteRio
{
    public partial class FRM_LU10_001 : FRM_COM01_001
    {
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_LU10_001));
            this.Ani_ProgressRev1 = new Ani_ProgressRev();
            this.grpJoken1 = new System.Windows.Forms.GroupBox();
            this.pnlJoken1 = new System.Windows.Forms.Panel();
            this.lblWarning = new System.Windows.Forms.Label();
            this.pnlKakutei = new System.Windows.Forms.Panel();
            this.radMikakutei = new Ctl_ColorRadio();
            this.radKakutei = new Ctl_ColorRadio();
            this.Label8 = new System.Windows.Forms.Label();
            this.btnSearch = new System.Windows.Forms.Button();
            this.txtSimeYmd = new Ctl_GcColorDate(this.components);
            this.lblSimeYmd_Title = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.txtSeqskCd_Fr = new Ctl_GcCdBox(this.components);
            this.lblSeqskRm_Fr = new System.Windows.Forms.Label();
            this.txtSeqskCd_To = new Ctl_GcCdBox(this.components);
            this.lblSeqskRm_To = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.txtKariSimeYmd = new Ctl_GcColorDate(this.components);
            this.lblKariSimeYmd_Title = new System.Windows.Forms.Label();
            this.grpJoken2 = new System.Windows.Forms.GroupBox();
            this.pnlJoken2 = new System.Windows.Forms.Panel();
            this.cboNyukinGrpKbn = new Ctl_GcColorCombo(this.components);
            this.Label5 = new System.Windows.Forms.Label();
            this.txtTokskKbn5 = new Ctl_GcColorText(this.components);
            this.lblTokskKbn5 = new System.Windows.Forms.Label();
            this.txtTokskKbn4 = new Ctl_GcColorText(this.components);
            this.lblTokskKbn4 = new System.Windows.Forms.Label();
            this.txtTokskKbn3 = new Ctl_GcColorText(this.components);
            this.txtTokskKbn2 = new Ctl_GcColorText(this.components);
            this.lblTokskKbn2 = new System.Windows.Forms.Label();
            this.txtTokskKbn1 = new Ctl_GcColorText(this.components);
            this.lblTokskKbn1 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.lblTanRm = new System.Windows.Forms.Label();
            this.txtTanCd = new Ctl_GcCdBox(this.components);
            this.Label14 = new System.Windows.Forms.Label();
            this.cboJigyou = new Ctl_GcColorCombo(this.components);
            this.Label9 = new System.Windows.Forms.Label();
            this.lblTokskBnrRm = new System.Windows.Forms.Label();
            this.txtTokskBnr = new Ctl_GcCdBox(this.components);
            this.Label3 = new System.Windows.Forms.Label();
            this.lblTokskKbn3 = new System.Windows.Forms.Label();
            this.pnlSetumei = new System.Windows.Forms.Panel();
            this.lblSetumei = new System.Windows.Forms.Label();
            this.grpKekka = new System.Windows.Forms.GroupBox();
            this.pnlKekka_Spd = new System.Windows.Forms.Panel();
            this.spd1 = new FarPoint.Win.Spread.FpSpread();
            this.spd1_Main = new FarPoint.Win.Spread.SheetView();
            this.pnlKekka_Btn = new System.Windows.Forms.Panel();
            this.btnSankou = new System.Windows.Forms.Button();
            this.btnNone = new System.Windows.Forms.Button();
            this.btnAll = new System.Windows.Forms.Button();
            this.btnSyousai = new System.Windows.Forms.Button();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.chkKaisyuOnly = new Ctl_ColorCheck();
            this.chkNotRecalc_IkkatuZei = new Ctl_ColorCheck();
            this.lblNotRecalc_IkkatuZei_Title = new System.Windows.Forms.Label();
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.grpJoken1.SuspendLayout();
            this.pnlJoken1.SuspendLayout();
            this.pnlKakutei.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtSimeYmd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSeqskCd_Fr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSeqskCd_To).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKariSimeYmd).BeginInit();
            this.grpJoken2.SuspendLayout();
            this.pnlJoken2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.cboNyukinGrpKbn).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn5).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTanCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskBnr).BeginInit();
            this.pnlSetumei.SuspendLayout();
            this.grpKekka.SuspendLayout();
            this.pnlKekka_Spd.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.spd1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spd1_Main).BeginInit();
            this.pnlKekka_Btn.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlFoot
            // 
            this.pnlFoot.Location = new System.Drawing.Point(0, 521);
            this.pnlFoot.Size = new System.Drawing.Size(939, 42);
            this.pnlFoot.TabIndex = 3;
            // 
            // btnF5
            // 
            this.btnF5.Text = "実行";
            this.btnF7.Text = "";
            this.btnF11.Text = "";
            this.btnF8.Text = "";
            this.btnF10.Text = "";
            this.btnF9.Text = "";
            // 
            // pnlTitle
            // 
            this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
            this.pnlTitle.Size = new System.Drawing.Size(939, 34);
            this.pnlTitle.TabIndex = 0;
            this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
            this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
            // 
            // lblFrmTitle
            // 
            this.lblFrmTitle.TabIndex = 0;
            this.lblFrmTitle.Text = C_GAMEN_NAME;
            // 
            // pnl1
            // 
            this.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl1.Controls.Add(this.btnSyousai);
            this.pnl1.Controls.Add(this.grpKekka);
            this.pnl1.Controls.Add(this.grpJoken2);
            this.pnl1.Controls.Add(this.grpJoken1);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(939, 460);
            this.pnl1.TabIndex = 1;
            // 
            // Ani_ProgressRev1
            // 
            this.Ani_ProgressRev1.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.Ani_ProgressRev1.BackColor = Color.Transparent;
            this.Ani_ProgressRev1.Font = new Font("ＭＳ ゴシック", 9.0f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Ani_ProgressRev1.Location = new Point(827, 12);
            this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            this.Ani_ProgressRev1.Size = new Size(100, 15);
            this.Ani_ProgressRev1.StepInterval = 100;
            this.Ani_ProgressRev1.TabIndex = 1;
            this.Ani_ProgressRev1.TopDotColor = Color.OrangeRed;
            this.Ani_ProgressRev1.Visible = false;
            // 
            // grpJoken1
            // 
            this.grpJoken1.BackColor = Color.Transparent;
            this.grpJoken1.Controls.Add(this.pnlJoken1);
            this.grpJoken1.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpJoken1.Location = new System.Drawing.Point(0, 0);
            this.grpJoken1.Name = "grpJoken1";
            this.grpJoken1.Size = new System.Drawing.Size(937, 68);
            this.grpJoken1.TabIndex = 0;
            this.grpJoken1.TabStop = false;
            this.grpJoken1.Text = "検索条件";
            // 
            // pnlJoken1
            // 
            this.pnlJoken1.Controls.Add(this.lblWarning);
            this.pnlJoken1.Controls.Add(this.pnlKakutei);
            this.pnlJoken1.Controls.Add(this.Label8);
            this.pnlJoken1.Controls.Add(this.btnSearch);
            this.pnlJoken1.Controls.Add(this.txtSimeYmd);
            this.pnlJoken1.Controls.Add(this.lblSimeYmd_Title);
            this.pnlJoken1.Controls.Add(this.Label1);
            this.pnlJoken1.Controls.Add(this.txtSeqskCd_Fr);
            this.pnlJoken1.Controls.Add(this.lblSeqskRm_Fr);
            this.pnlJoken1.Controls.Add(this.txtSeqskCd_To);
            this.pnlJoken1.Controls.Add(this.lblSeqskRm_To);
            this.pnlJoken1.Controls.Add(this.Label4);
            this.pnlJoken1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlJoken1.Location = new System.Drawing.Point(3, 16);
            this.pnlJoken1.Name = "pnlJoken1";
            this.pnlJoken1.Size = new System.Drawing.Size(931, 49);
            this.pnlJoken1.TabIndex = 0;
            // 
            // lblWarning
            // 
            this.lblWarning.AutoSize = true;
            this.lblWarning.BackColor = Color.Transparent;
            this.lblWarning.ForeColor = Color.Blue;
            this.lblWarning.Location = new System.Drawing.Point(235, 5);
            this.lblWarning.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblWarning.Name = "lblWarning";
            this.lblWarning.Size = new System.Drawing.Size(287, 13);
            this.lblWarning.TabIndex = 30;
            this.lblWarning.Text = "指定された日付は本日より11か月以上先です";
            this.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlKakutei
            // 
            this.pnlKakutei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlKakutei.Controls.Add(this.radMikakutei);
            this.pnlKakutei.Controls.Add(this.radKakutei);
            this.pnlKakutei.Location = new System.Drawing.Point(690, 2);
            this.pnlKakutei.Name = "pnlKakutei";
            this.pnlKakutei.Size = new System.Drawing.Size(186, 18);
            this.pnlKakutei.TabIndex = 2;
            this.pnlKakutei.Visible = false;
            // 
            // radMikakutei
            // 
            this.radMikakutei.AutoSize = true;
            this.radMikakutei.Checked = true;
            this.radMikakutei.Location = new System.Drawing.Point(6, 0);
            this.radMikakutei.Name = "radMikakutei";
            this.radMikakutei.Size = new System.Drawing.Size(81, 17);
            this.radMikakutei.TabIndex = 2;
            this.radMikakutei.TabStop = true;
            this.radMikakutei.Text = "未確定分";
            this.radMikakutei.UseVisualStyleBackColor = true;
            // 
            // radKakutei
            // 
            this.radKakutei.AutoSize = true;
            this.radKakutei.Location = new System.Drawing.Point(93, 0);
            this.radKakutei.Name = "radKakutei";
            this.radKakutei.Size = new System.Drawing.Size(67, 17);
            this.radKakutei.TabIndex = 3;
            this.radKakutei.Text = "確定分";
            this.radKakutei.UseVisualStyleBackColor = true;
            // 
            // Label8
            // 
            this.Label8.BackColor = Color.FromArgb(153, 221, 187);
            this.Label8.Location = new System.Drawing.Point(610, 2);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(80, 17);
            this.Label8.TabIndex = 29;
            this.Label8.Text = "請求確定";
            this.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Label8.Visible = false;
            // 
            // btnSearch
            // 
            this.btnSearch.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnSearch.BackColor = Color.FromArgb(51, 153, 153);
            this.btnSearch.ForeColor = Color.White;
            this.btnSearch.Location = new System.Drawing.Point(811, 22);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(117, 25);
            this.btnSearch.TabIndex = 3;
            this.btnSearch.Text = "検索(F1)";
            this.btnSearch.UseVisualStyleBackColor = false;
            // 
            // txtSimeYmd
            // 
            this.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtSimeYmd.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtSimeYmd.DisabledForeColor = Color.Black;
            this.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtSimeYmd.ImeMode = ImeMode.Disable;
            this.txtSimeYmd.Location = new System.Drawing.Point(103, 1);
            this.txtSimeYmd.Name = "txtSimeYmd";
            this.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtSimeYmd.orgMaxValue = "9999/12/31";
            this.txtSimeYmd.orgMinValue = "0001/01/01";
            this.txtSimeYmd.PromptChar = ' ';
            this.txtSimeYmd.Size = new System.Drawing.Size(125, 19);
            this.txtSimeYmd.TabIndex = 0;
            this.txtSimeYmd.Value = new System.DateTime(2010, 6, 11, 12, 0, 0, 0);
            // 
            // lblSimeYmd_Title
            // 
            this.lblSimeYmd_Title.BackColor = Color.FromArgb(153, 221, 187);
            this.lblSimeYmd_Title.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.lblSimeYmd_Title.ForeColor = Color.Black;
            this.lblSimeYmd_Title.Location = new System.Drawing.Point(0, 1);
            this.lblSimeYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSimeYmd_Title.Name = "lblSimeYmd_Title";
            this.lblSimeYmd_Title.Size = new System.Drawing.Size(103, 19);
            this.lblSimeYmd_Title.TabIndex = 2;
            this.lblSimeYmd_Title.Text = "請求締切日";
            this.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label1
            // 
            this.Label1.BackColor = Color.FromArgb(153, 221, 187);
            this.Label1.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Label1.ForeColor = Color.Black;
            this.Label1.Location = new System.Drawing.Point(0, 24);
            this.Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(103, 19);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "請求先";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtSeqskCd_Fr
            // 
            this.txtSeqskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtSeqskCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtSeqskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtSeqskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtSeqskCd_Fr.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtSeqskCd_Fr.DisabledForeColor = Color.Black;
            this.txtSeqskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtSeqskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtSeqskCd_Fr.Format = "Aa9#";
            this.txtSeqskCd_Fr.HighlightText = true;
            this.txtSeqskCd_Fr.ImeMode = ImeMode.Disable;
            this.txtSeqskCd_Fr.Location = new System.Drawing.Point(103, 24);
            this.txtSeqskCd_Fr.MaxLength = 14;
            this.txtSeqskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtSeqskCd_Fr.Name = "txtSeqskCd_Fr";
            this.txtSeqskCd_Fr.orgHinBnrCd1Text = null;
            this.txtSeqskCd_Fr.orgHinBnrCd2Text = null;
            this.txtSeqskCd_Fr.orgHinBnrCd3Text = null;
            this.txtSeqskCd_Fr.orgInvalidCdClear = true;
            this.txtSeqskCd_Fr.orgLabelNm1 = null;
            this.txtSeqskCd_Fr.orgLabelNm2 = null;
            this.txtSeqskCd_Fr.orgLabelRm = this.lblSeqskRm_Fr;
            this.txtSeqskCd_Fr.orgNeedHinKouseihinFl = -1;
            this.txtSeqskCd_Fr.orgNeedKeyDownSansyo = true;
            this.txtSeqskCd_Fr.orgNeedValidCheck = true;
            this.txtSeqskCd_Fr.orgNeedZaikoYou = false;
            this.txtSeqskCd_Fr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtSeqskCd_Fr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtSeqskCd_Fr.Size = new System.Drawing.Size(125, 19);
            this.txtSeqskCd_Fr.TabIndex = 1;
            this.txtSeqskCd_Fr.Text = "XXXXQXXXXQXXXX";
            // 
            // lblSeqskRm_Fr
            // 
            this.lblSeqskRm_Fr.BackColor = Color.Transparent;
            this.lblSeqskRm_Fr.ForeColor = Color.Black;
            this.lblSeqskRm_Fr.Location = new System.Drawing.Point(231, 25);
            this.lblSeqskRm_Fr.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSeqskRm_Fr.Name = "lblSeqskRm_Fr";
            this.lblSeqskRm_Fr.Size = new System.Drawing.Size(150, 19);
            this.lblSeqskRm_Fr.TabIndex = 2;
            this.lblSeqskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblSeqskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtSeqskCd_To
            // 
            this.txtSeqskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtSeqskCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtSeqskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtSeqskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtSeqskCd_To.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtSeqskCd_To.DisabledForeColor = Color.Black;
            this.txtSeqskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtSeqskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtSeqskCd_To.Format = "Aa9#";
            this.txtSeqskCd_To.HighlightText = true;
            this.txtSeqskCd_To.ImeMode = ImeMode.Disable;
            this.txtSeqskCd_To.Location = new System.Drawing.Point(410, 24);
            this.txtSeqskCd_To.MaxLength = 14;
            this.txtSeqskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtSeqskCd_To.Name = "txtSeqskCd_To";
            this.txtSeqskCd_To.orgHinBnrCd1Text = null;
            this.txtSeqskCd_To.orgHinBnrCd2Text = null;
            this.txtSeqskCd_To.orgHinBnrCd3Text = null;
            this.txtSeqskCd_To.orgInvalidCdClear = true;
            this.txtSeqskCd_To.orgLabelNm1 = null;
            this.txtSeqskCd_To.orgLabelNm2 = null;
            this.txtSeqskCd_To.orgLabelRm = this.lblSeqskRm_To;
            this.txtSeqskCd_To.orgNeedHinKouseihinFl = -1;
            this.txtSeqskCd_To.orgNeedKeyDownSansyo = true;
            this.txtSeqskCd_To.orgNeedValidCheck = true;
            this.txtSeqskCd_To.orgNeedZaikoYou = false;
            this.txtSeqskCd_To.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtSeqskCd_To.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtSeqskCd_To.Size = new System.Drawing.Size(125, 19);
            this.txtSeqskCd_To.TabIndex = 2;
            this.txtSeqskCd_To.Text = "XXXXQXXXXQXXXX";
            // 
            // lblSeqskRm_To
            // 
            this.lblSeqskRm_To.BackColor = Color.Transparent;
            this.lblSeqskRm_To.ForeColor = Color.Black;
            this.lblSeqskRm_To.Location = new System.Drawing.Point(535, 25);
            this.lblSeqskRm_To.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSeqskRm_To.Name = "lblSeqskRm_To";
            this.lblSeqskRm_To.Size = new System.Drawing.Size(150, 19);
            this.lblSeqskRm_To.TabIndex = 5;
            this.lblSeqskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblSeqskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label4
            // 
            this.Label4.BackColor = Color.Transparent;
            this.Label4.ForeColor = Color.Black;
            this.Label4.Location = new System.Drawing.Point(384, 25);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(20, 19);
            this.Label4.TabIndex = 3;
            this.Label4.Text = "～";
            this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtKariSimeYmd
            // 
            this.txtKariSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtKariSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtKariSimeYmd.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtKariSimeYmd.DisabledForeColor = Color.Black;
            this.txtKariSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtKariSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtKariSimeYmd.ImeMode = ImeMode.Disable;
            this.txtKariSimeYmd.Location = new System.Drawing.Point(808, 29);
            this.txtKariSimeYmd.Name = "txtKariSimeYmd";
            this.txtKariSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtKariSimeYmd.orgMaxValue = "9999/12/31";
            this.txtKariSimeYmd.orgMinValue = "0001/01/01";
            this.txtKariSimeYmd.PromptChar = ' ';
            this.txtKariSimeYmd.Size = new System.Drawing.Size(111, 19);
            this.txtKariSimeYmd.TabIndex = 9;
            this.txtKariSimeYmd.Value = new System.DateTime(2010, 6, 11, 12, 0, 0, 0);
            this.txtKariSimeYmd.Visible = false;
            // 
            // lblKariSimeYmd_Title
            // 
            this.lblKariSimeYmd_Title.BackColor = Color.FromArgb(153, 221, 187);
            this.lblKariSimeYmd_Title.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.lblKariSimeYmd_Title.ForeColor = Color.Black;
            this.lblKariSimeYmd_Title.Location = new System.Drawing.Point(705, 29);
            this.lblKariSimeYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKariSimeYmd_Title.Name = "lblKariSimeYmd_Title";
            this.lblKariSimeYmd_Title.Size = new System.Drawing.Size(103, 19);
            this.lblKariSimeYmd_Title.TabIndex = 4;
            this.lblKariSimeYmd_Title.Text = "仮請求締切日";
            this.lblKariSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblKariSimeYmd_Title.Visible = false;
            // 
            // grpJoken2
            // 
            this.grpJoken2.BackColor = Color.Transparent;
            this.grpJoken2.Controls.Add(this.pnlJoken2);
            this.grpJoken2.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpJoken2.Location = new System.Drawing.Point(0, 68);
            this.grpJoken2.Name = "grpJoken2";
            this.grpJoken2.Size = new System.Drawing.Size(937, 97);
            this.grpJoken2.TabIndex = 2;
            this.grpJoken2.TabStop = false;
            this.grpJoken2.Text = "詳細条件";
            // 
            // pnlJoken2
            // 
            this.pnlJoken2.AutoScroll = true;
            this.pnlJoken2.Controls.Add(this.chkKaisyuOnly);
            this.pnlJoken2.Controls.Add(this.chkNotRecalc_IkkatuZei);
            this.pnlJoken2.Controls.Add(this.lblNotRecalc_IkkatuZei_Title);
            this.pnlJoken2.Controls.Add(this.cboNyukinGrpKbn);
            this.pnlJoken2.Controls.Add(this.Label5);
            this.pnlJoken2.Controls.Add(this.txtTokskKbn5);
            this.pnlJoken2.Controls.Add(this.txtKariSimeYmd);
            this.pnlJoken2.Controls.Add(this.lblTokskKbn5);
            this.pnlJoken2.Controls.Add(this.lblKariSimeYmd_Title);
            this.pnlJoken2.Controls.Add(this.txtTokskKbn4);
            this.pnlJoken2.Controls.Add(this.lblTokskKbn4);
            this.pnlJoken2.Controls.Add(this.txtTokskKbn3);
            this.pnlJoken2.Controls.Add(this.txtTokskKbn2);
            this.pnlJoken2.Controls.Add(this.lblTokskKbn2);
            this.pnlJoken2.Controls.Add(this.txtTokskKbn1);
            this.pnlJoken2.Controls.Add(this.lblTokskKbn1);
            this.pnlJoken2.Controls.Add(this.Label2);
            this.pnlJoken2.Controls.Add(this.lblTanRm);
            this.pnlJoken2.Controls.Add(this.txtTanCd);
            this.pnlJoken2.Controls.Add(this.Label14);
            this.pnlJoken2.Controls.Add(this.cboJigyou);
            this.pnlJoken2.Controls.Add(this.Label9);
            this.pnlJoken2.Controls.Add(this.lblTokskBnrRm);
            this.pnlJoken2.Controls.Add(this.txtTokskBnr);
            this.pnlJoken2.Controls.Add(this.Label3);
            this.pnlJoken2.Controls.Add(this.lblTokskKbn3);
            this.pnlJoken2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlJoken2.Location = new System.Drawing.Point(3, 16);
            this.pnlJoken2.Name = "pnlJoken2";
            this.pnlJoken2.Size = new System.Drawing.Size(931, 78);
            this.pnlJoken2.TabIndex = 0;
            // 
            // cboNyukinGrpKbn
            // 
            this.cboNyukinGrpKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboNyukinGrpKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboNyukinGrpKbn.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.cboNyukinGrpKbn.DisabledForeColor = Color.Black;
            this.cboNyukinGrpKbn.DropDown.AllowResize = false;
            this.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboNyukinGrpKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.cboNyukinGrpKbn.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.cboNyukinGrpKbn.ImeMode = ImeMode.Off;
            this.cboNyukinGrpKbn.ListDisabledItemStyle.BackColor = Color.FromArgb(219, 255, 150);
            this.cboNyukinGrpKbn.ListDisabledItemStyle.ForeColor = Color.Black;
            this.cboNyukinGrpKbn.ListHeaderPane.Visible = false;
            this.cboNyukinGrpKbn.Location = new System.Drawing.Point(103, 53);
            this.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn";
            this.cboNyukinGrpKbn.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboNyukinGrpKbn.Size = new System.Drawing.Size(111, 19);
            this.cboNyukinGrpKbn.TabIndex = 8;
            // 
            // Label5
            // 
            this.Label5.BackColor = Color.FromArgb(153, 221, 187);
            this.Label5.ForeColor = Color.Black;
            this.Label5.Location = new System.Drawing.Point(0, 53);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(103, 19);
            this.Label5.TabIndex = 210;
            this.Label5.Text = "入金ｸﾞﾙｰﾌﾟ";
            this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskKbn5
            // 
            this.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskKbn5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTokskKbn5.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskKbn5.DisabledForeColor = Color.Black;
            this.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskKbn5.Format = "Aa9";
            this.txtTokskKbn5.HighlightText = true;
            this.txtTokskKbn5.ImeMode = ImeMode.Disable;
            this.txtTokskKbn5.Location = new System.Drawing.Point(640, 29);
            this.txtTokskKbn5.MaxLength = 1;
            this.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskKbn5.Name = "txtTokskKbn5";
            this.txtTokskKbn5.Size = new System.Drawing.Size(16, 19);
            this.txtTokskKbn5.TabIndex = 7;
            this.txtTokskKbn5.Text = "X";
            // 
            // lblTokskKbn5
            // 
            this.lblTokskKbn5.BackColor = Color.Transparent;
            this.lblTokskKbn5.ForeColor = Color.Black;
            this.lblTokskKbn5.Location = new System.Drawing.Point(560, 29);
            this.lblTokskKbn5.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskKbn5.Name = "lblTokskKbn5";
            this.lblTokskKbn5.Size = new System.Drawing.Size(80, 19);
            this.lblTokskKbn5.TabIndex = 23;
            this.lblTokskKbn5.Text = "ＫＫＫＫＱ";
            this.lblTokskKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskKbn4
            // 
            this.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskKbn4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTokskKbn4.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskKbn4.DisabledForeColor = Color.Black;
            this.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskKbn4.Format = "Aa9";
            this.txtTokskKbn4.HighlightText = true;
            this.txtTokskKbn4.ImeMode = ImeMode.Disable;
            this.txtTokskKbn4.Location = new System.Drawing.Point(530, 29);
            this.txtTokskKbn4.MaxLength = 1;
            this.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskKbn4.Name = "txtTokskKbn4";
            this.txtTokskKbn4.Size = new System.Drawing.Size(16, 19);
            this.txtTokskKbn4.TabIndex = 6;
            this.txtTokskKbn4.Text = "X";
            // 
            // lblTokskKbn4
            // 
            this.lblTokskKbn4.BackColor = Color.Transparent;
            this.lblTokskKbn4.ForeColor = Color.Black;
            this.lblTokskKbn4.Location = new System.Drawing.Point(450, 29);
            this.lblTokskKbn4.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskKbn4.Name = "lblTokskKbn4";
            this.lblTokskKbn4.Size = new System.Drawing.Size(80, 19);
            this.lblTokskKbn4.TabIndex = 21;
            this.lblTokskKbn4.Text = "ＫＫＫＫＱ";
            this.lblTokskKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskKbn3
            // 
            this.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskKbn3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTokskKbn3.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskKbn3.DisabledForeColor = Color.Black;
            this.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskKbn3.Format = "Aa9";
            this.txtTokskKbn3.HighlightText = true;
            this.txtTokskKbn3.ImeMode = ImeMode.Disable;
            this.txtTokskKbn3.Location = new System.Drawing.Point(420, 29);
            this.txtTokskKbn3.MaxLength = 1;
            this.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskKbn3.Name = "txtTokskKbn3";
            this.txtTokskKbn3.Size = new System.Drawing.Size(16, 19);
            this.txtTokskKbn3.TabIndex = 5;
            this.txtTokskKbn3.Text = "X";
            // 
            // txtTokskKbn2
            // 
            this.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskKbn2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTokskKbn2.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskKbn2.DisabledForeColor = Color.Black;
            this.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskKbn2.Format = "Aa9";
            this.txtTokskKbn2.HighlightText = true;
            this.txtTokskKbn2.ImeMode = ImeMode.Disable;
            this.txtTokskKbn2.Location = new System.Drawing.Point(310, 29);
            this.txtTokskKbn2.MaxLength = 1;
            this.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskKbn2.Name = "txtTokskKbn2";
            this.txtTokskKbn2.Size = new System.Drawing.Size(16, 19);
            this.txtTokskKbn2.TabIndex = 4;
            this.txtTokskKbn2.Text = "X";
            // 
            // lblTokskKbn2
            // 
            this.lblTokskKbn2.BackColor = Color.Transparent;
            this.lblTokskKbn2.ForeColor = Color.Black;
            this.lblTokskKbn2.Location = new System.Drawing.Point(230, 29);
            this.lblTokskKbn2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskKbn2.Name = "lblTokskKbn2";
            this.lblTokskKbn2.Size = new System.Drawing.Size(80, 19);
            this.lblTokskKbn2.TabIndex = 17;
            this.lblTokskKbn2.Text = "ＫＫＫＫＱ";
            this.lblTokskKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskKbn1
            // 
            this.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskKbn1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtTokskKbn1.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskKbn1.DisabledForeColor = Color.Black;
            this.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskKbn1.Format = "Aa9";
            this.txtTokskKbn1.HighlightText = true;
            this.txtTokskKbn1.ImeMode = ImeMode.Disable;
            this.txtTokskKbn1.Location = new System.Drawing.Point(200, 29);
            this.txtTokskKbn1.MaxLength = 1;
            this.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskKbn1.Name = "txtTokskKbn1";
            this.txtTokskKbn1.Size = new System.Drawing.Size(16, 19);
            this.txtTokskKbn1.TabIndex = 3;
            this.txtTokskKbn1.Text = "X";
            // 
            // lblTokskKbn1
            // 
            this.lblTokskKbn1.BackColor = Color.Transparent;
            this.lblTokskKbn1.ForeColor = Color.Black;
            this.lblTokskKbn1.Location = new System.Drawing.Point(105, 29);
            this.lblTokskKbn1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskKbn1.Name = "lblTokskKbn1";
            this.lblTokskKbn1.Size = new System.Drawing.Size(80, 19);
            this.lblTokskKbn1.TabIndex = 15;
            this.lblTokskKbn1.Text = "ＫＫＫＫＱ";
            this.lblTokskKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label2
            // 
            this.Label2.BackColor = Color.FromArgb(153, 221, 187);
            this.Label2.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Label2.ForeColor = Color.Black;
            this.Label2.Location = new System.Drawing.Point(0, 29);
            this.Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(103, 19);
            this.Label2.TabIndex = 14;
            this.Label2.Text = "得意先区分";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            this.lblTanRm.BackColor = Color.Transparent;
            this.lblTanRm.ForeColor = Color.Black;
            this.lblTanRm.Location = new System.Drawing.Point(404, 6);
            this.lblTanRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanRm.Name = "lblTanRm";
            this.lblTanRm.Size = new System.Drawing.Size(80, 19);
            this.lblTanRm.TabIndex = 13;
            this.lblTanRm.Text = "ＫＫＫＫＱ";
            this.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtTanCd
            // 
            this.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTanCd.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTanCd.DisabledForeColor = Color.Black;
            this.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTanCd.Format = "Aa9#";
            this.txtTanCd.HighlightText = true;
            this.txtTanCd.ImeMode = ImeMode.Disable;
            this.txtTanCd.Location = new System.Drawing.Point(350, 6);
            this.txtTanCd.MaxLength = 4;
            this.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTanCd.Name = "txtTanCd";
            this.txtTanCd.orgHinBnrCd1Text = null;
            this.txtTanCd.orgHinBnrCd2Text = null;
            this.txtTanCd.orgHinBnrCd3Text = null;
            this.txtTanCd.orgInvalidCdClear = true;
            this.txtTanCd.orgLabelNm1 = null;
            this.txtTanCd.orgLabelNm2 = null;
            this.txtTanCd.orgLabelRm = this.lblTanRm;
            this.txtTanCd.orgNeedHinKouseihinFl = -1;
            this.txtTanCd.orgNeedKeyDownSansyo = true;
            this.txtTanCd.orgNeedValidCheck = true;
            this.txtTanCd.orgNeedZaikoYou = false;
            this.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto;
            this.txtTanCd.Size = new System.Drawing.Size(54, 19);
            this.txtTanCd.TabIndex = 1;
            this.txtTanCd.Text = "XXXX";
            // 
            // Label14
            // 
            this.Label14.BackColor = Color.FromArgb(153, 221, 187);
            this.Label14.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Label14.ForeColor = Color.Black;
            this.Label14.Location = new System.Drawing.Point(230, 6);
            this.Label14.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(120, 19);
            this.Label14.TabIndex = 11;
            this.Label14.Text = "請求先営業担当者";
            this.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboJigyou
            // 
            this.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJigyou.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.cboJigyou.DisabledForeColor = Color.Black;
            this.cboJigyou.DropDown.AllowResize = false;
            this.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.cboJigyou.ImeMode = ImeMode.Disable;
            this.cboJigyou.ListDisabledItemStyle.BackColor = Color.FromArgb(219, 255, 150);
            this.cboJigyou.ListDisabledItemStyle.ForeColor = Color.Black;
            this.cboJigyou.ListHeaderPane.Visible = false;
            this.cboJigyou.Location = new System.Drawing.Point(103, 6);
            this.cboJigyou.Name = "cboJigyou";
            this.cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboJigyou.Size = new System.Drawing.Size(111, 19);
            this.cboJigyou.Spin.Wrap = false;
            this.cboJigyou.TabIndex = 0;
            // 
            // Label9
            // 
            this.Label9.BackColor = Color.FromArgb(153, 221, 187);
            this.Label9.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Label9.ForeColor = Color.Black;
            this.Label9.Location = new System.Drawing.Point(0, 6);
            this.Label9.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(103, 19);
            this.Label9.TabIndex = 9;
            this.Label9.Text = "請求先事業所";
            this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskBnrRm
            // 
            this.lblTokskBnrRm.AutoSize = true;
            this.lblTokskBnrRm.BackColor = Color.Transparent;
            this.lblTokskBnrRm.ForeColor = Color.Black;
            this.lblTokskBnrRm.Location = new System.Drawing.Point(673, 8);
            this.lblTokskBnrRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskBnrRm.Name = "lblTokskBnrRm";
            this.lblTokskBnrRm.Size = new System.Drawing.Size(77, 13);
            this.lblTokskBnrRm.TabIndex = 8;
            this.lblTokskBnrRm.Text = "ＫＫＫＫＱ";
            this.lblTokskBnrRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtTokskBnr
            // 
            this.txtTokskBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskBnr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.NotSet;
            this.txtTokskBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTokskBnr.DisabledBackColor = Color.FromArgb(219, 255, 150);
            this.txtTokskBnr.DisabledForeColor = Color.Black;
            this.txtTokskBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.WindowsXP;
            this.txtTokskBnr.Format = "Aa9#";
            this.txtTokskBnr.HighlightText = true;
            this.txtTokskBnr.ImeMode = ImeMode.Disable;
            this.txtTokskBnr.Location = new System.Drawing.Point(613, 5);
            this.txtTokskBnr.MaxLength = 4;
            this.txtTokskBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskBnr.Name = "txtTokskBnr";
            this.txtTokskBnr.orgHinBnrCd1Text = null;
            this.txtTokskBnr.orgHinBnrCd2Text = null;
            this.txtTokskBnr.orgHinBnrCd3Text = null;
            this.txtTokskBnr.orgInvalidCdClear = true;
            this.txtTokskBnr.orgLabelNm1 = null;
            this.txtTokskBnr.orgLabelNm2 = null;
            this.txtTokskBnr.orgLabelRm = this.lblTokskBnrRm;
            this.txtTokskBnr.orgNeedHinKouseihinFl = -1;
            this.txtTokskBnr.orgNeedKeyDownSansyo = true;
            this.txtTokskBnr.orgNeedValidCheck = true;
            this.txtTokskBnr.orgNeedZaikoYou = false;
            this.txtTokskBnr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtTokskBnr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr;
            this.txtTokskBnr.Size = new System.Drawing.Size(54, 19);
            this.txtTokskBnr.TabIndex = 2;
            this.txtTokskBnr.Text = "XXXX";
            // 
            // Label3
            // 
            this.Label3.BackColor = Color.FromArgb(153, 221, 187);
            this.Label3.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.Label3.ForeColor = Color.Black;
            this.Label3.Location = new System.Drawing.Point(510, 5);
            this.Label3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(103, 19);
            this.Label3.TabIndex = 6;
            this.Label3.Text = "得意先分類";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskKbn3
            // 
            this.lblTokskKbn3.BackColor = Color.Transparent;
            this.lblTokskKbn3.ForeColor = Color.Black;
            this.lblTokskKbn3.Location = new System.Drawing.Point(340, 29);
            this.lblTokskKbn3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskKbn3.Name = "lblTokskKbn3";
            this.lblTokskKbn3.Size = new System.Drawing.Size(80, 19);
            this.lblTokskKbn3.TabIndex = 19;
            this.lblTokskKbn3.Text = "ＫＫＫＫＱ";
            this.lblTokskKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlSetumei
            // 
            this.pnlSetumei.BackColor = Color.Transparent;
            this.pnlSetumei.Controls.Add(this.lblSetumei);
            this.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlSetumei.Location = new System.Drawing.Point(0, 494);
            this.pnlSetumei.Name = "pnlSetumei";
            this.pnlSetumei.Size = new System.Drawing.Size(939, 27);
            this.pnlSetumei.TabIndex = 2;
            // 
            // lblSetumei
            // 
            this.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSetumei.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.lblSetumei.Location = new System.Drawing.Point(0, 0);
            this.lblSetumei.Name = "lblSetumei";
            this.lblSetumei.Size = new System.Drawing.Size(939, 27);
            this.lblSetumei.TabIndex = 0;
            this.lblSetumei.Text = "項目説明文";
            this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpKekka
            // 
            this.grpKekka.BackColor = Color.Transparent;
            this.grpKekka.Controls.Add(this.pnlKekka_Spd);
            this.grpKekka.Controls.Add(this.pnlKekka_Btn);
            this.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpKekka.Location = new System.Drawing.Point(0, 165);
            this.grpKekka.Name = "grpKekka";
            this.grpKekka.Size = new System.Drawing.Size(937, 293);
            this.grpKekka.TabIndex = 3;
            this.grpKekka.TabStop = false;
            this.grpKekka.Text = "検索結果";
            // 
            // pnlKekka_Spd
            // 
            this.pnlKekka_Spd.Controls.Add(this.spd1);
            this.pnlKekka_Spd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlKekka_Spd.Location = new System.Drawing.Point(3, 46);
            this.pnlKekka_Spd.Name = "pnlKekka_Spd";
            this.pnlKekka_Spd.Size = new System.Drawing.Size(931, 244);
            this.pnlKekka_Spd.TabIndex = 1;
            // 
            // spd1
            // 
            this.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, XXXXQXXXXQXXXX";
            this.spd1.AllowUserZoom = false;
            this.spd1.AutoClipboard = false;
            this.spd1.BackColor = Color.LightSkyBlue;
            this.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.spd1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spd1.ImeMode = ImeMode.Disable;
            this.spd1.Location = new System.Drawing.Point(0, 0);
            this.spd1.Name = "spd1";
            this.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows;
            this.spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { this.spd1_Main });
            this.spd1.Size = new System.Drawing.Size(931, 244);
            this.spd1.TabIndex = 0;
            this.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1.SetViewportLeftColumn(0, 0, 1);
            this.spd1.SetActiveViewport(0, 0, -1);
            // 
            // spd1_Main
            // 
            this.spd1_Main.Reset();
            this.spd1_Main.SheetName = "Main";
            this.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spd1_Main.ColumnCount = 47;
            this.spd1_Main.RowCount = 50;
            this.spd1_Main.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, Color.White, Color.Black, Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Horizontal, Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, Color.Black, System.Drawing.Color.Empty, Color.FromArgb(204, 51, 51), Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spd1_Main.Cells.Get(0, 0).Value = "XXXXQXXXXQXXXX";
            this.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 3).Value = "9999/99/99";
            this.spd1_Main.Cells.Get(0, 4).Value = "9999/99/99 99:99";
            this.spd1_Main.Cells.Get(0, 5).Value = "あり";
            this.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Cells.Get(0, 6).Value = "XXXXXXXXXQ";
            this.spd1_Main.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 6).Font = null;
            this.spd1_Main.Cells.Get(1, 6).ForeColor = Color.RoyalBlue;
            this.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Locked = false;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "請求先コード";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "請求先名１";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "請求先名２";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "最終\r\n請求締切日";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "最終締切\r\n実行日時";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "締切後の\r\n変更";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "入金ｸﾞﾙｰﾌﾟ";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.DefaultStyle.BackColor = Color.FromArgb(153, 221, 187);
            this.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = Color.Black;
            this.spd1_Main.ColumnHeader.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.Rows.Get(0).Height = 29F;
            this.spd1_Main.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Columns.Get(0).Label = "請求先コード";
            this.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(0).Width = 100F;
            this.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Columns.Get(1).Label = "請求先名１";
            this.spd1_Main.Columns.Get(1).Locked = true;
            this.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(1).Width = 279F;
            this.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Columns.Get(2).Label = "請求先名２";
            this.spd1_Main.Columns.Get(2).Locked = true;
            this.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(2).Width = 144F;
            this.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Label = "最終\r\n請求締切日";
            this.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Width = 90F;
            this.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(4).Label = "最終締切\r\n実行日時";
            this.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(4).Width = 123F;
            this.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(5).Label = "締切後の\r\n変更";
            this.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(5).Width = 72F;
            this.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            this.spd1_Main.Columns.Get(6).Label = "入金ｸﾞﾙｰﾌﾟ";
            this.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(6).Width = 84F;
            this.spd1_Main.DefaultStyle.BackColor = Color.White;
            this.spd1_Main.DefaultStyle.ForeColor = Color.Black;
            this.spd1_Main.DefaultStyle.Locked = false;
            this.spd1_Main.DefaultStyle.Parent = "DataAreaDefault";
            this.spd1_Main.FilterBar.DefaultStyle.BackColor = Color.FromArgb(153, 221, 187);
            this.spd1_Main.FilterBar.DefaultStyle.ForeColor = Color.Black;
            this.spd1_Main.FilterBar.DefaultStyle.Locked = false;
            this.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.FilterBarHeaderStyle.BackColor = Color.FromArgb(153, 221, 187);
            this.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBarHeaderStyle.Locked = false;
            this.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.FrozenColumnCount = 1;
            this.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spd1_Main.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, Color.FromArgb(153, 153, 153));
            this.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode;
            this.spd1_Main.Protect = true;
            this.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3";
            this.spd1_Main.RowHeader.Columns.Default.Resizable = false;
            this.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.DefaultStyle.BackColor = Color.FromArgb(153, 221, 187);
            this.spd1_Main.RowHeader.DefaultStyle.ForeColor = Color.Black;
            this.spd1_Main.RowHeader.DefaultStyle.Locked = false;
            this.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.RowHeader.Rows.Default.Resizable = false;
            this.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.Rows.Default.Height = 21F;
            this.spd1_Main.Rows.Default.Resizable = false;
            this.spd1_Main.SelectionBackColor = Color.FromArgb(204, 51, 51);
            this.spd1_Main.SelectionForeColor = Color.White;
            this.spd1_Main.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.SheetCornerStyle.BackColor = Color.FromArgb(153, 221, 187);
            this.spd1_Main.SheetCornerStyle.ForeColor = Color.Black;
            this.spd1_Main.SheetCornerStyle.Locked = false;
            this.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, Color.FromArgb(153, 153, 153));
            this.spd1_Main.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None);
            // 
            // pnlKekka_Btn
            // 
            this.pnlKekka_Btn.BackColor = Color.Transparent;
            this.pnlKekka_Btn.Controls.Add(this.btnSankou);
            this.pnlKekka_Btn.Controls.Add(this.btnNone);
            this.pnlKekka_Btn.Controls.Add(this.btnAll);
            this.pnlKekka_Btn.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlKekka_Btn.Location = new System.Drawing.Point(3, 16);
            this.pnlKekka_Btn.Name = "pnlKekka_Btn";
            this.pnlKekka_Btn.Size = new System.Drawing.Size(931, 30);
            this.pnlKekka_Btn.TabIndex = 0;
            // 
            // btnSankou
            // 
            this.btnSankou.BackColor = Color.FromArgb(51, 153, 153);
            this.btnSankou.ForeColor = Color.White;
            this.btnSankou.Location = new System.Drawing.Point(33, 3);
            this.btnSankou.Name = "btnSankou";
            this.btnSankou.Size = new System.Drawing.Size(117, 25);
            this.btnSankou.TabIndex = 0;
            this.btnSankou.Text = "請求額参考(&R)";
            this.btnSankou.UseVisualStyleBackColor = false;
            // 
            // btnNone
            // 
            this.btnNone.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnNone.BackColor = Color.FromArgb(51, 153, 153);
            this.btnNone.ForeColor = Color.White;
            this.btnNone.Location = new System.Drawing.Point(811, 3);
            this.btnNone.Name = "btnNone";
            this.btnNone.Size = new System.Drawing.Size(117, 25);
            this.btnNone.TabIndex = 2;
            this.btnNone.Text = "全て解除(&C)";
            this.btnNone.UseVisualStyleBackColor = false;
            // 
            // btnAll
            // 
            this.btnAll.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.btnAll.BackColor = Color.FromArgb(51, 153, 153);
            this.btnAll.ForeColor = Color.White;
            this.btnAll.Location = new System.Drawing.Point(691, 3);
            this.btnAll.Name = "btnAll";
            this.btnAll.Size = new System.Drawing.Size(117, 25);
            this.btnAll.TabIndex = 1;
            this.btnAll.Text = "全て選択(&A)";
            this.btnAll.UseVisualStyleBackColor = false;
            // 
            // btnSyousai
            // 
            this.btnSyousai.BackColor = Color.FromArgb(51, 153, 153);
            this.btnSyousai.ForeColor = Color.White;
            this.btnSyousai.Location = new System.Drawing.Point(67, 64);
            this.btnSyousai.Name = "btnSyousai";
            this.btnSyousai.Size = new System.Drawing.Size(61, 22);
            this.btnSyousai.TabIndex = 1;
            this.btnSyousai.Text = "－(F8)";
            this.btnSyousai.UseVisualStyleBackColor = false;
            // 
            // chkKaisyuOnly
            // 
            this.chkKaisyuOnly.AutoSize = true;
            this.chkKaisyuOnly.Location = new System.Drawing.Point(565, 55);
            this.chkKaisyuOnly.Name = "chkKaisyuOnly";
            this.chkKaisyuOnly.Size = new System.Drawing.Size(194, 17);
            this.chkKaisyuOnly.TabIndex = 216;
            this.chkKaisyuOnly.Text = "回収予定データのみ再作成";
            this.chkKaisyuOnly.UseVisualStyleBackColor = true;
            // 
            // chkNotRecalc_IkkatuZei
            // 
            this.chkNotRecalc_IkkatuZei.AutoSize = true;
            this.chkNotRecalc_IkkatuZei.Location = new System.Drawing.Point(323, 55);
            this.chkNotRecalc_IkkatuZei.Name = "chkNotRecalc_IkkatuZei";
            this.chkNotRecalc_IkkatuZei.Size = new System.Drawing.Size(236, 17);
            this.chkNotRecalc_IkkatuZei.TabIndex = 215;
            this.chkNotRecalc_IkkatuZei.Text = "請求時一括税伝票を再作成しない";
            this.chkNotRecalc_IkkatuZei.UseVisualStyleBackColor = true;
            // 
            // lblNotRecalc_IkkatuZei_Title
            // 
            this.lblNotRecalc_IkkatuZei_Title.BackColor = Color.FromArgb(153, 221, 187);
            this.lblNotRecalc_IkkatuZei_Title.Font = new Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 128);
            this.lblNotRecalc_IkkatuZei_Title.ForeColor = Color.Black;
            this.lblNotRecalc_IkkatuZei_Title.Location = new System.Drawing.Point(217, 53);
            this.lblNotRecalc_IkkatuZei_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNotRecalc_IkkatuZei_Title.Name = "lblNotRecalc_IkkatuZei_Title";
            this.lblNotRecalc_IkkatuZei_Title.Size = new System.Drawing.Size(103, 19);
            this.lblNotRecalc_IkkatuZei_Title.TabIndex = 218;
            this.lblNotRecalc_IkkatuZei_Title.Text = "処理選択";
            this.lblNotRecalc_IkkatuZei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // FRM_LU10_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7.0f, 13.0f);
            this.ClientSize = new System.Drawing.Size(939, 563);
            this.Controls.Add(this.pnlSetumei);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(750, 460);
            this.Name = "FRM_LU10_001";
            this.Text = C_GAMEN_NAME;
            this.Controls.SetChildIndex(this.pnlTitle, 0);
            this.Controls.SetChildIndex(this.pnlFoot, 0);
            this.Controls.SetChildIndex(this.pnlSetumei, 0);
            this.Controls.SetChildIndex(this.pnl1, 0);
            this.pnlFoot.ResumeLayout(false);
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            this.grpJoken1.ResumeLayout(false);
            this.pnlJoken1.ResumeLayout(false);
            this.pnlJoken1.PerformLayout();
            this.pnlKakutei.ResumeLayout(false);
            this.pnlKakutei.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtSimeYmd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSeqskCd_Fr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSeqskCd_To).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKariSimeYmd).EndInit();
            this.grpJoken2.ResumeLayout(false);
            this.pnlJoken2.ResumeLayout(false);
            this.pnlJoken2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.cboNyukinGrpKbn).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn5).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskKbn1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTanCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTokskBnr).EndInit();
            this.pnlSetumei.ResumeLayout(false);
            this.grpKekka.ResumeLayout(false);
            this.pnlKekka_Spd.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.spd1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.spd1_Main).EndInit();
            this.pnlKekka_Btn.ResumeLayout(false);
            this.ResumeLayout(false);

        }
    }
}
