using System;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_DR11_001 : FRM_COM01_001
    {
        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new global::System.ComponentModel.Container();
            var textCellType1 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType2 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType3 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType4 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType5 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType6 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var numberCellType1 = new global::FarPoint.Win.Spread.CellType.NumberCellType();
            var numberCellType2 = new global::FarPoint.Win.Spread.CellType.NumberCellType();
            var textCellType7 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType8 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var checkbox = new global::FarPoint.Win.Spread.CellType.CheckBoxCellType();
            var textCellType9 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType10 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType11 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType12 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType13 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var numberCellType3 = new global::FarPoint.Win.Spread.CellType.NumberCellType();
            var textCellType14 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType15 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var textCellType16 = new global::FarPoint.Win.Spread.CellType.TextCellType();
            var resources = new global::System.ComponentModel.ComponentResourceManager(typeof(FRM_DR11_001));
            Ani_ProgressRev1 = new global::MiteRio.Ani_ProgressRev();
            grpKey = new global::System.Windows.Forms.GroupBox();
            pnlKey = new global::System.Windows.Forms.Panel();
            lblJyuNo = new global::System.Windows.Forms.Label();
            lblJyuNo_Title = new global::System.Windows.Forms.Label();
            lblTokskCd = new global::System.Windows.Forms.Label();
            lblZeiKbn = new global::System.Windows.Forms.Label();
            Label4 = new global::System.Windows.Forms.Label();
            lblSimeType = new global::System.Windows.Forms.Label();
            lblTokskNm2 = new global::System.Windows.Forms.Label();
            lblTokskNm1 = new global::System.Windows.Forms.Label();
            lblZeiKbn_Title = new global::System.Windows.Forms.Label();
            lblToksk_Title = new global::System.Windows.Forms.Label();
            txtDenNo = new global::MiteRio.Ctl_GcColorText(components);
            DropDownButton1 = new global::GrapeCity.Win.Editors.DropDownButton();
            lblDenNo_Title = new global::System.Windows.Forms.Label();
            grpHd = new global::System.Windows.Forms.GroupBox();
            pnlHd = new global::System.Windows.Forms.Panel();
            pnlHdLine_8 = new global::System.Windows.Forms.Panel();
            lblMemo = new global::System.Windows.Forms.Label();
            lblTekiyou_Title = new global::System.Windows.Forms.Label();
            btnMemo = new global::System.Windows.Forms.Button();
            lblTekiCd = new global::System.Windows.Forms.Label();
            lblTekiNm2 = new global::System.Windows.Forms.Label();
            lblTekiNm1 = new global::System.Windows.Forms.Label();
            pnlHdLine_7 = new global::System.Windows.Forms.Panel();
            lblMokuteki = new global::System.Windows.Forms.Label();
            lblSiharai = new global::System.Windows.Forms.Label();
            Label8 = new global::System.Windows.Forms.Label();
            lblTorihikiHou = new global::System.Windows.Forms.Label();
            Label6 = new global::System.Windows.Forms.Label();
            Label9 = new global::System.Windows.Forms.Label();
            pnlHdLine_6 = new global::System.Windows.Forms.Panel();
            lblKenmei = new global::System.Windows.Forms.Label();
            lblKenmei_Title = new global::System.Windows.Forms.Label();
            lblTikuCd = new global::System.Windows.Forms.Label();
            lblTokskTno = new global::System.Windows.Forms.Label();
            lblTikuNm = new global::System.Windows.Forms.Label();
            lblTokskTno_Title = new global::System.Windows.Forms.Label();
            lblTiku_Title = new global::System.Windows.Forms.Label();
            pnlHdLine_5 = new global::System.Windows.Forms.Panel();
            lblAdr2 = new global::System.Windows.Forms.Label();
            lblAdr1 = new global::System.Windows.Forms.Label();
            lblAdr_Title = new global::System.Windows.Forms.Label();
            lblPostNo = new global::System.Windows.Forms.Label();
            pnlHdLine_4 = new global::System.Windows.Forms.Panel();
            lblTelNo = new global::System.Windows.Forms.Label();
            lblNounyu_Title = new global::System.Windows.Forms.Label();
            lblNounyuNm2 = new global::System.Windows.Forms.Label();
            lblNounyuCd = new global::System.Windows.Forms.Label();
            lblTelNo_Title = new global::System.Windows.Forms.Label();
            lblNounyuNm1 = new global::System.Windows.Forms.Label();
            pnlHdLine_3 = new global::System.Windows.Forms.Panel();
            lblTanto_Title = new global::System.Windows.Forms.Label();
            lblTanRm = new global::System.Windows.Forms.Label();
            lblGotantou = new global::System.Windows.Forms.Label();
            lblJigyou_Title = new global::System.Windows.Forms.Label();
            lblTanCd = new global::System.Windows.Forms.Label();
            lblJigyouRm = new global::System.Windows.Forms.Label();
            lblGotantou_Sama = new global::System.Windows.Forms.Label();
            lblGotantou_Title = new global::System.Windows.Forms.Label();
            pnlHdLine_2 = new global::System.Windows.Forms.Panel();
            lblGenkakeFl_Title = new global::System.Windows.Forms.Label();
            pnlGenkakeFl = new global::System.Windows.Forms.Panel();
            radGenkakeFl_Mae = new global::MiteRio.Ctl_ColorRadio();
            radGenkakeFl_Cash = new global::MiteRio.Ctl_ColorRadio();
            radGenkakeFl_Kake = new global::MiteRio.Ctl_ColorRadio();
            Label5 = new global::System.Windows.Forms.Label();
            lblSiyoNittei = new global::System.Windows.Forms.Label();
            lblKikan_Title = new global::System.Windows.Forms.Label();
            lblKikan = new global::System.Windows.Forms.Label();
            pnlHdLine_1 = new global::System.Windows.Forms.Panel();
            lblSyukkaKenpinFl = new global::System.Windows.Forms.Label();
            lblKikanEndYmd_Title = new global::System.Windows.Forms.Label();
            lblKikanEndYmd = new global::System.Windows.Forms.Label();
            lblSyuKenpinFl_Title = new global::System.Windows.Forms.Label();
            lblHenkKbn = new global::System.Windows.Forms.Label();
            lblHaitJoken = new global::System.Windows.Forms.Label();
            lblHenkTime = new global::System.Windows.Forms.Label();
            lblEndYmd = new global::System.Windows.Forms.Label();
            lblHenkJoken = new global::System.Windows.Forms.Label();
            lblHaitKbn = new global::System.Windows.Forms.Label();
            lblHaitTime = new global::System.Windows.Forms.Label();
            lblHaitYmd = new global::System.Windows.Forms.Label();
            lblEndYmd_Title = new global::System.Windows.Forms.Label();
            lblHaitYmd_Title = new global::System.Windows.Forms.Label();
            lblStartYmd_Title = new global::System.Windows.Forms.Label();
            lblStartYmd = new global::System.Windows.Forms.Label();
            chkKeijoFl = new global::MiteRio.Ctl_ColorCheck();
            lblKaisyuYmd = new global::System.Windows.Forms.Label();
            lblSimeYmd = new global::System.Windows.Forms.Label();
            lblDenYmd = new global::System.Windows.Forms.Label();
            Label10 = new global::System.Windows.Forms.Label();
            Label7 = new global::System.Windows.Forms.Label();
            lblKaisyuYmd_Title = new global::System.Windows.Forms.Label();
            lblSimeYmd_Title = new global::System.Windows.Forms.Label();
            lblJyuYmd_Title = new global::System.Windows.Forms.Label();
            lblNotice = new global::System.Windows.Forms.Label();
            pnlSetumei = new global::System.Windows.Forms.Panel();
            lblSetumei = new global::System.Windows.Forms.Label();
            grpBd = new global::System.Windows.Forms.GroupBox();
            pnlBd_Spd = new global::System.Windows.Forms.Panel();
            spd1 = new global::FarPoint.Win.Spread.FpSpread();
            spd1_Main = new global::FarPoint.Win.Spread.SheetView();
            pnlBd_Total = new global::System.Windows.Forms.Panel();
            Label3 = new global::System.Windows.Forms.Label();
            lblJurSum = new global::System.Windows.Forms.Label();
            lblJurSum_Title = new global::System.Windows.Forms.Label();
            lblOtherSum = new global::System.Windows.Forms.Label();
            lblOtherSum_Title = new global::System.Windows.Forms.Label();
            lblHanbaiSum = new global::System.Windows.Forms.Label();
            lblHanbaiSum_Title = new global::System.Windows.Forms.Label();
            lblRentalSum = new global::System.Windows.Forms.Label();
            lblRentalSum_Title = new global::System.Windows.Forms.Label();
            lblZeiSum = new global::System.Windows.Forms.Label();
            lblGokeiKin = new global::System.Windows.Forms.Label();
            lblGokeiKin_Title = new global::System.Windows.Forms.Label();
            lblZeiSum_Title = new global::System.Windows.Forms.Label();
            lblInpKinSum = new global::System.Windows.Forms.Label();
            lblInpKinSum_Title = new global::System.Windows.Forms.Label();
            lblArariRitu = new global::System.Windows.Forms.Label();
            lblArariRitu_Title = new global::System.Windows.Forms.Label();
            lblArariGak = new global::System.Windows.Forms.Label();
            lblArariGak_Title = new global::System.Windows.Forms.Label();
            pnlRireki = new global::System.Windows.Forms.Panel();
            btnMoveLast = new global::System.Windows.Forms.Button();
            btnMoveNext = new global::System.Windows.Forms.Button();
            lblLogFl = new global::System.Windows.Forms.Label();
            lblMntYmd = new global::System.Windows.Forms.Label();
            lblInpManRm = new global::System.Windows.Forms.Label();
            Label1 = new global::System.Windows.Forms.Label();
            lblRirekiCnt = new global::System.Windows.Forms.Label();
            Label2 = new global::System.Windows.Forms.Label();
            lblRirekiPos = new global::System.Windows.Forms.Label();
            btnMovePrevious = new global::System.Windows.Forms.Button();
            btnMoveFirst = new global::System.Windows.Forms.Button();
            GcShortcut1 = new global::GrapeCity.Win.Editors.GcShortcut(components);
            ToolTip1 = new global::System.Windows.Forms.ToolTip(components);
            lblMntPgId = new global::System.Windows.Forms.Label();
            lblMntPcNm = new global::System.Windows.Forms.Label();
            lblImport = new global::System.Windows.Forms.Label();
            pnlFoot.SuspendLayout();
            pnlTitle.SuspendLayout();
            pnl1.SuspendLayout();
            grpKey.SuspendLayout();
            pnlKey.SuspendLayout();
            ((global::System.ComponentModel.ISupportInitialize)txtDenNo).BeginInit();
            grpHd.SuspendLayout();
            pnlHd.SuspendLayout();
            pnlHdLine_8.SuspendLayout();
            pnlHdLine_7.SuspendLayout();
            pnlHdLine_6.SuspendLayout();
            pnlHdLine_5.SuspendLayout();
            pnlHdLine_4.SuspendLayout();
            pnlHdLine_3.SuspendLayout();
            pnlHdLine_2.SuspendLayout();
            pnlGenkakeFl.SuspendLayout();
            pnlHdLine_1.SuspendLayout();
            pnlSetumei.SuspendLayout();
            grpBd.SuspendLayout();
            pnlBd_Spd.SuspendLayout();
            ((global::System.ComponentModel.ISupportInitialize)spd1).BeginInit();
            ((global::System.ComponentModel.ISupportInitialize)spd1_Main).BeginInit();
            pnlBd_Total.SuspendLayout();
            pnlRireki.SuspendLayout();
            SuspendLayout();
            // 
            // pnlFoot
            // 
            pnlFoot.Controls.Add(lblMntPgId);
            pnlFoot.Controls.Add(lblMntPcNm);
            pnlFoot.Controls.Add(pnlRireki);
            pnlFoot.Controls.Add(lblNotice);
            pnlFoot.Location = new System.Drawing.Point(0, 521);
            pnlFoot.Size = new System.Drawing.Size(1134, 42);
            pnlFoot.TabIndex = 3;
            pnlFoot.Controls.SetChildIndex(lblF6, 0);
            pnlFoot.Controls.SetChildIndex(lblF7, 0);
            pnlFoot.Controls.SetChildIndex(lblF8, 0);
            pnlFoot.Controls.SetChildIndex(lblF9, 0);
            pnlFoot.Controls.SetChildIndex(lblF10, 0);
            pnlFoot.Controls.SetChildIndex(lblF11, 0);
            pnlFoot.Controls.SetChildIndex(lblF12, 0);
            pnlFoot.Controls.SetChildIndex(lblF5, 0);
            pnlFoot.Controls.SetChildIndex(btnF9, 0);
            pnlFoot.Controls.SetChildIndex(btnF10, 0);
            pnlFoot.Controls.SetChildIndex(btnF8, 0);
            pnlFoot.Controls.SetChildIndex(btnF11, 0);
            pnlFoot.Controls.SetChildIndex(btnF7, 0);
            pnlFoot.Controls.SetChildIndex(btnF12, 0);
            pnlFoot.Controls.SetChildIndex(btnF6, 0);
            pnlFoot.Controls.SetChildIndex(lblNotice, 0);
            pnlFoot.Controls.SetChildIndex(btnF5, 0);
            pnlFoot.Controls.SetChildIndex(pnlRireki, 0);
            pnlFoot.Controls.SetChildIndex(lblMntPcNm, 0);
            pnlFoot.Controls.SetChildIndex(lblMntPgId, 0);
            // 
            // btnF5
            // 
            btnF5.Enabled = false;
            btnF5.Text = "";
            btnF5.Visible = false;
            // 
            // btnF7
            // 
            btnF7.Enabled = false;
            btnF7.Text = "";
            btnF7.Visible = false;
            // 
            // btnF11
            // 
            btnF11.Enabled = false;
            btnF11.Text = "";
            btnF11.Visible = false;
            // 
            // btnF8
            // 
            btnF8.Enabled = false;
            btnF8.Text = "";
            btnF8.Visible = false;
            // 
            // btnF10
            // 
            btnF10.Enabled = false;
            btnF10.Text = "";
            btnF10.Visible = false;
            // 
            // btnF9
            // 
            btnF9.Enabled = false;
            btnF9.Text = "";
            btnF9.Visible = false;
            // 
            // pnlTitle
            // 
            pnlTitle.Controls.Add(Ani_ProgressRev1);
            pnlTitle.Size = new System.Drawing.Size(1134, 34);
            pnlTitle.TabIndex = 0;
            pnlTitle.Controls.SetChildIndex(Ani_ProgressRev1, 0);
            pnlTitle.Controls.SetChildIndex(lblFrmTitle, 0);
            // 
            // lblF5
            // 
            lblF5.Visible = false;
            // 
            // lblF11
            // 
            lblF11.Visible = false;
            // 
            // lblF10
            // 
            lblF10.Visible = false;
            // 
            // lblF9
            // 
            lblF9.Visible = false;
            // 
            // lblF8
            // 
            lblF8.Visible = false;
            // 
            // lblF7
            // 
            lblF7.Visible = false;
            // 
            // lblFrmTitle
            // 
            lblFrmTitle.TabIndex = 0;
            lblFrmTitle.Text = "売上更新履歴照会";
            // 
            // pnl1
            // 
            pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            pnl1.Controls.Add(grpBd);
            pnl1.Controls.Add(grpHd);
            pnl1.Controls.Add(grpKey);
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            pnl1.Location = new System.Drawing.Point(0, 34);
            pnl1.Size = new System.Drawing.Size(1134, 460);
            pnl1.TabIndex = 1;
            // 
            // Ani_ProgressRev1
            // 
            Ani_ProgressRev1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Ani_ProgressRev1.Location = new System.Drawing.Point(1022, 12);
            Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            Ani_ProgressRev1.StepInterval = 100;
            Ani_ProgressRev1.TabIndex = 1;
            Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            Ani_ProgressRev1.Visible = false;
            // 
            // grpKey
            // 
            grpKey.BackColor = System.Drawing.Color.Transparent;
            grpKey.Controls.Add(pnlKey);
            grpKey.Dock = System.Windows.Forms.DockStyle.Top;
            grpKey.Location = new System.Drawing.Point(0, 0);
            grpKey.Name = "grpKey";
            grpKey.Size = new System.Drawing.Size(1132, 64);
            grpKey.TabIndex = 1;
            grpKey.TabStop = false;
            grpKey.Text = "伝票指定";
            // 
            // pnlKey
            // 
            pnlKey.Controls.Add(lblJyuNo);
            pnlKey.Controls.Add(lblJyuNo_Title);
            pnlKey.Controls.Add(lblTokskCd);
            pnlKey.Controls.Add(lblZeiKbn);
            pnlKey.Controls.Add(Label4);
            pnlKey.Controls.Add(lblSimeType);
            pnlKey.Controls.Add(lblTokskNm2);
            pnlKey.Controls.Add(lblTokskNm1);
            pnlKey.Controls.Add(lblZeiKbn_Title);
            pnlKey.Controls.Add(lblToksk_Title);
            pnlKey.Controls.Add(txtDenNo);
            pnlKey.Controls.Add(lblDenNo_Title);
            pnlKey.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlKey.Location = new System.Drawing.Point(3, 16);
            pnlKey.Name = "pnlKey";
            pnlKey.Size = new System.Drawing.Size(1126, 45);
            pnlKey.TabIndex = 0;
            // 
            // lblJyuNo
            // 
            lblJyuNo.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblJyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblJyuNo.ForeColor = System.Drawing.Color.Black;
            lblJyuNo.Location = new System.Drawing.Point(340, 1);
            lblJyuNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJyuNo.Name = "lblJyuNo";
            lblJyuNo.Size = new System.Drawing.Size(90, 19);
            lblJyuNo.TabIndex = 9;
            lblJyuNo.Text = "XXXXQXXXX";
            lblJyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblJyuNo_Title
            // 
            lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJyuNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblJyuNo_Title.ForeColor = System.Drawing.Color.Black;
            lblJyuNo_Title.Location = new System.Drawing.Point(249, 1);
            lblJyuNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJyuNo_Title.Name = "lblJyuNo_Title";
            lblJyuNo_Title.Size = new System.Drawing.Size(90, 19);
            lblJyuNo_Title.TabIndex = 8;
            lblJyuNo_Title.Text = "受注No";
            lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskCd
            // 
            lblTokskCd.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskCd.ForeColor = System.Drawing.Color.Black;
            lblTokskCd.Location = new System.Drawing.Point(91, 22);
            lblTokskCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskCd.Name = "lblTokskCd";
            lblTokskCd.Size = new System.Drawing.Size(135, 19);
            lblTokskCd.TabIndex = 7;
            lblTokskCd.Text = "XXXXQXXXXQXXXX";
            lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblZeiKbn
            // 
            lblZeiKbn.ForeColor = System.Drawing.Color.Black;
            lblZeiKbn.Location = new System.Drawing.Point(877, 1);
            lblZeiKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblZeiKbn.Name = "lblZeiKbn";
            lblZeiKbn.Size = new System.Drawing.Size(150, 19);
            lblZeiKbn.TabIndex = 3;
            lblZeiKbn.Text = "ＫＫＫ－ＫＫＫ－ＫＫ";
            lblZeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label4
            // 
            Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label4.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label4.ForeColor = System.Drawing.Color.Black;
            Label4.Location = new System.Drawing.Point(523, 1);
            Label4.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label4.Name = "Label4";
            Label4.Size = new System.Drawing.Size(90, 19);
            Label4.TabIndex = 2;
            Label4.Text = "締切";
            Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSimeType
            // 
            lblSimeType.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblSimeType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSimeType.ForeColor = System.Drawing.Color.Black;
            lblSimeType.Location = new System.Drawing.Point(614, 1);
            lblSimeType.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeType.Name = "lblSimeType";
            lblSimeType.Size = new System.Drawing.Size(99, 19);
            lblSimeType.TabIndex = 39;
            lblSimeType.Text = "ＫＫ";
            lblSimeType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskNm2
            // 
            lblTokskNm2.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskNm2.ForeColor = System.Drawing.Color.Black;
            lblTokskNm2.Location = new System.Drawing.Point(523, 22);
            lblTokskNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskNm2.Name = "lblTokskNm2";
            lblTokskNm2.Size = new System.Drawing.Size(241, 19);
            lblTokskNm2.TabIndex = 39;
            lblTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblTokskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskNm1
            // 
            lblTokskNm1.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskNm1.ForeColor = System.Drawing.Color.Black;
            lblTokskNm1.Location = new System.Drawing.Point(227, 22);
            lblTokskNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskNm1.Name = "lblTokskNm1";
            lblTokskNm1.Size = new System.Drawing.Size(293, 19);
            lblTokskNm1.TabIndex = 39;
            lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblZeiKbn_Title
            // 
            lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblZeiKbn_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black;
            lblZeiKbn_Title.Location = new System.Drawing.Point(787, 1);
            lblZeiKbn_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblZeiKbn_Title.Name = "lblZeiKbn_Title";
            lblZeiKbn_Title.Size = new System.Drawing.Size(90, 19);
            lblZeiKbn_Title.TabIndex = 2;
            lblZeiKbn_Title.Text = "税区分等";
            lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblToksk_Title
            // 
            lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblToksk_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblToksk_Title.ForeColor = System.Drawing.Color.Black;
            lblToksk_Title.Location = new System.Drawing.Point(0, 22);
            lblToksk_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblToksk_Title.Name = "lblToksk_Title";
            lblToksk_Title.Size = new System.Drawing.Size(90, 19);
            lblToksk_Title.TabIndex = 4;
            lblToksk_Title.Text = "得意先";
            lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtDenNo
            // 
            txtDenNo.AcceptsCrLf = CrLfMode.Cut;
            txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            txtDenNo.DisabledForeColor = System.Drawing.Color.Black;
            txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtDenNo.Format = "9";
            txtDenNo.HighlightText = true;
            txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            txtDenNo.Location = new System.Drawing.Point(91, 1);
            txtDenNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            txtDenNo.MaxLength = 9;
            txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtDenNo.Name = "txtDenNo";
            txtDenNo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] { DropDownButton1 });
            txtDenNo.Size = new System.Drawing.Size(120, 19);
            txtDenNo.TabIndex = 1;
            txtDenNo.Text = "999999999";
            DropDownButton1.Name = "DropDownButton1";
            // 
            // lblDenNo_Title
            // 
            lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblDenNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblDenNo_Title.ForeColor = System.Drawing.Color.Black;
            lblDenNo_Title.Location = new System.Drawing.Point(0, 1);
            lblDenNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblDenNo_Title.Name = "lblDenNo_Title";
            lblDenNo_Title.Size = new System.Drawing.Size(90, 19);
            lblDenNo_Title.TabIndex = 0;
            lblDenNo_Title.Text = "伝票No";
            lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // grpHd
            // 
            grpHd.BackColor = System.Drawing.Color.Transparent;
            grpHd.Controls.Add(pnlHd);
            grpHd.Dock = System.Windows.Forms.DockStyle.Top;
            grpHd.Location = new System.Drawing.Point(0, 64);
            grpHd.Name = "grpHd";
            grpHd.Size = new System.Drawing.Size(1132, 253);
            grpHd.TabIndex = 2;
            grpHd.TabStop = false;
            grpHd.Text = "基本情報";
            // 
            // pnlHd
            // 
            pnlHd.AutoScroll = true;
            pnlHd.Controls.Add(pnlHdLine_8);
            pnlHd.Controls.Add(pnlHdLine_7);
            pnlHd.Controls.Add(pnlHdLine_6);
            pnlHd.Controls.Add(pnlHdLine_5);
            pnlHd.Controls.Add(pnlHdLine_4);
            pnlHd.Controls.Add(pnlHdLine_3);
            pnlHd.Controls.Add(pnlHdLine_2);
            pnlHd.Controls.Add(pnlHdLine_1);
            pnlHd.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlHd.Location = new System.Drawing.Point(3, 16);
            pnlHd.Name = "pnlHd";
            pnlHd.Size = new System.Drawing.Size(1126, 234);
            pnlHd.TabIndex = 0;
            // 
            // pnlHdLine_8
            // 
            pnlHdLine_8.Controls.Add(lblMemo);
            pnlHdLine_8.Controls.Add(lblTekiyou_Title);
            pnlHdLine_8.Controls.Add(btnMemo);
            pnlHdLine_8.Controls.Add(lblTekiCd);
            pnlHdLine_8.Controls.Add(lblTekiNm2);
            pnlHdLine_8.Controls.Add(lblTekiNm1);
            pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_8.Location = new System.Drawing.Point(0, 189);
            pnlHdLine_8.Name = "pnlHdLine_8";
            pnlHdLine_8.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_8.TabIndex = 8;
            // 
            // lblMemo
            // 
            lblMemo.AutoEllipsis = true;
            lblMemo.AutoSize = true;
            lblMemo.ForeColor = System.Drawing.Color.Blue;
            lblMemo.Location = new System.Drawing.Point(614, 4);
            lblMemo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMemo.MaximumSize = new System.Drawing.Size(430, 17);
            lblMemo.Name = "lblMemo";
            lblMemo.Size = new System.Drawing.Size(77, 13);
            lblMemo.TabIndex = 24;
            lblMemo.Text = "ＫＫＫＫＱ";
            lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiyou_Title
            // 
            lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTekiyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblTekiyou_Title.ForeColor = System.Drawing.Color.Black;
            lblTekiyou_Title.Location = new System.Drawing.Point(0, 1);
            lblTekiyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiyou_Title.Name = "lblTekiyou_Title";
            lblTekiyou_Title.Size = new System.Drawing.Size(90, 19);
            lblTekiyou_Title.TabIndex = 0;
            lblTekiyou_Title.Text = "摘要";
            lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnMemo
            // 
            btnMemo.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMemo.ForeColor = System.Drawing.Color.White;
            btnMemo.Location = new System.Drawing.Point(523, 0);
            btnMemo.Name = "btnMemo";
            btnMemo.Size = new System.Drawing.Size(90, 21);
            btnMemo.TabIndex = 4;
            btnMemo.Text = "メモ表示";
            btnMemo.UseVisualStyleBackColor = false;
            // 
            // lblTekiCd
            // 
            lblTekiCd.BackColor = System.Drawing.Color.White;
            lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTekiCd.ForeColor = System.Drawing.Color.Black;
            lblTekiCd.Location = new System.Drawing.Point(91, 1);
            lblTekiCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiCd.Name = "lblTekiCd";
            lblTekiCd.Size = new System.Drawing.Size(120, 19);
            lblTekiCd.TabIndex = 17;
            lblTekiCd.Text = "XXXXQXX";
            lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiNm2
            // 
            lblTekiNm2.BackColor = System.Drawing.Color.White;
            lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTekiNm2.ForeColor = System.Drawing.Color.Black;
            lblTekiNm2.Location = new System.Drawing.Point(362, 1);
            lblTekiNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiNm2.Name = "lblTekiNm2";
            lblTekiNm2.Size = new System.Drawing.Size(158, 19);
            lblTekiNm2.TabIndex = 19;
            lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiNm1
            // 
            lblTekiNm1.BackColor = System.Drawing.Color.White;
            lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTekiNm1.ForeColor = System.Drawing.Color.Black;
            lblTekiNm1.Location = new System.Drawing.Point(211, 1);
            lblTekiNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTekiNm1.Name = "lblTekiNm1";
            lblTekiNm1.Size = new System.Drawing.Size(150, 19);
            lblTekiNm1.TabIndex = 18;
            lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_7
            // 
            pnlHdLine_7.Controls.Add(lblMokuteki);
            pnlHdLine_7.Controls.Add(lblSiharai);
            pnlHdLine_7.Controls.Add(Label8);
            pnlHdLine_7.Controls.Add(lblTorihikiHou);
            pnlHdLine_7.Controls.Add(Label6);
            pnlHdLine_7.Controls.Add(Label9);
            pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_7.Location = new System.Drawing.Point(0, 168);
            pnlHdLine_7.Name = "pnlHdLine_7";
            pnlHdLine_7.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_7.TabIndex = 7;
            // 
            // lblMokuteki
            // 
            lblMokuteki.BackColor = System.Drawing.Color.White;
            lblMokuteki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblMokuteki.ForeColor = System.Drawing.Color.Black;
            lblMokuteki.Location = new System.Drawing.Point(877, 1);
            lblMokuteki.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMokuteki.Name = "lblMokuteki";
            lblMokuteki.Size = new System.Drawing.Size(81, 19);
            lblMokuteki.TabIndex = 27;
            lblMokuteki.Text = "ＫＫＫＫＱ";
            lblMokuteki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSiharai
            // 
            lblSiharai.BackColor = System.Drawing.Color.White;
            lblSiharai.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSiharai.ForeColor = System.Drawing.Color.Black;
            lblSiharai.Location = new System.Drawing.Point(614, 1);
            lblSiharai.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSiharai.Name = "lblSiharai";
            lblSiharai.Size = new System.Drawing.Size(99, 19);
            lblSiharai.TabIndex = 26;
            lblSiharai.Text = "ＫＫＫＫＱ";
            lblSiharai.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label8
            // 
            Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label8.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label8.ForeColor = System.Drawing.Color.Black;
            Label8.Location = new System.Drawing.Point(523, 1);
            Label8.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label8.Name = "Label8";
            Label8.Size = new System.Drawing.Size(90, 19);
            Label8.TabIndex = 24;
            Label8.Text = "支払方法";
            Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTorihikiHou
            // 
            lblTorihikiHou.BackColor = System.Drawing.Color.White;
            lblTorihikiHou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTorihikiHou.ForeColor = System.Drawing.Color.Black;
            lblTorihikiHou.Location = new System.Drawing.Point(91, 1);
            lblTorihikiHou.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTorihikiHou.Name = "lblTorihikiHou";
            lblTorihikiHou.Size = new System.Drawing.Size(300, 19);
            lblTorihikiHou.TabIndex = 18;
            lblTorihikiHou.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ";
            lblTorihikiHou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label6
            // 
            Label6.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label6.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label6.ForeColor = System.Drawing.Color.Black;
            Label6.Location = new System.Drawing.Point(787, 1);
            Label6.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label6.Name = "Label6";
            Label6.Size = new System.Drawing.Size(90, 19);
            Label6.TabIndex = 25;
            Label6.Text = "使用目的";
            Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label9
            // 
            Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label9.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label9.ForeColor = System.Drawing.Color.Black;
            Label9.Location = new System.Drawing.Point(0, 1);
            Label9.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label9.Name = "Label9";
            Label9.Size = new System.Drawing.Size(90, 19);
            Label9.TabIndex = 0;
            Label9.Text = "取引方法";
            Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_6
            // 
            pnlHdLine_6.Controls.Add(lblKenmei);
            pnlHdLine_6.Controls.Add(lblKenmei_Title);
            pnlHdLine_6.Controls.Add(lblTikuCd);
            pnlHdLine_6.Controls.Add(lblTokskTno);
            pnlHdLine_6.Controls.Add(lblTikuNm);
            pnlHdLine_6.Controls.Add(lblTokskTno_Title);
            pnlHdLine_6.Controls.Add(lblTiku_Title);
            pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_6.Location = new System.Drawing.Point(0, 147);
            pnlHdLine_6.Name = "pnlHdLine_6";
            pnlHdLine_6.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_6.TabIndex = 5;
            // 
            // lblKenmei
            // 
            lblKenmei.BackColor = System.Drawing.Color.White;
            lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblKenmei.ForeColor = System.Drawing.Color.Black;
            lblKenmei.Location = new System.Drawing.Point(91, 1);
            lblKenmei.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKenmei.Name = "lblKenmei";
            lblKenmei.Size = new System.Drawing.Size(300, 19);
            lblKenmei.TabIndex = 18;
            lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKenmei_Title
            // 
            lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKenmei_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblKenmei_Title.ForeColor = System.Drawing.Color.Black;
            lblKenmei_Title.Location = new System.Drawing.Point(0, 1);
            lblKenmei_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKenmei_Title.Name = "lblKenmei_Title";
            lblKenmei_Title.Size = new System.Drawing.Size(90, 19);
            lblKenmei_Title.TabIndex = 5;
            lblKenmei_Title.Text = "件名";
            lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTikuCd
            // 
            lblTikuCd.BackColor = System.Drawing.Color.White;
            lblTikuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTikuCd.ForeColor = System.Drawing.Color.Black;
            lblTikuCd.Location = new System.Drawing.Point(877, 1);
            lblTikuCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTikuCd.Name = "lblTikuCd";
            lblTikuCd.Size = new System.Drawing.Size(55, 19);
            lblTikuCd.TabIndex = 16;
            lblTikuCd.Text = "XXXX";
            lblTikuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskTno
            // 
            lblTokskTno.BackColor = System.Drawing.Color.White;
            lblTokskTno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTokskTno.ForeColor = System.Drawing.Color.Black;
            lblTokskTno.Location = new System.Drawing.Point(614, 1);
            lblTokskTno.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskTno.Name = "lblTokskTno";
            lblTokskTno.Size = new System.Drawing.Size(150, 19);
            lblTokskTno.TabIndex = 17;
            lblTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ";
            lblTokskTno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTikuNm
            // 
            lblTikuNm.ForeColor = System.Drawing.Color.Black;
            lblTikuNm.Location = new System.Drawing.Point(932, 1);
            lblTikuNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTikuNm.Name = "lblTikuNm";
            lblTikuNm.Size = new System.Drawing.Size(80, 19);
            lblTikuNm.TabIndex = 2;
            lblTikuNm.Text = "ＫＫＫＫＱ";
            lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskTno_Title
            // 
            lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTokskTno_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblTokskTno_Title.ForeColor = System.Drawing.Color.Black;
            lblTokskTno_Title.Location = new System.Drawing.Point(523, 1);
            lblTokskTno_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTokskTno_Title.Name = "lblTokskTno_Title";
            lblTokskTno_Title.Size = new System.Drawing.Size(90, 19);
            lblTokskTno_Title.TabIndex = 3;
            lblTokskTno_Title.Text = "先方注文No";
            lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTiku_Title
            // 
            lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTiku_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblTiku_Title.ForeColor = System.Drawing.Color.Black;
            lblTiku_Title.Location = new System.Drawing.Point(787, 1);
            lblTiku_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTiku_Title.Name = "lblTiku_Title";
            lblTiku_Title.Size = new System.Drawing.Size(90, 19);
            lblTiku_Title.TabIndex = 0;
            lblTiku_Title.Text = "地区";
            lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_5
            // 
            pnlHdLine_5.Controls.Add(lblAdr2);
            pnlHdLine_5.Controls.Add(lblAdr1);
            pnlHdLine_5.Controls.Add(lblAdr_Title);
            pnlHdLine_5.Controls.Add(lblPostNo);
            pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_5.Location = new System.Drawing.Point(0, 126);
            pnlHdLine_5.Name = "pnlHdLine_5";
            pnlHdLine_5.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_5.TabIndex = 4;
            // 
            // lblAdr2
            // 
            lblAdr2.BackColor = System.Drawing.Color.White;
            lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblAdr2.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblAdr2.ForeColor = System.Drawing.Color.Black;
            lblAdr2.Location = new System.Drawing.Point(523, 1);
            lblAdr2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr2.Name = "lblAdr2";
            lblAdr2.Size = new System.Drawing.Size(264, 19);
            lblAdr2.TabIndex = 17;
            lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr1
            // 
            lblAdr1.BackColor = System.Drawing.Color.White;
            lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblAdr1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblAdr1.ForeColor = System.Drawing.Color.Black;
            lblAdr1.Location = new System.Drawing.Point(227, 1);
            lblAdr1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr1.Name = "lblAdr1";
            lblAdr1.Size = new System.Drawing.Size(293, 19);
            lblAdr1.TabIndex = 16;
            lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr_Title
            // 
            lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblAdr_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblAdr_Title.ForeColor = System.Drawing.Color.Black;
            lblAdr_Title.Location = new System.Drawing.Point(0, 1);
            lblAdr_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblAdr_Title.Name = "lblAdr_Title";
            lblAdr_Title.Size = new System.Drawing.Size(90, 19);
            lblAdr_Title.TabIndex = 0;
            lblAdr_Title.Text = "住所";
            lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblPostNo
            // 
            lblPostNo.BackColor = System.Drawing.Color.White;
            lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblPostNo.ForeColor = System.Drawing.Color.Black;
            lblPostNo.Location = new System.Drawing.Point(91, 1);
            lblPostNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblPostNo.Name = "lblPostNo";
            lblPostNo.Size = new System.Drawing.Size(120, 19);
            lblPostNo.TabIndex = 15;
            lblPostNo.Text = "XXXXQXXX";
            lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_4
            // 
            pnlHdLine_4.Controls.Add(lblTelNo);
            pnlHdLine_4.Controls.Add(lblNounyu_Title);
            pnlHdLine_4.Controls.Add(lblNounyuNm2);
            pnlHdLine_4.Controls.Add(lblNounyuCd);
            pnlHdLine_4.Controls.Add(lblTelNo_Title);
            pnlHdLine_4.Controls.Add(lblNounyuNm1);
            pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_4.Location = new System.Drawing.Point(0, 105);
            pnlHdLine_4.Name = "pnlHdLine_4";
            pnlHdLine_4.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_4.TabIndex = 3;
            // 
            // lblTelNo
            // 
            lblTelNo.BackColor = System.Drawing.Color.White;
            lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTelNo.ForeColor = System.Drawing.Color.Black;
            lblTelNo.Location = new System.Drawing.Point(877, 1);
            lblTelNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTelNo.Name = "lblTelNo";
            lblTelNo.Size = new System.Drawing.Size(115, 19);
            lblTelNo.TabIndex = 18;
            lblTelNo.Text = "XXXXQXXXXQXXXXQ";
            lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblNounyu_Title
            // 
            lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblNounyu_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblNounyu_Title.ForeColor = System.Drawing.Color.Black;
            lblNounyu_Title.Location = new System.Drawing.Point(0, 1);
            lblNounyu_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNounyu_Title.Name = "lblNounyu_Title";
            lblNounyu_Title.Size = new System.Drawing.Size(90, 19);
            lblNounyu_Title.TabIndex = 0;
            lblNounyu_Title.Text = "納入先";
            lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNounyuNm2
            // 
            lblNounyuNm2.BackColor = System.Drawing.Color.White;
            lblNounyuNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblNounyuNm2.ForeColor = System.Drawing.Color.Black;
            lblNounyuNm2.Location = new System.Drawing.Point(523, 1);
            lblNounyuNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNounyuNm2.Name = "lblNounyuNm2";
            lblNounyuNm2.Size = new System.Drawing.Size(264, 19);
            lblNounyuNm2.TabIndex = 17;
            lblNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblNounyuNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblNounyuCd
            // 
            lblNounyuCd.BackColor = System.Drawing.Color.White;
            lblNounyuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblNounyuCd.ForeColor = System.Drawing.Color.Black;
            lblNounyuCd.Location = new System.Drawing.Point(91, 1);
            lblNounyuCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNounyuCd.Name = "lblNounyuCd";
            lblNounyuCd.Size = new System.Drawing.Size(135, 19);
            lblNounyuCd.TabIndex = 15;
            lblNounyuCd.Text = "XXXXQXXXXQXXXX";
            lblNounyuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTelNo_Title
            // 
            lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTelNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblTelNo_Title.ForeColor = System.Drawing.Color.Black;
            lblTelNo_Title.Location = new System.Drawing.Point(787, 1);
            lblTelNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTelNo_Title.Name = "lblTelNo_Title";
            lblTelNo_Title.Size = new System.Drawing.Size(90, 19);
            lblTelNo_Title.TabIndex = 4;
            lblTelNo_Title.Text = "TEL";
            lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNounyuNm1
            // 
            lblNounyuNm1.BackColor = System.Drawing.Color.White;
            lblNounyuNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblNounyuNm1.ForeColor = System.Drawing.Color.Black;
            lblNounyuNm1.Location = new System.Drawing.Point(227, 1);
            lblNounyuNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNounyuNm1.Name = "lblNounyuNm1";
            lblNounyuNm1.Size = new System.Drawing.Size(293, 19);
            lblNounyuNm1.TabIndex = 16;
            lblNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblNounyuNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_3
            // 
            pnlHdLine_3.Controls.Add(lblTanto_Title);
            pnlHdLine_3.Controls.Add(lblTanRm);
            pnlHdLine_3.Controls.Add(lblGotantou);
            pnlHdLine_3.Controls.Add(lblJigyou_Title);
            pnlHdLine_3.Controls.Add(lblTanCd);
            pnlHdLine_3.Controls.Add(lblJigyouRm);
            pnlHdLine_3.Controls.Add(lblGotantou_Sama);
            pnlHdLine_3.Controls.Add(lblGotantou_Title);
            pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_3.Location = new System.Drawing.Point(0, 84);
            pnlHdLine_3.Name = "pnlHdLine_3";
            pnlHdLine_3.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_3.TabIndex = 2;
            // 
            // lblTanto_Title
            // 
            lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblTanto_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblTanto_Title.ForeColor = System.Drawing.Color.Black;
            lblTanto_Title.Location = new System.Drawing.Point(0, 1);
            lblTanto_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanto_Title.Name = "lblTanto_Title";
            lblTanto_Title.Size = new System.Drawing.Size(90, 19);
            lblTanto_Title.TabIndex = 0;
            lblTanto_Title.Text = "担当者";
            lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            lblTanRm.ForeColor = System.Drawing.Color.Black;
            lblTanRm.Location = new System.Drawing.Point(125, 1);
            lblTanRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanRm.Name = "lblTanRm";
            lblTanRm.Size = new System.Drawing.Size(80, 19);
            lblTanRm.TabIndex = 2;
            lblTanRm.Text = "ＫＫＫＫＱ";
            lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou
            // 
            lblGotantou.BackColor = System.Drawing.Color.White;
            lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblGotantou.ForeColor = System.Drawing.Color.Black;
            lblGotantou.Location = new System.Drawing.Point(614, 1);
            lblGotantou.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou.Name = "lblGotantou";
            lblGotantou.Size = new System.Drawing.Size(175, 19);
            lblGotantou.TabIndex = 15;
            lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJigyou_Title
            // 
            lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJigyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblJigyou_Title.ForeColor = System.Drawing.Color.Black;
            lblJigyou_Title.Location = new System.Drawing.Point(249, 1);
            lblJigyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJigyou_Title.Name = "lblJigyou_Title";
            lblJigyou_Title.Size = new System.Drawing.Size(90, 19);
            lblJigyou_Title.TabIndex = 3;
            lblJigyou_Title.Text = "事業所";
            lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanCd
            // 
            lblTanCd.BackColor = System.Drawing.Color.White;
            lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblTanCd.ForeColor = System.Drawing.Color.Black;
            lblTanCd.Location = new System.Drawing.Point(91, 1);
            lblTanCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblTanCd.Name = "lblTanCd";
            lblTanCd.Size = new System.Drawing.Size(55, 19);
            lblTanCd.TabIndex = 14;
            lblTanCd.Text = "XXXX";
            lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJigyouRm
            // 
            lblJigyouRm.ForeColor = System.Drawing.Color.Black;
            lblJigyouRm.Location = new System.Drawing.Point(340, 1);
            lblJigyouRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJigyouRm.Name = "lblJigyouRm";
            lblJigyouRm.Size = new System.Drawing.Size(80, 19);
            lblJigyouRm.TabIndex = 4;
            lblJigyouRm.Text = "ＫＫＫＫＱ";
            lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou_Sama
            // 
            lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent;
            lblGotantou_Sama.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblGotantou_Sama.ForeColor = System.Drawing.Color.Black;
            lblGotantou_Sama.Location = new System.Drawing.Point(796, 1);
            lblGotantou_Sama.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou_Sama.Name = "lblGotantou_Sama";
            lblGotantou_Sama.Size = new System.Drawing.Size(20, 19);
            lblGotantou_Sama.TabIndex = 7;
            lblGotantou_Sama.Text = "様";
            lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou_Title
            // 
            lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGotantou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblGotantou_Title.ForeColor = System.Drawing.Color.Black;
            lblGotantou_Title.Location = new System.Drawing.Point(523, 1);
            lblGotantou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGotantou_Title.Name = "lblGotantou_Title";
            lblGotantou_Title.Size = new System.Drawing.Size(90, 19);
            lblGotantou_Title.TabIndex = 5;
            lblGotantou_Title.Text = "先方担当者";
            lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_2
            // 
            pnlHdLine_2.Controls.Add(lblGenkakeFl_Title);
            pnlHdLine_2.Controls.Add(pnlGenkakeFl);
            pnlHdLine_2.Controls.Add(Label5);
            pnlHdLine_2.Controls.Add(lblSiyoNittei);
            pnlHdLine_2.Controls.Add(lblKikan_Title);
            pnlHdLine_2.Controls.Add(lblKikan);
            pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_2.Location = new System.Drawing.Point(0, 63);
            pnlHdLine_2.Name = "pnlHdLine_2";
            pnlHdLine_2.Size = new System.Drawing.Size(1126, 21);
            pnlHdLine_2.TabIndex = 1;
            // 
            // lblGenkakeFl_Title
            // 
            lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGenkakeFl_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black;
            lblGenkakeFl_Title.Location = new System.Drawing.Point(787, 1);
            lblGenkakeFl_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblGenkakeFl_Title.Name = "lblGenkakeFl_Title";
            lblGenkakeFl_Title.Size = new System.Drawing.Size(90, 19);
            lblGenkakeFl_Title.TabIndex = 22;
            lblGenkakeFl_Title.Text = "現掛区分";
            lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlGenkakeFl
            // 
            pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent;
            pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            pnlGenkakeFl.Controls.Add(radGenkakeFl_Mae);
            pnlGenkakeFl.Controls.Add(radGenkakeFl_Cash);
            pnlGenkakeFl.Controls.Add(radGenkakeFl_Kake);
            pnlGenkakeFl.Enabled = false;
            pnlGenkakeFl.Location = new System.Drawing.Point(877, 1);
            pnlGenkakeFl.Name = "pnlGenkakeFl";
            pnlGenkakeFl.Size = new System.Drawing.Size(170, 19);
            pnlGenkakeFl.TabIndex = 23;
            // 
            // radGenkakeFl_Mae
            // 
            radGenkakeFl_Mae.AutoSize = true;
            radGenkakeFl_Mae.Location = new System.Drawing.Point(110, 0);
            radGenkakeFl_Mae.Name = "radGenkakeFl_Mae";
            radGenkakeFl_Mae.Size = new System.Drawing.Size(53, 17);
            radGenkakeFl_Mae.TabIndex = 2;
            radGenkakeFl_Mae.Text = "前受";
            radGenkakeFl_Mae.UseVisualStyleBackColor = true;
            // 
            // radGenkakeFl_Cash
            // 
            radGenkakeFl_Cash.AutoSize = true;
            radGenkakeFl_Cash.Location = new System.Drawing.Point(50, 0);
            radGenkakeFl_Cash.Name = "radGenkakeFl_Cash";
            radGenkakeFl_Cash.Size = new System.Drawing.Size(53, 17);
            radGenkakeFl_Cash.TabIndex = 1;
            radGenkakeFl_Cash.Text = "現金";
            radGenkakeFl_Cash.UseVisualStyleBackColor = true;
            // 
            // radGenkakeFl_Kake
            // 
            radGenkakeFl_Kake.AutoSize = true;
            radGenkakeFl_Kake.Checked = true;
            radGenkakeFl_Kake.Location = new System.Drawing.Point(4, 0);
            radGenkakeFl_Kake.Name = "radGenkakeFl_Kake";
            radGenkakeFl_Kake.Size = new System.Drawing.Size(39, 17);
            radGenkakeFl_Kake.TabIndex = 0;
            radGenkakeFl_Kake.TabStop = true;
            radGenkakeFl_Kake.Text = "掛";
            radGenkakeFl_Kake.UseVisualStyleBackColor = true;
            // 
            // Label5
            // 
            Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label5.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label5.ForeColor = System.Drawing.Color.Black;
            Label5.Location = new System.Drawing.Point(0, 1);
            Label5.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label5.Name = "Label5";
            Label5.Size = new System.Drawing.Size(90, 19);
            Label5.TabIndex = 31;
            Label5.Text = "使用日程";
            Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSiyoNittei
            // 
            lblSiyoNittei.BackColor = System.Drawing.Color.White;
            lblSiyoNittei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSiyoNittei.ForeColor = System.Drawing.Color.Black;
            lblSiyoNittei.Location = new System.Drawing.Point(91, 1);
            lblSiyoNittei.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSiyoNittei.Name = "lblSiyoNittei";
            lblSiyoNittei.Size = new System.Drawing.Size(300, 19);
            lblSiyoNittei.TabIndex = 30;
            lblSiyoNittei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblSiyoNittei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKikan_Title
            // 
            lblKikan_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKikan_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblKikan_Title.ForeColor = System.Drawing.Color.Black;
            lblKikan_Title.Location = new System.Drawing.Point(523, 1);
            lblKikan_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKikan_Title.Name = "lblKikan_Title";
            lblKikan_Title.Size = new System.Drawing.Size(90, 19);
            lblKikan_Title.TabIndex = 34;
            lblKikan_Title.Text = "期間";
            lblKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKikan
            // 
            lblKikan.BackColor = System.Drawing.Color.White;
            lblKikan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblKikan.ForeColor = System.Drawing.Color.Black;
            lblKikan.Location = new System.Drawing.Point(614, 1);
            lblKikan.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKikan.Name = "lblKikan";
            lblKikan.Size = new System.Drawing.Size(99, 19);
            lblKikan.TabIndex = 41;
            lblKikan.Text = "ＫＫＫＫ";
            lblKikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_1
            // 
            pnlHdLine_1.Controls.Add(lblImport);
            pnlHdLine_1.Controls.Add(lblSyukkaKenpinFl);
            pnlHdLine_1.Controls.Add(lblKikanEndYmd_Title);
            pnlHdLine_1.Controls.Add(lblKikanEndYmd);
            pnlHdLine_1.Controls.Add(lblSyuKenpinFl_Title);
            pnlHdLine_1.Controls.Add(lblHenkKbn);
            pnlHdLine_1.Controls.Add(lblHaitJoken);
            pnlHdLine_1.Controls.Add(lblHenkTime);
            pnlHdLine_1.Controls.Add(lblEndYmd);
            pnlHdLine_1.Controls.Add(lblHenkJoken);
            pnlHdLine_1.Controls.Add(lblHaitKbn);
            pnlHdLine_1.Controls.Add(lblHaitTime);
            pnlHdLine_1.Controls.Add(lblHaitYmd);
            pnlHdLine_1.Controls.Add(lblEndYmd_Title);
            pnlHdLine_1.Controls.Add(lblHaitYmd_Title);
            pnlHdLine_1.Controls.Add(lblStartYmd_Title);
            pnlHdLine_1.Controls.Add(lblStartYmd);
            pnlHdLine_1.Controls.Add(chkKeijoFl);
            pnlHdLine_1.Controls.Add(lblKaisyuYmd);
            pnlHdLine_1.Controls.Add(lblSimeYmd);
            pnlHdLine_1.Controls.Add(lblDenYmd);
            pnlHdLine_1.Controls.Add(Label10);
            pnlHdLine_1.Controls.Add(Label7);
            pnlHdLine_1.Controls.Add(lblKaisyuYmd_Title);
            pnlHdLine_1.Controls.Add(lblSimeYmd_Title);
            pnlHdLine_1.Controls.Add(lblJyuYmd_Title);
            pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHdLine_1.Location = new System.Drawing.Point(0, 0);
            pnlHdLine_1.Name = "pnlHdLine_1";
            pnlHdLine_1.Size = new System.Drawing.Size(1126, 63);
            pnlHdLine_1.TabIndex = 0;
            // 
            // lblSyukkaKenpinFl
            // 
            lblSyukkaKenpinFl.AutoEllipsis = true;
            lblSyukkaKenpinFl.AutoSize = true;
            lblSyukkaKenpinFl.ForeColor = System.Drawing.Color.Black;
            lblSyukkaKenpinFl.Location = new System.Drawing.Point(879, 4);
            lblSyukkaKenpinFl.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSyukkaKenpinFl.MaximumSize = new System.Drawing.Size(430, 17);
            lblSyukkaKenpinFl.Name = "lblSyukkaKenpinFl";
            lblSyukkaKenpinFl.Size = new System.Drawing.Size(21, 13);
            lblSyukkaKenpinFl.TabIndex = 20;
            lblSyukkaKenpinFl.Text = "未";
            lblSyukkaKenpinFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblSyukkaKenpinFl.Visible = false;
            // 
            // lblKikanEndYmd_Title
            // 
            lblKikanEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKikanEndYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblKikanEndYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblKikanEndYmd_Title.Location = new System.Drawing.Point(0, 43);
            lblKikanEndYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKikanEndYmd_Title.Name = "lblKikanEndYmd_Title";
            lblKikanEndYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblKikanEndYmd_Title.TabIndex = 56;
            lblKikanEndYmd_Title.Text = "終了日";
            lblKikanEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKikanEndYmd
            // 
            lblKikanEndYmd.BackColor = System.Drawing.Color.White;
            lblKikanEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblKikanEndYmd.ForeColor = System.Drawing.Color.Black;
            lblKikanEndYmd.Location = new System.Drawing.Point(91, 43);
            lblKikanEndYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKikanEndYmd.Name = "lblKikanEndYmd";
            lblKikanEndYmd.Size = new System.Drawing.Size(120, 19);
            lblKikanEndYmd.TabIndex = 55;
            lblKikanEndYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblKikanEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSyuKenpinFl_Title
            // 
            lblSyuKenpinFl_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblSyuKenpinFl_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblSyuKenpinFl_Title.ForeColor = System.Drawing.Color.Black;
            lblSyuKenpinFl_Title.Location = new System.Drawing.Point(787, 1);
            lblSyuKenpinFl_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSyuKenpinFl_Title.Name = "lblSyuKenpinFl_Title";
            lblSyuKenpinFl_Title.Size = new System.Drawing.Size(90, 19);
            lblSyuKenpinFl_Title.TabIndex = 19;
            lblSyuKenpinFl_Title.Text = "出荷検品";
            lblSyuKenpinFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHenkKbn
            // 
            lblHenkKbn.BackColor = System.Drawing.Color.White;
            lblHenkKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHenkKbn.ForeColor = System.Drawing.Color.Black;
            lblHenkKbn.Location = new System.Drawing.Point(614, 43);
            lblHenkKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHenkKbn.Name = "lblHenkKbn";
            lblHenkKbn.Size = new System.Drawing.Size(99, 19);
            lblHenkKbn.TabIndex = 40;
            lblHenkKbn.Text = "ＫＫ";
            lblHenkKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitJoken
            // 
            lblHaitJoken.BackColor = System.Drawing.Color.White;
            lblHaitJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitJoken.ForeColor = System.Drawing.Color.Black;
            lblHaitJoken.Location = new System.Drawing.Point(712, 22);
            lblHaitJoken.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitJoken.Name = "lblHaitJoken";
            lblHaitJoken.Size = new System.Drawing.Size(300, 19);
            lblHaitJoken.TabIndex = 39;
            lblHaitJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblHaitJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHenkTime
            // 
            lblHenkTime.BackColor = System.Drawing.Color.White;
            lblHenkTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHenkTime.ForeColor = System.Drawing.Color.Black;
            lblHenkTime.Location = new System.Drawing.Point(459, 43);
            lblHenkTime.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHenkTime.Name = "lblHenkTime";
            lblHenkTime.Size = new System.Drawing.Size(50, 19);
            lblHenkTime.TabIndex = 39;
            lblHenkTime.Text = "99:99";
            lblHenkTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblEndYmd
            // 
            lblEndYmd.BackColor = System.Drawing.Color.White;
            lblEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblEndYmd.ForeColor = System.Drawing.Color.Black;
            lblEndYmd.Location = new System.Drawing.Point(340, 43);
            lblEndYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblEndYmd.Name = "lblEndYmd";
            lblEndYmd.Size = new System.Drawing.Size(120, 19);
            lblEndYmd.TabIndex = 38;
            lblEndYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHenkJoken
            // 
            lblHenkJoken.BackColor = System.Drawing.Color.White;
            lblHenkJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHenkJoken.ForeColor = System.Drawing.Color.Black;
            lblHenkJoken.Location = new System.Drawing.Point(712, 43);
            lblHenkJoken.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHenkJoken.Name = "lblHenkJoken";
            lblHenkJoken.Size = new System.Drawing.Size(300, 19);
            lblHenkJoken.TabIndex = 36;
            lblHenkJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            lblHenkJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHaitKbn
            // 
            lblHaitKbn.BackColor = System.Drawing.Color.White;
            lblHaitKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitKbn.ForeColor = System.Drawing.Color.Black;
            lblHaitKbn.Location = new System.Drawing.Point(614, 22);
            lblHaitKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitKbn.Name = "lblHaitKbn";
            lblHaitKbn.Size = new System.Drawing.Size(99, 19);
            lblHaitKbn.TabIndex = 37;
            lblHaitKbn.Text = "ＫＫ";
            lblHaitKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitTime
            // 
            lblHaitTime.BackColor = System.Drawing.Color.White;
            lblHaitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitTime.ForeColor = System.Drawing.Color.Black;
            lblHaitTime.Location = new System.Drawing.Point(459, 22);
            lblHaitTime.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitTime.Name = "lblHaitTime";
            lblHaitTime.Size = new System.Drawing.Size(50, 19);
            lblHaitTime.TabIndex = 36;
            lblHaitTime.Text = "99:99";
            lblHaitTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitYmd
            // 
            lblHaitYmd.BackColor = System.Drawing.Color.White;
            lblHaitYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblHaitYmd.ForeColor = System.Drawing.Color.Black;
            lblHaitYmd.Location = new System.Drawing.Point(340, 22);
            lblHaitYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitYmd.Name = "lblHaitYmd";
            lblHaitYmd.Size = new System.Drawing.Size(120, 19);
            lblHaitYmd.TabIndex = 35;
            lblHaitYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblEndYmd_Title
            // 
            lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblEndYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblEndYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblEndYmd_Title.Location = new System.Drawing.Point(249, 43);
            lblEndYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblEndYmd_Title.Name = "lblEndYmd_Title";
            lblEndYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblEndYmd_Title.TabIndex = 33;
            lblEndYmd_Title.Text = "返却日時";
            lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitYmd_Title
            // 
            lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblHaitYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblHaitYmd_Title.Location = new System.Drawing.Point(249, 22);
            lblHaitYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblHaitYmd_Title.Name = "lblHaitYmd_Title";
            lblHaitYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblHaitYmd_Title.TabIndex = 32;
            lblHaitYmd_Title.Text = "納品日時";
            lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblStartYmd_Title
            // 
            lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblStartYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblStartYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblStartYmd_Title.Location = new System.Drawing.Point(0, 22);
            lblStartYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblStartYmd_Title.Name = "lblStartYmd_Title";
            lblStartYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblStartYmd_Title.TabIndex = 31;
            lblStartYmd_Title.Text = "開始日";
            lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblStartYmd
            // 
            lblStartYmd.BackColor = System.Drawing.Color.White;
            lblStartYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblStartYmd.ForeColor = System.Drawing.Color.Black;
            lblStartYmd.Location = new System.Drawing.Point(91, 22);
            lblStartYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblStartYmd.Name = "lblStartYmd";
            lblStartYmd.Size = new System.Drawing.Size(120, 19);
            lblStartYmd.TabIndex = 30;
            lblStartYmd.Text = "YYYY/MM/DD(Ｋ)";
            lblStartYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // chkKeijoFl
            // 
            chkKeijoFl.Enabled = false;
            chkKeijoFl.Location = new System.Drawing.Point(184, 3);
            chkKeijoFl.Name = "chkKeijoFl";
            chkKeijoFl.Size = new System.Drawing.Size(55, 17);
            chkKeijoFl.TabIndex = 15;
            chkKeijoFl.Text = "計上";
            chkKeijoFl.UseVisualStyleBackColor = true;
            // 
            // lblKaisyuYmd
            // 
            lblKaisyuYmd.BackColor = System.Drawing.Color.White;
            lblKaisyuYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblKaisyuYmd.ForeColor = System.Drawing.Color.Black;
            lblKaisyuYmd.Location = new System.Drawing.Point(614, 1);
            lblKaisyuYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKaisyuYmd.Name = "lblKaisyuYmd";
            lblKaisyuYmd.Size = new System.Drawing.Size(99, 19);
            lblKaisyuYmd.TabIndex = 14;
            lblKaisyuYmd.Text = "YYYY/MM/DD";
            lblKaisyuYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSimeYmd
            // 
            lblSimeYmd.BackColor = System.Drawing.Color.White;
            lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblSimeYmd.ForeColor = System.Drawing.Color.Black;
            lblSimeYmd.Location = new System.Drawing.Point(340, 1);
            lblSimeYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeYmd.Name = "lblSimeYmd";
            lblSimeYmd.Size = new System.Drawing.Size(95, 19);
            lblSimeYmd.TabIndex = 14;
            lblSimeYmd.Text = "YYYY/MM/DD";
            lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblDenYmd
            // 
            lblDenYmd.BackColor = System.Drawing.Color.White;
            lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            lblDenYmd.ForeColor = System.Drawing.Color.Black;
            lblDenYmd.Location = new System.Drawing.Point(91, 1);
            lblDenYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblDenYmd.Name = "lblDenYmd";
            lblDenYmd.Size = new System.Drawing.Size(90, 19);
            lblDenYmd.TabIndex = 13;
            lblDenYmd.Text = "YYYY/MM/DD";
            lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label10
            // 
            Label10.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label10.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label10.ForeColor = System.Drawing.Color.Black;
            Label10.Location = new System.Drawing.Point(524, 43);
            Label10.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label10.Name = "Label10";
            Label10.Size = new System.Drawing.Size(90, 19);
            Label10.TabIndex = 7;
            Label10.Text = "返却条件";
            Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label7
            // 
            Label7.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            Label7.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label7.ForeColor = System.Drawing.Color.Black;
            Label7.Location = new System.Drawing.Point(523, 22);
            Label7.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label7.Name = "Label7";
            Label7.Size = new System.Drawing.Size(90, 19);
            Label7.TabIndex = 7;
            Label7.Text = "配達条件";
            Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKaisyuYmd_Title
            // 
            lblKaisyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblKaisyuYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblKaisyuYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblKaisyuYmd_Title.Location = new System.Drawing.Point(523, 1);
            lblKaisyuYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblKaisyuYmd_Title.Name = "lblKaisyuYmd_Title";
            lblKaisyuYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblKaisyuYmd_Title.TabIndex = 7;
            lblKaisyuYmd_Title.Text = "回収予定日";
            lblKaisyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSimeYmd_Title
            // 
            lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblSimeYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblSimeYmd_Title.Location = new System.Drawing.Point(249, 1);
            lblSimeYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblSimeYmd_Title.Name = "lblSimeYmd_Title";
            lblSimeYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblSimeYmd_Title.TabIndex = 7;
            lblSimeYmd_Title.Text = "請求締日";
            lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblJyuYmd_Title
            // 
            lblJyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJyuYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblJyuYmd_Title.ForeColor = System.Drawing.Color.Black;
            lblJyuYmd_Title.Location = new System.Drawing.Point(0, 1);
            lblJyuYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblJyuYmd_Title.Name = "lblJyuYmd_Title";
            lblJyuYmd_Title.Size = new System.Drawing.Size(90, 19);
            lblJyuYmd_Title.TabIndex = 5;
            lblJyuYmd_Title.Text = "売上日";
            lblJyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNotice
            // 
            lblNotice.ForeColor = System.Drawing.Color.Red;
            lblNotice.Location = new System.Drawing.Point(781, 1);
            lblNotice.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblNotice.Name = "lblNotice";
            lblNotice.Size = new System.Drawing.Size(290, 38);
            lblNotice.TabIndex = 42;
            lblNotice.Text = "※この伝票は既に削除されています。\r\n　最終履歴データの内容を表示しています。";
            lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            lblNotice.Visible = false;
            // 
            // pnlSetumei
            // 
            pnlSetumei.BackColor = System.Drawing.Color.Transparent;
            pnlSetumei.Controls.Add(lblSetumei);
            pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            pnlSetumei.Location = new System.Drawing.Point(0, 494);
            pnlSetumei.Name = "pnlSetumei";
            pnlSetumei.Size = new System.Drawing.Size(1134, 27);
            pnlSetumei.TabIndex = 2;
            // 
            // lblSetumei
            // 
            lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
            lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblSetumei.Location = new System.Drawing.Point(0, 0);
            lblSetumei.Name = "lblSetumei";
            lblSetumei.Size = new System.Drawing.Size(1134, 27);
            lblSetumei.TabIndex = 22;
            lblSetumei.Text = "項目説明文";
            lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpBd
            // 
            grpBd.BackColor = System.Drawing.Color.Transparent;
            grpBd.Controls.Add(pnlBd_Spd);
            grpBd.Controls.Add(pnlBd_Total);
            grpBd.Dock = System.Windows.Forms.DockStyle.Fill;
            grpBd.Location = new System.Drawing.Point(0, 317);
            grpBd.Name = "grpBd";
            grpBd.Size = new System.Drawing.Size(1132, 141);
            grpBd.TabIndex = 3;
            grpBd.TabStop = false;
            grpBd.Text = "明細情報";
            // 
            // pnlBd_Spd
            // 
            pnlBd_Spd.Controls.Add(spd1);
            pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill;
            pnlBd_Spd.Location = new System.Drawing.Point(3, 16);
            pnlBd_Spd.Name = "pnlBd_Spd";
            pnlBd_Spd.Size = new System.Drawing.Size(1126, 82);
            pnlBd_Spd.TabIndex = 0;
            // 
            // spd1
            // 
            spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, XXXXQXXXX";
            spd1.AllowUserZoom = false;
            spd1.AutoClipboard = false;
            spd1.BackColor = System.Drawing.Color.LightSkyBlue;
            spd1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            spd1.Dock = System.Windows.Forms.DockStyle.Fill;
            spd1.ImeMode = System.Windows.Forms.ImeMode.Disable;
            spd1.Location = new System.Drawing.Point(0, 0);
            spd1.Name = "spd1";
            spd1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;
            spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] { spd1_Main });
            spd1.Size = new System.Drawing.Size(1126, 82);
            spd1.TabIndex = 8;
            spd1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1.SetViewportLeftColumn(0, 0, 3);
            spd1.SetActiveViewport(0, 0, -1);
            // 
            // spd1_Main
            // 
            spd1_Main.Reset();
            spd1_Main.SheetName = "Main";
            spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spd1_Main.ColumnCount = 50;
            spd1_Main.ColumnHeader.RowCount = 2;
            spd1_Main.RowCount = 48;
            spd1_Main.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", global::System.Drawing.SystemColors.AppWorkspace, global::System.Drawing.Color.White, global::System.Drawing.Color.Black, global::System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, global::System.Drawing.Color.FromArgb(153, 221, 187), global::System.Drawing.Color.Empty, global::System.Drawing.Color.Black, global::System.Drawing.Color.Empty, global::System.Drawing.Color.FromArgb(204, 51, 51), global::System.Drawing.Color.White, global::System.Drawing.Color.Empty, global::System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 0).CellType = textCellType1;
            spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 0).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 0).Value = "XXXXQXXXX";
            spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 1).CellType = textCellType2;
            spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 1).Locked = true;
            spd1_Main.Cells.Get(0, 1).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫ";
            spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 2).CellType = textCellType3;
            spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 2).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 2).Value = "XXXXQXXXXQXXXX";
            spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 3).CellType = textCellType4;
            spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 3).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 4).CellType = textCellType5;
            spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 4).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＫ";
            spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 5).CellType = textCellType6;
            spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 5).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 5).Value = "ＫＫ";
            spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(0, 6).Value = "YYYY/MM/DD";
            spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            numberCellType1.DecimalPlaces = 4;
            numberCellType1.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 7).CellType = numberCellType1;
            spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 7).Value = 9.9999999999E+06;
            spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            numberCellType2.DecimalPlaces = 0;
            numberCellType2.ShowSeparator = true;
            spd1_Main.Cells.Get(0, 8).CellType = numberCellType2;
            spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(0, 8).Value = 999999999;
            spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 9).CellType = textCellType7;
            spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 9).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 10).CellType = textCellType8;
            spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(0, 10).ParseFormatString = "n";
            spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(0, 12).Value = "ＫＫＫＫ";
            spd1_Main.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.Cells.Get(0, 13).CellType = checkbox;
            spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(1, 0).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 0).Value = 999;
            spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 1).CellType = textCellType9;
            spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(1, 1).Locked = true;
            spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 2).CellType = textCellType10;
            spd1_Main.Cells.Get(1, 2).ColumnSpan = 2;
            spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 2).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 4).CellType = textCellType11;
            spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 4).Locked = true;
            spd1_Main.Cells.Get(1, 4).Value = "9,999,999.9999";
            spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 5).CellType = textCellType12;
            spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 5).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 5).Value = "ＫＫ";
            spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 7).CellType = textCellType13;
            spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 7).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 7).Value = "9,999,999.9999";
            spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White;
            numberCellType3.DecimalPlaces = 0;
            numberCellType3.ShowSeparator = true;
            spd1_Main.Cells.Get(1, 8).CellType = numberCellType3;
            spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 8).Value = 999999999;
            spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 9).CellType = textCellType14;
            spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 9).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 10).CellType = textCellType15;
            spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            spd1_Main.Cells.Get(1, 10).ParseFormatString = "n";
            spd1_Main.Cells.Get(1, 10).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spd1_Main.Cells.Get(1, 11).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 11).CellType = textCellType16;
            spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Cells.Get(1, 11).Value = "9,999,999.9999";
            spd1_Main.Cells.Get(1, 12).BackColor = System.Drawing.Color.White;
            spd1_Main.Cells.Get(1, 12).Value = "ＫＫ";
            spd1_Main.Cells.Get(1, 13).BackColor = System.Drawing.Color.FromArgb(188, 248, 233);
            spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooter.DefaultStyle.Locked = false;
            spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.ColumnFooterSheetCornerStyle.Locked = false;
            spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "受注No";
            spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "伝区";
            spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "商品コード";
            spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "型番・規格";
            spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "倉庫";
            spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "種別";
            spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "終了日";
            spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "売上原単価";
            spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "売上原価";
            spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "備考１";
            spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = " ";
            spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "セット";
            spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "期間";
            spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "ﾏｰｸ";
            spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "受注行No";
            spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = " ";
            spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 2).ColumnSpan = 2;
            spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = "品名";
            spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "売上数量";
            spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "単位";
            spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = " ";
            spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "売上単価";
            spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "売上金額";
            spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "備考２";
            spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "仕入先";
            spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "構成数";
            spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "税区分";
            spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "検品";
            spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.ColumnHeader.DefaultStyle.Locked = false;
            spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.ColumnHeader.Rows.Get(0).Height = 21f;
            spd1_Main.ColumnHeader.Rows.Get(1).Height = 21f;
            spd1_Main.Columns.Get(0).Label = "受注行No";
            spd1_Main.Columns.Get(0).Width = 75f;
            spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Columns.Get(1).Label = " ";
            spd1_Main.Columns.Get(1).Locked = false;
            spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(1).Width = 50f;
            spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.Columns.Get(2).Label = "品名";
            spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(2).Width = 140f;
            spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(3).Width = 150f;
            spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spd1_Main.Columns.Get(4).Label = "売上数量";
            spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Columns.Get(4).Width = 95f;
            spd1_Main.Columns.Get(5).Label = "単位";
            spd1_Main.Columns.Get(5).Width = 45f;
            spd1_Main.Columns.Get(6).Label = " ";
            spd1_Main.Columns.Get(6).Width = 10f;
            spd1_Main.Columns.Get(7).Label = "売上単価";
            spd1_Main.Columns.Get(7).Width = 110f;
            spd1_Main.Columns.Get(8).Label = "売上金額";
            spd1_Main.Columns.Get(8).Width = 100f;
            spd1_Main.Columns.Get(9).Label = "備考２";
            spd1_Main.Columns.Get(9).Width = 274f;
            spd1_Main.Columns.Get(10).Label = "仕入先";
            spd1_Main.Columns.Get(10).Width = 150f;
            spd1_Main.Columns.Get(11).Label = "構成数";
            spd1_Main.Columns.Get(11).Width = 70f;
            spd1_Main.Columns.Get(12).Label = "税区分";
            spd1_Main.Columns.Get(12).Width = 65f;
            spd1_Main.Columns.Get(13).Label = "検品";
            spd1_Main.Columns.Get(13).Width = 45f;
            spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White;
            spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.DefaultStyle.Locked = false;
            spd1_Main.DefaultStyle.Parent = "DataAreaDefault";
            spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.FilterBar.DefaultStyle.Locked = false;
            spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spd1_Main.FilterBarHeaderStyle.Locked = false;
            spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.FrozenColumnCount = 3;
            spd1_Main.Protect = true;
            spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2;
            spd1_Main.RowHeader.Columns.Default.Resizable = false;
            spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.RowHeader.Columns.Get(0).Width = 36f;
            spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            spd1_Main.RowHeader.DefaultStyle.Locked = false;
            spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;
            spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spd1_Main.SheetCornerStyle.Locked = false;
            spd1_Main.SheetCornerStyle.Parent = "HeaderDefault";
            spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // 
            // pnlBd_Total
            // 
            pnlBd_Total.BackColor = System.Drawing.Color.Transparent;
            pnlBd_Total.Controls.Add(Label3);
            pnlBd_Total.Controls.Add(lblJurSum);
            pnlBd_Total.Controls.Add(lblJurSum_Title);
            pnlBd_Total.Controls.Add(lblOtherSum);
            pnlBd_Total.Controls.Add(lblOtherSum_Title);
            pnlBd_Total.Controls.Add(lblHanbaiSum);
            pnlBd_Total.Controls.Add(lblHanbaiSum_Title);
            pnlBd_Total.Controls.Add(lblRentalSum);
            pnlBd_Total.Controls.Add(lblRentalSum_Title);
            pnlBd_Total.Controls.Add(lblZeiSum);
            pnlBd_Total.Controls.Add(lblGokeiKin);
            pnlBd_Total.Controls.Add(lblGokeiKin_Title);
            pnlBd_Total.Controls.Add(lblZeiSum_Title);
            pnlBd_Total.Controls.Add(lblInpKinSum);
            pnlBd_Total.Controls.Add(lblInpKinSum_Title);
            pnlBd_Total.Controls.Add(lblArariRitu);
            pnlBd_Total.Controls.Add(lblArariRitu_Title);
            pnlBd_Total.Controls.Add(lblArariGak);
            pnlBd_Total.Controls.Add(lblArariGak_Title);
            pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom;
            pnlBd_Total.Location = new System.Drawing.Point(3, 98);
            pnlBd_Total.Name = "pnlBd_Total";
            pnlBd_Total.Size = new System.Drawing.Size(1126, 40);
            pnlBd_Total.TabIndex = 1;
            // 
            // Label3
            // 
            Label3.BackColor = System.Drawing.Color.Transparent;
            Label3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            Label3.ForeColor = System.Drawing.Color.Black;
            Label3.Location = new System.Drawing.Point(945, 20);
            Label3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label3.Name = "Label3";
            Label3.Size = new System.Drawing.Size(25, 19);
            Label3.TabIndex = 37;
            Label3.Text = "Kg";
            Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJurSum
            // 
            lblJurSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblJurSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblJurSum.ForeColor = System.Drawing.Color.Black;
            lblJurSum.Location = new System.Drawing.Point(865, 20);
            lblJurSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblJurSum.Name = "lblJurSum";
            lblJurSum.Size = new System.Drawing.Size(80, 19);
            lblJurSum.TabIndex = 36;
            lblJurSum.Text = "99,999.99";
            lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblJurSum_Title
            // 
            lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblJurSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblJurSum_Title.ForeColor = System.Drawing.Color.Black;
            lblJurSum_Title.Location = new System.Drawing.Point(865, 1);
            lblJurSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblJurSum_Title.Name = "lblJurSum_Title";
            lblJurSum_Title.Size = new System.Drawing.Size(80, 19);
            lblJurSum_Title.TabIndex = 35;
            lblJurSum_Title.Text = "総重量";
            lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblOtherSum
            // 
            lblOtherSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblOtherSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblOtherSum.ForeColor = System.Drawing.Color.Black;
            lblOtherSum.Location = new System.Drawing.Point(220, 20);
            lblOtherSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblOtherSum.Name = "lblOtherSum";
            lblOtherSum.Size = new System.Drawing.Size(110, 19);
            lblOtherSum.TabIndex = 34;
            lblOtherSum.Text = "999,999,999";
            lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblOtherSum_Title
            // 
            lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblOtherSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblOtherSum_Title.ForeColor = System.Drawing.Color.Black;
            lblOtherSum_Title.Location = new System.Drawing.Point(220, 1);
            lblOtherSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblOtherSum_Title.Name = "lblOtherSum_Title";
            lblOtherSum_Title.Size = new System.Drawing.Size(110, 19);
            lblOtherSum_Title.TabIndex = 33;
            lblOtherSum_Title.Text = "その他計";
            lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHanbaiSum
            // 
            lblHanbaiSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblHanbaiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblHanbaiSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblHanbaiSum.ForeColor = System.Drawing.Color.Black;
            lblHanbaiSum.Location = new System.Drawing.Point(110, 20);
            lblHanbaiSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblHanbaiSum.Name = "lblHanbaiSum";
            lblHanbaiSum.Size = new System.Drawing.Size(110, 19);
            lblHanbaiSum.TabIndex = 32;
            lblHanbaiSum.Text = "999,999,999";
            lblHanbaiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblHanbaiSum_Title
            // 
            lblHanbaiSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblHanbaiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblHanbaiSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblHanbaiSum_Title.ForeColor = System.Drawing.Color.Black;
            lblHanbaiSum_Title.Location = new System.Drawing.Point(110, 1);
            lblHanbaiSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblHanbaiSum_Title.Name = "lblHanbaiSum_Title";
            lblHanbaiSum_Title.Size = new System.Drawing.Size(110, 19);
            lblHanbaiSum_Title.TabIndex = 31;
            lblHanbaiSum_Title.Text = "販売計";
            lblHanbaiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblRentalSum
            // 
            lblRentalSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRentalSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblRentalSum.ForeColor = System.Drawing.Color.Black;
            lblRentalSum.Location = new System.Drawing.Point(0, 20);
            lblRentalSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRentalSum.Name = "lblRentalSum";
            lblRentalSum.Size = new System.Drawing.Size(110, 19);
            lblRentalSum.TabIndex = 30;
            lblRentalSum.Text = "99,999,999,999";
            lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblRentalSum_Title
            // 
            lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRentalSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblRentalSum_Title.ForeColor = System.Drawing.Color.Black;
            lblRentalSum_Title.Location = new System.Drawing.Point(0, 1);
            lblRentalSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblRentalSum_Title.Name = "lblRentalSum_Title";
            lblRentalSum_Title.Size = new System.Drawing.Size(110, 19);
            lblRentalSum_Title.TabIndex = 29;
            lblRentalSum_Title.Text = "レンタル計";
            lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiSum
            // 
            lblZeiSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblZeiSum.ForeColor = System.Drawing.Color.Black;
            lblZeiSum.Location = new System.Drawing.Point(630, 20);
            lblZeiSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblZeiSum.Name = "lblZeiSum";
            lblZeiSum.Size = new System.Drawing.Size(110, 19);
            lblZeiSum.TabIndex = 16;
            lblZeiSum.Text = "99,999,999";
            lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblGokeiKin
            // 
            lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblGokeiKin.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblGokeiKin.ForeColor = System.Drawing.Color.Black;
            lblGokeiKin.Location = new System.Drawing.Point(740, 20);
            lblGokeiKin.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblGokeiKin.Name = "lblGokeiKin";
            lblGokeiKin.Size = new System.Drawing.Size(110, 19);
            lblGokeiKin.TabIndex = 15;
            lblGokeiKin.Text = "999,999,999";
            lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblGokeiKin_Title
            // 
            lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblGokeiKin_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black;
            lblGokeiKin_Title.Location = new System.Drawing.Point(740, 1);
            lblGokeiKin_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblGokeiKin_Title.Name = "lblGokeiKin_Title";
            lblGokeiKin_Title.Size = new System.Drawing.Size(110, 19);
            lblGokeiKin_Title.TabIndex = 14;
            lblGokeiKin_Title.Text = "合計金額";
            lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiSum_Title
            // 
            lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblZeiSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblZeiSum_Title.ForeColor = System.Drawing.Color.Black;
            lblZeiSum_Title.Location = new System.Drawing.Point(630, 1);
            lblZeiSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblZeiSum_Title.Name = "lblZeiSum_Title";
            lblZeiSum_Title.Size = new System.Drawing.Size(110, 19);
            lblZeiSum_Title.TabIndex = 12;
            lblZeiSum_Title.Text = "外税計";
            lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpKinSum
            // 
            lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblInpKinSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblInpKinSum.ForeColor = System.Drawing.Color.Black;
            lblInpKinSum.Location = new System.Drawing.Point(520, 20);
            lblInpKinSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblInpKinSum.Name = "lblInpKinSum";
            lblInpKinSum.Size = new System.Drawing.Size(110, 19);
            lblInpKinSum.TabIndex = 11;
            lblInpKinSum.Text = "999,999,999";
            lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblInpKinSum_Title
            // 
            lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblInpKinSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black;
            lblInpKinSum_Title.Location = new System.Drawing.Point(520, 1);
            lblInpKinSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblInpKinSum_Title.Name = "lblInpKinSum_Title";
            lblInpKinSum_Title.Size = new System.Drawing.Size(110, 19);
            lblInpKinSum_Title.TabIndex = 10;
            lblInpKinSum_Title.Text = "金額計";
            lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariRitu
            // 
            lblArariRitu.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariRitu.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblArariRitu.ForeColor = System.Drawing.Color.Black;
            lblArariRitu.Location = new System.Drawing.Point(455, 20);
            lblArariRitu.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblArariRitu.Name = "lblArariRitu";
            lblArariRitu.Size = new System.Drawing.Size(40, 19);
            lblArariRitu.TabIndex = 9;
            lblArariRitu.Text = "999%";
            lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariRitu_Title
            // 
            lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariRitu_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblArariRitu_Title.ForeColor = System.Drawing.Color.Black;
            lblArariRitu_Title.Location = new System.Drawing.Point(455, 1);
            lblArariRitu_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblArariRitu_Title.Name = "lblArariRitu_Title";
            lblArariRitu_Title.Size = new System.Drawing.Size(40, 19);
            lblArariRitu_Title.TabIndex = 8;
            lblArariRitu_Title.Text = "率";
            lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariGak
            // 
            lblArariGak.BackColor = System.Drawing.Color.FromArgb(219, 255, 150);
            lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariGak.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblArariGak.ForeColor = System.Drawing.Color.Black;
            lblArariGak.Location = new System.Drawing.Point(345, 20);
            lblArariGak.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblArariGak.Name = "lblArariGak";
            lblArariGak.Size = new System.Drawing.Size(110, 19);
            lblArariGak.TabIndex = 7;
            lblArariGak.Text = "999,999,999";
            lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariGak_Title
            // 
            lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblArariGak_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblArariGak_Title.ForeColor = System.Drawing.Color.Black;
            lblArariGak_Title.Location = new System.Drawing.Point(345, 1);
            lblArariGak_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            lblArariGak_Title.Name = "lblArariGak_Title";
            lblArariGak_Title.Size = new System.Drawing.Size(110, 19);
            lblArariGak_Title.TabIndex = 6;
            lblArariGak_Title.Text = "粗利";
            lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlRireki
            // 
            pnlRireki.Controls.Add(btnMoveLast);
            pnlRireki.Controls.Add(btnMoveNext);
            pnlRireki.Controls.Add(lblLogFl);
            pnlRireki.Controls.Add(lblMntYmd);
            pnlRireki.Controls.Add(lblInpManRm);
            pnlRireki.Controls.Add(Label1);
            pnlRireki.Controls.Add(lblRirekiCnt);
            pnlRireki.Controls.Add(Label2);
            pnlRireki.Controls.Add(lblRirekiPos);
            pnlRireki.Controls.Add(btnMovePrevious);
            pnlRireki.Controls.Add(btnMoveFirst);
            pnlRireki.Location = new System.Drawing.Point(244, 0);
            pnlRireki.Name = "pnlRireki";
            pnlRireki.Size = new System.Drawing.Size(394, 42);
            pnlRireki.TabIndex = 0;
            // 
            // btnMoveLast
            // 
            btnMoveLast.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveLast.Font = new System.Drawing.Font("ＭＳ ゴシック", 12.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            btnMoveLast.ForeColor = System.Drawing.Color.White;
            btnMoveLast.Location = new System.Drawing.Point(350, 3);
            btnMoveLast.Name = "btnMoveLast";
            btnMoveLast.Size = new System.Drawing.Size(37, 35);
            btnMoveLast.TabIndex = 18;
            btnMoveLast.Text = ">|";
            btnMoveLast.UseVisualStyleBackColor = false;
            // 
            // btnMoveNext
            // 
            btnMoveNext.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveNext.Font = new System.Drawing.Font("ＭＳ ゴシック", 12.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            btnMoveNext.ForeColor = System.Drawing.Color.White;
            btnMoveNext.Location = new System.Drawing.Point(312, 3);
            btnMoveNext.Name = "btnMoveNext";
            btnMoveNext.Size = new System.Drawing.Size(37, 35);
            btnMoveNext.TabIndex = 17;
            btnMoveNext.Text = ">";
            btnMoveNext.UseVisualStyleBackColor = false;
            // 
            // lblLogFl
            // 
            lblLogFl.BackColor = System.Drawing.Color.White;
            lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblLogFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblLogFl.ForeColor = System.Drawing.Color.Black;
            lblLogFl.Location = new System.Drawing.Point(250, 21);
            lblLogFl.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblLogFl.Name = "lblLogFl";
            lblLogFl.Size = new System.Drawing.Size(57, 19);
            lblLogFl.TabIndex = 16;
            lblLogFl.Text = "ＫＫＫ";
            lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMntYmd
            // 
            lblMntYmd.BackColor = System.Drawing.Color.White;
            lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblMntYmd.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblMntYmd.ForeColor = System.Drawing.Color.Black;
            lblMntYmd.Location = new System.Drawing.Point(89, 21);
            lblMntYmd.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblMntYmd.Name = "lblMntYmd";
            lblMntYmd.Size = new System.Drawing.Size(148, 19);
            lblMntYmd.TabIndex = 15;
            lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS";
            lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpManRm
            // 
            lblInpManRm.BackColor = System.Drawing.Color.White;
            lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblInpManRm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblInpManRm.ForeColor = System.Drawing.Color.Black;
            lblInpManRm.Location = new System.Drawing.Point(227, 1);
            lblInpManRm.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblInpManRm.Name = "lblInpManRm";
            lblInpManRm.Size = new System.Drawing.Size(80, 19);
            lblInpManRm.TabIndex = 14;
            lblInpManRm.Text = "ＫＫＫＫＱ";
            lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label1
            // 
            Label1.ForeColor = System.Drawing.Color.Black;
            Label1.Location = new System.Drawing.Point(189, 1);
            Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(36, 19);
            Label1.TabIndex = 13;
            Label1.Text = "件中";
            Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiCnt
            // 
            lblRirekiCnt.BackColor = System.Drawing.Color.White;
            lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRirekiCnt.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblRirekiCnt.ForeColor = System.Drawing.Color.Black;
            lblRirekiCnt.Location = new System.Drawing.Point(157, 1);
            lblRirekiCnt.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRirekiCnt.Name = "lblRirekiCnt";
            lblRirekiCnt.Size = new System.Drawing.Size(32, 19);
            lblRirekiCnt.TabIndex = 12;
            lblRirekiCnt.Text = "999";
            lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Label2
            // 
            Label2.ForeColor = System.Drawing.Color.Black;
            Label2.Location = new System.Drawing.Point(121, 1);
            Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(36, 19);
            Label2.TabIndex = 11;
            Label2.Text = "件目";
            Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiPos
            // 
            lblRirekiPos.BackColor = System.Drawing.Color.White;
            lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            lblRirekiPos.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblRirekiPos.ForeColor = System.Drawing.Color.Black;
            lblRirekiPos.Location = new System.Drawing.Point(89, 1);
            lblRirekiPos.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            lblRirekiPos.Name = "lblRirekiPos";
            lblRirekiPos.Size = new System.Drawing.Size(32, 19);
            lblRirekiPos.TabIndex = 10;
            lblRirekiPos.Text = "999";
            lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // btnMovePrevious
            // 
            btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMovePrevious.Font = new System.Drawing.Font("ＭＳ ゴシック", 12.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            btnMovePrevious.ForeColor = System.Drawing.Color.White;
            btnMovePrevious.Location = new System.Drawing.Point(46, 3);
            btnMovePrevious.Name = "btnMovePrevious";
            btnMovePrevious.Size = new System.Drawing.Size(37, 35);
            btnMovePrevious.TabIndex = 6;
            btnMovePrevious.Text = "<";
            btnMovePrevious.UseVisualStyleBackColor = false;
            // 
            // btnMoveFirst
            // 
            btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            btnMoveFirst.Font = new System.Drawing.Font("ＭＳ ゴシック", 12.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            btnMoveFirst.ForeColor = System.Drawing.Color.White;
            btnMoveFirst.Location = new System.Drawing.Point(8, 3);
            btnMoveFirst.Name = "btnMoveFirst";
            btnMoveFirst.Size = new System.Drawing.Size(37, 35);
            btnMoveFirst.TabIndex = 5;
            btnMoveFirst.Text = "|<";
            btnMoveFirst.UseVisualStyleBackColor = false;
            // 
            // lblMntPgId
            // 
            lblMntPgId.AutoSize = true;
            lblMntPgId.BackColor = System.Drawing.Color.Transparent;
            lblMntPgId.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblMntPgId.ForeColor = System.Drawing.Color.DimGray;
            lblMntPgId.Location = new System.Drawing.Point(1087, 4);
            lblMntPgId.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMntPgId.Name = "lblMntPgId";
            lblMntPgId.Size = new System.Drawing.Size(63, 13);
            lblMntPgId.TabIndex = 61;
            lblMntPgId.Text = "更新PGID";
            lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMntPcNm
            // 
            lblMntPcNm.AutoSize = true;
            lblMntPcNm.BackColor = System.Drawing.Color.Transparent;
            lblMntPcNm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(128));
            lblMntPcNm.ForeColor = System.Drawing.Color.DimGray;
            lblMntPcNm.Location = new System.Drawing.Point(1087, 21);
            lblMntPcNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblMntPcNm.Name = "lblMntPcNm";
            lblMntPcNm.Size = new System.Drawing.Size(63, 13);
            lblMntPcNm.TabIndex = 62;
            lblMntPcNm.Text = "更新PC名";
            lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblImport
            // 
            lblImport.AutoEllipsis = true;
            lblImport.AutoSize = true;
            lblImport.ForeColor = System.Drawing.Color.Blue;
            lblImport.Location = new System.Drawing.Point(925, 4);
            lblImport.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            lblImport.MaximumSize = new System.Drawing.Size(430, 17);
            lblImport.Name = "lblImport";
            lblImport.Size = new System.Drawing.Size(105, 13);
            lblImport.TabIndex = 59;
            lblImport.Text = "伝票インポート";
            lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // FRM_DR11_001
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(7.0f, 13.0f);
            ClientSize = new System.Drawing.Size(1134, 563);
            Controls.Add(pnlSetumei);
            Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            MinimumSize = new System.Drawing.Size(600, 560);
            Name = "FRM_DR11_001";
            Text = "売上更新履歴照会";
            Controls.SetChildIndex(pnlFoot, 0);
            Controls.SetChildIndex(pnlTitle, 0);
            Controls.SetChildIndex(pnlSetumei, 0);
            Controls.SetChildIndex(pnl1, 0);
            pnlFoot.ResumeLayout(false);
            pnlFoot.PerformLayout();
            pnlTitle.ResumeLayout(false);
            pnlTitle.PerformLayout();
            pnl1.ResumeLayout(false);
            grpKey.ResumeLayout(false);
            pnlKey.ResumeLayout(false);
            ((global::System.ComponentModel.ISupportInitialize)txtDenNo).EndInit();
            grpHd.ResumeLayout(false);
            pnlHd.ResumeLayout(false);
            pnlHdLine_8.ResumeLayout(false);
            pnlHdLine_8.PerformLayout();
            pnlHdLine_7.ResumeLayout(false);
            pnlHdLine_6.ResumeLayout(false);
            pnlHdLine_5.ResumeLayout(false);
            pnlHdLine_4.ResumeLayout(false);
            pnlHdLine_3.ResumeLayout(false);
            pnlHdLine_2.ResumeLayout(false);
            pnlGenkakeFl.ResumeLayout(false);
            pnlGenkakeFl.PerformLayout();
            pnlHdLine_1.ResumeLayout(false);
            pnlHdLine_1.PerformLayout();
            pnlSetumei.ResumeLayout(false);
            grpBd.ResumeLayout(false);
            pnlBd_Spd.ResumeLayout(false);
            ((global::System.ComponentModel.ISupportInitialize)spd1).EndInit();
            ((global::System.ComponentModel.ISupportInitialize)spd1_Main).EndInit();
            pnlBd_Total.ResumeLayout(false);
            pnlRireki.ResumeLayout(false);
            ResumeLayout(false);

        }
    
        private System.ComponentModel.IContainer components;
        private MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        private System.Windows.Forms.GroupBox grpKey;
        private System.Windows.Forms.Panel pnlKey;
        private System.Windows.Forms.Label lblJyuNo;
        private System.Windows.Forms.Label lblJyuNo_Title;
        private System.Windows.Forms.Label lblTokskCd;
        private System.Windows.Forms.Label lblZeiKbn;
        private System.Windows.Forms.Label Label4;
        private System.Windows.Forms.Label lblSimeType;
        private System.Windows.Forms.Label lblTokskNm2;
        private System.Windows.Forms.Label lblTokskNm1;
        private System.Windows.Forms.Label lblZeiKbn_Title;
        private System.Windows.Forms.Label lblToksk_Title;
        private MiteRio.Ctl_GcColorText txtDenNo;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton1;
        private System.Windows.Forms.Label lblDenNo_Title;
        private System.Windows.Forms.GroupBox grpHd;
        private System.Windows.Forms.Panel pnlHd;
        private System.Windows.Forms.Panel pnlHdLine_8;
        private System.Windows.Forms.Label lblMemo;
        private System.Windows.Forms.Label lblTekiyou_Title;
        private System.Windows.Forms.Button btnMemo;
        private System.Windows.Forms.Label lblTekiCd;
        private System.Windows.Forms.Label lblTekiNm2;
        private System.Windows.Forms.Label lblTekiNm1;
        private System.Windows.Forms.Panel pnlHdLine_7;
        private System.Windows.Forms.Label lblMokuteki;
        private System.Windows.Forms.Label lblSiharai;
        private System.Windows.Forms.Label Label8;
        private System.Windows.Forms.Label lblTorihikiHou;
        private System.Windows.Forms.Label Label6;
        private System.Windows.Forms.Label Label9;
        private System.Windows.Forms.Panel pnlHdLine_6;
        private System.Windows.Forms.Label lblKenmei;
        private System.Windows.Forms.Label lblKenmei_Title;
        private System.Windows.Forms.Label lblTikuCd;
        private System.Windows.Forms.Label lblTokskTno;
        private System.Windows.Forms.Label lblTikuNm;
        private System.Windows.Forms.Label lblTokskTno_Title;
        private System.Windows.Forms.Label lblTiku_Title;
        private System.Windows.Forms.Panel pnlHdLine_5;
        private System.Windows.Forms.Label lblAdr2;
        private System.Windows.Forms.Label lblAdr1;
        private System.Windows.Forms.Label lblAdr_Title;
        private System.Windows.Forms.Label lblPostNo;
        private System.Windows.Forms.Panel pnlHdLine_4;
        private System.Windows.Forms.Label lblTelNo;
        private System.Windows.Forms.Label lblNounyu_Title;
        private System.Windows.Forms.Label lblNounyuNm2;
        private System.Windows.Forms.Label lblNounyuCd;
        private System.Windows.Forms.Label lblTelNo_Title;
        private System.Windows.Forms.Label lblNounyuNm1;
        private System.Windows.Forms.Panel pnlHdLine_3;
        private System.Windows.Forms.Label lblTanto_Title;
        private System.Windows.Forms.Label lblTanRm;
        private System.Windows.Forms.Label lblGotantou;
        private System.Windows.Forms.Label lblJigyou_Title;
        private System.Windows.Forms.Label lblTanCd;
        private System.Windows.Forms.Label lblJigyouRm;
        private System.Windows.Forms.Label lblGotantou_Sama;
        private System.Windows.Forms.Label lblGotantou_Title;
        private System.Windows.Forms.Panel pnlHdLine_2;
        private System.Windows.Forms.Label lblGenkakeFl_Title;
        private System.Windows.Forms.Panel pnlGenkakeFl;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Mae;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Cash;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Kake;
        private System.Windows.Forms.Label Label5;
        private System.Windows.Forms.Label lblSiyoNittei;
        private System.Windows.Forms.Label lblKikan_Title;
        private System.Windows.Forms.Label lblKikan;
        private System.Windows.Forms.Panel pnlHdLine_1;
        private System.Windows.Forms.Label lblSyukkaKenpinFl;
        private System.Windows.Forms.Label lblKikanEndYmd_Title;
        private System.Windows.Forms.Label lblKikanEndYmd;
        private System.Windows.Forms.Label lblSyuKenpinFl_Title;
        private System.Windows.Forms.Label lblHenkKbn;
        private System.Windows.Forms.Label lblHaitJoken;
        private System.Windows.Forms.Label lblHenkTime;
        private System.Windows.Forms.Label lblEndYmd;
        private System.Windows.Forms.Label lblHenkJoken;
        private System.Windows.Forms.Label lblHaitKbn;
        private System.Windows.Forms.Label lblHaitTime;
        private System.Windows.Forms.Label lblHaitYmd;
        private System.Windows.Forms.Label lblEndYmd_Title;
        private System.Windows.Forms.Label lblHaitYmd_Title;
        private System.Windows.Forms.Label lblStartYmd_Title;
        private System.Windows.Forms.Label lblStartYmd;
        private MiteRio.Ctl_ColorCheck chkKeijoFl;
        private System.Windows.Forms.Label lblKaisyuYmd;
        private System.Windows.Forms.Label lblSimeYmd;
        private System.Windows.Forms.Label lblDenYmd;
        private System.Windows.Forms.Label Label10;
        private System.Windows.Forms.Label Label7;
        private System.Windows.Forms.Label lblKaisyuYmd_Title;
        private System.Windows.Forms.Label lblSimeYmd_Title;
        private System.Windows.Forms.Label lblJyuYmd_Title;
        private System.Windows.Forms.Label lblNotice;
        private System.Windows.Forms.Panel pnlSetumei;
        private System.Windows.Forms.Label lblSetumei;
        private System.Windows.Forms.GroupBox grpBd;
        private System.Windows.Forms.Panel pnlBd_Spd;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;
        private System.Windows.Forms.Panel pnlBd_Total;
        private System.Windows.Forms.Label Label3;
        private System.Windows.Forms.Label lblJurSum;
        private System.Windows.Forms.Label lblJurSum_Title;
        private System.Windows.Forms.Label lblOtherSum;
        private System.Windows.Forms.Label lblOtherSum_Title;
        private System.Windows.Forms.Label lblHanbaiSum;
        private System.Windows.Forms.Label lblHanbaiSum_Title;
        private System.Windows.Forms.Label lblRentalSum;
        private System.Windows.Forms.Label lblRentalSum_Title;
        private System.Windows.Forms.Label lblZeiSum;
        private System.Windows.Forms.Label lblGokeiKin;
        private System.Windows.Forms.Label lblGokeiKin_Title;
        private System.Windows.Forms.Label lblZeiSum_Title;
        private System.Windows.Forms.Label lblInpKinSum;
        private System.Windows.Forms.Label lblInpKinSum_Title;
        private System.Windows.Forms.Label lblArariRitu;
        private System.Windows.Forms.Label lblArariRitu_Title;
        private System.Windows.Forms.Label lblArariGak;
        private System.Windows.Forms.Label lblArariGak_Title;
        private System.Windows.Forms.Panel pnlRireki;
        private System.Windows.Forms.Button btnMoveLast;
        private System.Windows.Forms.Button btnMoveNext;
        private System.Windows.Forms.Label lblLogFl;
        private System.Windows.Forms.Label lblMntYmd;
        private System.Windows.Forms.Label lblInpManRm;
        private System.Windows.Forms.Label Label1;
        private System.Windows.Forms.Label lblRirekiCnt;
        private System.Windows.Forms.Label Label2;
        private System.Windows.Forms.Label lblRirekiPos;
        private System.Windows.Forms.Button btnMovePrevious;
        private System.Windows.Forms.Button btnMoveFirst;
        private GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        private System.Windows.Forms.ToolTip ToolTip1;
        private System.Windows.Forms.Label lblMntPgId;
        private System.Windows.Forms.Label lblMntPcNm;
        private System.Windows.Forms.Label lblImport;
    }
}
