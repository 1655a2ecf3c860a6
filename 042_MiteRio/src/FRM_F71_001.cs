/*
 * Lays out a form where a master type and target code are chosen, showing old closing and
 * collection settings beside editable new ones.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_F71_001 : FRM_COM01_001{

        /// <summary>
        /// Layout is suspended and BeginInit called on the editors first, then resumed and EndInit
        /// called only after every property is set.
        /// </summary>
        [DebuggerStepThrough()]
        private void InitializeComponent()
    {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_F71_001));
            this.Ani_ProgressRev1 = new Ani_ProgressRev();
            this.grpKey = new System.Windows.Forms.GroupBox();
            this.pnlKey = new System.Windows.Forms.Panel();
            this.pnlMstType = new System.Windows.Forms.Panel();
            this.radMstType_Siha = new Ctl_ColorRadio();
            this.radMstType_Seiq = new Ctl_ColorRadio();
            this.lblMstType_Title = new System.Windows.Forms.Label();
            this.txtTargetCd = new Ctl_GcColorText(this.components);
            this.DropDownButton2 = new GrapeCity.Win.Editors.DropDownButton();
            this.lblTargetRm = new System.Windows.Forms.Label();
            this.lblTarget_Title = new System.Windows.Forms.Label();
            this.grpSyousai = new System.Windows.Forms.GroupBox();
            this.pnlSyousai = new System.Windows.Forms.Panel();
            this.lblHonketKaisyuCd_Old = new System.Windows.Forms.Label();
            this.lblChuketKaisyuCd_Old = new System.Windows.Forms.Label();
            this.lblKaisyuCd1_Old = new System.Windows.Forms.Label();
            this.lblHonketKaisyuNm_New = new System.Windows.Forms.Label();
            this.txtHonketKaisyuCd_New = new Ctl_GcCdBox(this.components);
            this.lblChuketKaisyuNm_New = new System.Windows.Forms.Label();
            this.txtChuketKaisyuCd_New = new Ctl_GcCdBox(this.components);
            this.lblHonketKaisyuNm_Old = new System.Windows.Forms.Label();
            this.lblChuketKaisyuNm_Old = new System.Windows.Forms.Label();
            this.lblKaisyuNm1_Old = new System.Windows.Forms.Label();
            this.lblKaisyuNm1_New = new System.Windows.Forms.Label();
            this.txtKaisyuCd1_New = new Ctl_GcCdBox(this.components);
            this.Label6 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label25 = new System.Windows.Forms.Label();
            this.lblNextDay_Of_OldSimeYmd_Limit = new System.Windows.Forms.Label();
            this.Label27 = new System.Windows.Forms.Label();
            this.Label23 = new System.Windows.Forms.Label();
            this.lblOldSimeYmd_Limit = new System.Windows.Forms.Label();
            this.Label16 = new System.Windows.Forms.Label();
            this.cboHonketDD_New = new Ctl_GcColorCombo(this.components);
            this.cboHonketMM_New = new Ctl_GcColorCombo(this.components);
            this.cboChuketDD_New = new Ctl_GcColorCombo(this.components);
            this.cboChuketMM_New = new Ctl_GcColorCombo(this.components);
            this.lblHonket_Hi_New = new System.Windows.Forms.Label();
            this.lblHonket_Tuki_New = new System.Windows.Forms.Label();
            this.lblHonket_New_Title = new System.Windows.Forms.Label();
            this.lblChuket_Hi_New = new System.Windows.Forms.Label();
            this.lblChuket_Tuki_New = new System.Windows.Forms.Label();
            this.lblChuket_New_Title = new System.Windows.Forms.Label();
            this.cboSimeYmd1_New = new Ctl_GcColorCombo(this.components);
            this.Label9 = new System.Windows.Forms.Label();
            this.Label14 = new System.Windows.Forms.Label();
            this.lblSeiqKakuteiYmd = new System.Windows.Forms.Label();
            this.lblSeiqKakuteiYmd_Title = new System.Windows.Forms.Label();
            this.lblSeiqSimYmd = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.lblHonket_Hi_Old = new System.Windows.Forms.Label();
            this.lblHonketDD_Old = new System.Windows.Forms.Label();
            this.lblHonket_Tuki_Old = new System.Windows.Forms.Label();
            this.lblHonketMM_Old = new System.Windows.Forms.Label();
            this.lblHonket_Old_Title = new System.Windows.Forms.Label();
            this.lblChuket_Hi_Old = new System.Windows.Forms.Label();
            this.lblChuketDD_Old = new System.Windows.Forms.Label();
            this.lblChuket_Tuki_Old = new System.Windows.Forms.Label();
            this.lblChuketMM_Old = new System.Windows.Forms.Label();
            this.lblChuket_Old_Title = new System.Windows.Forms.Label();
            this.lblSimeYmd1_Old = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.lblTargetNm2 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.lblTargetNm1 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.txtNewSimeYmd_1st = new Ctl_GcColorDate(this.components);
            this.lblDenYmd_Title = new System.Windows.Forms.Label();
            this.Label18 = new System.Windows.Forms.Label();
            this.pnlSetumei = new System.Windows.Forms.Panel();
            this.lblSetumei = new System.Windows.Forms.Label();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.grpKey.SuspendLayout();
            this.pnlKey.SuspendLayout();
            this.pnlMstType.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtTargetCd).BeginInit();
            this.grpSyousai.SuspendLayout();
            this.pnlSyousai.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtHonketKaisyuCd_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtChuketKaisyuCd_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKaisyuCd1_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboHonketDD_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboHonketMM_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboChuketDD_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboChuketMM_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboSimeYmd1_New).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtNewSimeYmd_1st).BeginInit();
            this.pnlSetumei.SuspendLayout();
            this.SuspendLayout();
            //
            //pnlFoot
            //
            this.pnlFoot.Location = new System.Drawing.Point(0, 510);
            this.pnlFoot.Size = new System.Drawing.Size(784, 42);
            this.pnlFoot.TabIndex = 3;
            //
            //btnF5
            //
            this.btnF5.Text = "実行";
            //
            //btnF7
            //
            this.btnF7.Text = "";
            //
            //btnF11
            //
            this.btnF11.Text = "";
            //
            //btnF8
            //
            this.btnF8.Text = "";
            //
            //btnF10
            //
            this.btnF10.Text = "";
            //
            //btnF9
            //
            this.btnF9.Text = "";
            //
            //pnlTitle
            //
            this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
            this.pnlTitle.Size = new System.Drawing.Size(784, 34);
            this.pnlTitle.TabIndex = 0;
            this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
            this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
            //
            //lblFrmTitle
            //
            this.lblFrmTitle.TabIndex = 0;
            this.lblFrmTitle.Text = C_GAMEN_NAME;
            //
            //pnl1
            //
            this.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl1.Controls.Add(this.grpSyousai);
            this.pnl1.Controls.Add(this.grpKey);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(784, 449);
            this.pnl1.TabIndex = 1;
            //
            //Ani_ProgressRev1
            //
            this.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            this.Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Ani_ProgressRev1.Location = new System.Drawing.Point(457, 3);
            this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            this.Ani_ProgressRev1.Size = new System.Drawing.Size(80, 15);
            this.Ani_ProgressRev1.StepInterval = 100;
            this.Ani_ProgressRev1.TabIndex = 1;
            this.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            this.Ani_ProgressRev1.Visible = false;
            //
            //grpKey
            //
            this.grpKey.BackColor = System.Drawing.Color.Transparent;
            this.grpKey.Controls.Add(this.pnlKey);
            this.grpKey.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpKey.Location = new System.Drawing.Point(0, 0);
            this.grpKey.Name = "grpKey";
            this.grpKey.Size = new System.Drawing.Size(782, 64);
            this.grpKey.TabIndex = 1;
            this.grpKey.TabStop = false;
            this.grpKey.Text = "対象指定";
            //
            //pnlKey
            //
            this.pnlKey.Controls.Add(this.pnlMstType);
            this.pnlKey.Controls.Add(this.lblMstType_Title);
            this.pnlKey.Controls.Add(this.txtTargetCd);
            this.pnlKey.Controls.Add(this.lblTargetRm);
            this.pnlKey.Controls.Add(this.lblTarget_Title);
            this.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlKey.Location = new System.Drawing.Point(3, 16);
            this.pnlKey.Name = "pnlKey";
            this.pnlKey.Size = new System.Drawing.Size(776, 45);
            this.pnlKey.TabIndex = 0;
            //
            //pnlMstType
            //
            this.pnlMstType.BackColor = System.Drawing.Color.Transparent;
            this.pnlMstType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlMstType.Controls.Add(this.radMstType_Siha);
            this.pnlMstType.Controls.Add(this.radMstType_Seiq);
            this.pnlMstType.Location = new System.Drawing.Point(90, 1);
            this.pnlMstType.Name = "pnlMstType";
            this.pnlMstType.Size = new System.Drawing.Size(150, 19);
            this.pnlMstType.TabIndex = 1;
            //
            //radMstType_Siha
            //
            this.radMstType_Siha.AutoSize = true;
            this.radMstType_Siha.Location = new System.Drawing.Point(77, 0);
            this.radMstType_Siha.Name = "radMstType_Siha";
            this.radMstType_Siha.Size = new System.Drawing.Size(67, 17);
            this.radMstType_Siha.TabIndex = 1;
            this.radMstType_Siha.Text = "支払先";
            this.radMstType_Siha.UseVisualStyleBackColor = true;
            //
            //radMstType_Seiq
            //
            this.radMstType_Seiq.AutoSize = true;
            this.radMstType_Seiq.Checked = true;
            this.radMstType_Seiq.Location = new System.Drawing.Point(4, 0);
            this.radMstType_Seiq.Name = "radMstType_Seiq";
            this.radMstType_Seiq.Size = new System.Drawing.Size(67, 17);
            this.radMstType_Seiq.TabIndex = 0;
            this.radMstType_Seiq.TabStop = true;
            this.radMstType_Seiq.Text = "請求先";
            this.radMstType_Seiq.UseVisualStyleBackColor = true;
            //
            //lblMstType_Title
            //
            this.lblMstType_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblMstType_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblMstType_Title.ForeColor = System.Drawing.Color.Black;
            this.lblMstType_Title.Location = new System.Drawing.Point(0, 1);
            this.lblMstType_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMstType_Title.Name = "lblMstType_Title";
            this.lblMstType_Title.Size = new System.Drawing.Size(90, 19);
            this.lblMstType_Title.TabIndex = 0;
            this.lblMstType_Title.Text = "対象マスタ";
            this.lblMstType_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //txtTargetCd
            //
            this.txtTargetCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTargetCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTargetCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTargetCd.BackColor = System.Drawing.Color.White;
            this.txtTargetCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTargetCd.DisabledBackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.txtTargetCd.DisabledForeColor = System.Drawing.Color.Black;
            this.txtTargetCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTargetCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtTargetCd.ForeColor = System.Drawing.Color.Black;
            this.txtTargetCd.Format = "Aa9";
            this.txtTargetCd.HighlightText = true;
            this.txtTargetCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTargetCd.Location = new System.Drawing.Point(90, 22);
            this.txtTargetCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.txtTargetCd.MaxLength = 14;
            this.txtTargetCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTargetCd.Name = "txtTargetCd";
            this.txtTargetCd.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {this.DropDownButton2});
            this.txtTargetCd.Size = new System.Drawing.Size(125, 19);
            this.txtTargetCd.TabIndex = 3;
            this.txtTargetCd.Text = "XXXXQXXXXQXXXX";
            //
            //DropDownButton2
            //
            this.DropDownButton2.Name = "DropDownButton2";
            //
            //lblTargetRm
            //
            this.lblTargetRm.ForeColor = System.Drawing.Color.Black;
            this.lblTargetRm.Location = new System.Drawing.Point(215, 22);
            this.lblTargetRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTargetRm.Name = "lblTargetRm";
            this.lblTargetRm.Size = new System.Drawing.Size(150, 19);
            this.lblTargetRm.TabIndex = 4;
            this.lblTargetRm.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblTargetRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblTarget_Title
            //
            this.lblTarget_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblTarget_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblTarget_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTarget_Title.Location = new System.Drawing.Point(0, 22);
            this.lblTarget_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTarget_Title.Name = "lblTarget_Title";
            this.lblTarget_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTarget_Title.TabIndex = 2;
            this.lblTarget_Title.Text = "対象コード";
            this.lblTarget_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //grpSyousai
            //
            this.grpSyousai.BackColor = System.Drawing.Color.Transparent;
            this.grpSyousai.Controls.Add(this.pnlSyousai);
            this.grpSyousai.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpSyousai.Location = new System.Drawing.Point(0, 64);
            this.grpSyousai.Name = "grpSyousai";
            this.grpSyousai.Size = new System.Drawing.Size(782, 383);
            this.grpSyousai.TabIndex = 2;
            this.grpSyousai.TabStop = false;
            this.grpSyousai.Text = "マスタ情報";
            //
            //pnlSyousai
            //
            this.pnlSyousai.AutoScroll = true;
            this.pnlSyousai.Controls.Add(this.lblHonketKaisyuCd_Old);
            this.pnlSyousai.Controls.Add(this.lblChuketKaisyuCd_Old);
            this.pnlSyousai.Controls.Add(this.lblKaisyuCd1_Old);
            this.pnlSyousai.Controls.Add(this.lblHonketKaisyuNm_New);
            this.pnlSyousai.Controls.Add(this.txtHonketKaisyuCd_New);
            this.pnlSyousai.Controls.Add(this.lblChuketKaisyuNm_New);
            this.pnlSyousai.Controls.Add(this.txtChuketKaisyuCd_New);
            this.pnlSyousai.Controls.Add(this.lblHonketKaisyuNm_Old);
            this.pnlSyousai.Controls.Add(this.lblChuketKaisyuNm_Old);
            this.pnlSyousai.Controls.Add(this.lblKaisyuNm1_Old);
            this.pnlSyousai.Controls.Add(this.lblKaisyuNm1_New);
            this.pnlSyousai.Controls.Add(this.txtKaisyuCd1_New);
            this.pnlSyousai.Controls.Add(this.Label6);
            this.pnlSyousai.Controls.Add(this.Label2);
            this.pnlSyousai.Controls.Add(this.Label25);
            this.pnlSyousai.Controls.Add(this.lblNextDay_Of_OldSimeYmd_Limit);
            this.pnlSyousai.Controls.Add(this.Label27);
            this.pnlSyousai.Controls.Add(this.Label23);
            this.pnlSyousai.Controls.Add(this.lblOldSimeYmd_Limit);
            this.pnlSyousai.Controls.Add(this.Label16);
            this.pnlSyousai.Controls.Add(this.cboHonketDD_New);
            this.pnlSyousai.Controls.Add(this.cboHonketMM_New);
            this.pnlSyousai.Controls.Add(this.cboChuketDD_New);
            this.pnlSyousai.Controls.Add(this.cboChuketMM_New);
            this.pnlSyousai.Controls.Add(this.lblHonket_Hi_New);
            this.pnlSyousai.Controls.Add(this.lblHonket_Tuki_New);
            this.pnlSyousai.Controls.Add(this.lblHonket_New_Title);
            this.pnlSyousai.Controls.Add(this.lblChuket_Hi_New);
            this.pnlSyousai.Controls.Add(this.lblChuket_Tuki_New);
            this.pnlSyousai.Controls.Add(this.lblChuket_New_Title);
            this.pnlSyousai.Controls.Add(this.cboSimeYmd1_New);
            this.pnlSyousai.Controls.Add(this.Label9);
            this.pnlSyousai.Controls.Add(this.Label14);
            this.pnlSyousai.Controls.Add(this.lblSeiqKakuteiYmd);
            this.pnlSyousai.Controls.Add(this.lblSeiqKakuteiYmd_Title);
            this.pnlSyousai.Controls.Add(this.lblSeiqSimYmd);
            this.pnlSyousai.Controls.Add(this.Label11);
            this.pnlSyousai.Controls.Add(this.lblHonket_Hi_Old);
            this.pnlSyousai.Controls.Add(this.lblHonketDD_Old);
            this.pnlSyousai.Controls.Add(this.lblHonket_Tuki_Old);
            this.pnlSyousai.Controls.Add(this.lblHonketMM_Old);
            this.pnlSyousai.Controls.Add(this.lblHonket_Old_Title);
            this.pnlSyousai.Controls.Add(this.lblChuket_Hi_Old);
            this.pnlSyousai.Controls.Add(this.lblChuketDD_Old);
            this.pnlSyousai.Controls.Add(this.lblChuket_Tuki_Old);
            this.pnlSyousai.Controls.Add(this.lblChuketMM_Old);
            this.pnlSyousai.Controls.Add(this.lblChuket_Old_Title);
            this.pnlSyousai.Controls.Add(this.lblSimeYmd1_Old);
            this.pnlSyousai.Controls.Add(this.Label3);
            this.pnlSyousai.Controls.Add(this.lblTargetNm2);
            this.pnlSyousai.Controls.Add(this.Label5);
            this.pnlSyousai.Controls.Add(this.lblTargetNm1);
            this.pnlSyousai.Controls.Add(this.Label1);
            this.pnlSyousai.Controls.Add(this.Label4);
            this.pnlSyousai.Controls.Add(this.txtNewSimeYmd_1st);
            this.pnlSyousai.Controls.Add(this.lblDenYmd_Title);
            this.pnlSyousai.Controls.Add(this.Label18);
            this.pnlSyousai.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlSyousai.Location = new System.Drawing.Point(3, 16);
            this.pnlSyousai.Name = "pnlSyousai";
            this.pnlSyousai.Size = new System.Drawing.Size(776, 364);
            this.pnlSyousai.TabIndex = 0;
            //
            //lblHonketKaisyuCd_Old
            //
            this.lblHonketKaisyuCd_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblHonketKaisyuCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHonketKaisyuCd_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonketKaisyuCd_Old.Location = new System.Drawing.Point(320, 106);
            this.lblHonketKaisyuCd_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonketKaisyuCd_Old.Name = "lblHonketKaisyuCd_Old";
            this.lblHonketKaisyuCd_Old.Size = new System.Drawing.Size(40, 19);
            this.lblHonketKaisyuCd_Old.TabIndex = 22;
            this.lblHonketKaisyuCd_Old.Text = "XXXX";
            this.lblHonketKaisyuCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuketKaisyuCd_Old
            //
            this.lblChuketKaisyuCd_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblChuketKaisyuCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblChuketKaisyuCd_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuketKaisyuCd_Old.Location = new System.Drawing.Point(320, 85);
            this.lblChuketKaisyuCd_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuketKaisyuCd_Old.Name = "lblChuketKaisyuCd_Old";
            this.lblChuketKaisyuCd_Old.Size = new System.Drawing.Size(40, 19);
            this.lblChuketKaisyuCd_Old.TabIndex = 15;
            this.lblChuketKaisyuCd_Old.Text = "XXXX";
            this.lblChuketKaisyuCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblKaisyuCd1_Old
            //
            this.lblKaisyuCd1_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblKaisyuCd1_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblKaisyuCd1_Old.ForeColor = System.Drawing.Color.Black;
            this.lblKaisyuCd1_Old.Location = new System.Drawing.Point(320, 64);
            this.lblKaisyuCd1_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKaisyuCd1_Old.Name = "lblKaisyuCd1_Old";
            this.lblKaisyuCd1_Old.Size = new System.Drawing.Size(40, 19);
            this.lblKaisyuCd1_Old.TabIndex = 8;
            this.lblKaisyuCd1_Old.Text = "XXXX";
            this.lblKaisyuCd1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblHonketKaisyuNm_New
            //
            this.lblHonketKaisyuNm_New.ForeColor = System.Drawing.Color.Black;
            this.lblHonketKaisyuNm_New.Location = new System.Drawing.Point(380, 253);
            this.lblHonketKaisyuNm_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonketKaisyuNm_New.Name = "lblHonketKaisyuNm_New";
            this.lblHonketKaisyuNm_New.Size = new System.Drawing.Size(380, 19);
            this.lblHonketKaisyuNm_New.TabIndex = 47;
            this.lblHonketKaisyuNm_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblHonketKaisyuNm_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //txtHonketKaisyuCd_New
            //
            this.txtHonketKaisyuCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtHonketKaisyuCd_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtHonketKaisyuCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHonketKaisyuCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHonketKaisyuCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHonketKaisyuCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHonketKaisyuCd_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.txtHonketKaisyuCd_New.Format = "Aa9#";
            this.txtHonketKaisyuCd_New.HighlightText = true;
            this.txtHonketKaisyuCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHonketKaisyuCd_New.Location = new System.Drawing.Point(320, 253);
            this.txtHonketKaisyuCd_New.MaxLength = 4;
            this.txtHonketKaisyuCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHonketKaisyuCd_New.Name = "txtHonketKaisyuCd_New";
            this.txtHonketKaisyuCd_New.orgHinBnrCd1Text = null;
            this.txtHonketKaisyuCd_New.orgHinBnrCd2Text = null;
            this.txtHonketKaisyuCd_New.orgHinBnrCd3Text = null;
            this.txtHonketKaisyuCd_New.orgInvalidCdClear = true;
            this.txtHonketKaisyuCd_New.orgLabelNm1 = null;
            this.txtHonketKaisyuCd_New.orgLabelNm2 = null;
            this.txtHonketKaisyuCd_New.orgLabelRm = this.lblHonketKaisyuNm_New;
            this.txtHonketKaisyuCd_New.orgNeedHinKouseihinFl = -1;
            this.txtHonketKaisyuCd_New.orgNeedKeyDownSansyo = true;
            this.txtHonketKaisyuCd_New.orgNeedValidCheck = true;
            this.txtHonketKaisyuCd_New.orgNeedZaikoYou = false;
            this.txtHonketKaisyuCd_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHonketKaisyuCd_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu;
            this.txtHonketKaisyuCd_New.Size = new System.Drawing.Size(60, 19);
            this.txtHonketKaisyuCd_New.TabIndex = 46;
            this.txtHonketKaisyuCd_New.Text = "XXXX";
            //
            //lblChuketKaisyuNm_New
            //
            this.lblChuketKaisyuNm_New.ForeColor = System.Drawing.Color.Black;
            this.lblChuketKaisyuNm_New.Location = new System.Drawing.Point(380, 232);
            this.lblChuketKaisyuNm_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuketKaisyuNm_New.Name = "lblChuketKaisyuNm_New";
            this.lblChuketKaisyuNm_New.Size = new System.Drawing.Size(380, 19);
            this.lblChuketKaisyuNm_New.TabIndex = 40;
            this.lblChuketKaisyuNm_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblChuketKaisyuNm_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //txtChuketKaisyuCd_New
            //
            this.txtChuketKaisyuCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtChuketKaisyuCd_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtChuketKaisyuCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtChuketKaisyuCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtChuketKaisyuCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtChuketKaisyuCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtChuketKaisyuCd_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.txtChuketKaisyuCd_New.Format = "Aa9#";
            this.txtChuketKaisyuCd_New.HighlightText = true;
            this.txtChuketKaisyuCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtChuketKaisyuCd_New.Location = new System.Drawing.Point(320, 232);
            this.txtChuketKaisyuCd_New.MaxLength = 4;
            this.txtChuketKaisyuCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtChuketKaisyuCd_New.Name = "txtChuketKaisyuCd_New";
            this.txtChuketKaisyuCd_New.orgHinBnrCd1Text = null;
            this.txtChuketKaisyuCd_New.orgHinBnrCd2Text = null;
            this.txtChuketKaisyuCd_New.orgHinBnrCd3Text = null;
            this.txtChuketKaisyuCd_New.orgInvalidCdClear = true;
            this.txtChuketKaisyuCd_New.orgLabelNm1 = null;
            this.txtChuketKaisyuCd_New.orgLabelNm2 = null;
            this.txtChuketKaisyuCd_New.orgLabelRm = this.lblChuketKaisyuNm_New;
            this.txtChuketKaisyuCd_New.orgNeedHinKouseihinFl = -1;
            this.txtChuketKaisyuCd_New.orgNeedKeyDownSansyo = true;
            this.txtChuketKaisyuCd_New.orgNeedValidCheck = true;
            this.txtChuketKaisyuCd_New.orgNeedZaikoYou = false;
            this.txtChuketKaisyuCd_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtChuketKaisyuCd_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu;
            this.txtChuketKaisyuCd_New.Size = new System.Drawing.Size(60, 19);
            this.txtChuketKaisyuCd_New.TabIndex = 39;
            this.txtChuketKaisyuCd_New.Text = "XXXX";
            //
            //lblHonketKaisyuNm_Old
            //
            this.lblHonketKaisyuNm_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonketKaisyuNm_Old.Location = new System.Drawing.Point(360, 106);
            this.lblHonketKaisyuNm_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonketKaisyuNm_Old.Name = "lblHonketKaisyuNm_Old";
            this.lblHonketKaisyuNm_Old.Size = new System.Drawing.Size(380, 19);
            this.lblHonketKaisyuNm_Old.TabIndex = 23;
            this.lblHonketKaisyuNm_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblHonketKaisyuNm_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuketKaisyuNm_Old
            //
            this.lblChuketKaisyuNm_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuketKaisyuNm_Old.Location = new System.Drawing.Point(360, 85);
            this.lblChuketKaisyuNm_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuketKaisyuNm_Old.Name = "lblChuketKaisyuNm_Old";
            this.lblChuketKaisyuNm_Old.Size = new System.Drawing.Size(380, 19);
            this.lblChuketKaisyuNm_Old.TabIndex = 16;
            this.lblChuketKaisyuNm_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblChuketKaisyuNm_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblKaisyuNm1_Old
            //
            this.lblKaisyuNm1_Old.ForeColor = System.Drawing.Color.Black;
            this.lblKaisyuNm1_Old.Location = new System.Drawing.Point(360, 64);
            this.lblKaisyuNm1_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKaisyuNm1_Old.Name = "lblKaisyuNm1_Old";
            this.lblKaisyuNm1_Old.Size = new System.Drawing.Size(380, 19);
            this.lblKaisyuNm1_Old.TabIndex = 9;
            this.lblKaisyuNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblKaisyuNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblKaisyuNm1_New
            //
            this.lblKaisyuNm1_New.ForeColor = System.Drawing.Color.Black;
            this.lblKaisyuNm1_New.Location = new System.Drawing.Point(380, 211);
            this.lblKaisyuNm1_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKaisyuNm1_New.Name = "lblKaisyuNm1_New";
            this.lblKaisyuNm1_New.Size = new System.Drawing.Size(380, 19);
            this.lblKaisyuNm1_New.TabIndex = 33;
            this.lblKaisyuNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblKaisyuNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //txtKaisyuCd1_New
            //
            this.txtKaisyuCd1_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtKaisyuCd1_New.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtKaisyuCd1_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtKaisyuCd1_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtKaisyuCd1_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtKaisyuCd1_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtKaisyuCd1_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.txtKaisyuCd1_New.Format = "Aa9#";
            this.txtKaisyuCd1_New.HighlightText = true;
            this.txtKaisyuCd1_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtKaisyuCd1_New.Location = new System.Drawing.Point(320, 211);
            this.txtKaisyuCd1_New.MaxLength = 4;
            this.txtKaisyuCd1_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtKaisyuCd1_New.Name = "txtKaisyuCd1_New";
            this.txtKaisyuCd1_New.orgHinBnrCd1Text = null;
            this.txtKaisyuCd1_New.orgHinBnrCd2Text = null;
            this.txtKaisyuCd1_New.orgHinBnrCd3Text = null;
            this.txtKaisyuCd1_New.orgInvalidCdClear = true;
            this.txtKaisyuCd1_New.orgLabelNm1 = null;
            this.txtKaisyuCd1_New.orgLabelNm2 = null;
            this.txtKaisyuCd1_New.orgLabelRm = this.lblKaisyuNm1_New;
            this.txtKaisyuCd1_New.orgNeedHinKouseihinFl = -1;
            this.txtKaisyuCd1_New.orgNeedKeyDownSansyo = true;
            this.txtKaisyuCd1_New.orgNeedValidCheck = true;
            this.txtKaisyuCd1_New.orgNeedZaikoYou = false;
            this.txtKaisyuCd1_New.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtKaisyuCd1_New.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu;
            this.txtKaisyuCd1_New.Size = new System.Drawing.Size(60, 19);
            this.txtKaisyuCd1_New.TabIndex = 32;
            this.txtKaisyuCd1_New.Text = "XXXX";
            //
            //Label6
            //
            this.Label6.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label6.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label6.ForeColor = System.Drawing.Color.Black;
            this.Label6.Location = new System.Drawing.Point(320, 43);
            this.Label6.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(70, 19);
            this.Label6.TabIndex = 5;
            this.Label6.Text = "回収方法";
            this.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label2
            //
            this.Label2.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label2.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label2.ForeColor = System.Drawing.Color.Black;
            this.Label2.Location = new System.Drawing.Point(320, 190);
            this.Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(70, 19);
            this.Label2.TabIndex = 28;
            this.Label2.Text = "回収方法";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label25
            //
            this.Label25.ForeColor = System.Drawing.Color.Black;
            this.Label25.Location = new System.Drawing.Point(280, 337);
            this.Label25.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label25.Name = "Label25";
            this.Label25.Size = new System.Drawing.Size(410, 19);
            this.Label25.TabIndex = 56;
            this.Label25.Text = "以降の一括税伝票、回収予定データはすべてクリアされます。";
            this.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblNextDay_Of_OldSimeYmd_Limit
            //
            this.lblNextDay_Of_OldSimeYmd_Limit.ForeColor = System.Drawing.Color.Black;
            this.lblNextDay_Of_OldSimeYmd_Limit.Location = new System.Drawing.Point(200, 337);
            this.lblNextDay_Of_OldSimeYmd_Limit.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNextDay_Of_OldSimeYmd_Limit.Name = "lblNextDay_Of_OldSimeYmd_Limit";
            this.lblNextDay_Of_OldSimeYmd_Limit.Size = new System.Drawing.Size(80, 19);
            this.lblNextDay_Of_OldSimeYmd_Limit.TabIndex = 55;
            this.lblNextDay_Of_OldSimeYmd_Limit.Text = "9999/99/99";
            this.lblNextDay_Of_OldSimeYmd_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label27
            //
            this.Label27.ForeColor = System.Drawing.Color.Black;
            this.Label27.Location = new System.Drawing.Point(120, 337);
            this.Label27.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label27.Name = "Label27";
            this.Label27.Size = new System.Drawing.Size(80, 19);
            this.Label27.TabIndex = 54;
            this.Label27.Text = "当変更では";
            this.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label23
            //
            this.Label23.ForeColor = System.Drawing.Color.Black;
            this.Label23.Location = new System.Drawing.Point(280, 316);
            this.Label23.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label23.Name = "Label23";
            this.Label23.Size = new System.Drawing.Size(240, 19);
            this.Label23.TabIndex = 53;
            this.Label23.Text = "締日以前の伝票は更新されません。";
            this.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblOldSimeYmd_Limit
            //
            this.lblOldSimeYmd_Limit.ForeColor = System.Drawing.Color.Blue;
            this.lblOldSimeYmd_Limit.Location = new System.Drawing.Point(200, 316);
            this.lblOldSimeYmd_Limit.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblOldSimeYmd_Limit.Name = "lblOldSimeYmd_Limit";
            this.lblOldSimeYmd_Limit.Size = new System.Drawing.Size(80, 19);
            this.lblOldSimeYmd_Limit.TabIndex = 52;
            this.lblOldSimeYmd_Limit.Text = "9999/99/99";
            this.lblOldSimeYmd_Limit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label16
            //
            this.Label16.ForeColor = System.Drawing.Color.Black;
            this.Label16.Location = new System.Drawing.Point(215, 295);
            this.Label16.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label16.Name = "Label16";
            this.Label16.Size = new System.Drawing.Size(180, 19);
            this.Label16.TabIndex = 50;
            this.Label16.Text = "を変更後の初回締日とする";
            this.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //cboHonketDD_New
            //
            this.cboHonketDD_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboHonketDD_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboHonketDD_New.DropDown.AllowResize = false;
            this.cboHonketDD_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboHonketDD_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboHonketDD_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.cboHonketDD_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cboHonketDD_New.ListHeaderPane.Visible = false;
            this.cboHonketDD_New.Location = new System.Drawing.Point(245, 253);
            this.cboHonketDD_New.Name = "cboHonketDD_New";
            this.cboHonketDD_New.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboHonketDD_New.Size = new System.Drawing.Size(45, 19);
            this.cboHonketDD_New.TabIndex = 44;
            //
            //cboHonketMM_New
            //
            this.cboHonketMM_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboHonketMM_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboHonketMM_New.DropDown.AllowResize = false;
            this.cboHonketMM_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboHonketMM_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboHonketMM_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.cboHonketMM_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cboHonketMM_New.ListHeaderPane.Visible = false;
            this.cboHonketMM_New.Location = new System.Drawing.Point(180, 253);
            this.cboHonketMM_New.Name = "cboHonketMM_New";
            this.cboHonketMM_New.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboHonketMM_New.Size = new System.Drawing.Size(45, 19);
            this.cboHonketMM_New.TabIndex = 42;
            //
            //cboChuketDD_New
            //
            this.cboChuketDD_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboChuketDD_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboChuketDD_New.DropDown.AllowResize = false;
            this.cboChuketDD_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboChuketDD_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboChuketDD_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.cboChuketDD_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cboChuketDD_New.ListHeaderPane.Visible = false;
            this.cboChuketDD_New.Location = new System.Drawing.Point(245, 232);
            this.cboChuketDD_New.Name = "cboChuketDD_New";
            this.cboChuketDD_New.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboChuketDD_New.Size = new System.Drawing.Size(45, 19);
            this.cboChuketDD_New.TabIndex = 37;
            //
            //cboChuketMM_New
            //
            this.cboChuketMM_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboChuketMM_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboChuketMM_New.DropDown.AllowResize = false;
            this.cboChuketMM_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboChuketMM_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboChuketMM_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.cboChuketMM_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cboChuketMM_New.ListHeaderPane.Visible = false;
            this.cboChuketMM_New.Location = new System.Drawing.Point(180, 232);
            this.cboChuketMM_New.Name = "cboChuketMM_New";
            this.cboChuketMM_New.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboChuketMM_New.Size = new System.Drawing.Size(45, 19);
            this.cboChuketMM_New.TabIndex = 35;
            //
            //lblHonket_Hi_New
            //
            this.lblHonket_Hi_New.BackColor = System.Drawing.Color.Transparent;
            this.lblHonket_Hi_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_Hi_New.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_Hi_New.Location = new System.Drawing.Point(290, 253);
            this.lblHonket_Hi_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_Hi_New.Name = "lblHonket_Hi_New";
            this.lblHonket_Hi_New.Size = new System.Drawing.Size(20, 19);
            this.lblHonket_Hi_New.TabIndex = 45;
            this.lblHonket_Hi_New.Text = "日";
            this.lblHonket_Hi_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblHonket_Tuki_New
            //
            this.lblHonket_Tuki_New.BackColor = System.Drawing.Color.Transparent;
            this.lblHonket_Tuki_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_Tuki_New.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_Tuki_New.Location = new System.Drawing.Point(225, 253);
            this.lblHonket_Tuki_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_Tuki_New.Name = "lblHonket_Tuki_New";
            this.lblHonket_Tuki_New.Size = new System.Drawing.Size(20, 19);
            this.lblHonket_Tuki_New.TabIndex = 43;
            this.lblHonket_Tuki_New.Text = "月";
            this.lblHonket_Tuki_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblHonket_New_Title
            //
            this.lblHonket_New_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblHonket_New_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_New_Title.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_New_Title.Location = new System.Drawing.Point(100, 253);
            this.lblHonket_New_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_New_Title.Name = "lblHonket_New_Title";
            this.lblHonket_New_Title.Size = new System.Drawing.Size(80, 19);
            this.lblHonket_New_Title.TabIndex = 41;
            this.lblHonket_New_Title.Text = "本決算";
            this.lblHonket_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblChuket_Hi_New
            //
            this.lblChuket_Hi_New.BackColor = System.Drawing.Color.Transparent;
            this.lblChuket_Hi_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_Hi_New.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_Hi_New.Location = new System.Drawing.Point(290, 232);
            this.lblChuket_Hi_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_Hi_New.Name = "lblChuket_Hi_New";
            this.lblChuket_Hi_New.Size = new System.Drawing.Size(20, 19);
            this.lblChuket_Hi_New.TabIndex = 38;
            this.lblChuket_Hi_New.Text = "日";
            this.lblChuket_Hi_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuket_Tuki_New
            //
            this.lblChuket_Tuki_New.BackColor = System.Drawing.Color.Transparent;
            this.lblChuket_Tuki_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_Tuki_New.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_Tuki_New.Location = new System.Drawing.Point(225, 232);
            this.lblChuket_Tuki_New.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_Tuki_New.Name = "lblChuket_Tuki_New";
            this.lblChuket_Tuki_New.Size = new System.Drawing.Size(20, 19);
            this.lblChuket_Tuki_New.TabIndex = 36;
            this.lblChuket_Tuki_New.Text = "月";
            this.lblChuket_Tuki_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuket_New_Title
            //
            this.lblChuket_New_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblChuket_New_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_New_Title.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_New_Title.Location = new System.Drawing.Point(100, 232);
            this.lblChuket_New_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_New_Title.Name = "lblChuket_New_Title";
            this.lblChuket_New_Title.Size = new System.Drawing.Size(80, 19);
            this.lblChuket_New_Title.TabIndex = 34;
            this.lblChuket_New_Title.Text = "中間決算";
            this.lblChuket_New_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //cboSimeYmd1_New
            //
            this.cboSimeYmd1_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboSimeYmd1_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSimeYmd1_New.DropDown.AllowResize = false;
            this.cboSimeYmd1_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSimeYmd1_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboSimeYmd1_New.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.cboSimeYmd1_New.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.cboSimeYmd1_New.ListHeaderPane.Visible = false;
            this.cboSimeYmd1_New.Location = new System.Drawing.Point(180, 211);
            this.cboSimeYmd1_New.Name = "cboSimeYmd1_New";
            this.cboSimeYmd1_New.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSimeYmd1_New.Size = new System.Drawing.Size(45, 19);
            this.cboSimeYmd1_New.TabIndex = 31;
            //
            //Label9
            //
            this.Label9.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label9.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label9.ForeColor = System.Drawing.Color.Black;
            this.Label9.Location = new System.Drawing.Point(100, 211);
            this.Label9.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(80, 19);
            this.Label9.TabIndex = 30;
            this.Label9.Text = "月次締日";
            this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label14
            //
            this.Label14.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label14.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label14.ForeColor = System.Drawing.Color.Black;
            this.Label14.Location = new System.Drawing.Point(0, 211);
            this.Label14.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(90, 19);
            this.Label14.TabIndex = 29;
            this.Label14.Text = "変更後情報";
            this.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblSeiqKakuteiYmd
            //
            this.lblSeiqKakuteiYmd.ForeColor = System.Drawing.Color.Red;
            this.lblSeiqKakuteiYmd.Location = new System.Drawing.Point(420, 148);
            this.lblSeiqKakuteiYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSeiqKakuteiYmd.Name = "lblSeiqKakuteiYmd";
            this.lblSeiqKakuteiYmd.Size = new System.Drawing.Size(80, 19);
            this.lblSeiqKakuteiYmd.TabIndex = 27;
            this.lblSeiqKakuteiYmd.Text = "9999/99/99";
            this.lblSeiqKakuteiYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblSeiqKakuteiYmd_Title
            //
            this.lblSeiqKakuteiYmd_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblSeiqKakuteiYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblSeiqKakuteiYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblSeiqKakuteiYmd_Title.Location = new System.Drawing.Point(320, 148);
            this.lblSeiqKakuteiYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSeiqKakuteiYmd_Title.Name = "lblSeiqKakuteiYmd_Title";
            this.lblSeiqKakuteiYmd_Title.Size = new System.Drawing.Size(100, 19);
            this.lblSeiqKakuteiYmd_Title.TabIndex = 26;
            this.lblSeiqKakuteiYmd_Title.Text = "最終請求確定";
            this.lblSeiqKakuteiYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblSeiqSimYmd
            //
            this.lblSeiqSimYmd.ForeColor = System.Drawing.Color.Black;
            this.lblSeiqSimYmd.Location = new System.Drawing.Point(180, 148);
            this.lblSeiqSimYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSeiqSimYmd.Name = "lblSeiqSimYmd";
            this.lblSeiqSimYmd.Size = new System.Drawing.Size(80, 19);
            this.lblSeiqSimYmd.TabIndex = 25;
            this.lblSeiqSimYmd.Text = "9999/99/99";
            this.lblSeiqSimYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label11
            //
            this.Label11.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label11.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label11.ForeColor = System.Drawing.Color.Black;
            this.Label11.Location = new System.Drawing.Point(100, 148);
            this.Label11.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label11.Name = "Label11";
            this.Label11.Size = new System.Drawing.Size(80, 19);
            this.Label11.TabIndex = 24;
            this.Label11.Text = "最終締切日";
            this.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblHonket_Hi_Old
            //
            this.lblHonket_Hi_Old.BackColor = System.Drawing.Color.Transparent;
            this.lblHonket_Hi_Old.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_Hi_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_Hi_Old.Location = new System.Drawing.Point(260, 106);
            this.lblHonket_Hi_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_Hi_Old.Name = "lblHonket_Hi_Old";
            this.lblHonket_Hi_Old.Size = new System.Drawing.Size(20, 19);
            this.lblHonket_Hi_Old.TabIndex = 21;
            this.lblHonket_Hi_Old.Text = "日";
            this.lblHonket_Hi_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblHonketDD_Old
            //
            this.lblHonketDD_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblHonketDD_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHonketDD_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonketDD_Old.Location = new System.Drawing.Point(230, 106);
            this.lblHonketDD_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonketDD_Old.Name = "lblHonketDD_Old";
            this.lblHonketDD_Old.Size = new System.Drawing.Size(30, 19);
            this.lblHonketDD_Old.TabIndex = 20;
            this.lblHonketDD_Old.Text = "99";
            this.lblHonketDD_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblHonket_Tuki_Old
            //
            this.lblHonket_Tuki_Old.BackColor = System.Drawing.Color.Transparent;
            this.lblHonket_Tuki_Old.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_Tuki_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_Tuki_Old.Location = new System.Drawing.Point(210, 106);
            this.lblHonket_Tuki_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_Tuki_Old.Name = "lblHonket_Tuki_Old";
            this.lblHonket_Tuki_Old.Size = new System.Drawing.Size(20, 19);
            this.lblHonket_Tuki_Old.TabIndex = 19;
            this.lblHonket_Tuki_Old.Text = "月";
            this.lblHonket_Tuki_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblHonketMM_Old
            //
            this.lblHonketMM_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblHonketMM_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHonketMM_Old.ForeColor = System.Drawing.Color.Black;
            this.lblHonketMM_Old.Location = new System.Drawing.Point(180, 106);
            this.lblHonketMM_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonketMM_Old.Name = "lblHonketMM_Old";
            this.lblHonketMM_Old.Size = new System.Drawing.Size(30, 19);
            this.lblHonketMM_Old.TabIndex = 18;
            this.lblHonketMM_Old.Text = "99";
            this.lblHonketMM_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblHonket_Old_Title
            //
            this.lblHonket_Old_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblHonket_Old_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblHonket_Old_Title.ForeColor = System.Drawing.Color.Black;
            this.lblHonket_Old_Title.Location = new System.Drawing.Point(100, 106);
            this.lblHonket_Old_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHonket_Old_Title.Name = "lblHonket_Old_Title";
            this.lblHonket_Old_Title.Size = new System.Drawing.Size(80, 19);
            this.lblHonket_Old_Title.TabIndex = 17;
            this.lblHonket_Old_Title.Text = "本決算";
            this.lblHonket_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblChuket_Hi_Old
            //
            this.lblChuket_Hi_Old.BackColor = System.Drawing.Color.Transparent;
            this.lblChuket_Hi_Old.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_Hi_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_Hi_Old.Location = new System.Drawing.Point(260, 85);
            this.lblChuket_Hi_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_Hi_Old.Name = "lblChuket_Hi_Old";
            this.lblChuket_Hi_Old.Size = new System.Drawing.Size(20, 19);
            this.lblChuket_Hi_Old.TabIndex = 14;
            this.lblChuket_Hi_Old.Text = "日";
            this.lblChuket_Hi_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuketDD_Old
            //
            this.lblChuketDD_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblChuketDD_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblChuketDD_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuketDD_Old.Location = new System.Drawing.Point(230, 85);
            this.lblChuketDD_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuketDD_Old.Name = "lblChuketDD_Old";
            this.lblChuketDD_Old.Size = new System.Drawing.Size(30, 19);
            this.lblChuketDD_Old.TabIndex = 13;
            this.lblChuketDD_Old.Text = "99";
            this.lblChuketDD_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblChuket_Tuki_Old
            //
            this.lblChuket_Tuki_Old.BackColor = System.Drawing.Color.Transparent;
            this.lblChuket_Tuki_Old.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_Tuki_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_Tuki_Old.Location = new System.Drawing.Point(210, 85);
            this.lblChuket_Tuki_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_Tuki_Old.Name = "lblChuket_Tuki_Old";
            this.lblChuket_Tuki_Old.Size = new System.Drawing.Size(20, 19);
            this.lblChuket_Tuki_Old.TabIndex = 12;
            this.lblChuket_Tuki_Old.Text = "月";
            this.lblChuket_Tuki_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //lblChuketMM_Old
            //
            this.lblChuketMM_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblChuketMM_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblChuketMM_Old.ForeColor = System.Drawing.Color.Black;
            this.lblChuketMM_Old.Location = new System.Drawing.Point(180, 85);
            this.lblChuketMM_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuketMM_Old.Name = "lblChuketMM_Old";
            this.lblChuketMM_Old.Size = new System.Drawing.Size(30, 19);
            this.lblChuketMM_Old.TabIndex = 11;
            this.lblChuketMM_Old.Text = "99";
            this.lblChuketMM_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblChuket_Old_Title
            //
            this.lblChuket_Old_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblChuket_Old_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblChuket_Old_Title.ForeColor = System.Drawing.Color.Black;
            this.lblChuket_Old_Title.Location = new System.Drawing.Point(100, 85);
            this.lblChuket_Old_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblChuket_Old_Title.Name = "lblChuket_Old_Title";
            this.lblChuket_Old_Title.Size = new System.Drawing.Size(80, 19);
            this.lblChuket_Old_Title.TabIndex = 10;
            this.lblChuket_Old_Title.Text = "中間決算";
            this.lblChuket_Old_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblSimeYmd1_Old
            //
            this.lblSimeYmd1_Old.BackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.lblSimeYmd1_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSimeYmd1_Old.ForeColor = System.Drawing.Color.Black;
            this.lblSimeYmd1_Old.Location = new System.Drawing.Point(180, 64);
            this.lblSimeYmd1_Old.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSimeYmd1_Old.Name = "lblSimeYmd1_Old";
            this.lblSimeYmd1_Old.Size = new System.Drawing.Size(30, 19);
            this.lblSimeYmd1_Old.TabIndex = 7;
            this.lblSimeYmd1_Old.Text = "99";
            this.lblSimeYmd1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label3
            //
            this.Label3.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label3.ForeColor = System.Drawing.Color.Black;
            this.Label3.Location = new System.Drawing.Point(100, 64);
            this.Label3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(80, 19);
            this.Label3.TabIndex = 6;
            this.Label3.Text = "月次締日";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblTargetNm2
            //
            this.lblTargetNm2.ForeColor = System.Drawing.Color.Black;
            this.lblTargetNm2.Location = new System.Drawing.Point(180, 22);
            this.lblTargetNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTargetNm2.Name = "lblTargetNm2";
            this.lblTargetNm2.Size = new System.Drawing.Size(580, 19);
            this.lblTargetNm2.TabIndex = 4;
            this.lblTargetNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblTargetNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label5
            //
            this.Label5.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label5.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label5.ForeColor = System.Drawing.Color.Black;
            this.Label5.Location = new System.Drawing.Point(100, 22);
            this.Label5.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(80, 19);
            this.Label5.TabIndex = 3;
            this.Label5.Text = "名称２";
            this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblTargetNm1
            //
            this.lblTargetNm1.ForeColor = System.Drawing.Color.Black;
            this.lblTargetNm1.Location = new System.Drawing.Point(180, 1);
            this.lblTargetNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTargetNm1.Name = "lblTargetNm1";
            this.lblTargetNm1.Size = new System.Drawing.Size(580, 19);
            this.lblTargetNm1.TabIndex = 2;
            this.lblTargetNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblTargetNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //Label1
            //
            this.Label1.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label1.ForeColor = System.Drawing.Color.Black;
            this.Label1.Location = new System.Drawing.Point(100, 1);
            this.Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(80, 19);
            this.Label1.TabIndex = 1;
            this.Label1.Text = "名称１";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label4
            //
            this.Label4.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.Label4.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.Label4.ForeColor = System.Drawing.Color.Black;
            this.Label4.Location = new System.Drawing.Point(0, 1);
            this.Label4.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(90, 19);
            this.Label4.TabIndex = 0;
            this.Label4.Text = "変更前情報";
            this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //txtNewSimeYmd_1st
            //
            this.txtNewSimeYmd_1st.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtNewSimeYmd_1st.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtNewSimeYmd_1st.DisabledBackColor = System.Drawing.Color.FromArgb(219,255,150);
            this.txtNewSimeYmd_1st.DisabledForeColor = System.Drawing.Color.Black;
            this.txtNewSimeYmd_1st.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtNewSimeYmd_1st.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtNewSimeYmd_1st.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtNewSimeYmd_1st.Location = new System.Drawing.Point(120, 295);
            this.txtNewSimeYmd_1st.Name = "txtNewSimeYmd_1st";
            this.txtNewSimeYmd_1st.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            this.txtNewSimeYmd_1st.orgMaxValue = "9999/12/31";
            this.txtNewSimeYmd_1st.orgMinValue = "0001/01/01";
            this.txtNewSimeYmd_1st.PromptChar = ' ';
            this.txtNewSimeYmd_1st.Size = new System.Drawing.Size(95, 19);
            this.txtNewSimeYmd_1st.TabIndex = 49;
            this.txtNewSimeYmd_1st.Value = new System.DateTime?(new System.DateTime(2010, 6, 11, 12, 0, 0, 0));
            //
            //lblDenYmd_Title
            //
            this.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(153,221,187);
            this.lblDenYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblDenYmd_Title.Location = new System.Drawing.Point(0, 295);
            this.lblDenYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenYmd_Title.Name = "lblDenYmd_Title";
            this.lblDenYmd_Title.Size = new System.Drawing.Size(120, 19);
            this.lblDenYmd_Title.TabIndex = 48;
            this.lblDenYmd_Title.Text = "変更後初回締日";
            this.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //Label18
            //
            this.Label18.ForeColor = System.Drawing.Color.Black;
            this.Label18.Location = new System.Drawing.Point(120, 316);
            this.Label18.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label18.Name = "Label18";
            this.Label18.Size = new System.Drawing.Size(80, 19);
            this.Label18.TabIndex = 51;
            this.Label18.Text = "当変更では";
            this.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //pnlSetumei
            //
            this.pnlSetumei.BackColor = System.Drawing.Color.Transparent;
            this.pnlSetumei.Controls.Add(this.lblSetumei);
            this.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlSetumei.Location = new System.Drawing.Point(0, 483);
            this.pnlSetumei.Name = "pnlSetumei";
            this.pnlSetumei.Size = new System.Drawing.Size(784, 27);
            this.pnlSetumei.TabIndex = 2;
            //
            //lblSetumei
            //
            this.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Conversions.ToByte(128));
            this.lblSetumei.Location = new System.Drawing.Point(0, 0);
            this.lblSetumei.Name = "lblSetumei";
            this.lblSetumei.Size = new System.Drawing.Size(784, 27);
            this.lblSetumei.TabIndex = 22;
            this.lblSetumei.Text = "項目説明文";
            this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            //FRM_F71_001
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(7.0f, 13.0f);
            this.ClientSize = new System.Drawing.Size(784, 552);
            this.Controls.Add(this.pnlSetumei);
            this.Icon = (System.Drawing.Icon)(resources.GetObject("$this.Icon"));
            this.MinimumSize = new System.Drawing.Size(400, 300);
            this.Name = "FRM_F71_001";
            this.Text = C_GAMEN_NAME;
            this.Controls.SetChildIndex(this.pnlTitle, 0);
            this.Controls.SetChildIndex(this.pnlFoot, 0);
            this.Controls.SetChildIndex(this.pnlSetumei, 0);
            this.Controls.SetChildIndex(this.pnl1, 0);
            this.pnlFoot.ResumeLayout(false);
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            this.grpKey.ResumeLayout(false);
            this.pnlKey.ResumeLayout(false);
            this.pnlMstType.ResumeLayout(false);
            this.pnlMstType.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtTargetCd).EndInit();
            this.grpSyousai.ResumeLayout(false);
            this.pnlSyousai.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.txtHonketKaisyuCd_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtChuketKaisyuCd_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKaisyuCd1_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboHonketDD_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboHonketMM_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboChuketDD_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboChuketMM_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboSimeYmd1_New).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtNewSimeYmd_1st).EndInit();
            this.pnlSetumei.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }

}
