using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity;
using GrapeCity.Win;
using GrapeCity.Win.Editors;
using AdvanceSoftware;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;

namespace MiteRio
{
    public partial class FRM_LU06_001 : MiteRio.FRM_COM01_001
    {
        public Ctl_GcColorCombo cboJigyou;
        public Ctl_GcCdBox txtTanCd;
        public Ctl_GcColorDate txtEndYmdFr;
        public Ctl_GcColorDate txtHaitYmdFr;
        public Ctl_GcColorDate txtEndYmdTo;
        public System.Windows.Forms.Label Label26;
        public System.Windows.Forms.Label Label27;
        public Ctl_GcColorDate txtHaitYmdTo;
        public System.Windows.Forms.Label Label20;
        public System.Windows.Forms.Label Label22;
        public Ctl_GcColorDate txtStartYmdTo;
        public Ctl_GcColorDate txtStartYmdFr;
        public System.Windows.Forms.Label Label31;
        public System.Windows.Forms.Label Label30;
        public Ctl_GcCdBox txtHinCdTo;
        public Ctl_GcCdBox txtHinCdFr;
        public Ctl_GcCdBox txtTokskCd;
        public System.Windows.Forms.Button btnSyosai;
        public System.Windows.Forms.Button btnSearch;
        public Ctl_GcColorDate txtDenYmdTo;
        public Ctl_GcColorDate txtDenYmdFr;
        public Ctl_GcColorCombo cboKey3;
        public Ctl_GcColorCombo cboKey2;
        public Ctl_GcColorCombo cboKey1;
        public Ctl_GcColorCombo cboJoken;
        public System.Windows.Forms.Label Label4;
        public System.Windows.Forms.Label Label8;
        public System.Windows.Forms.Label Label3;
        public System.Windows.Forms.Label Label2;
        public System.Windows.Forms.Label Label7;
        public System.Windows.Forms.Label Label6;
        public System.Windows.Forms.Label Label1;
        public Ctl_ColorCheck chkPreview;
        public System.Windows.Forms.Label lblTokskRm;
        public System.Windows.Forms.Panel Panel1;
        public System.Windows.Forms.Label lblTanRm;
        public FarPoint.Win.Spread.FpSpread spdMain;
        public FarPoint.Win.Spread.SheetView spdMain_Sheet3;
        public FarPoint.Win.Spread.SheetView spdMain_Sheet1;
        public System.Windows.Forms.Label Label5;
        public System.Windows.Forms.Label Label15;
        public System.Windows.Forms.Label Label9;
        private AdvanceSoftware.VBReport.CellReport XlsxReport1;
        public GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        public System.Windows.Forms.ToolTip ToolTip1;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            Panel1 = new System.Windows.Forms.Panel();
            Label9 = new System.Windows.Forms.Label();
            Label15 = new System.Windows.Forms.Label();
            lblTanRm = new System.Windows.Forms.Label();
            cboJigyou = new Ctl_GcColorCombo(components);
            txtTanCd = new Ctl_GcCdBox(components);
            txtEndYmdFr = new Ctl_GcColorDate(components);
            txtHaitYmdFr = new Ctl_GcColorDate(components);
            txtEndYmdTo = new Ctl_GcColorDate(components);
            Label26 = new System.Windows.Forms.Label();
            Label27 = new System.Windows.Forms.Label();
            txtHaitYmdTo = new Ctl_GcColorDate(components);
            Label20 = new System.Windows.Forms.Label();
            Label22 = new System.Windows.Forms.Label();
            txtStartYmdTo = new Ctl_GcColorDate(components);
            txtStartYmdFr = new Ctl_GcColorDate(components);
            Label31 = new System.Windows.Forms.Label();
            Label30 = new System.Windows.Forms.Label();
            txtHinCdTo = new Ctl_GcCdBox(components);
            txtHinCdFr = new Ctl_GcCdBox(components);
            txtTokskCd = new Ctl_GcCdBox(components);
            lblTokskRm = new System.Windows.Forms.Label();
            chkPreview = new Ctl_ColorCheck();
            btnSyosai = new System.Windows.Forms.Button();
            btnSearch = new System.Windows.Forms.Button();
            txtDenYmdTo = new Ctl_GcColorDate(components);
            txtDenYmdFr = new Ctl_GcColorDate(components);
            cboKey3 = new Ctl_GcColorCombo(components);
            cboKey2 = new Ctl_GcColorCombo(components);
            cboKey1 = new Ctl_GcColorCombo(components);
            cboJoken = new Ctl_GcColorCombo(components);
            Label4 = new System.Windows.Forms.Label();
            Label5 = new System.Windows.Forms.Label();
            Label8 = new System.Windows.Forms.Label();
            Label3 = new System.Windows.Forms.Label();
            Label2 = new System.Windows.Forms.Label();
            Label7 = new System.Windows.Forms.Label();
            Label6 = new System.Windows.Forms.Label();
            Label1 = new System.Windows.Forms.Label();
            spdMain = new FarPoint.Win.Spread.FpSpread();
            spdMain_Sheet3 = new FarPoint.Win.Spread.SheetView();
            spdMain_Sheet1 = new FarPoint.Win.Spread.SheetView();
            XlsxReport1 = new AdvanceSoftware.VBReport.CellReport(components);
            GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(components);
            ToolTip1 = new System.Windows.Forms.ToolTip(components);
            pnlFoot.SuspendLayout();
            pnlTitle.SuspendLayout();
            pnl1.SuspendLayout();
            Panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)cboJigyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtTanCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtEndYmdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtHaitYmdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtEndYmdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtHaitYmdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtStartYmdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtStartYmdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtHinCdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtHinCdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtTokskCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtDenYmdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtDenYmdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboKey3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboKey2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboKey1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboJoken).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMain).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMain_Sheet3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMain_Sheet1).BeginInit();
            SuspendLayout();
            // 
            // btnF5
            // 
            btnF5.Text = "";
            // 
            // btnF6
            // 
            btnF6.Text = "";
            // 
            // btnF7
            // 
            btnF7.Text = "";
            // 
            // btnF11
            // 
            btnF11.Text = "エクセル";
            // 
            // btnF8
            // 
            btnF8.Text = "";
            // 
            // btnF10
            // 
            btnF10.Text = "印刷";
            // 
            // btnF9
            // 
            btnF9.Text = "ｴｸｽﾎﾟｰﾄ";
            // 
            // lblFrmTitle
            // 
            lblFrmTitle.Text = "受注明細表";
            // 
            // pnl1
            // 

            pnl1.Controls.Add(spdMain);
            pnl1.Controls.Add(Panel1);
            pnl1.Dock = DockStyle.Fill;
            pnl1.Location = new System.Drawing.Point(0, 34);
            pnl1.Size = new System.Drawing.Size(792, 490);
            // 
            // Panel1
            // 
            Panel1.Controls.Add(Label9);
            Panel1.Controls.Add(Label15);
            Panel1.Controls.Add(lblTanRm);
            Panel1.Controls.Add(cboJigyou);
            Panel1.Controls.Add(txtTanCd);
            Panel1.Controls.Add(txtEndYmdFr);
            Panel1.Controls.Add(txtHaitYmdFr);
            Panel1.Controls.Add(txtEndYmdTo);
            Panel1.Controls.Add(Label26);
            Panel1.Controls.Add(Label27);
            Panel1.Controls.Add(txtHaitYmdTo);
            Panel1.Controls.Add(Label20);
            Panel1.Controls.Add(Label22);
            Panel1.Controls.Add(txtStartYmdTo);
            Panel1.Controls.Add(txtStartYmdFr);
            Panel1.Controls.Add(Label31);
            Panel1.Controls.Add(Label30);
            Panel1.Controls.Add(txtHinCdTo);
            Panel1.Controls.Add(txtHinCdFr);
            Panel1.Controls.Add(txtTokskCd);
            Panel1.Controls.Add(lblTokskRm);
            Panel1.Controls.Add(chkPreview);
            Panel1.Controls.Add(btnSyosai);
            Panel1.Controls.Add(btnSearch);
            Panel1.Controls.Add(txtDenYmdTo);
            Panel1.Controls.Add(txtDenYmdFr);
            Panel1.Controls.Add(cboKey3);
            Panel1.Controls.Add(cboKey2);
            Panel1.Controls.Add(cboKey1);
            Panel1.Controls.Add(cboJoken);
            Panel1.Controls.Add(Label4);
            Panel1.Controls.Add(Label5);
            Panel1.Controls.Add(Label8);
            Panel1.Controls.Add(Label3);
            Panel1.Controls.Add(Label2);
            Panel1.Controls.Add(Label7);
            Panel1.Controls.Add(Label6);
            Panel1.Controls.Add(Label1);
            Panel1.Dock = DockStyle.Top;
            Panel1.Location = new System.Drawing.Point(0, 0);
            Panel1.Name = "Panel1";
            Panel1.Size = new System.Drawing.Size(788, 172);
            Panel1.TabIndex = 0;
            // 
            // Label9
            // 
            Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label9.Location = new System.Drawing.Point(43, 106);
            Label9.Name = "Label9";
            Label9.Size = new System.Drawing.Size(77, 19);
            Label9.TabIndex = 70;
            Label9.Text = "事業所";
            Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label15
            // 
            Label15.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label15.Location = new System.Drawing.Point(402, 106);
            Label15.Name = "Label15";
            Label15.Size = new System.Drawing.Size(77, 19);
            Label15.TabIndex = 71;
            Label15.Text = "担当者";
            Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            lblTanRm.AutoSize = true;
            lblTanRm.Location = new System.Drawing.Point(541, 109);
            lblTanRm.Name = "lblTanRm";
            lblTanRm.Size = new System.Drawing.Size(63, 13);
            lblTanRm.TabIndex = 74;
            lblTanRm.Text = "担当略名";
            // 
            // cboJigyou
            // 
            cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboJigyou.DropDown.AllowResize = false;
            cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off;
            cboJigyou.ListHeaderPane.Visible = false;
            cboJigyou.Location = new System.Drawing.Point(120, 106);
            cboJigyou.Name = "cboJigyou";
            cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            cboJigyou.Size = new System.Drawing.Size(126, 19);
            cboJigyou.TabIndex = 12;
            // 
            // txtTanCd
            // 
            txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtTanCd.Format = "Aa9#";
            txtTanCd.HighlightText = true;
            txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtTanCd.Location = new System.Drawing.Point(480, 106);
            txtTanCd.MaxLength = 4;
            txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtTanCd.Name = "txtTanCd";
            txtTanCd.orgHinBnrCd1Text = null;
            txtTanCd.orgHinBnrCd2Text = null;
            txtTanCd.orgHinBnrCd3Text = null;
            txtTanCd.orgInvalidCdClear = true;
            txtTanCd.orgLabelNm1 = null;
            txtTanCd.orgLabelNm2 = null;
            txtTanCd.orgLabelRm = lblTanRm;
            txtTanCd.orgNeedHinKouseihinFl = -1;
            txtTanCd.orgNeedKeyDownSansyo = true;
            txtTanCd.orgNeedValidCheck = true;
            txtTanCd.orgNeedZaikoYou = false;
            txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto;
            txtTanCd.Size = new System.Drawing.Size(55, 19);
            txtTanCd.TabIndex = 13;
            txtTanCd.Text = "1234";
            // 
            // txtEndYmdFr
            // 
            txtEndYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtEndYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtEndYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtEndYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtEndYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtEndYmdFr.Location = new System.Drawing.Point(480, 63);
            txtEndYmdFr.Name = "txtEndYmdFr";
            txtEndYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtEndYmdFr.orgMaxValue = "9999/12/31";
            txtEndYmdFr.orgMinValue = "0001/01/01";
            txtEndYmdFr.PromptChar = ' ';
            txtEndYmdFr.Size = new System.Drawing.Size(99, 19);
            txtEndYmdFr.TabIndex = 7;
            txtEndYmdFr.Value = new DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // txtHaitYmdFr
            // 
            txtHaitYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtHaitYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtHaitYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtHaitYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtHaitYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtHaitYmdFr.Location = new System.Drawing.Point(480, 42);
            txtHaitYmdFr.Name = "txtHaitYmdFr";
            txtHaitYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtHaitYmdFr.orgMaxValue = "9999/12/31";
            txtHaitYmdFr.orgMinValue = "0001/01/01";
            txtHaitYmdFr.PromptChar = ' ';
            txtHaitYmdFr.Size = new System.Drawing.Size(99, 19);
            txtHaitYmdFr.TabIndex = 3;
            txtHaitYmdFr.Value = new DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // txtEndYmdTo
            // 
            txtEndYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtEndYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtEndYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtEndYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtEndYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtEndYmdTo.Location = new System.Drawing.Point(611, 63);
            txtEndYmdTo.Name = "txtEndYmdTo";
            txtEndYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtEndYmdTo.orgMaxValue = "9999/12/31";
            txtEndYmdTo.orgMinValue = "0001/01/01";
            txtEndYmdTo.PromptChar = ' ';
            txtEndYmdTo.Size = new System.Drawing.Size(97, 19);
            txtEndYmdTo.TabIndex = 8;
            txtEndYmdTo.Value = new DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // Label26
            // 
            Label26.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label26.Location = new System.Drawing.Point(402, 63);
            Label26.Name = "Label26";
            Label26.Size = new System.Drawing.Size(77, 19);
            Label26.TabIndex = 68;
            Label26.Text = "返却日";
            Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label27
            // 
            Label27.AutoSize = true;
            Label27.Location = new System.Drawing.Point(584, 66);
            Label27.Name = "Label27";
            Label27.Size = new System.Drawing.Size(21, 13);
            Label27.TabIndex = 69;
            Label27.Text = "～";
            // 
            // txtHaitYmdTo
            // 
            txtHaitYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtHaitYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtHaitYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtHaitYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtHaitYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtHaitYmdTo.Location = new System.Drawing.Point(611, 42);
            txtHaitYmdTo.Name = "txtHaitYmdTo";
            txtHaitYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtHaitYmdTo.orgMaxValue = "9999/12/31";
            txtHaitYmdTo.orgMinValue = "0001/01/01";
            txtHaitYmdTo.PromptChar = ' ';
            txtHaitYmdTo.Size = new System.Drawing.Size(97, 19);
            txtHaitYmdTo.TabIndex = 4;
            txtHaitYmdTo.Value = new DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // Label20
            // 
            Label20.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label20.Location = new System.Drawing.Point(402, 42);
            Label20.Name = "Label20";
            Label20.Size = new System.Drawing.Size(77, 19);
            Label20.TabIndex = 66;
            Label20.Text = "納品日";
            Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label22
            // 
            Label22.AutoSize = true;
            Label22.Location = new System.Drawing.Point(584, 45);
            Label22.Name = "Label22";
            Label22.Size = new System.Drawing.Size(21, 13);
            Label22.TabIndex = 67;
            Label22.Text = "～";
            // 
            // txtStartYmdTo
            // 
            txtStartYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtStartYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtStartYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtStartYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtStartYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtStartYmdTo.Location = new System.Drawing.Point(252, 63);
            txtStartYmdTo.Name = "txtStartYmdTo";
            txtStartYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtStartYmdTo.orgMaxValue = "9999/12/31";
            txtStartYmdTo.orgMinValue = "0001/01/01";
            txtStartYmdTo.PromptChar = ' ';
            txtStartYmdTo.Size = new System.Drawing.Size(97, 19);
            txtStartYmdTo.TabIndex = 6;
            txtStartYmdTo.Value = new DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // txtStartYmdFr
            // 
            txtStartYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtStartYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtStartYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtStartYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtStartYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtStartYmdFr.Location = new System.Drawing.Point(120, 63);
            txtStartYmdFr.Name = "txtStartYmdFr";
            txtStartYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtStartYmdFr.orgMaxValue = "9999/12/31";
            txtStartYmdFr.orgMinValue = "0001/01/01";
            txtStartYmdFr.PromptChar = ' ';
            txtStartYmdFr.Size = new System.Drawing.Size(99, 19);
            txtStartYmdFr.TabIndex = 5;
            txtStartYmdFr.Value = new DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // Label31
            // 
            Label31.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label31.Location = new System.Drawing.Point(43, 63);
            Label31.Name = "Label31";
            Label31.Size = new System.Drawing.Size(77, 19);
            Label31.TabIndex = 64;
            Label31.Text = "開始日";
            Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label30
            // 
            Label30.AutoSize = true;
            Label30.Location = new System.Drawing.Point(225, 66);
            Label30.Name = "Label30";
            Label30.Size = new System.Drawing.Size(21, 13);
            Label30.TabIndex = 65;
            Label30.Text = "～";
            // 
            // txtHinCdTo
            // 
            txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtHinCdTo.Format = "Aa9#";
            txtHinCdTo.HighlightText = true;
            txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtHinCdTo.Location = new System.Drawing.Point(637, 84);
            txtHinCdTo.MaxLength = 14;
            txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtHinCdTo.Name = "txtHinCdTo";
            txtHinCdTo.orgHinBnrCd1Text = null;
            txtHinCdTo.orgHinBnrCd2Text = null;
            txtHinCdTo.orgHinBnrCd3Text = null;
            txtHinCdTo.orgInvalidCdClear = true;
            txtHinCdTo.orgLabelNm1 = null;
            txtHinCdTo.orgLabelNm2 = null;
            txtHinCdTo.orgLabelRm = null;
            txtHinCdTo.orgNeedHinKouseihinFl = -1;
            txtHinCdTo.orgNeedKeyDownSansyo = true;
            txtHinCdTo.orgNeedValidCheck = true;
            txtHinCdTo.orgNeedZaikoYou = false;
            txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            txtHinCdTo.Size = new System.Drawing.Size(126, 19);
            txtHinCdTo.TabIndex = 11;
            txtHinCdTo.Text = "12345678901234";
            // 
            // txtHinCdFr
            // 
            txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtHinCdFr.Format = "Aa9#";
            txtHinCdFr.HighlightText = true;
            txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtHinCdFr.Location = new System.Drawing.Point(478, 84);
            txtHinCdFr.MaxLength = 14;
            txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtHinCdFr.Name = "txtHinCdFr";
            txtHinCdFr.orgHinBnrCd1Text = null;
            txtHinCdFr.orgHinBnrCd2Text = null;
            txtHinCdFr.orgHinBnrCd3Text = null;
            txtHinCdFr.orgInvalidCdClear = true;
            txtHinCdFr.orgLabelNm1 = null;
            txtHinCdFr.orgLabelNm2 = null;
            txtHinCdFr.orgLabelRm = null;
            txtHinCdFr.orgNeedHinKouseihinFl = -1;
            txtHinCdFr.orgNeedKeyDownSansyo = true;
            txtHinCdFr.orgNeedValidCheck = true;
            txtHinCdFr.orgNeedZaikoYou = false;
            txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            txtHinCdFr.Size = new System.Drawing.Size(126, 19);
            txtHinCdFr.TabIndex = 10;
            txtHinCdFr.Text = "12345678901234";
            // 
            // txtTokskCd
            // 
            txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtTokskCd.Format = "Aa9#";
            txtTokskCd.HighlightText = true;
            txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtTokskCd.Location = new System.Drawing.Point(120, 84);
            txtTokskCd.MaxLength = 14;
            txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtTokskCd.Name = "txtTokskCd";
            txtTokskCd.orgHinBnrCd1Text = null;
            txtTokskCd.orgHinBnrCd2Text = null;
            txtTokskCd.orgHinBnrCd3Text = null;
            txtTokskCd.orgInvalidCdClear = true;
            txtTokskCd.orgLabelNm1 = null;
            txtTokskCd.orgLabelNm2 = null;
            txtTokskCd.orgLabelRm = lblTokskRm;
            txtTokskCd.orgNeedHinKouseihinFl = -1;
            txtTokskCd.orgNeedKeyDownSansyo = true;
            txtTokskCd.orgNeedValidCheck = true;
            txtTokskCd.orgNeedZaikoYou = false;
            txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk;
            txtTokskCd.Size = new System.Drawing.Size(126, 19);
            txtTokskCd.TabIndex = 9;
            txtTokskCd.Text = "12345678901234";
            // 
            // lblTokskRm
            // 
            lblTokskRm.AutoSize = true;
            lblTokskRm.Location = new System.Drawing.Point(247, 87);
            lblTokskRm.Name = "lblTokskRm";
            lblTokskRm.Size = new System.Drawing.Size(147, 13);
            lblTokskRm.TabIndex = 13;
            lblTokskRm.Text = "得意先略名ＫＫＫＫＱ";
            // 
            // chkPreview
            // 
            chkPreview.AutoSize = true;
            chkPreview.Location = new System.Drawing.Point(47, 151);
            chkPreview.Name = "chkPreview";
            chkPreview.Size = new System.Drawing.Size(152, 17);
            chkPreview.TabIndex = 17;
            chkPreview.Text = "印刷プレビューあり";
            chkPreview.UseVisualStyleBackColor = true;
            // 
            // btnSyosai
            // 
            btnSyosai.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnSyosai.ForeColor = System.Drawing.Color.White;
            btnSyosai.Location = new System.Drawing.Point(620, 138);
            btnSyosai.Name = "btnSyosai";
            btnSyosai.Size = new System.Drawing.Size(100, 27);
            btnSyosai.TabIndex = 19;
            btnSyosai.Text = "詳細設定(&S)";
            btnSyosai.UseVisualStyleBackColor = false;
            // 
            // btnSearch
            // 
            btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnSearch.ForeColor = System.Drawing.Color.White;
            btnSearch.Location = new System.Drawing.Point(514, 138);
            btnSearch.Name = "btnSearch";
            btnSearch.Size = new System.Drawing.Size(100, 27);
            btnSearch.TabIndex = 18;
            btnSearch.Text = "集計(F1)";
            btnSearch.UseVisualStyleBackColor = false;
            // 
            // txtDenYmdTo
            // 
            txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtDenYmdTo.Location = new System.Drawing.Point(252, 42);
            txtDenYmdTo.Name = "txtDenYmdTo";
            txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtDenYmdTo.orgMaxValue = "9999/12/31";
            txtDenYmdTo.orgMinValue = "0001/01/01";
            txtDenYmdTo.PromptChar = ' ';
            txtDenYmdTo.Size = new System.Drawing.Size(97, 19);
            txtDenYmdTo.TabIndex = 2;
            txtDenYmdTo.Value = new DateTime(2010, 7, 6, 6, 52, 46, 0);
            // 
            // txtDenYmdFr
            // 
            txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtDenYmdFr.Location = new System.Drawing.Point(120, 42);
            txtDenYmdFr.Name = "txtDenYmdFr";
            txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Restore;
            txtDenYmdFr.orgMaxValue = "9999/12/31";
            txtDenYmdFr.orgMinValue = "0001/01/01";
            txtDenYmdFr.PromptChar = ' ';
            txtDenYmdFr.Size = new System.Drawing.Size(99, 19);
            txtDenYmdFr.TabIndex = 1;
            txtDenYmdFr.Value = new DateTime(2010, 7, 6, 6, 52, 46, 0);
            // 
            // cboKey3
            // 
            cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboKey3.DropDown.AllowResize = false;
            cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off;
            cboKey3.ListHeaderPane.Visible = false;
            cboKey3.Location = new System.Drawing.Point(379, 128);
            cboKey3.Name = "cboKey3";
            cboKey3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            cboKey3.Size = new System.Drawing.Size(120, 19);
            cboKey3.TabIndex = 16;
            // 
            // cboKey2
            // 
            cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboKey2.DropDown.AllowResize = false;
            cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off;
            cboKey2.ListHeaderPane.Visible = false;
            cboKey2.Location = new System.Drawing.Point(252, 128);
            cboKey2.Name = "cboKey2";
            cboKey2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            cboKey2.Size = new System.Drawing.Size(120, 19);
            cboKey2.TabIndex = 15;
            // 
            // cboKey1
            // 
            cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboKey1.DropDown.AllowResize = false;
            cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off;
            cboKey1.ListHeaderPane.Visible = false;
            cboKey1.Location = new System.Drawing.Point(121, 128);
            cboKey1.Name = "cboKey1";
            cboKey1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            cboKey1.Size = new System.Drawing.Size(126, 19);
            cboKey1.TabIndex = 14;
            // 
            // cboJoken
            // 
            cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboJoken.DropDown.AllowResize = false;
            cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off;
            cboJoken.ListHeaderPane.Visible = false;
            cboJoken.Location = new System.Drawing.Point(120, 21);
            cboJoken.Name = "cboJoken";
            cboJoken.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            GcShortcut1.SetShortcuts(
            this.cboJoken, new GrapeCity.Win.Editors.ShortcutCollection(
            new System.Windows.Forms.Keys[] {
        System.Windows.Forms.Keys.Space}, new object[] {
        cboJoken}, new string[] {
        "SwitchDropDown"}));
            cboJoken.Size = new System.Drawing.Size(274, 19);
            cboJoken.TabIndex = 0;
            // 
            // Label4
            // 
            Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label4.Location = new System.Drawing.Point(44, 128);
            Label4.Name = "Label4";
            Label4.Size = new System.Drawing.Size(77, 19);
            Label4.TabIndex = 0;
            Label4.Text = "並べ替え";
            Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label5
            // 
            Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label5.Location = new System.Drawing.Point(402, 84);
            Label5.Name = "Label5";
            Label5.Size = new System.Drawing.Size(77, 19);
            Label5.TabIndex = 0;
            Label5.Text = "商品";
            Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label8
            // 
            Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label8.Location = new System.Drawing.Point(43, 84);
            Label8.Name = "Label8";
            Label8.Size = new System.Drawing.Size(77, 19);
            Label8.TabIndex = 0;
            Label8.Text = "得意先";
            Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label3
            // 
            Label3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label3.Location = new System.Drawing.Point(43, 42);
            Label3.Name = "Label3";
            Label3.Size = new System.Drawing.Size(77, 19);
            Label3.TabIndex = 0;
            Label3.Text = "受注日";
            Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label2
            // 
            Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label2.Location = new System.Drawing.Point(43, 21);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(77, 19);
            Label2.TabIndex = 0;
            Label2.Text = "帳票種類";
            Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label7
            // 
            Label7.AutoSize = true;
            Label7.Location = new System.Drawing.Point(610, 87);
            Label7.Name = "Label7";
            Label7.Size = new System.Drawing.Size(21, 13);
            Label7.TabIndex = 0;
            Label7.Text = "～";
            // 
            // Label6
            // 
            Label6.AutoSize = true;
            Label6.Location = new System.Drawing.Point(225, 45);
            Label6.Name = "Label6";
            Label6.Size = new System.Drawing.Size(21, 13);
            Label6.TabIndex = 0;
            Label6.Text = "～";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new System.Drawing.Point(12, 8);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(63, 13);
            Label1.TabIndex = 0;
            Label1.Text = "出力条件";
            // 
            // spdMain
            // 
            spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, ";
            spdMain.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            spdMain.Dock = DockStyle.Fill;
            spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable;
            spdMain.Location = new System.Drawing.Point(0, 172);
            spdMain.Name = "spdMain";
            spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No;
            spdMain.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {
            spdMain_Sheet3,
            spdMain_Sheet1});
            spdMain.Size = new System.Drawing.Size(788, 314);
            spdMain.TabIndex = 1;
            // 
            // spdMain_Sheet3
            // 
            spdMain_Sheet3.Reset();
            spdMain_Sheet3.SheetName = "Sheet1";
            // Formulas and custom names must be loaded with R1C1 reference style
            spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spdMain_Sheet3.ColumnCount = 10;
            spdMain_Sheet3.RowCount = 10;
            spdMain_Sheet3.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spdMain_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMain_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet3.ColumnFooter.DefaultStyle.Locked = false;
            spdMain_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spdMain_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet3.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet3.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spdMain_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet3.ColumnFooterSheetCornerStyle.Locked = false;
            spdMain_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spdMain_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet3.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet3.ColumnHeader.DefaultStyle.Locked = false;
            spdMain_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMain_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White;
            spdMain_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet3.DefaultStyle.Locked = false;
            spdMain_Sheet3.DefaultStyle.Parent = "DataAreaDefault";
            spdMain_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet3.FilterBar.DefaultStyle.Locked = false;
            spdMain_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            spdMain_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet3.FilterBarHeaderStyle.Locked = false;
            spdMain_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            spdMain_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spdMain_Sheet3.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White);
            spdMain_Sheet3.Protect = true;
            spdMain_Sheet3.RowHeader.Columns.Default.Resizable = false;
            spdMain_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet3.RowHeader.DefaultStyle.Locked = false;
            spdMain_Sheet3.RowHeader.DefaultStyle.Parent = "RowHeaderDefault";
            spdMain_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spdMain_Sheet3.SelectionForeColor = System.Drawing.Color.White;
            spdMain_Sheet3.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet3.SheetCornerStyle.Locked = false;
            spdMain_Sheet3.SheetCornerStyle.Parent = "CornerDefault";
            spdMain_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spdMain_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet3.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet3.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White);
            spdMain_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // spdMain_Sheet1
            // 
            spdMain_Sheet1.Reset();
            spdMain_Sheet1.SheetName = "Goukeihyou";
            // Formulas and custom names must be loaded with R1C1 reference style
            spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spdMain_Sheet1.ColumnCount = 504;
            spdMain_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spdMain_Sheet1.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK";
            spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMain_Sheet1.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK";
            spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMain_Sheet1.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK";
            spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n";
            spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999;
            spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n";
            spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999;
            spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n";
            spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999;
            spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "P";
            spdMain_Sheet1.Cells.Get(0, 10).Value = 0.99;
            spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
            spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
            spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2;
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2;
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2;
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "数量";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "金額";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "税抜粗利";
            spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "粗利率";
            spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
            spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.Columns.Get(1).Label = "並べ替え１";
            spdMain_Sheet1.Columns.Get(1).Width = 110F;
            spdMain_Sheet1.Columns.Get(2).Width = 156F;
            spdMain_Sheet1.Columns.Get(3).Label = "並べ替え２";
            spdMain_Sheet1.Columns.Get(3).Width = 110F;
            spdMain_Sheet1.Columns.Get(4).Width = 157F;
            spdMain_Sheet1.Columns.Get(5).Label = "並べ替え３";
            spdMain_Sheet1.Columns.Get(5).Width = 110F;
            spdMain_Sheet1.Columns.Get(6).Width = 154F;
            spdMain_Sheet1.Columns.Get(7).Label = "数量";
            spdMain_Sheet1.Columns.Get(7).Width = 110F;
            spdMain_Sheet1.Columns.Get(8).Label = "金額";
            spdMain_Sheet1.Columns.Get(8).Width = 110F;
            spdMain_Sheet1.Columns.Get(9).Label = "税抜粗利";
            spdMain_Sheet1.Columns.Get(9).Width = 110F;
            spdMain_Sheet1.Columns.Get(10).Label = "粗利率";
            spdMain_Sheet1.Columns.Get(10).Width = 55F;
            // 
            // spdMain_Sheet1.DefaultStyle
            // 
            spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
            spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet1.DefaultStyle.Locked = false;
            spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
            spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet1.FilterBar.DefaultStyle.Locked = false;
            spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spdMain_Sheet1.FilterBarHeaderStyle.Locked = false;
            spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spdMain_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.Protect = true;
            spdMain_Sheet1.RowHeader.Columns.Default.Resizable = true;
            spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet1.RowHeader.DefaultStyle.Locked = false;
            spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White;
            spdMain_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spdMain_Sheet1.SheetCornerStyle.Locked = false;
            spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
            spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // XlsxReport1
            // 
            XlsxReport1.TemporaryPath = null;
            // 
            // FRM_LU06_001
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            ClientSize = new System.Drawing.Size(792, 566);
            Name = "FRM_LU06_001";
            StartPosition = FormStartPosition.Manual;
            pnlFoot.ResumeLayout(false);
            pnlTitle.ResumeLayout(false);
            pnlTitle.PerformLayout();
            pnl1.ResumeLayout(false);
            Panel1.ResumeLayout(false);
            Panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)cboJigyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtTanCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtEndYmdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtHaitYmdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtEndYmdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtHaitYmdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtStartYmdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtStartYmdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtHinCdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtHinCdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtTokskCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtDenYmdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtDenYmdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboKey3).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboKey2).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboKey1).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboJoken).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMain).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMain_Sheet3).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMain_Sheet1).EndInit();
            ResumeLayout(false);
        }
    }
}
