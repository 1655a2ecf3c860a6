using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using FarPoint.Win.Spread;

namespace MiteRio
{
    public partial class FRM_LU03_001 : FRM_COM01_001
    {

        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.lblTanRm = new System.Windows.Forms.Label();
            this.cboJigyou = new Ctl_GcColorCombo(this.components);
            this.txtTanCd = new Ctl_GcCdBox(this.components);
            this.chkMitStateSittyu = new Ctl_ColorCheck();
            this.chkMitStateKari = new Ctl_ColorCheck();
            this.chkMitStateMitumori = new Ctl_ColorCheck();
            this.Label10 = new System.Windows.Forms.Label();
            this.cboJoken = new Ctl_GcColorCombo(this.components);
            this.txtEndYmdTo = new Ctl_GcColorDate(this.components);
            this.txtEndYmdFr = new Ctl_GcColorDate(this.components);
            this.Label26 = new System.Windows.Forms.Label();
            this.Label27 = new System.Windows.Forms.Label();
            this.txtHaitYmdTo = new Ctl_GcColorDate(this.components);
            this.txtHaitYmdFr = new Ctl_GcColorDate(this.components);
            this.Label20 = new System.Windows.Forms.Label();
            this.Label22 = new System.Windows.Forms.Label();
            this.txtStartYmdTo = new Ctl_GcColorDate(this.components);
            this.txtStartYmdFr = new Ctl_GcColorDate(this.components);
            this.Label31 = new System.Windows.Forms.Label();
            this.Label30 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.txtHinCdTo = new Ctl_GcCdBox(this.components);
            this.txtHinCdFr = new Ctl_GcCdBox(this.components);
            this.Label9 = new System.Windows.Forms.Label();
            this.txtTokskCd = new Ctl_GcCdBox(this.components);
            this.lblTokskRm = new System.Windows.Forms.Label();
            this.chkPreview = new Ctl_ColorCheck();
            this.btnSyosai = new System.Windows.Forms.Button();
            this.btnSearch = new System.Windows.Forms.Button();
            this.txtDenYmdTo = new Ctl_GcColorDate(this.components);
            this.txtDenYmdFr = new Ctl_GcColorDate(this.components);
            this.cboKey3 = new Ctl_GcColorCombo(this.components);
            this.cboKey2 = new Ctl_GcColorCombo(this.components);
            this.cboKey1 = new Ctl_GcColorCombo(this.components);
            this.Label4 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.spdMain = new FarPoint.Win.Spread.FpSpread();
            this.spdMain_Sheet2 = new FarPoint.Win.Spread.SheetView();
            this.spdMain_Sheet1 = new FarPoint.Win.Spread.SheetView();
            this.XlsxReport1 = new AdvanceSoftware.VBReport.CellReport(this.components);
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.Panel1.SuspendLayout();
            (this.cboJigyou as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtTanCd as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.cboJoken as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtEndYmdTo as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtEndYmdFr as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtHaitYmdTo as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtHaitYmdFr as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtStartYmdTo as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtStartYmdFr as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtHinCdTo as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtHinCdFr as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtTokskCd as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtDenYmdTo as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.txtDenYmdFr as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.cboKey3 as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.cboKey2 as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.cboKey1 as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.spdMain as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.spdMain_Sheet2 as System.ComponentModel.ISupportInitialize).BeginInit();
            (this.spdMain_Sheet1 as System.ComponentModel.ISupportInitialize).BeginInit();
            this.SuspendLayout();
            // 
            // btnF5
            // 
            this.btnF5.Text = "";
            // 
            // btnF6
            // 
            this.btnF6.Text = "";
            // 
            // btnF7
            // 
            this.btnF7.Text = "";
            // 
            // btnF11
            // 
            this.btnF11.Text = "エクセル";
            // 
            // btnF8
            // 
            this.btnF8.Text = "";
            // 
            // btnF10
            // 
            this.btnF10.Text = "印刷";
            // 
            // btnF9
            // 
            this.btnF9.Text = "ｴｸｽﾎﾟｰﾄ";
            this.lblFrmTitle.Text = "見積明細表";
            // 
            // pnl1
            // 
            this.pnl1.Controls.Add(this.spdMain);
            this.pnl1.Controls.Add(this.Panel1);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(792, 490);
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add(this.Label7);
            this.Panel1.Controls.Add(this.Label15);
            this.Panel1.Controls.Add(this.lblTanRm);
            this.Panel1.Controls.Add(this.cboJigyou);
            this.Panel1.Controls.Add(this.txtTanCd);
            this.Panel1.Controls.Add(this.chkMitStateSittyu);
            this.Panel1.Controls.Add(this.chkMitStateKari);
            this.Panel1.Controls.Add(this.chkMitStateMitumori);
            this.Panel1.Controls.Add(this.Label10);
            this.Panel1.Controls.Add(this.cboJoken);
            this.Panel1.Controls.Add(this.txtEndYmdTo);
            this.Panel1.Controls.Add(this.txtEndYmdFr);
            this.Panel1.Controls.Add(this.Label26);
            this.Panel1.Controls.Add(this.Label27);
            this.Panel1.Controls.Add(this.txtHaitYmdTo);
            this.Panel1.Controls.Add(this.txtHaitYmdFr);
            this.Panel1.Controls.Add(this.Label20);
            this.Panel1.Controls.Add(this.Label22);
            this.Panel1.Controls.Add(this.txtStartYmdTo);
            this.Panel1.Controls.Add(this.txtStartYmdFr);
            this.Panel1.Controls.Add(this.Label31);
            this.Panel1.Controls.Add(this.Label30);
            this.Panel1.Controls.Add(this.Label3);
            this.Panel1.Controls.Add(this.txtHinCdTo);
            this.Panel1.Controls.Add(this.txtHinCdFr);
            this.Panel1.Controls.Add(this.Label9);
            this.Panel1.Controls.Add(this.txtTokskCd);
            this.Panel1.Controls.Add(this.lblTokskRm);
            this.Panel1.Controls.Add(this.chkPreview);
            this.Panel1.Controls.Add(this.btnSyosai);
            this.Panel1.Controls.Add(this.btnSearch);
            this.Panel1.Controls.Add(this.txtDenYmdTo);
            this.Panel1.Controls.Add(this.txtDenYmdFr);
            this.Panel1.Controls.Add(this.cboKey3);
            this.Panel1.Controls.Add(this.cboKey2);
            this.Panel1.Controls.Add(this.cboKey1);
            this.Panel1.Controls.Add(this.Label4);
            this.Panel1.Controls.Add(this.Label8);
            this.Panel1.Controls.Add(this.Label2);
            this.Panel1.Controls.Add(this.Label5);
            this.Panel1.Controls.Add(this.Label6);
            this.Panel1.Controls.Add(this.Label1);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel1.Location = new System.Drawing.Point(0, 0);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size(788, 171);
            this.Panel1.TabIndex = 0;
            // 
            // Label7
            // 
            this.Label7.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label7.Location = new System.Drawing.Point(42, 106);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(77, 19);
            this.Label7.TabIndex = 96;
            this.Label7.Text = "事業所";
            this.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label15
            // 
            this.Label15.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label15.Location = new System.Drawing.Point(399, 105);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(77, 19);
            this.Label15.TabIndex = 97;
            this.Label15.Text = "担当者";
            this.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            this.lblTanRm.AutoSize = true;
            this.lblTanRm.Location = new System.Drawing.Point(538, 108);
            this.lblTanRm.Name = "lblTanRm";
            this.lblTanRm.Size = new System.Drawing.Size(63, 13);
            this.lblTanRm.TabIndex = 98;
            this.lblTanRm.Text = "担当略名";
            // 
            // cboJigyou
            // 
            this.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJigyou.DropDown.AllowResize = false;
            this.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJigyou.ListHeaderPane.Visible = false;
            this.cboJigyou.Location = new System.Drawing.Point(119, 106);
            this.cboJigyou.Name = "cboJigyou";
            this.cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboJigyou.Size = new System.Drawing.Size(126, 19);
            this.cboJigyou.TabIndex = 15;
            // 
            // txtTanCd
            // 
            this.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtTanCd.Format = "Aa9#";
            this.txtTanCd.HighlightText = true;
            this.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTanCd.Location = new System.Drawing.Point(477, 105);
            this.txtTanCd.MaxLength = 4;
            this.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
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
            this.txtTanCd.Size = new System.Drawing.Size(55, 19);
            this.txtTanCd.TabIndex = 16;
            this.txtTanCd.Text = "1234";
            // 
            // chkMitStateSittyu
            // 
            this.chkMitStateSittyu.AutoSize = true;
            this.chkMitStateSittyu.Location = new System.Drawing.Point(616, 23);
            this.chkMitStateSittyu.Name = "chkMitStateSittyu";
            this.chkMitStateSittyu.Size = new System.Drawing.Size(54, 17);
            this.chkMitStateSittyu.TabIndex = 3;
            this.chkMitStateSittyu.Text = "失注";
            this.chkMitStateSittyu.UseVisualStyleBackColor = true;
            // 
            // chkMitStateKari
            // 
            this.chkMitStateKari.AutoSize = true;
            this.chkMitStateKari.Location = new System.Drawing.Point(482, 23);
            this.chkMitStateKari.Name = "chkMitStateKari";
            this.chkMitStateKari.Size = new System.Drawing.Size(68, 17);
            this.chkMitStateKari.TabIndex = 1;
            this.chkMitStateKari.Text = "仮見積";
            this.chkMitStateKari.UseVisualStyleBackColor = true;
            // 
            // chkMitStateMitumori
            // 
            this.chkMitStateMitumori.AutoSize = true;
            this.chkMitStateMitumori.Location = new System.Drawing.Point(556, 23);
            this.chkMitStateMitumori.Name = "chkMitStateMitumori";
            this.chkMitStateMitumori.Size = new System.Drawing.Size(54, 17);
            this.chkMitStateMitumori.TabIndex = 2;
            this.chkMitStateMitumori.Text = "見積";
            this.chkMitStateMitumori.UseVisualStyleBackColor = true;
            // 
            // Label10
            // 
            this.Label10.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label10.Location = new System.Drawing.Point(399, 21);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(77, 19);
            this.Label10.TabIndex = 95;
            this.Label10.Text = "状況";
            this.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboJoken
            // 
            this.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJoken.DropDown.AllowResize = false;
            this.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJoken.ListHeaderPane.Visible = false;
            this.cboJoken.Location = new System.Drawing.Point(120, 21);
            this.cboJoken.Name = "cboJoken";
            this.cboJoken.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.GcShortcut1.SetShortcuts(this.cboJoken, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] { System.Windows.Forms.Keys.Space }, new object[] { this.cboJoken }, new string[] { "SwitchDropDown" }));
            this.cboJoken.Size = new System.Drawing.Size(273, 19);
            this.cboJoken.TabIndex = 0;
            // 
            // txtEndYmdTo
            // 
            this.txtEndYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtEndYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtEndYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtEndYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtEndYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtEndYmdTo.Location = new System.Drawing.Point(607, 63);
            this.txtEndYmdTo.Name = "txtEndYmdTo";
            this.txtEndYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtEndYmdTo.orgMaxValue = "9999/12/31";
            this.txtEndYmdTo.orgMinValue = "0001/01/01";
            this.txtEndYmdTo.PromptChar = ' ';
            this.txtEndYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtEndYmdTo.TabIndex = 11;
            this.txtEndYmdTo.Value = new System.DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // txtEndYmdFr
            // 
            this.txtEndYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtEndYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtEndYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtEndYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtEndYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtEndYmdFr.Location = new System.Drawing.Point(475, 63);
            this.txtEndYmdFr.Name = "txtEndYmdFr";
            this.txtEndYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtEndYmdFr.orgMaxValue = "9999/12/31";
            this.txtEndYmdFr.orgMinValue = "0001/01/01";
            this.txtEndYmdFr.PromptChar = ' ';
            this.txtEndYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtEndYmdFr.TabIndex = 10;
            this.txtEndYmdFr.Value = new System.DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // Label26
            // 
            this.Label26.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label26.Location = new System.Drawing.Point(398, 63);
            this.Label26.Name = "Label26";
            this.Label26.Size = new System.Drawing.Size(77, 19);
            this.Label26.TabIndex = 90;
            this.Label26.Text = "返却日";
            this.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label27
            // 
            this.Label27.AutoSize = true;
            this.Label27.Location = new System.Drawing.Point(580, 66);
            this.Label27.Name = "Label27";
            this.Label27.Size = new System.Drawing.Size(21, 13);
            this.Label27.TabIndex = 91;
            this.Label27.Text = "～";
            // 
            // txtHaitYmdTo
            // 
            this.txtHaitYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtHaitYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHaitYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtHaitYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtHaitYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHaitYmdTo.Location = new System.Drawing.Point(607, 42);
            this.txtHaitYmdTo.Name = "txtHaitYmdTo";
            this.txtHaitYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtHaitYmdTo.orgMaxValue = "9999/12/31";
            this.txtHaitYmdTo.orgMinValue = "0001/01/01";
            this.txtHaitYmdTo.PromptChar = ' ';
            this.txtHaitYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtHaitYmdTo.TabIndex = 7;
            this.txtHaitYmdTo.Value = new System.DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // txtHaitYmdFr
            // 
            this.txtHaitYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtHaitYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHaitYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtHaitYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtHaitYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHaitYmdFr.Location = new System.Drawing.Point(475, 42);
            this.txtHaitYmdFr.Name = "txtHaitYmdFr";
            this.txtHaitYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtHaitYmdFr.orgMaxValue = "9999/12/31";
            this.txtHaitYmdFr.orgMinValue = "0001/01/01";
            this.txtHaitYmdFr.PromptChar = ' ';
            this.txtHaitYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtHaitYmdFr.TabIndex = 6;
            this.txtHaitYmdFr.Value = new System.DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // Label20
            // 
            this.Label20.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label20.Location = new System.Drawing.Point(398, 42);
            this.Label20.Name = "Label20";
            this.Label20.Size = new System.Drawing.Size(77, 19);
            this.Label20.TabIndex = 88;
            this.Label20.Text = "納品日";
            this.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label22
            // 
            this.Label22.AutoSize = true;
            this.Label22.Location = new System.Drawing.Point(580, 45);
            this.Label22.Name = "Label22";
            this.Label22.Size = new System.Drawing.Size(21, 13);
            this.Label22.TabIndex = 89;
            this.Label22.Text = "～";
            // 
            // txtStartYmdTo
            // 
            this.txtStartYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtStartYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtStartYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtStartYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtStartYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtStartYmdTo.Location = new System.Drawing.Point(252, 63);
            this.txtStartYmdTo.Name = "txtStartYmdTo";
            this.txtStartYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtStartYmdTo.orgMaxValue = "9999/12/31";
            this.txtStartYmdTo.orgMinValue = "0001/01/01";
            this.txtStartYmdTo.PromptChar = ' ';
            this.txtStartYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtStartYmdTo.TabIndex = 9;
            this.txtStartYmdTo.Value = new System.DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // txtStartYmdFr
            // 
            this.txtStartYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtStartYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtStartYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtStartYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtStartYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtStartYmdFr.Location = new System.Drawing.Point(120, 63);
            this.txtStartYmdFr.Name = "txtStartYmdFr";
            this.txtStartYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtStartYmdFr.orgMaxValue = "9999/12/31";
            this.txtStartYmdFr.orgMinValue = "0001/01/01";
            this.txtStartYmdFr.PromptChar = ' ';
            this.txtStartYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtStartYmdFr.TabIndex = 8;
            this.txtStartYmdFr.Value = new System.DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // Label31
            // 
            this.Label31.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label31.Location = new System.Drawing.Point(43, 63);
            this.Label31.Name = "Label31";
            this.Label31.Size = new System.Drawing.Size(77, 19);
            this.Label31.TabIndex = 86;
            this.Label31.Text = "開始日";
            this.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label30
            // 
            this.Label30.AutoSize = true;
            this.Label30.Location = new System.Drawing.Point(225, 66);
            this.Label30.Name = "Label30";
            this.Label30.Size = new System.Drawing.Size(21, 13);
            this.Label30.TabIndex = 87;
            this.Label30.Text = "～";
            // 
            // Label3
            // 
            this.Label3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label3.Location = new System.Drawing.Point(398, 84);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(77, 19);
            this.Label3.TabIndex = 18;
            this.Label3.Text = "商品";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtHinCdTo
            // 
            this.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtHinCdTo.Format = "Aa9#";
            this.txtHinCdTo.HighlightText = true;
            this.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdTo.Location = new System.Drawing.Point(630, 84);
            this.txtHinCdTo.MaxLength = 14;
            this.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
            this.txtHinCdTo.Name = "txtHinCdTo";
            this.txtHinCdTo.orgHinBnrCd1Text = null;
            this.txtHinCdTo.orgHinBnrCd2Text = null;
            this.txtHinCdTo.orgHinBnrCd3Text = null;
            this.txtHinCdTo.orgInvalidCdClear = true;
            this.txtHinCdTo.orgLabelNm1 = null;
            this.txtHinCdTo.orgLabelNm2 = null;
            this.txtHinCdTo.orgLabelRm = null;
            this.txtHinCdTo.orgNeedHinKouseihinFl = -1;
            this.txtHinCdTo.orgNeedKeyDownSansyo = true;
            this.txtHinCdTo.orgNeedValidCheck = true;
            this.txtHinCdTo.orgNeedZaikoYou = false;
            this.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdTo.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdTo.TabIndex = 14;
            this.txtHinCdTo.Text = "12345678901234";
            // 
            // txtHinCdFr
            // 
            this.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtHinCdFr.Format = "Aa9#";
            this.txtHinCdFr.HighlightText = true;
            this.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdFr.Location = new System.Drawing.Point(475, 84);
            this.txtHinCdFr.MaxLength = 14;
            this.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
            this.txtHinCdFr.Name = "txtHinCdFr";
            this.txtHinCdFr.orgHinBnrCd1Text = null;
            this.txtHinCdFr.orgHinBnrCd2Text = null;
            this.txtHinCdFr.orgHinBnrCd3Text = null;
            this.txtHinCdFr.orgInvalidCdClear = true;
            this.txtHinCdFr.orgLabelNm1 = null;
            this.txtHinCdFr.orgLabelNm2 = null;
            this.txtHinCdFr.orgLabelRm = null;
            this.txtHinCdFr.orgNeedHinKouseihinFl = -1;
            this.txtHinCdFr.orgNeedKeyDownSansyo = true;
            this.txtHinCdFr.orgNeedValidCheck = true;
            this.txtHinCdFr.orgNeedZaikoYou = false;
            this.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdFr.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdFr.TabIndex = 13;
            this.txtHinCdFr.Text = "12345678901234";
            // 
            // Label9
            // 
            this.Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label9.Location = new System.Drawing.Point(42, 84);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(77, 19);
            this.Label9.TabIndex = 18;
            this.Label9.Text = "得意先";
            this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskCd
            // 
            this.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtTokskCd.Format = "Aa9#";
            this.txtTokskCd.HighlightText = true;
            this.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTokskCd.Location = new System.Drawing.Point(119, 84);
            this.txtTokskCd.MaxLength = 14;
            this.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
            this.txtTokskCd.Name = "txtTokskCd";
            this.txtTokskCd.orgHinBnrCd1Text = null;
            this.txtTokskCd.orgHinBnrCd2Text = null;
            this.txtTokskCd.orgHinBnrCd3Text = null;
            this.txtTokskCd.orgInvalidCdClear = true;
            this.txtTokskCd.orgLabelNm1 = null;
            this.txtTokskCd.orgLabelNm2 = null;
            this.txtTokskCd.orgLabelRm = this.lblTokskRm;
            this.txtTokskCd.orgNeedHinKouseihinFl = -1;
            this.txtTokskCd.orgNeedKeyDownSansyo = true;
            this.txtTokskCd.orgNeedValidCheck = true;
            this.txtTokskCd.orgNeedZaikoYou = false;
            this.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtTokskCd.Size = new System.Drawing.Size(126, 19);
            this.txtTokskCd.TabIndex = 12;
            this.txtTokskCd.Text = "12345678901234";
            // 
            // lblTokskRm
            // 
            this.lblTokskRm.AutoSize = true;
            this.lblTokskRm.Location = new System.Drawing.Point(245, 87);
            this.lblTokskRm.Name = "lblTokskRm";
            this.lblTokskRm.Size = new System.Drawing.Size(147, 13);
            this.lblTokskRm.TabIndex = 19;
            this.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ";
            // 
            // chkPreview
            // 
            this.chkPreview.AutoSize = true;
            this.chkPreview.Location = new System.Drawing.Point(45, 150);
            this.chkPreview.Name = "chkPreview";
            this.chkPreview.Size = new System.Drawing.Size(152, 17);
            this.chkPreview.TabIndex = 20;
            this.chkPreview.Text = "印刷プレビューあり";
            this.chkPreview.UseVisualStyleBackColor = true;
            // 
            // btnSyosai
            // 
            this.btnSyosai.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnSyosai.ForeColor = System.Drawing.Color.White;
            this.btnSyosai.Location = new System.Drawing.Point(618, 136);
            this.btnSyosai.Name = "btnSyosai";
            this.btnSyosai.Size = new System.Drawing.Size(100, 27);
            this.btnSyosai.TabIndex = 22;
            this.btnSyosai.Text = "詳細設定(&S)";
            this.btnSyosai.UseVisualStyleBackColor = false;
            // 
            // btnSearch
            // 
            this.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnSearch.ForeColor = System.Drawing.Color.White;
            this.btnSearch.Location = new System.Drawing.Point(512, 136);
            this.btnSearch.Name = "btnSearch";
            this.btnSearch.Size = new System.Drawing.Size(100, 27);
            this.btnSearch.TabIndex = 21;
            this.btnSearch.Text = "集計(F1)";
            this.btnSearch.UseVisualStyleBackColor = false;
            // 
            // txtDenYmdTo
            // 
            this.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenYmdTo.Location = new System.Drawing.Point(252, 42);
            this.txtDenYmdTo.Name = "txtDenYmdTo";
            this.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtDenYmdTo.orgMaxValue = "9999/12/31";
            this.txtDenYmdTo.orgMinValue = "0001/01/01";
            this.txtDenYmdTo.PromptChar = ' ';
            this.txtDenYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtDenYmdTo.TabIndex = 5;
            this.txtDenYmdTo.Value = new System.DateTime(2010, 7, 7, 2, 6, 22, 0);
            // 
            // txtDenYmdFr
            // 
            this.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenYmdFr.Location = new System.Drawing.Point(120, 42);
            this.txtDenYmdFr.Name = "txtDenYmdFr";
            this.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear;
            this.txtDenYmdFr.orgMaxValue = "9999/12/31";
            this.txtDenYmdFr.orgMinValue = "0001/01/01";
            this.txtDenYmdFr.PromptChar = ' ';
            this.txtDenYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtDenYmdFr.TabIndex = 4;
            this.txtDenYmdFr.Value = new System.DateTime(2010, 7, 7, 2, 6, 22, 0);
            // 
            // cboKey3
            // 
            this.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey3.DropDown.AllowResize = false;
            this.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey3.ListHeaderPane.Visible = false;
            this.cboKey3.Location = new System.Drawing.Point(377, 128);
            this.cboKey3.Name = "cboKey3";
            this.cboKey3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey3.Size = new System.Drawing.Size(120, 19);
            this.cboKey3.TabIndex = 19;
            // 
            // cboKey2
            // 
            this.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey2.DropDown.AllowResize = false;
            this.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey2.ListHeaderPane.Visible = false;
            this.cboKey2.Location = new System.Drawing.Point(250, 128);
            this.cboKey2.Name = "cboKey2";
            this.cboKey2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey2.Size = new System.Drawing.Size(120, 19);
            this.cboKey2.TabIndex = 18;
            // 
            // cboKey1
            // 
            this.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey1.DropDown.AllowResize = false;
            this.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            this.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey1.ListHeaderPane.Visible = false;
            this.cboKey1.Location = new System.Drawing.Point(119, 128);
            this.cboKey1.Name = "cboKey1";
            this.cboKey1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey1.Size = new System.Drawing.Size(126, 19);
            this.cboKey1.TabIndex = 17;
            // 
            // Label4
            // 
            this.Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label4.Location = new System.Drawing.Point(42, 128);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(77, 19);
            this.Label4.TabIndex = 0;
            this.Label4.Text = "並べ替え";
            this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label8
            // 
            this.Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label8.Location = new System.Drawing.Point(43, 42);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(77, 19);
            this.Label8.TabIndex = 0;
            this.Label8.Text = "見積日";
            this.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label2
            // 
            this.Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label2.Location = new System.Drawing.Point(43, 21);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(77, 19);
            this.Label2.TabIndex = 0;
            this.Label2.Text = "帳票種類";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label5
            // 
            this.Label5.AutoSize = true;
            this.Label5.Location = new System.Drawing.Point(607, 87);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(21, 13);
            this.Label5.TabIndex = 0;
            this.Label5.Text = "～";
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.Location = new System.Drawing.Point(225, 45);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(21, 13);
            this.Label6.TabIndex = 0;
            this.Label6.Text = "～";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(12, 8);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(63, 13);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "出力条件";
            // 
            // spdMain
            // 
            this.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, XXXX/XX/XX";
            this.spdMain.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.spdMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.spdMain.Location = new System.Drawing.Point(0, 171);
            this.spdMain.Name = "spdMain";
            this.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spdMain.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { this.spdMain_Sheet2, this.spdMain_Sheet1 });
            this.spdMain.Size = new System.Drawing.Size(788, 315);
            this.spdMain.TabIndex = 0;
            // 
            // spdMain_Sheet2
            // 
            this.spdMain_Sheet2.Reset();
            this.spdMain_Sheet2.SheetName = "Sheet3";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdMain_Sheet2.ColumnCount = 11;
            this.spdMain_Sheet2.RowCount = 1;
            this.spdMain_Sheet2.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKHyoSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.White, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = false;
            this.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet2.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = false;
            this.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault";
            this.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet2.DefaultStyle.Locked = false;
            this.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = false;
            this.spdMain_Sheet2.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet2.FilterBarHeaderStyle.Locked = false;
            this.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spdMain_Sheet2.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White);
            this.spdMain_Sheet2.Protect = true;
            this.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = false;
            this.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "RowHeaderDefault";
            this.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = false;
            this.spdMain_Sheet2.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            this.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White;
            this.spdMain_Sheet2.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.SheetCornerStyle.Parent = "CornerDefault";
            this.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet2.SheetCornerStyle.Locked = false;
            this.spdMain_Sheet2.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.White);
            this.spdMain_Sheet2.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.White);
            this.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // spdMain_Sheet1
            // 
            this.spdMain_Sheet1.Reset();
            this.spdMain_Sheet1.SheetName = "Goukeihyou";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdMain_Sheet1.ColumnCount = 504;
            this.spdMain_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdMain_Sheet1.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK";
            this.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMain_Sheet1.Cells.Get(0, 3).Value = "KKKKQKKKKQKKKK";
            this.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMain_Sheet1.Cells.Get(0, 5).Value = "KKKKQKKKKQKKKK";
            this.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n";
            this.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999;
            this.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n";
            this.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999;
            this.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n";
            this.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999;
            this.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "P";
            this.spdMain_Sheet1.Cells.Get(0, 10).Value = 0.99;
            this.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
            this.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "計行フラグ";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 2;
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "並べ替え１";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2;
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "並べ替え２";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2;
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "並べ替え３";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "数量";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "金額";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "税抜粗利";
            this.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "粗利率";
            this.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
            this.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.Columns.Get(1).Label = "並べ替え１";
            this.spdMain_Sheet1.Columns.Get(1).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(2).Width = 156F;
            this.spdMain_Sheet1.Columns.Get(3).Label = "並べ替え２";
            this.spdMain_Sheet1.Columns.Get(3).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(4).Width = 157F;
            this.spdMain_Sheet1.Columns.Get(5).Label = "並べ替え３";
            this.spdMain_Sheet1.Columns.Get(5).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(6).Width = 154F;
            this.spdMain_Sheet1.Columns.Get(7).Label = "数量";
            this.spdMain_Sheet1.Columns.Get(7).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(8).Label = "金額";
            this.spdMain_Sheet1.Columns.Get(8).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(9).Label = "税抜粗利";
            this.spdMain_Sheet1.Columns.Get(9).Width = 110F;
            this.spdMain_Sheet1.Columns.Get(10).Label = "粗利率";
            this.spdMain_Sheet1.Columns.Get(10).Width = 55F;
            this.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
            this.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet1.DefaultStyle.Locked = false;
            this.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = false;
            this.spdMain_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spdMain_Sheet1.FilterBarHeaderStyle.Locked = false;
            this.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spdMain_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.Protect = true;
            this.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = true;
            this.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = false;
            this.spdMain_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            this.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White;
            this.spdMain_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
            this.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdMain_Sheet1.SheetCornerStyle.Locked = false;
            this.spdMain_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            this.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // XlsxReport1
            // 
            this.XlsxReport1.TemporaryPath = null;
            // 
            // FRM_LU03_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.ClientSize = new System.Drawing.Size(792, 566);
            this.Name = "FRM_LU03_001";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.pnlFoot.ResumeLayout(false);
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            this.Panel1.ResumeLayout(false);
            this.Panel1.PerformLayout();
            (this.cboJigyou as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtTanCd as System.ComponentModel.ISupportInitialize).EndInit();
            (this.cboJoken as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtEndYmdTo as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtEndYmdFr as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtHaitYmdTo as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtHaitYmdFr as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtStartYmdTo as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtStartYmdFr as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtHinCdTo as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtHinCdFr as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtTokskCd as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtDenYmdTo as System.ComponentModel.ISupportInitialize).EndInit();
            (this.txtDenYmdFr as System.ComponentModel.ISupportInitialize).EndInit();
            (this.cboKey3 as System.ComponentModel.ISupportInitialize).EndInit();
            (this.cboKey2 as System.ComponentModel.ISupportInitialize).EndInit();
            (this.cboKey1 as System.ComponentModel.ISupportInitialize).EndInit();
            (this.spdMain as System.ComponentModel.ISupportInitialize).EndInit();
            (this.spdMain_Sheet2 as System.ComponentModel.ISupportInitialize).EndInit();
            (this.spdMain_Sheet1 as System.ComponentModel.ISupportInitialize).EndInit();
            this.ResumeLayout(false);

        }
    }
}
