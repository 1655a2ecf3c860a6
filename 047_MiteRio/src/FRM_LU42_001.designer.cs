using GrapeCity.Win.Editors;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// 合計集計表出力条件フォーム
    /// </summary>
    public partial class FRM_LU42_001 : MiteRio.FRM_COM01_001
    {

        //メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
        //Windows フォーム デザイナを使用して変更できます。  
        //コード エディタを使って変更しないでください。
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.panel1 = new System.Windows.Forms.Panel();
            this.chkSaleOther = new MiteRio.Ctl_ColorCheck();
            this.chkRental = new MiteRio.Ctl_ColorCheck();
            this.Label12 = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.cboJigyou = new Ctl_GcColorCombo(this.components);
            this.cboSortItem4 = new Ctl_GcColorCombo(this.components);
            this.cboSortType4 = new Ctl_GcColorCombo(this.components);
            this.cboSortItem3 = new Ctl_GcColorCombo(this.components);
            this.cboSortType3 = new Ctl_GcColorCombo(this.components);
            this.cboSortItem2 = new Ctl_GcColorCombo(this.components);
            this.cboSortType2 = new Ctl_GcColorCombo(this.components);
            this.Panel3 = new System.Windows.Forms.Panel();
            this.Label4 = new System.Windows.Forms.Label();
            this.btnJokenDel = new System.Windows.Forms.Button();
            this.btnJokenAdd = new System.Windows.Forms.Button();
            this.btnJokenUpd = new System.Windows.Forms.Button();
            this.Label18 = new System.Windows.Forms.Label();
            this.txtHinCdTo = new Ctl_GcCdBox(this.components);
            this.lblHinRmTo = new System.Windows.Forms.Label();
            this.Label20 = new System.Windows.Forms.Label();
            this.txtHinCdFr = new Ctl_GcCdBox(this.components);
            this.lblHinRmFr = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.txtTokskCdTo = new Ctl_GcCdBox(this.components);
            this.lblTokskRmTo = new System.Windows.Forms.Label();
            this.lblTokskTitle = new System.Windows.Forms.Label();
            this.txtTokskCdFr = new Ctl_GcCdBox(this.components);
            this.lblTokskRmFr = new System.Windows.Forms.Label();
            this.Panel2 = new System.Windows.Forms.Panel();
            this.Label16 = new System.Windows.Forms.Label();
            this.txtJokenNm = new Ctl_GcColorText(this.components);
            this.DropDownButton1 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtDirNm = new Ctl_GcColorText(this.components);
            this.btnSansyo = new System.Windows.Forms.Button();
            this.lstSelectItem = new System.Windows.Forms.ListBox();
            this.btnAllKaijo = new System.Windows.Forms.Button();
            this.btnAllSelect = new System.Windows.Forms.Button();
            this.lstOutputItem = new System.Windows.Forms.CheckedListBox();
            this.Label14 = new System.Windows.Forms.Label();
            this.cboZeiSyutuHou = new Ctl_GcColorCombo(this.components);
            this.Label13 = new System.Windows.Forms.Label();
            this.chkGokeiOn3 = new MiteRio.Ctl_ColorCheck();
            this.chkGokeiOn2 = new MiteRio.Ctl_ColorCheck();
            this.chkKaiSheet = new MiteRio.Ctl_ColorCheck();
            this.chkGokeiOn1 = new MiteRio.Ctl_ColorCheck();
            this.chkCodeOn2 = new MiteRio.Ctl_ColorCheck();
            this.cboSortItem1 = new Ctl_GcColorCombo(this.components);
            this.cboSyukei4 = new Ctl_GcColorCombo(this.components);
            this.cboSyukei3 = new Ctl_GcColorCombo(this.components);
            this.Label10 = new System.Windows.Forms.Label();
            this.lblSyukei4 = new System.Windows.Forms.Label();
            this.lblSyukei3 = new System.Windows.Forms.Label();
            this.cboSyukei2 = new Ctl_GcColorCombo(this.components);
            this.lblSyukei2 = new System.Windows.Forms.Label();
            this.cboSyukei1 = new Ctl_GcColorCombo(this.components);
            this.lblSyukei1 = new System.Windows.Forms.Label();
            this.cboOyakoSyuyaku = new Ctl_GcColorCombo(this.components);
            this.cboDenpyo = new Ctl_GcColorCombo(this.components);
            this.Label9 = new System.Windows.Forms.Label();
            this.cboSyosiki = new Ctl_GcColorCombo(this.components);
            this.chkCodeOn4 = new MiteRio.Ctl_ColorCheck();
            this.Label8 = new System.Windows.Forms.Label();
            this.chkCodeOn3 = new MiteRio.Ctl_ColorCheck();
            this.chkZeikomi = new MiteRio.Ctl_ColorCheck();
            this.chkCodeOn1 = new MiteRio.Ctl_ColorCheck();
            this.btnSyosai = new System.Windows.Forms.Button();
            this.txtDenYmdTo = new Ctl_GcColorDate(this.components);
            this.txtDenYmdFr = new Ctl_GcColorDate(this.components);
            this.cboSortType1 = new Ctl_GcColorCombo(this.components);
            this.Label3 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.Label17 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboJigyou)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtHinCdTo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtHinCdFr)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTokskCdTo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTokskCdFr)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtJokenNm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDirNm)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboZeiSyutuHou)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboOyakoSyuyaku)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboDenpyo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyosiki)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenYmdTo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenYmdFr)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType1)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlFoot
            // 
            this.pnlFoot.TabIndex = 1;
            // 
            // btnF5
            // 
            this.btnF5.TabIndex = 0;
            this.btnF5.Text = "F5\r\n\r\nﾄｯﾌﾟ";
            // 
            // btnF6
            // 
            this.btnF6.TabIndex = 1;
            this.btnF6.Text = "F6\r\n\r\n";
            // 
            // btnF12
            // 
            this.btnF12.TabIndex = 7;
            // 
            // btnF7
            // 
            this.btnF7.TabIndex = 2;
            this.btnF7.Text = "F7\r\n\r\nｸﾘｱ";
            // 
            // btnF11
            // 
            this.btnF11.TabIndex = 6;
            this.btnF11.Text = "F11\r\n\r\n実行";
            // 
            // btnF8
            // 
            this.btnF8.TabIndex = 3;
            this.btnF8.Text = "F8\r\n\r\n前頁";
            // 
            // btnF10
            // 
            this.btnF10.TabIndex = 5;
            this.btnF10.Text = "エクセル";
            // 
            // btnF9
            // 
            this.btnF9.TabIndex = 4;
            this.btnF9.Text = "F9\r\n\r\n次頁";
            // 
            // pnlTitle
            // 
            this.pnlTitle.TabIndex = 0;
            // 
            // lblFrmTitle
            // 
            this.lblFrmTitle.Text = "合計集計表";
            // 
            // pnl1
            // 
            this.pnl1.Controls.Add(this.panel1);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(792, 490);
            this.pnl1.TabIndex = 0;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.chkSaleOther);
            this.panel1.Controls.Add(this.chkRental);
            this.panel1.Controls.Add(this.Label12);
            this.panel1.Controls.Add(this.Label11);
            this.panel1.Controls.Add(this.cboJigyou);
            this.panel1.Controls.Add(this.cboSortItem4);
            this.panel1.Controls.Add(this.cboSortType4);
            this.panel1.Controls.Add(this.cboSortItem3);
            this.panel1.Controls.Add(this.cboSortType3);
            this.panel1.Controls.Add(this.cboSortItem2);
            this.panel1.Controls.Add(this.cboSortType2);
            this.panel1.Controls.Add(this.Panel3);
            this.panel1.Controls.Add(this.Label4);
            this.panel1.Controls.Add(this.btnJokenDel);
            this.panel1.Controls.Add(this.btnJokenAdd);
            this.panel1.Controls.Add(this.btnJokenUpd);
            this.panel1.Controls.Add(this.Label18);
            this.panel1.Controls.Add(this.txtHinCdTo);
            this.panel1.Controls.Add(this.lblHinRmTo);
            this.panel1.Controls.Add(this.Label20);
            this.panel1.Controls.Add(this.txtHinCdFr);
            this.panel1.Controls.Add(this.lblHinRmFr);
            this.panel1.Controls.Add(this.Label7);
            this.panel1.Controls.Add(this.txtTokskCdTo);
            this.panel1.Controls.Add(this.lblTokskRmTo);
            this.panel1.Controls.Add(this.lblTokskTitle);
            this.panel1.Controls.Add(this.txtTokskCdFr);
            this.panel1.Controls.Add(this.lblTokskRmFr);
            this.panel1.Controls.Add(this.Panel2);
            this.panel1.Controls.Add(this.Label16);
            this.panel1.Controls.Add(this.txtJokenNm);
            this.panel1.Controls.Add(this.txtDirNm);
            this.panel1.Controls.Add(this.btnSansyo);
            this.panel1.Controls.Add(this.lstSelectItem);
            this.panel1.Controls.Add(this.btnAllKaijo);
            this.panel1.Controls.Add(this.btnAllSelect);
            this.panel1.Controls.Add(this.lstOutputItem);
            this.panel1.Controls.Add(this.Label14);
            this.panel1.Controls.Add(this.cboZeiSyutuHou);
            this.panel1.Controls.Add(this.Label13);
            this.panel1.Controls.Add(this.chkGokeiOn3);
            this.panel1.Controls.Add(this.chkGokeiOn2);
            this.panel1.Controls.Add(this.chkKaiSheet);
            this.panel1.Controls.Add(this.chkGokeiOn1);
            this.panel1.Controls.Add(this.chkCodeOn2);
            this.panel1.Controls.Add(this.cboSortItem1);
            this.panel1.Controls.Add(this.cboSyukei4);
            this.panel1.Controls.Add(this.cboSyukei3);
            this.panel1.Controls.Add(this.Label10);
            this.panel1.Controls.Add(this.lblSyukei4);
            this.panel1.Controls.Add(this.lblSyukei3);
            this.panel1.Controls.Add(this.cboSyukei2);
            this.panel1.Controls.Add(this.lblSyukei2);
            this.panel1.Controls.Add(this.cboSyukei1);
            this.panel1.Controls.Add(this.lblSyukei1);
            this.panel1.Controls.Add(this.cboOyakoSyuyaku);
            this.panel1.Controls.Add(this.cboDenpyo);
            this.panel1.Controls.Add(this.Label9);
            this.panel1.Controls.Add(this.cboSyosiki);
            this.panel1.Controls.Add(this.chkCodeOn4);
            this.panel1.Controls.Add(this.Label8);
            this.panel1.Controls.Add(this.chkCodeOn3);
            this.panel1.Controls.Add(this.chkZeikomi);
            this.panel1.Controls.Add(this.chkCodeOn1);
            this.panel1.Controls.Add(this.btnSyosai);
            this.panel1.Controls.Add(this.txtDenYmdTo);
            this.panel1.Controls.Add(this.txtDenYmdFr);
            this.panel1.Controls.Add(this.cboSortType1);
            this.panel1.Controls.Add(this.Label3);
            this.panel1.Controls.Add(this.Label2);
            this.panel1.Controls.Add(this.Label6);
            this.panel1.Controls.Add(this.Label5);
            this.panel1.Controls.Add(this.Label15);
            this.panel1.Controls.Add(this.Label17);
            this.panel1.Controls.Add(this.Label1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(788, 482);
            this.panel1.TabIndex = 0;
            // 
            // chkSaleOther
            // 
            this.chkSaleOther.AutoSize = true;
            this.chkSaleOther.Location = new System.Drawing.Point(673, 62);
            this.chkSaleOther.Name = "chkSaleOther";
            this.chkSaleOther.Size = new System.Drawing.Size(110, 17);
            this.chkSaleOther.TabIndex = 7;
            this.chkSaleOther.Text = "販売・その他";
            this.chkSaleOther.UseVisualStyleBackColor = true;
            // 
            // chkRental
            // 
            this.chkRental.AutoSize = true;
            this.chkRental.Location = new System.Drawing.Point(594, 62);
            this.chkRental.Name = "chkRental";
            this.chkRental.Size = new System.Drawing.Size(82, 17);
            this.chkRental.TabIndex = 6;
            this.chkRental.Text = "レンタル";
            this.chkRental.UseVisualStyleBackColor = true;
            // 
            // Label12
            // 
            this.Label12.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label12.Location = new System.Drawing.Point(539, 59);
            this.Label12.Name = "Label12";
            this.Label12.Size = new System.Drawing.Size(52, 19);
            this.Label12.TabIndex = 65;
            this.Label12.Text = "種別";
            this.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label11
            // 
            this.Label11.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label11.Location = new System.Drawing.Point(375, 409);
            this.Label11.Name = "Label11";
            this.Label11.Size = new System.Drawing.Size(77, 19);
            this.Label11.TabIndex = 64;
            this.Label11.Text = "事業所";
            this.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboJigyou
            // 
            this.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJigyou.DropDown.AllowResize = false;
            this.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJigyou.ListHeaderPane.Visible = false;
            this.cboJigyou.Location = new System.Drawing.Point(452, 409);
            this.cboJigyou.Name = "cboJigyou";
            this.cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboJigyou.Size = new System.Drawing.Size(126, 19);
            this.cboJigyou.TabIndex = 39;
            // 
            // cboSortItem4
            // 
            this.cboSortItem4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortItem4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortItem4.DropDown.AllowResize = false;
            this.cboSortItem4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortItem4.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortItem4.ListHeaderPane.Visible = false;
            this.cboSortItem4.Location = new System.Drawing.Point(378, 282);
            this.cboSortItem4.Name = "cboSortItem4";
            this.cboSortItem4.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortItem4.Size = new System.Drawing.Size(286, 19);
            this.cboSortItem4.TabIndex = 33;
            // 
            // cboSortType4
            // 
            this.cboSortType4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortType4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortType4.DropDown.AllowResize = false;
            this.cboSortType4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortType4.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortType4.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] {
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("昇順")}),
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("降順")})});
            this.cboSortType4.ListHeaderPane.Visible = false;
            this.cboSortType4.Location = new System.Drawing.Point(670, 282);
            this.cboSortType4.Name = "cboSortType4";
            this.cboSortType4.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortType4.Size = new System.Drawing.Size(77, 19);
            this.cboSortType4.TabIndex = 34;
            // 
            // cboSortItem3
            // 
            this.cboSortItem3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortItem3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortItem3.DropDown.AllowResize = false;
            this.cboSortItem3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortItem3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortItem3.ListHeaderPane.Visible = false;
            this.cboSortItem3.Location = new System.Drawing.Point(378, 260);
            this.cboSortItem3.Name = "cboSortItem3";
            this.cboSortItem3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortItem3.Size = new System.Drawing.Size(286, 19);
            this.cboSortItem3.TabIndex = 31;
            // 
            // cboSortType3
            // 
            this.cboSortType3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortType3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortType3.DropDown.AllowResize = false;
            this.cboSortType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortType3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortType3.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] {
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("昇順")}),
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("降順")})});
            this.cboSortType3.ListHeaderPane.Visible = false;
            this.cboSortType3.Location = new System.Drawing.Point(670, 260);
            this.cboSortType3.Name = "cboSortType3";
            this.cboSortType3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortType3.Size = new System.Drawing.Size(77, 19);
            this.cboSortType3.TabIndex = 32;
            // 
            // cboSortItem2
            // 
            this.cboSortItem2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortItem2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortItem2.DropDown.AllowResize = false;
            this.cboSortItem2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortItem2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortItem2.ListHeaderPane.Visible = false;
            this.cboSortItem2.Location = new System.Drawing.Point(378, 238);
            this.cboSortItem2.Name = "cboSortItem2";
            this.cboSortItem2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortItem2.Size = new System.Drawing.Size(286, 19);
            this.cboSortItem2.TabIndex = 29;
            // 
            // cboSortType2
            // 
            this.cboSortType2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortType2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortType2.DropDown.AllowResize = false;
            this.cboSortType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortType2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortType2.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] {
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("昇順")}),
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("降順")})});
            this.cboSortType2.ListHeaderPane.Visible = false;
            this.cboSortType2.Location = new System.Drawing.Point(670, 238);
            this.cboSortType2.Name = "cboSortType2";
            this.cboSortType2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortType2.Size = new System.Drawing.Size(77, 19);
            this.cboSortType2.TabIndex = 30;
            // 
            // Panel3
            // 
            this.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Panel3.Location = new System.Drawing.Point(34, 347);
            this.Panel3.Name = "Panel3";
            this.Panel3.Size = new System.Drawing.Size(707, 1);
            this.Panel3.TabIndex = 63;
            // 
            // Label4
            // 
            this.Label4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label4.Location = new System.Drawing.Point(375, 168);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(101, 19);
            this.Label4.TabIndex = 62;
            this.Label4.Text = "親子集約出力";
            this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnJokenDel
            // 
            this.btnJokenDel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnJokenDel.ForeColor = System.Drawing.Color.White;
            this.btnJokenDel.Location = new System.Drawing.Point(612, 25);
            this.btnJokenDel.Name = "btnJokenDel";
            this.btnJokenDel.Size = new System.Drawing.Size(81, 25);
            this.btnJokenDel.TabIndex = 3;
            this.btnJokenDel.Text = "削除(&D)";
            this.btnJokenDel.UseVisualStyleBackColor = false;
            // 
            // btnJokenAdd
            // 
            this.btnJokenAdd.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnJokenAdd.ForeColor = System.Drawing.Color.White;
            this.btnJokenAdd.Location = new System.Drawing.Point(446, 25);
            this.btnJokenAdd.Name = "btnJokenAdd";
            this.btnJokenAdd.Size = new System.Drawing.Size(81, 25);
            this.btnJokenAdd.TabIndex = 1;
            this.btnJokenAdd.Text = "追加(&T)";
            this.btnJokenAdd.UseVisualStyleBackColor = false;
            // 
            // btnJokenUpd
            // 
            this.btnJokenUpd.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnJokenUpd.ForeColor = System.Drawing.Color.White;
            this.btnJokenUpd.Location = new System.Drawing.Point(533, 25);
            this.btnJokenUpd.Name = "btnJokenUpd";
            this.btnJokenUpd.Size = new System.Drawing.Size(73, 25);
            this.btnJokenUpd.TabIndex = 2;
            this.btnJokenUpd.Text = "更新(&O)";
            this.btnJokenUpd.UseVisualStyleBackColor = false;
            // 
            // Label18
            // 
            this.Label18.AutoSize = true;
            this.Label18.Location = new System.Drawing.Point(401, 456);
            this.Label18.Name = "Label18";
            this.Label18.Size = new System.Drawing.Size(21, 13);
            this.Label18.TabIndex = 61;
            this.Label18.Text = "～";
            // 
            // txtHinCdTo
            // 
            this.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdTo.Format = "Aa9#";
            this.txtHinCdTo.HighlightText = true;
            this.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdTo.Location = new System.Drawing.Point(428, 453);
            this.txtHinCdTo.MaxLength = 14;
            this.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinCdTo.Name = "txtHinCdTo";
            this.txtHinCdTo.orgInvalidCdClear = true;
            this.txtHinCdTo.orgLabelNm1 = null;
            this.txtHinCdTo.orgLabelNm2 = null;
            this.txtHinCdTo.orgLabelRm = this.lblHinRmTo;
            this.txtHinCdTo.orgNeedHinKouseihinFl = -1;
            this.txtHinCdTo.orgNeedKeyDownSansyo = true;
            this.txtHinCdTo.orgNeedValidCheck = true;
            this.txtHinCdTo.orgNeedZaikoYou = false;
            this.txtHinCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdTo.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdTo.TabIndex = 43;
            this.txtHinCdTo.Text = "12345678901234";
            // 
            // lblHinRmTo
            // 
            this.lblHinRmTo.AutoSize = true;
            this.lblHinRmTo.Location = new System.Drawing.Point(554, 456);
            this.lblHinRmTo.Name = "lblHinRmTo";
            this.lblHinRmTo.Size = new System.Drawing.Size(147, 13);
            this.lblHinRmTo.TabIndex = 60;
            this.lblHinRmTo.Text = "商品略名ＱＫＫＫＫＱ";
            // 
            // Label20
            // 
            this.Label20.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label20.Location = new System.Drawing.Point(34, 453);
            this.Label20.Name = "Label20";
            this.Label20.Size = new System.Drawing.Size(88, 19);
            this.Label20.TabIndex = 56;
            this.Label20.Text = "商品";
            this.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtHinCdFr
            // 
            this.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdFr.Format = "Aa9#";
            this.txtHinCdFr.HighlightText = true;
            this.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdFr.Location = new System.Drawing.Point(122, 453);
            this.txtHinCdFr.MaxLength = 14;
            this.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinCdFr.Name = "txtHinCdFr";
            this.txtHinCdFr.orgInvalidCdClear = true;
            this.txtHinCdFr.orgLabelNm1 = null;
            this.txtHinCdFr.orgLabelNm2 = null;
            this.txtHinCdFr.orgLabelRm = this.lblHinRmFr;
            this.txtHinCdFr.orgNeedHinKouseihinFl = -1;
            this.txtHinCdFr.orgNeedKeyDownSansyo = true;
            this.txtHinCdFr.orgNeedValidCheck = true;
            this.txtHinCdFr.orgNeedZaikoYou = false;
            this.txtHinCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdFr.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdFr.TabIndex = 42;
            this.txtHinCdFr.Text = "12345678901234";
            // 
            // lblHinRmFr
            // 
            this.lblHinRmFr.AutoSize = true;
            this.lblHinRmFr.Location = new System.Drawing.Point(248, 456);
            this.lblHinRmFr.Name = "lblHinRmFr";
            this.lblHinRmFr.Size = new System.Drawing.Size(147, 13);
            this.lblHinRmFr.TabIndex = 58;
            this.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ";
            // 
            // Label7
            // 
            this.Label7.AutoSize = true;
            this.Label7.Location = new System.Drawing.Point(401, 434);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(21, 13);
            this.Label7.TabIndex = 55;
            this.Label7.Text = "～";
            // 
            // txtTokskCdTo
            // 
            this.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskCdTo.Format = "Aa9#";
            this.txtTokskCdTo.HighlightText = true;
            this.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTokskCdTo.Location = new System.Drawing.Point(428, 431);
            this.txtTokskCdTo.MaxLength = 14;
            this.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskCdTo.Name = "txtTokskCdTo";
            this.txtTokskCdTo.orgInvalidCdClear = true;
            this.txtTokskCdTo.orgLabelNm1 = null;
            this.txtTokskCdTo.orgLabelNm2 = null;
            this.txtTokskCdTo.orgLabelRm = this.lblTokskRmTo;
            this.txtTokskCdTo.orgNeedHinKouseihinFl = -1;
            this.txtTokskCdTo.orgNeedKeyDownSansyo = true;
            this.txtTokskCdTo.orgNeedValidCheck = true;
            this.txtTokskCdTo.orgNeedZaikoYou = false;
            this.txtTokskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll;
            this.txtTokskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtTokskCdTo.Size = new System.Drawing.Size(126, 19);
            this.txtTokskCdTo.TabIndex = 41;
            this.txtTokskCdTo.Text = "12345678901234";
            // 
            // lblTokskRmTo
            // 
            this.lblTokskRmTo.AutoSize = true;
            this.lblTokskRmTo.Location = new System.Drawing.Point(554, 434);
            this.lblTokskRmTo.Name = "lblTokskRmTo";
            this.lblTokskRmTo.Size = new System.Drawing.Size(147, 13);
            this.lblTokskRmTo.TabIndex = 54;
            this.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ";
            // 
            // lblTokskTitle
            // 
            this.lblTokskTitle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTokskTitle.Location = new System.Drawing.Point(34, 431);
            this.lblTokskTitle.Name = "lblTokskTitle";
            this.lblTokskTitle.Size = new System.Drawing.Size(88, 19);
            this.lblTokskTitle.TabIndex = 50;
            this.lblTokskTitle.Text = "得意先";
            this.lblTokskTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtTokskCdFr
            // 
            this.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTokskCdFr.Format = "Aa9#";
            this.txtTokskCdFr.HighlightText = true;
            this.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTokskCdFr.Location = new System.Drawing.Point(122, 431);
            this.txtTokskCdFr.MaxLength = 14;
            this.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTokskCdFr.Name = "txtTokskCdFr";
            this.txtTokskCdFr.orgInvalidCdClear = true;
            this.txtTokskCdFr.orgLabelNm1 = null;
            this.txtTokskCdFr.orgLabelNm2 = null;
            this.txtTokskCdFr.orgLabelRm = this.lblTokskRmFr;
            this.txtTokskCdFr.orgNeedHinKouseihinFl = -1;
            this.txtTokskCdFr.orgNeedKeyDownSansyo = true;
            this.txtTokskCdFr.orgNeedValidCheck = true;
            this.txtTokskCdFr.orgNeedZaikoYou = false;
            this.txtTokskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll;
            this.txtTokskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk;
            this.txtTokskCdFr.Size = new System.Drawing.Size(126, 19);
            this.txtTokskCdFr.TabIndex = 40;
            this.txtTokskCdFr.Text = "12345678901234";
            // 
            // lblTokskRmFr
            // 
            this.lblTokskRmFr.AutoSize = true;
            this.lblTokskRmFr.Location = new System.Drawing.Point(248, 434);
            this.lblTokskRmFr.Name = "lblTokskRmFr";
            this.lblTokskRmFr.Size = new System.Drawing.Size(147, 13);
            this.lblTokskRmFr.TabIndex = 52;
            this.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ";
            // 
            // Panel2
            // 
            this.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Panel2.Location = new System.Drawing.Point(34, 382);
            this.Panel2.Name = "Panel2";
            this.Panel2.Size = new System.Drawing.Size(707, 1);
            this.Panel2.TabIndex = 49;
            // 
            // Label16
            // 
            this.Label16.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label16.Location = new System.Drawing.Point(34, 356);
            this.Label16.Name = "Label16";
            this.Label16.Size = new System.Drawing.Size(110, 19);
            this.Label16.TabIndex = 48;
            this.Label16.Text = "出力先フォルダ";
            this.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtJokenNm
            // 
            this.txtJokenNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtJokenNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtJokenNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtJokenNm.HighlightText = true;
            this.txtJokenNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtJokenNm.Location = new System.Drawing.Point(119, 28);
            this.txtJokenNm.MaxLength = 40;
            this.txtJokenNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtJokenNm.Name = "txtJokenNm";
            this.txtJokenNm.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton1});
            this.txtJokenNm.Size = new System.Drawing.Size(319, 19);
            this.txtJokenNm.TabIndex = 0;
            this.txtJokenNm.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ";
            // 
            // DropDownButton1
            // 
            this.DropDownButton1.Name = "DropDownButton1";
            // 
            // txtDirNm
            // 
            this.txtDirNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtDirNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDirNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDirNm.HighlightText = true;
            this.txtDirNm.Location = new System.Drawing.Point(144, 356);
            this.txtDirNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDirNm.Name = "txtDirNm";
            this.txtDirNm.Size = new System.Drawing.Size(494, 19);
            this.txtDirNm.TabIndex = 35;
            // 
            // btnSansyo
            // 
            this.btnSansyo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnSansyo.ForeColor = System.Drawing.Color.White;
            this.btnSansyo.Location = new System.Drawing.Point(642, 352);
            this.btnSansyo.Name = "btnSansyo";
            this.btnSansyo.Size = new System.Drawing.Size(72, 26);
            this.btnSansyo.TabIndex = 36;
            this.btnSansyo.Text = "参照(&F)";
            this.btnSansyo.UseVisualStyleBackColor = false;
            // 
            // lstSelectItem
            // 
            this.lstSelectItem.Font = new System.Drawing.Font("ＭＳ ゴシック", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lstSelectItem.FormattingEnabled = true;
            this.lstSelectItem.ItemHeight = 15;
            this.lstSelectItem.Items.AddRange(new object[] {
            "純売上数量累計"});
            this.lstSelectItem.Location = new System.Drawing.Point(230, 248);
            this.lstSelectItem.Name = "lstSelectItem";
            this.lstSelectItem.Size = new System.Drawing.Size(135, 94);
            this.lstSelectItem.TabIndex = 26;
            this.lstSelectItem.TabStop = false;
            // 
            // btnAllKaijo
            // 
            this.btnAllKaijo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnAllKaijo.ForeColor = System.Drawing.Color.White;
            this.btnAllKaijo.Location = new System.Drawing.Point(140, 217);
            this.btnAllKaijo.Name = "btnAllKaijo";
            this.btnAllKaijo.Size = new System.Drawing.Size(84, 25);
            this.btnAllKaijo.TabIndex = 24;
            this.btnAllKaijo.Text = "全解除(&C)";
            this.btnAllKaijo.UseVisualStyleBackColor = false;
            // 
            // btnAllSelect
            // 
            this.btnAllSelect.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnAllSelect.ForeColor = System.Drawing.Color.White;
            this.btnAllSelect.Location = new System.Drawing.Point(50, 217);
            this.btnAllSelect.Name = "btnAllSelect";
            this.btnAllSelect.Size = new System.Drawing.Size(84, 25);
            this.btnAllSelect.TabIndex = 23;
            this.btnAllSelect.Text = "全選択(&A)";
            this.btnAllSelect.UseVisualStyleBackColor = false;
            // 
            // lstOutputItem
            // 
            this.lstOutputItem.CheckOnClick = true;
            this.lstOutputItem.FormattingEnabled = true;
            this.lstOutputItem.Items.AddRange(new object[] {
            "11",
            "純売上数量累計"});
            this.lstOutputItem.Location = new System.Drawing.Point(50, 248);
            this.lstOutputItem.Name = "lstOutputItem";
            this.lstOutputItem.Size = new System.Drawing.Size(144, 94);
            this.lstOutputItem.TabIndex = 25;
            this.lstOutputItem.Tag = "Enter移動する";
            // 
            // Label14
            // 
            this.Label14.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label14.Location = new System.Drawing.Point(31, 194);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(88, 19);
            this.Label14.TabIndex = 30;
            this.Label14.Text = "出力項目";
            this.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboZeiSyutuHou
            // 
            this.cboZeiSyutuHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboZeiSyutuHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboZeiSyutuHou.DropDown.AllowResize = false;
            this.cboZeiSyutuHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboZeiSyutuHou.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboZeiSyutuHou.ListHeaderPane.Visible = false;
            this.cboZeiSyutuHou.Location = new System.Drawing.Point(196, 168);
            this.cboZeiSyutuHou.Name = "cboZeiSyutuHou";
            this.cboZeiSyutuHou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.GcShortcut1.SetShortcuts(this.cboZeiSyutuHou, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] {
                System.Windows.Forms.Keys.Space}, new object[] {
                this.cboZeiSyutuHou}, new string[] {
                "SwitchDropDown"}));
            this.cboZeiSyutuHou.Size = new System.Drawing.Size(161, 19);
            this.cboZeiSyutuHou.TabIndex = 21;
            // 
            // Label13
            // 
            this.Label13.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label13.Location = new System.Drawing.Point(31, 168);
            this.Label13.Name = "Label13";
            this.Label13.Size = new System.Drawing.Size(88, 19);
            this.Label13.TabIndex = 28;
            this.Label13.Text = "税出力";
            this.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // chkGokeiOn3
            // 
            this.chkGokeiOn3.AutoSize = true;
            this.chkGokeiOn3.Location = new System.Drawing.Point(513, 126);
            this.chkGokeiOn3.Name = "chkGokeiOn3";
            this.chkGokeiOn3.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn3.TabIndex = 17;
            this.chkGokeiOn3.Text = "合計出力";
            this.chkGokeiOn3.UseVisualStyleBackColor = true;
            // 
            // chkGokeiOn2
            // 
            this.chkGokeiOn2.AutoSize = true;
            this.chkGokeiOn2.Location = new System.Drawing.Point(513, 104);
            this.chkGokeiOn2.Name = "chkGokeiOn2";
            this.chkGokeiOn2.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn2.TabIndex = 14;
            this.chkGokeiOn2.Text = "合計出力";
            this.chkGokeiOn2.UseVisualStyleBackColor = true;
            // 
            // chkKaiSheet
            // 
            this.chkKaiSheet.AutoSize = true;
            this.chkKaiSheet.Location = new System.Drawing.Point(601, 83);
            this.chkKaiSheet.Name = "chkKaiSheet";
            this.chkKaiSheet.Size = new System.Drawing.Size(82, 17);
            this.chkKaiSheet.TabIndex = 11;
            this.chkKaiSheet.Text = "改シート";
            this.chkKaiSheet.UseVisualStyleBackColor = true;
            // 
            // chkGokeiOn1
            // 
            this.chkGokeiOn1.AutoSize = true;
            this.chkGokeiOn1.Location = new System.Drawing.Point(513, 83);
            this.chkGokeiOn1.Name = "chkGokeiOn1";
            this.chkGokeiOn1.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn1.TabIndex = 10;
            this.chkGokeiOn1.Text = "合計出力";
            this.chkGokeiOn1.UseVisualStyleBackColor = true;
            // 
            // chkCodeOn2
            // 
            this.chkCodeOn2.AutoSize = true;
            this.chkCodeOn2.Location = new System.Drawing.Point(411, 104);
            this.chkCodeOn2.Name = "chkCodeOn2";
            this.chkCodeOn2.Size = new System.Drawing.Size(96, 17);
            this.chkCodeOn2.TabIndex = 13;
            this.chkCodeOn2.Text = "コード出力";
            this.chkCodeOn2.UseVisualStyleBackColor = true;
            // 
            // cboSortItem1
            // 
            this.cboSortItem1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortItem1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortItem1.DropDown.AllowResize = false;
            this.cboSortItem1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortItem1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortItem1.ListHeaderPane.Visible = false;
            this.cboSortItem1.Location = new System.Drawing.Point(378, 217);
            this.cboSortItem1.Name = "cboSortItem1";
            this.cboSortItem1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortItem1.Size = new System.Drawing.Size(286, 19);
            this.cboSortItem1.TabIndex = 27;
            // 
            // cboSyukei4
            // 
            this.cboSyukei4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSyukei4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyukei4.DropDown.AllowResize = false;
            this.cboSyukei4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyukei4.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyukei4.ListHeaderPane.Visible = false;
            this.cboSyukei4.Location = new System.Drawing.Point(119, 147);
            this.cboSyukei4.Name = "cboSyukei4";
            this.cboSyukei4.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyukei4.Size = new System.Drawing.Size(286, 19);
            this.cboSyukei4.TabIndex = 18;
            // 
            // cboSyukei3
            // 
            this.cboSyukei3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSyukei3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyukei3.DropDown.AllowResize = false;
            this.cboSyukei3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyukei3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyukei3.ListHeaderPane.Visible = false;
            this.cboSyukei3.Location = new System.Drawing.Point(119, 125);
            this.cboSyukei3.Name = "cboSyukei3";
            this.cboSyukei3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyukei3.Size = new System.Drawing.Size(286, 19);
            this.cboSyukei3.TabIndex = 15;
            // 
            // Label10
            // 
            this.Label10.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label10.Location = new System.Drawing.Point(375, 194);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(101, 19);
            this.Label10.TabIndex = 19;
            this.Label10.Text = "並び順";
            this.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSyukei4
            // 
            this.lblSyukei4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSyukei4.Location = new System.Drawing.Point(31, 147);
            this.lblSyukei4.Name = "lblSyukei4";
            this.lblSyukei4.Size = new System.Drawing.Size(88, 19);
            this.lblSyukei4.TabIndex = 19;
            this.lblSyukei4.Text = "集計項目４";
            this.lblSyukei4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSyukei3
            // 
            this.lblSyukei3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSyukei3.Location = new System.Drawing.Point(31, 125);
            this.lblSyukei3.Name = "lblSyukei3";
            this.lblSyukei3.Size = new System.Drawing.Size(88, 19);
            this.lblSyukei3.TabIndex = 19;
            this.lblSyukei3.Text = "集計項目３";
            this.lblSyukei3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboSyukei2
            // 
            this.cboSyukei2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSyukei2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyukei2.DropDown.AllowResize = false;
            this.cboSyukei2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyukei2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyukei2.ListHeaderPane.Visible = false;
            this.cboSyukei2.Location = new System.Drawing.Point(119, 103);
            this.cboSyukei2.Name = "cboSyukei2";
            this.cboSyukei2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyukei2.Size = new System.Drawing.Size(286, 19);
            this.cboSyukei2.TabIndex = 12;
            // 
            // lblSyukei2
            // 
            this.lblSyukei2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSyukei2.Location = new System.Drawing.Point(31, 103);
            this.lblSyukei2.Name = "lblSyukei2";
            this.lblSyukei2.Size = new System.Drawing.Size(88, 19);
            this.lblSyukei2.TabIndex = 17;
            this.lblSyukei2.Text = "集計項目２";
            this.lblSyukei2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboSyukei1
            // 
            this.cboSyukei1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSyukei1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyukei1.DropDown.AllowResize = false;
            this.cboSyukei1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyukei1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyukei1.ListHeaderPane.Visible = false;
            this.cboSyukei1.Location = new System.Drawing.Point(119, 81);
            this.cboSyukei1.Name = "cboSyukei1";
            this.cboSyukei1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyukei1.Size = new System.Drawing.Size(286, 19);
            this.cboSyukei1.TabIndex = 8;
            // 
            // lblSyukei1
            // 
            this.lblSyukei1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSyukei1.Location = new System.Drawing.Point(31, 81);
            this.lblSyukei1.Name = "lblSyukei1";
            this.lblSyukei1.Size = new System.Drawing.Size(88, 19);
            this.lblSyukei1.TabIndex = 15;
            this.lblSyukei1.Text = "集計項目１";
            this.lblSyukei1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboOyakoSyuyaku
            // 
            this.cboOyakoSyuyaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboOyakoSyuyaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboOyakoSyuyaku.DropDown.AllowResize = false;
            this.cboOyakoSyuyaku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboOyakoSyuyaku.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboOyakoSyuyaku.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] {
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("しない")}),
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("する")})});
            this.cboOyakoSyuyaku.ListHeaderPane.Visible = false;
            this.cboOyakoSyuyaku.Location = new System.Drawing.Point(476, 168);
            this.cboOyakoSyuyaku.Name = "cboOyakoSyuyaku";
            this.cboOyakoSyuyaku.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.GcShortcut1.SetShortcuts(this.cboOyakoSyuyaku, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] {
                System.Windows.Forms.Keys.Space}, new object[] {
                this.cboOyakoSyuyaku}, new string[] {
                "SwitchDropDown"}));
            this.cboOyakoSyuyaku.Size = new System.Drawing.Size(83, 19);
            this.cboOyakoSyuyaku.TabIndex = 22;
            // 
            // cboDenpyo
            // 
            this.cboDenpyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboDenpyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboDenpyo.DropDown.AllowResize = false;
            this.cboDenpyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboDenpyo.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboDenpyo.ListHeaderPane.Visible = false;
            this.cboDenpyo.Location = new System.Drawing.Point(475, 59);
            this.cboDenpyo.Name = "cboDenpyo";
            this.cboDenpyo.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboDenpyo.Size = new System.Drawing.Size(60, 19);
            this.cboDenpyo.TabIndex = 5;
            // 
            // Label9
            // 
            this.Label9.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label9.Location = new System.Drawing.Point(375, 59);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(101, 19);
            this.Label9.TabIndex = 13;
            this.Label9.Text = "対象伝票";
            this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboSyosiki
            // 
            this.cboSyosiki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSyosiki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyosiki.DropDown.AllowResize = false;
            this.cboSyosiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyosiki.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyosiki.ListHeaderPane.Visible = false;
            this.cboSyosiki.Location = new System.Drawing.Point(119, 59);
            this.cboSyosiki.Name = "cboSyosiki";
            this.cboSyosiki.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyosiki.Size = new System.Drawing.Size(238, 19);
            this.cboSyosiki.TabIndex = 4;
            // 
            // chkCodeOn4
            // 
            this.chkCodeOn4.AutoSize = true;
            this.chkCodeOn4.Location = new System.Drawing.Point(411, 148);
            this.chkCodeOn4.Name = "chkCodeOn4";
            this.chkCodeOn4.Size = new System.Drawing.Size(96, 17);
            this.chkCodeOn4.TabIndex = 19;
            this.chkCodeOn4.Text = "コード出力";
            this.chkCodeOn4.UseVisualStyleBackColor = true;
            // 
            // Label8
            // 
            this.Label8.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label8.Location = new System.Drawing.Point(31, 59);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(88, 19);
            this.Label8.TabIndex = 11;
            this.Label8.Text = "出力書式";
            this.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // chkCodeOn3
            // 
            this.chkCodeOn3.AutoSize = true;
            this.chkCodeOn3.Location = new System.Drawing.Point(411, 126);
            this.chkCodeOn3.Name = "chkCodeOn3";
            this.chkCodeOn3.Size = new System.Drawing.Size(96, 17);
            this.chkCodeOn3.TabIndex = 16;
            this.chkCodeOn3.Text = "コード出力";
            this.chkCodeOn3.UseVisualStyleBackColor = true;
            // 
            // chkZeikomi
            // 
            this.chkZeikomi.AutoSize = true;
            this.chkZeikomi.Checked = true;
            this.chkZeikomi.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkZeikomi.Location = new System.Drawing.Point(126, 170);
            this.chkZeikomi.Name = "chkZeikomi";
            this.chkZeikomi.Size = new System.Drawing.Size(68, 17);
            this.chkZeikomi.TabIndex = 20;
            this.chkZeikomi.Text = "税込み";
            this.chkZeikomi.UseVisualStyleBackColor = true;
            // 
            // chkCodeOn1
            // 
            this.chkCodeOn1.AutoSize = true;
            this.chkCodeOn1.Location = new System.Drawing.Point(411, 83);
            this.chkCodeOn1.Name = "chkCodeOn1";
            this.chkCodeOn1.Size = new System.Drawing.Size(96, 17);
            this.chkCodeOn1.TabIndex = 9;
            this.chkCodeOn1.Text = "コード出力";
            this.chkCodeOn1.UseVisualStyleBackColor = true;
            // 
            // btnSyosai
            // 
            this.btnSyosai.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnSyosai.ForeColor = System.Drawing.Color.White;
            this.btnSyosai.Location = new System.Drawing.Point(641, 404);
            this.btnSyosai.Name = "btnSyosai";
            this.btnSyosai.Size = new System.Drawing.Size(100, 27);
            this.btnSyosai.TabIndex = 44;
            this.btnSyosai.Text = "詳細設定(&S)";
            this.btnSyosai.UseVisualStyleBackColor = false;
            // 
            // txtDenYmdTo
            // 
            this.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenYmdTo.Location = new System.Drawing.Point(254, 409);
            this.txtDenYmdTo.Name = "txtDenYmdTo";
            this.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AllowOrClear;
            this.txtDenYmdTo.orgMaxValue = "9999/12/31";
            this.txtDenYmdTo.orgMinValue = "0001/01/01";
            this.txtDenYmdTo.PromptChar = ' ';
            this.txtDenYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtDenYmdTo.TabIndex = 38;
            this.txtDenYmdTo.Value = new System.DateTime(2010, 7, 9, 9, 30, 50, 0);
            // 
            // txtDenYmdFr
            // 
            this.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenYmdFr.Location = new System.Drawing.Point(122, 409);
            this.txtDenYmdFr.Name = "txtDenYmdFr";
            this.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AllowOrClear;
            this.txtDenYmdFr.orgMaxValue = "9999/12/31";
            this.txtDenYmdFr.orgMinValue = "0001/01/01";
            this.txtDenYmdFr.PromptChar = ' ';
            this.txtDenYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtDenYmdFr.TabIndex = 37;
            this.txtDenYmdFr.Value = new System.DateTime(2010, 7, 9, 9, 30, 51, 0);
            // 
            // cboSortType1
            // 
            this.cboSortType1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl;
            this.cboSortType1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSortType1.DropDown.AllowResize = false;
            this.cboSortType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSortType1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSortType1.Items.AddRange(new GrapeCity.Win.Editors.ListItem[] {
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("昇順")}),
            new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem[] {
                        new GrapeCity.Win.Editors.SubItem("降順")})});
            this.cboSortType1.ListHeaderPane.Visible = false;
            this.cboSortType1.Location = new System.Drawing.Point(670, 217);
            this.cboSortType1.Name = "cboSortType1";
            this.cboSortType1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSortType1.Size = new System.Drawing.Size(77, 19);
            this.cboSortType1.TabIndex = 28;
            // 
            // Label3
            // 
            this.Label3.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label3.Location = new System.Drawing.Point(34, 409);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(88, 19);
            this.Label3.TabIndex = 0;
            this.Label3.Text = "伝票日付";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label2
            // 
            this.Label2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label2.Location = new System.Drawing.Point(31, 28);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(88, 19);
            this.Label2.TabIndex = 0;
            this.Label2.Text = "帳票種類";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.Location = new System.Drawing.Point(227, 412);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(21, 13);
            this.Label6.TabIndex = 0;
            this.Label6.Text = "～";
            // 
            // Label5
            // 
            this.Label5.AutoSize = true;
            this.Label5.Location = new System.Drawing.Point(265, 234);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(49, 13);
            this.Label5.TabIndex = 0;
            this.Label5.Text = "表示順";
            // 
            // Label15
            // 
            this.Label15.AutoSize = true;
            this.Label15.Location = new System.Drawing.Point(125, 197);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(231, 13);
            this.Label15.TabIndex = 0;
            this.Label15.Text = "出力する順にチェックしてください";
            // 
            // Label17
            // 
            this.Label17.AutoSize = true;
            this.Label17.Location = new System.Drawing.Point(15, 392);
            this.Label17.Name = "Label17";
            this.Label17.Size = new System.Drawing.Size(63, 13);
            this.Label17.TabIndex = 0;
            this.Label17.Text = "範囲指定";
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.Location = new System.Drawing.Point(12, 10);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(63, 13);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "出力条件";
            // 
            // FRM_LU42_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.ClientSize = new System.Drawing.Size(792, 566);
            this.Name = "FRM_LU42_001";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.pnlFoot.ResumeLayout(false);
            this.pnlTitle.ResumeLayout(false);
            this.pnl1.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cboJigyou)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtHinCdTo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtHinCdFr)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTokskCdTo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTokskCdFr)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtJokenNm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDirNm)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboZeiSyutuHou)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortItem1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyukei1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboOyakoSyuyaku)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboDenpyo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSyosiki)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenYmdTo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDenYmdFr)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cboSortType1)).EndInit();
            this.ResumeLayout(false);

        }
    }
}
