using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    [DesignerGenerated()]
    public partial class FRM_LZ01_003 : System.Windows.Forms.Form
    {
        // Form は dispose をオーバーライドしてコンポーネント一覧を消去します。
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Windows フォーム デザイナで必要です。
        private System.ComponentModel.IContainer components;

        // 修正するには、デザイナを使用します。
        // コード エディタを使用して修正しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_LZ01_003));
            this.Label1 = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.Label4 = new System.Windows.Forms.Label();
            this.GroupBox5 = new System.Windows.Forms.GroupBox();
            this.Label28 = new System.Windows.Forms.Label();
            this.Label27 = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.Label8 = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.Label31 = new System.Windows.Forms.Label();
            this.Label64 = new System.Windows.Forms.Label();
            this.GroupBox6 = new System.Windows.Forms.GroupBox();
            this.Label15 = new System.Windows.Forms.Label();
            this.Label44 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.Label38 = new System.Windows.Forms.Label();
            this.Label14 = new System.Windows.Forms.Label();
            this.Label40 = new System.Windows.Forms.Label();
            this.Label51 = new System.Windows.Forms.Label();
            this.Label13 = new System.Windows.Forms.Label();
            this.Label49 = new System.Windows.Forms.Label();
            this.Label46 = new System.Windows.Forms.Label();
            this.Label53 = new System.Windows.Forms.Label();
            this.Label33 = new System.Windows.Forms.Label();
            this.Label34 = new System.Windows.Forms.Label();
            this.Label36 = new System.Windows.Forms.Label();
            this.lblHinNm2 = new System.Windows.Forms.Label();
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.lblHinBnrNm1 = new System.Windows.Forms.Label();
            this.lblHinBnrNm3 = new System.Windows.Forms.Label();
            this.lblHinBnrNm2 = new System.Windows.Forms.Label();
            this.Label56 = new System.Windows.Forms.Label();
            this.Label57 = new System.Windows.Forms.Label();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label11 = new System.Windows.Forms.Label();
            this.GroupBox5.SuspendLayout();
            this.GroupBox6.SuspendLayout();
            this.GroupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // Label1
            // 
            this.Label1.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label1.BorderStyle = BorderStyle.Fixed3D;
            this.Label1.Location = new Point(8, 16);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(79, 19);
            this.Label1.TabIndex = 6;
            this.Label1.Tag = "伝票No";
            this.Label1.Text = "伝票No";
            this.Label1.TextAlign = ContentAlignment.MiddleCenter;
            this.Label1.Click += new EventHandler(this.Label2_Click);
            // 
            // Label6
            // 
            this.Label6.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label6.BorderStyle = BorderStyle.Fixed3D;
            this.Label6.Location = new Point(93, 73);
            this.Label6.Name = "Label6";
            this.Label6.Size = new Size(79, 19);
            this.Label6.TabIndex = 7;
            this.Label6.Tag = "出庫倉庫";
            this.Label6.Text = "出庫倉庫";
            this.Label6.TextAlign = ContentAlignment.MiddleCenter;
            this.Label6.Click += new EventHandler(this.Label2_Click);
            // 
            // Label3
            // 
            this.Label3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label3.BorderStyle = BorderStyle.Fixed3D;
            this.Label3.Location = new Point(93, 16);
            this.Label3.Name = "Label3";
            this.Label3.Size = new Size(79, 19);
            this.Label3.TabIndex = 8;
            this.Label3.Tag = "入庫倉庫ｺｰﾄﾞ";
            this.Label3.Text = "入庫倉庫ｺｰﾄﾞ";
            this.Label3.TextAlign = ContentAlignment.MiddleCenter;
            this.Label3.Click += new EventHandler(this.Label2_Click);
            // 
            // Label5
            // 
            this.Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label5.BorderStyle = BorderStyle.Fixed3D;
            this.Label5.Location = new Point(93, 54);
            this.Label5.Name = "Label5";
            this.Label5.Size = new Size(79, 19);
            this.Label5.TabIndex = 10;
            this.Label5.Tag = "出庫倉庫ｺｰﾄﾞ";
            this.Label5.Text = "出庫倉庫ｺｰﾄﾞ";
            this.Label5.TextAlign = ContentAlignment.MiddleCenter;
            this.Label5.Click += new EventHandler(this.Label2_Click);
            // 
            // Label4
            // 
            this.Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label4.BorderStyle = BorderStyle.Fixed3D;
            this.Label4.Location = new Point(93, 35);
            this.Label4.Name = "Label4";
            this.Label4.Size = new Size(79, 19);
            this.Label4.TabIndex = 11;
            this.Label4.Tag = "入庫倉庫";
            this.Label4.Text = "入庫倉庫";
            this.Label4.TextAlign = ContentAlignment.MiddleCenter;
            this.Label4.Click += new EventHandler(this.Label2_Click);
            // 
            // GroupBox5
            // 
            this.GroupBox5.Controls.Add(this.Label15);
            this.GroupBox5.Controls.Add(this.Label11);
            this.GroupBox5.Controls.Add(this.Label28);
            this.GroupBox5.Controls.Add(this.Label44);
            this.GroupBox5.Controls.Add(this.Label27);
            this.GroupBox5.Controls.Add(this.Label4);
            this.GroupBox5.Controls.Add(this.Label5);
            this.GroupBox5.Controls.Add(this.Label3);
            this.GroupBox5.Controls.Add(this.Label14);
            this.GroupBox5.Controls.Add(this.Label40);
            this.GroupBox5.Controls.Add(this.Label6);
            this.GroupBox5.Controls.Add(this.Label1);
            this.GroupBox5.Controls.Add(this.Label7);
            this.GroupBox5.Controls.Add(this.Label8);
            this.GroupBox5.Controls.Add(this.Label9);
            this.GroupBox5.Controls.Add(this.Label31);
            this.GroupBox5.FlatStyle = FlatStyle.Popup;
            this.GroupBox5.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.GroupBox5.Location = new Point(8, 1);
            this.GroupBox5.Name = "GroupBox5";
            this.GroupBox5.Size = new Size(377, 192);
            this.GroupBox5.TabIndex = 4;
            this.GroupBox5.TabStop = false;
            this.GroupBox5.Text = "基本情報";
            // 
            // Label28
            // 
            this.Label28.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label28.BorderStyle = BorderStyle.Fixed3D;
            this.Label28.Location = new Point(178, 35);
            this.Label28.Name = "Label28";
            this.Label28.Size = new Size(79, 19);
            this.Label28.TabIndex = 50;
            this.Label28.Tag = "摘要２";
            this.Label28.Text = "摘要２";
            this.Label28.TextAlign = ContentAlignment.MiddleCenter;
            this.Label28.Click += new EventHandler(this.Label2_Click);
            // 
            // Label27
            // 
            this.Label27.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label27.BorderStyle = BorderStyle.Fixed3D;
            this.Label27.Location = new Point(178, 16);
            this.Label27.Name = "Label27";
            this.Label27.Size = new Size(79, 19);
            this.Label27.TabIndex = 49;
            this.Label27.Tag = "摘要１";
            this.Label27.Text = "摘要１";
            this.Label27.TextAlign = ContentAlignment.MiddleCenter;
            this.Label27.Click += new EventHandler(this.Label2_Click);
            // 
            // Label7
            // 
            this.Label7.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label7.BorderStyle = BorderStyle.Fixed3D;
            this.Label7.Location = new Point(93, 111);
            this.Label7.Name = "Label7";
            this.Label7.Size = new Size(79, 19);
            this.Label7.TabIndex = 43;
            this.Label7.Tag = "担当者ｺｰﾄﾞ";
            this.Label7.Text = "担当者ｺｰﾄﾞ";
            this.Label7.TextAlign = ContentAlignment.MiddleCenter;
            this.Label7.Click += new EventHandler(this.Label2_Click);
            // 
            // Label8
            // 
            this.Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label8.BorderStyle = BorderStyle.Fixed3D;
            this.Label8.Location = new Point(93, 130);
            this.Label8.Name = "Label8";
            this.Label8.Size = new Size(79, 19);
            this.Label8.TabIndex = 42;
            this.Label8.Tag = "担当者名";
            this.Label8.Text = "担当者名";
            this.Label8.TextAlign = ContentAlignment.MiddleCenter;
            this.Label8.Click += new EventHandler(this.Label2_Click);
            // 
            // Label9
            // 
            this.Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label9.BorderStyle = BorderStyle.Fixed3D;
            this.Label9.Location = new Point(8, 35);
            this.Label9.Name = "Label9";
            this.Label9.Size = new Size(79, 19);
            this.Label9.TabIndex = 39;
            this.Label9.Tag = "入出庫日";
            this.Label9.Text = "入出庫日";
            this.Label9.TextAlign = ContentAlignment.MiddleCenter;
            this.Label9.Click += new EventHandler(this.Label2_Click);
            // 
            // Label31
            // 
            this.Label31.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label31.BorderStyle = BorderStyle.Fixed3D;
            this.Label31.Location = new Point(8, 111);
            this.Label31.Name = "Label31";
            this.Label31.Size = new Size(79, 19);
            this.Label31.TabIndex = 32;
            this.Label31.Tag = "処理区分";
            this.Label31.Text = "処理区分";
            this.Label31.TextAlign = ContentAlignment.MiddleCenter;
            this.Label31.Click += new EventHandler(this.Label2_Click);
            // 
            // Label64
            // 
            this.Label64.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label64.BorderStyle = BorderStyle.Fixed3D;
            this.Label64.Location = new Point(334, 54);
            this.Label64.Name = "Label64";
            this.Label64.Size = new Size(79, 19);
            this.Label64.TabIndex = 67;
            this.Label64.Tag = "";
            this.Label64.TextAlign = ContentAlignment.MiddleCenter;
            this.Label64.Click += new EventHandler(this.Label2_Click);
            // 
            // GroupBox6
            // 
            this.GroupBox6.Controls.Add(this.Label2);
            this.GroupBox6.Controls.Add(this.Label38);
            this.GroupBox6.Controls.Add(this.Label64);
            this.GroupBox6.Controls.Add(this.Label10);
            this.GroupBox6.Controls.Add(this.Label51);
            this.GroupBox6.Controls.Add(this.Label13);
            this.GroupBox6.Controls.Add(this.Label49);
            this.GroupBox6.Controls.Add(this.Label46);
            this.GroupBox6.Controls.Add(this.Label53);
            this.GroupBox6.Controls.Add(this.Label33);
            this.GroupBox6.Controls.Add(this.Label34);
            this.GroupBox6.Controls.Add(this.Label36);
            this.GroupBox6.Controls.Add(this.lblHinNm2);
            this.GroupBox6.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.GroupBox6.Location = new Point(8, 195);
            this.GroupBox6.Name = "GroupBox6";
            this.GroupBox6.Size = new Size(554, 79);
            this.GroupBox6.TabIndex = 5;
            this.GroupBox6.TabStop = false;
            this.GroupBox6.Text = "明細情報";
            // 
            // Label15
            // 
            this.Label15.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label15.BorderStyle = BorderStyle.Fixed3D;
            this.Label15.Location = new Point(288, 130);
            this.Label15.Name = "Label15";
            this.Label15.Size = new Size(45, 19);
            this.Label15.TabIndex = 63;
            this.Label15.Tag = "";
            this.Label15.TextAlign = ContentAlignment.MiddleCenter;
            this.Label15.Visible = false;
            this.Label15.Click += new EventHandler(this.Label2_Click);
            // 
            // Label44
            // 
            this.Label44.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label44.BorderStyle = BorderStyle.Fixed3D;
            this.Label44.Location = new Point(288, 150);
            this.Label44.Name = "Label44";
            this.Label44.Size = new Size(45, 19);
            this.Label44.TabIndex = 63;
            this.Label44.Tag = "単価";
            this.Label44.Text = "単価";
            this.Label44.TextAlign = ContentAlignment.MiddleCenter;
            this.Label44.Visible = false;
            this.Label44.Click += new EventHandler(this.Label2_Click);
            // 
            // Label2
            // 
            this.Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label2.BorderStyle = BorderStyle.Fixed3D;
            this.Label2.Location = new Point(222, 34);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(65, 19);
            this.Label2.TabIndex = 60;
            this.Label2.Tag = "入庫数量";
            this.Label2.Text = "入庫数量";
            this.Label2.TextAlign = ContentAlignment.MiddleCenter;
            this.Label2.Click += new EventHandler(this.Label2_Click);
            // 
            // Label38
            // 
            this.Label38.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label38.BorderStyle = BorderStyle.Fixed3D;
            this.Label38.Location = new Point(222, 54);
            this.Label38.Name = "Label38";
            this.Label38.Size = new Size(65, 19);
            this.Label38.TabIndex = 60;
            this.Label38.Tag = "出庫数量";
            this.Label38.Text = "出庫数量";
            this.Label38.TextAlign = ContentAlignment.MiddleCenter;
            this.Label38.Click += new EventHandler(this.Label2_Click);
            // 
            // Label14
            // 
            this.Label14.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label14.BorderStyle = BorderStyle.Fixed3D;
            this.Label14.Location = new Point(242, 130);
            this.Label14.Name = "Label14";
            this.Label14.Size = new Size(45, 19);
            this.Label14.TabIndex = 58;
            this.Label14.Tag = "";
            this.Label14.TextAlign = ContentAlignment.MiddleCenter;
            this.Label14.Visible = false;
            this.Label14.Click += new EventHandler(this.Label2_Click);
            // 
            // Label40
            // 
            this.Label40.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label40.BorderStyle = BorderStyle.Fixed3D;
            this.Label40.Location = new Point(242, 150);
            this.Label40.Name = "Label40";
            this.Label40.Size = new Size(45, 19);
            this.Label40.TabIndex = 58;
            this.Label40.Tag = "単位";
            this.Label40.Text = "単位";
            this.Label40.TextAlign = ContentAlignment.MiddleCenter;
            this.Label40.Visible = false;
            this.Label40.Click += new EventHandler(this.Label2_Click);
            // 
            // Label51
            // 
            this.Label51.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label51.BorderStyle = BorderStyle.Fixed3D;
            this.Label51.Location = new Point(415, 34);
            this.Label51.Name = "Label51";
            this.Label51.Size = new Size(37, 19);
            this.Label51.TabIndex = 57;
            this.Label51.Tag = "ﾏｰｸ";
            this.Label51.Text = "ﾏｰｸ";
            this.Label51.TextAlign = ContentAlignment.MiddleCenter;
            this.Label51.Click += new EventHandler(this.Label2_Click);
            // 
            // Label13
            // 
            this.Label13.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label13.BorderStyle = BorderStyle.Fixed3D;
            this.Label13.Location = new Point(288, 34);
            this.Label13.Name = "Label13";
            this.Label13.Size = new Size(45, 19);
            this.Label13.TabIndex = 57;
            this.Label13.Tag = "";
            this.Label13.TextAlign = ContentAlignment.MiddleCenter;
            this.Label13.Click += new EventHandler(this.Label2_Click);
            // 
            // Label49
            // 
            this.Label49.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label49.BorderStyle = BorderStyle.Fixed3D;
            this.Label49.Location = new Point(334, 34);
            this.Label49.Name = "Label49";
            this.Label49.Size = new Size(79, 19);
            this.Label49.TabIndex = 57;
            this.Label49.Tag = "備考";
            this.Label49.Text = "備考";
            this.Label49.TextAlign = ContentAlignment.MiddleCenter;
            this.Label49.Click += new EventHandler(this.Label2_Click);
            // 
            // Label46
            // 
            this.Label46.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label46.BorderStyle = BorderStyle.Fixed3D;
            this.Label46.Location = new Point(288, 54);
            this.Label46.Name = "Label46";
            this.Label46.Size = new Size(45, 19);
            this.Label46.TabIndex = 57;
            this.Label46.Tag = "金額";
            this.Label46.Text = "金額";
            this.Label46.TextAlign = ContentAlignment.MiddleCenter;
            this.Label46.Click += new EventHandler(this.Label2_Click);
            // 
            // Label53
            // 
            this.Label53.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label53.BorderStyle = BorderStyle.Fixed3D;
            this.Label53.Location = new Point(8, 14);
            this.Label53.Name = "Label53";
            this.Label53.Size = new Size(45, 19);
            this.Label53.TabIndex = 56;
            this.Label53.Tag = "行No";
            this.Label53.Text = "行No";
            this.Label53.TextAlign = ContentAlignment.MiddleCenter;
            this.Label53.Click += new EventHandler(this.Label2_Click);
            // 
            // Label33
            // 
            this.Label33.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label33.BorderStyle = BorderStyle.Fixed3D;
            this.Label33.Location = new Point(8, 34);
            this.Label33.Name = "Label33";
            this.Label33.Size = new Size(45, 19);
            this.Label33.TabIndex = 56;
            this.Label33.Tag = "伝区";
            this.Label33.Text = "伝区";
            this.Label33.TextAlign = ContentAlignment.MiddleCenter;
            this.Label33.Click += new EventHandler(this.Label2_Click);
            // 
            // Label34
            // 
            this.Label34.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label34.BorderStyle = BorderStyle.Fixed3D;
            this.Label34.Location = new Point(56, 34);
            this.Label34.Name = "Label34";
            this.Label34.Size = new Size(82, 19);
            this.Label34.TabIndex = 55;
            this.Label34.Tag = "商品ｺｰﾄﾞ";
            this.Label34.Text = "商品ｺｰﾄﾞ";
            this.Label34.TextAlign = ContentAlignment.MiddleCenter;
            this.Label34.Click += new EventHandler(this.Label2_Click);
            // 
            // Label36
            // 
            this.Label36.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label36.BorderStyle = BorderStyle.Fixed3D;
            this.Label36.Location = new Point(56, 54);
            this.Label36.Name = "Label36";
            this.Label36.Size = new Size(165, 19);
            this.Label36.TabIndex = 54;
            this.Label36.Tag = "品名";
            this.Label36.Text = "品名";
            this.Label36.TextAlign = ContentAlignment.MiddleCenter;
            this.Label36.Click += new EventHandler(this.Label2_Click);
            // 
            // lblHinNm2
            // 
            this.lblHinNm2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblHinNm2.BorderStyle = BorderStyle.Fixed3D;
            this.lblHinNm2.Location = new Point(139, 34);
            this.lblHinNm2.Name = "lblHinNm2";
            this.lblHinNm2.Size = new Size(82, 19);
            this.lblHinNm2.TabIndex = 53;
            this.lblHinNm2.Tag = "型番・規格";
            this.lblHinNm2.Text = "型番・規格";
            this.lblHinNm2.TextAlign = ContentAlignment.MiddleCenter;
            this.lblHinNm2.Click += new EventHandler(this.Label2_Click);
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.Add(this.lblHinBnrNm1);
            this.GroupBox1.Controls.Add(this.lblHinBnrNm3);
            this.GroupBox1.Controls.Add(this.lblHinBnrNm2);
            this.GroupBox1.Controls.Add(this.Label56);
            this.GroupBox1.Controls.Add(this.Label57);
            this.GroupBox1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.GroupBox1.Location = new Point(391, 1);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new Size(171, 192);
            this.GroupBox1.TabIndex = 6;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Text = "その他";
            // 
            // lblHinBnrNm1
            // 
            this.lblHinBnrNm1.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblHinBnrNm1.BorderStyle = BorderStyle.Fixed3D;
            this.lblHinBnrNm1.Location = new Point(10, 73);
            this.lblHinBnrNm1.Name = "lblHinBnrNm1";
            this.lblHinBnrNm1.Size = new Size(79, 19);
            this.lblHinBnrNm1.TabIndex = 72;
            this.lblHinBnrNm1.Tag = "商品分類１名";
            this.lblHinBnrNm1.Text = "商品分類１名";
            this.lblHinBnrNm1.TextAlign = ContentAlignment.MiddleCenter;
            this.lblHinBnrNm1.Click += new EventHandler(this.Label2_Click);
            // 
            // lblHinBnrNm3
            // 
            this.lblHinBnrNm3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblHinBnrNm3.BorderStyle = BorderStyle.Fixed3D;
            this.lblHinBnrNm3.Location = new Point(10, 111);
            this.lblHinBnrNm3.Name = "lblHinBnrNm3";
            this.lblHinBnrNm3.Size = new Size(79, 19);
            this.lblHinBnrNm3.TabIndex = 72;
            this.lblHinBnrNm3.Tag = "商品分類３名";
            this.lblHinBnrNm3.Text = "商品分類３名";
            this.lblHinBnrNm3.TextAlign = ContentAlignment.MiddleCenter;
            this.lblHinBnrNm3.Click += new EventHandler(this.Label2_Click);
            // 
            // lblHinBnrNm2
            // 
            this.lblHinBnrNm2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblHinBnrNm2.BorderStyle = BorderStyle.Fixed3D;
            this.lblHinBnrNm2.Location = new Point(10, 92);
            this.lblHinBnrNm2.Name = "lblHinBnrNm2";
            this.lblHinBnrNm2.Size = new Size(79, 19);
            this.lblHinBnrNm2.TabIndex = 72;
            this.lblHinBnrNm2.Tag = "商品分類２名";
            this.lblHinBnrNm2.Text = "商品分類２名";
            this.lblHinBnrNm2.TextAlign = ContentAlignment.MiddleCenter;
            this.lblHinBnrNm2.Click += new EventHandler(this.Label2_Click);
            // 
            // Label56
            // 
            this.Label56.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label56.BorderStyle = BorderStyle.Fixed3D;
            this.Label56.Location = new Point(10, 35);
            this.Label56.Name = "Label56";
            this.Label56.Size = new Size(79, 19);
            this.Label56.TabIndex = 72;
            this.Label56.Tag = "";
            this.Label56.Text = "(表示なし)";
            this.Label56.TextAlign = ContentAlignment.MiddleCenter;
            this.Label56.Click += new EventHandler(this.Label2_Click);
            // 
            // Label57
            // 
            this.Label57.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label57.BorderStyle = BorderStyle.Fixed3D;
            this.Label57.Location = new Point(10, 16);
            this.Label57.Name = "Label57";
            this.Label57.Size = new Size(79, 19);
            this.Label57.TabIndex = 73;
            this.Label57.Tag = "更新日";
            this.Label57.Text = "更新日";
            this.Label57.TextAlign = ContentAlignment.MiddleCenter;
            this.Label57.Click += new EventHandler(this.Label2_Click);
            // 
            // Label10
            // 
            this.Label10.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label10.BorderStyle = BorderStyle.Fixed3D;
            this.Label10.Location = new Point(415, 54);
            this.Label10.Name = "Label10";
            this.Label10.Size = new Size(37, 19);
            this.Label10.TabIndex = 57;
            this.Label10.Tag = "";
            this.Label10.TextAlign = ContentAlignment.MiddleCenter;
            this.Label10.Click += new EventHandler(this.Label2_Click);
            // 
            // Label11
            // 
            this.Label11.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label11.BorderStyle = BorderStyle.Fixed3D;
            this.Label11.Location = new Point(178, 54);
            this.Label11.Name = "Label11";
            this.Label11.Size = new Size(79, 19);
            this.Label11.TabIndex = 50;
            this.Label11.Tag = "受注No";
            this.Label11.Text = "受注No";
            this.Label11.TextAlign = ContentAlignment.MiddleCenter;
            this.Label11.Click += new EventHandler(this.Label2_Click);
            // 
            // FRM_LZ01_003
            // 
            this.AutoScaleDimensions = new SizeF(7f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.ClientSize = new Size(570, 278);
            this.Controls.Add(this.GroupBox1);
            this.Controls.Add(this.GroupBox6);
            this.Controls.Add(this.GroupBox5);
            this.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.Icon = (Icon)resources.GetObject("$this.Icon");
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FRM_LZ01_003";
            this.StartPosition = FormStartPosition.Manual;
            this.Text = "出力項目をクリックしてください";
            this.GroupBox5.ResumeLayout(false);
            this.GroupBox6.ResumeLayout(false);
            this.GroupBox1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        internal virtual FarPoint.Win.Spread.SheetView FpSpread1_Sheet1 { get; set; }
        internal virtual Label Label1 { get; set; }
        internal virtual Label Label4 { get; set; }
        internal virtual Label Label5 { get; set; }
        internal virtual Label Label3 { get; set; }
        internal virtual Label Label6 { get; set; }
        internal virtual GroupBox GroupBox5 { get; set; }
        internal virtual Label Label9 { get; set; }
        internal virtual Label Label31 { get; set; }
        internal virtual Label Label7 { get; set; }
        internal virtual Label Label8 { get; set; }
        internal virtual Label Label28 { get; set; }
        internal virtual Label Label27 { get; set; }
        internal virtual GroupBox GroupBox6 { get; set; }
        internal virtual Label Label44 { get; set; }
        internal virtual Label Label38 { get; set; }
        internal virtual Label Label40 { get; set; }
        internal virtual Label Label51 { get; set; }
        internal virtual Label Label49 { get; set; }
        internal virtual Label Label46 { get; set; }
        internal virtual Label Label33 { get; set; }
        internal virtual Label Label34 { get; set; }
        internal virtual Label Label36 { get; set; }
        internal virtual Label lblHinNm2 { get; set; }
        internal virtual GroupBox GroupBox1 { get; set; }
        internal virtual Label Label53 { get; set; }
        internal virtual Label Label56 { get; set; }
        internal virtual Label Label57 { get; set; }
        internal virtual Label Label64 { get; set; }
        internal virtual Label Label2 { get; set; }
        internal virtual Label lblHinBnrNm1 { get; set; }
        internal virtual Label lblHinBnrNm3 { get; set; }
        internal virtual Label lblHinBnrNm2 { get; set; }
        internal virtual Label Label15 { get; set; }
        internal virtual Label Label14 { get; set; }
        internal virtual Label Label13 { get; set; }
        internal virtual Label Label11 { get; set; }
        internal virtual Label Label10 { get; set; }
    }
}
