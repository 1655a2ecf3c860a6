using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace MiteRio
{
	public partial class FRM_DR06_001 : FRM_COM01_001
{
        #region Windows テンプレートで必要なメソッド
        //この呼び出しは、Windows Form デザイナで必要です。
        [DebuggerStepThrough()]
	private void InitializeComponent()
	{
            this.components = new System.ComponentModel.Container();
            FarPoint.Win.Spread.CellType.TextCellType textCellType1 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType2 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType3 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType4 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType5 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.NumberCellType numberCellType1 = new FarPoint.Win.Spread.CellType.NumberCellType();
            FarPoint.Win.Spread.CellType.NumberCellType numberCellType2 = new FarPoint.Win.Spread.CellType.NumberCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType6 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType7 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType8 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.CheckBoxCellType checkBoxCellType1 = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType9 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType10 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType11 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType12 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType13 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.NumberCellType numberCellType3 = new FarPoint.Win.Spread.CellType.NumberCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType14 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType15 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType16 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType textCellType17 = new FarPoint.Win.Spread.CellType.TextCellType();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_DR06_001));
            this.Ani_ProgressRev1 = new MiteRio.Ani_ProgressRev();
            this.grpKey = new System.Windows.Forms.GroupBox();
            this.pnlKey = new System.Windows.Forms.Panel();
            this.Label4 = new System.Windows.Forms.Label();
            this.lblSimeType = new System.Windows.Forms.Label();
            this.lblTokskNm2 = new System.Windows.Forms.Label();
            this.lblTokskNm1 = new System.Windows.Forms.Label();
            this.lblTokskCd = new System.Windows.Forms.Label();
            this.lblZeiKbn = new System.Windows.Forms.Label();
            this.lblZeiKbn_Title = new System.Windows.Forms.Label();
            this.lblToksk_Title = new System.Windows.Forms.Label();
            this.txtJyuNo = new MiteRio.Ctl_GcColorText(this.components);
            this.DropDownButton1 = new GrapeCity.Win.Editors.DropDownButton();
            this.lblMiNo_Title = new System.Windows.Forms.Label();
            this.lblDenNo_Title = new System.Windows.Forms.Label();
            this.lblMitNo = new System.Windows.Forms.Label();
            this.grpHd = new System.Windows.Forms.GroupBox();
            this.pnlHd = new System.Windows.Forms.Panel();
            this.pnlHdLine_8 = new System.Windows.Forms.Panel();
            this.lblMemo = new System.Windows.Forms.Label();
            this.btnMemo = new System.Windows.Forms.Button();
            this.lblTekiNm2 = new System.Windows.Forms.Label();
            this.lblTekiNm1 = new System.Windows.Forms.Label();
            this.lblTekiCd = new System.Windows.Forms.Label();
            this.lblTekiyou_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_7 = new System.Windows.Forms.Panel();
            this.lblMokuteki = new System.Windows.Forms.Label();
            this.lblSiharai = new System.Windows.Forms.Label();
            this.lblSiharai_Title = new System.Windows.Forms.Label();
            this.lblTorihikiHou = new System.Windows.Forms.Label();
            this.lblMokuteki_Title = new System.Windows.Forms.Label();
            this.lblTorihikiHou_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_6 = new System.Windows.Forms.Panel();
            this.lblKenmei = new System.Windows.Forms.Label();
            this.lblTokskTno = new System.Windows.Forms.Label();
            this.lblTikuCd = new System.Windows.Forms.Label();
            this.lblKenmei_Title = new System.Windows.Forms.Label();
            this.lblTokskTno_Title = new System.Windows.Forms.Label();
            this.lblTikuNm = new System.Windows.Forms.Label();
            this.lblTiku_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_5 = new System.Windows.Forms.Panel();
            this.lblAdr2 = new System.Windows.Forms.Label();
            this.lblAdr1 = new System.Windows.Forms.Label();
            this.lblPostNo = new System.Windows.Forms.Label();
            this.lblAdr_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_4 = new System.Windows.Forms.Panel();
            this.lblNounyuNm2 = new System.Windows.Forms.Label();
            this.lblTelNo = new System.Windows.Forms.Label();
            this.lblTelNo_Title = new System.Windows.Forms.Label();
            this.lblNounyuNm1 = new System.Windows.Forms.Label();
            this.lblNounyuCd = new System.Windows.Forms.Label();
            this.lblNounyu_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_3 = new System.Windows.Forms.Panel();
            this.lblGotantou = new System.Windows.Forms.Label();
            this.lblTanCd = new System.Windows.Forms.Label();
            this.lblGotantou_Sama = new System.Windows.Forms.Label();
            this.lblGotantou_Title = new System.Windows.Forms.Label();
            this.lblJigyouRm = new System.Windows.Forms.Label();
            this.lblJigyou_Title = new System.Windows.Forms.Label();
            this.lblTanRm = new System.Windows.Forms.Label();
            this.lblTanto_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_2 = new System.Windows.Forms.Panel();
            this.lblGenkakeFl_Title = new System.Windows.Forms.Label();
            this.pnlGenkakeFl = new System.Windows.Forms.Panel();
            this.radGenkakeFl_Mae = new MiteRio.Ctl_ColorRadio();
            this.radGenkakeFl_Cash = new MiteRio.Ctl_ColorRadio();
            this.radGenkakeFl_Kake = new MiteRio.Ctl_ColorRadio();
            this.lblSiyoNittei_Title = new System.Windows.Forms.Label();
            this.lblSiyoNittei = new System.Windows.Forms.Label();
            this.lblKikan = new System.Windows.Forms.Label();
            this.lblKikan_Title = new System.Windows.Forms.Label();
            this.pnlHdLine_1 = new System.Windows.Forms.Panel();
            this.lblImport = new System.Windows.Forms.Label();
            this.lblKikanEndYmd_Title = new System.Windows.Forms.Label();
            this.lblKikanEndYmd = new System.Windows.Forms.Label();
            this.lblHaitKbn = new System.Windows.Forms.Label();
            this.lblHaitTime = new System.Windows.Forms.Label();
            this.lblHaitJoken = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.lblHenkJoken = new System.Windows.Forms.Label();
            this.lblHenkKbn = new System.Windows.Forms.Label();
            this.lblHenkTime = new System.Windows.Forms.Label();
            this.lblEndYmd = new System.Windows.Forms.Label();
            this.lblHaitYmd = new System.Windows.Forms.Label();
            this.lblEndYmd_Title = new System.Windows.Forms.Label();
            this.lblHaitYmd_Title = new System.Windows.Forms.Label();
            this.lblStartYmd_Title = new System.Windows.Forms.Label();
            this.lblStartYmd = new System.Windows.Forms.Label();
            this.lblDenYmd = new System.Windows.Forms.Label();
            this.lblJyuYmd_Title = new System.Windows.Forms.Label();
            this.lblNotice = new System.Windows.Forms.Label();
            this.pnlSetumei = new System.Windows.Forms.Panel();
            this.lblSetumei = new System.Windows.Forms.Label();
            this.grpBd = new System.Windows.Forms.GroupBox();
            this.pnlBd_Spd = new System.Windows.Forms.Panel();
            this.spd1 = new FarPoint.Win.Spread.FpSpread();
            this.spd1_Main = new FarPoint.Win.Spread.SheetView();
            this.pnlBd_Total = new System.Windows.Forms.Panel();
            this.lblOtherSum = new System.Windows.Forms.Label();
            this.lblOtherSum_Title = new System.Windows.Forms.Label();
            this.lblHanbaiSum = new System.Windows.Forms.Label();
            this.lblHanbaiSum_Title = new System.Windows.Forms.Label();
            this.lblRentalSum = new System.Windows.Forms.Label();
            this.lblRentalSum_Title = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.lblJurSum = new System.Windows.Forms.Label();
            this.lblJurSum_Title = new System.Windows.Forms.Label();
            this.lblZeiSum = new System.Windows.Forms.Label();
            this.lblGokeiKin = new System.Windows.Forms.Label();
            this.lblGokeiKin_Title = new System.Windows.Forms.Label();
            this.lblZeiSum_Title = new System.Windows.Forms.Label();
            this.lblInpKinSum = new System.Windows.Forms.Label();
            this.lblInpKinSum_Title = new System.Windows.Forms.Label();
            this.lblArariRitu = new System.Windows.Forms.Label();
            this.lblArariRitu_Title = new System.Windows.Forms.Label();
            this.lblArariGak = new System.Windows.Forms.Label();
            this.lblArariGak_Title = new System.Windows.Forms.Label();
            this.pnlRireki = new System.Windows.Forms.Panel();
            this.btnMoveLast = new System.Windows.Forms.Button();
            this.btnMoveNext = new System.Windows.Forms.Button();
            this.lblLogFl = new System.Windows.Forms.Label();
            this.lblMntYmd = new System.Windows.Forms.Label();
            this.lblInpManRm = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.lblRirekiCnt = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.lblRirekiPos = new System.Windows.Forms.Label();
            this.btnMovePrevious = new System.Windows.Forms.Button();
            this.btnMoveFirst = new System.Windows.Forms.Button();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(this.components);
            this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.lblMntPgId = new System.Windows.Forms.Label();
            this.lblMntPcNm = new System.Windows.Forms.Label();
            this.pnlHdLine_9 = new System.Windows.Forms.Panel();
            this.lblFilePath = new System.Windows.Forms.LinkLabel();
            this.Label7 = new System.Windows.Forms.Label();
            this.pnlFoot.SuspendLayout();
            this.pnlTitle.SuspendLayout();
            this.pnl1.SuspendLayout();
            this.grpKey.SuspendLayout();
            this.pnlKey.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtJyuNo)).BeginInit();
            this.grpHd.SuspendLayout();
            this.pnlHd.SuspendLayout();
            this.pnlHdLine_8.SuspendLayout();
            this.pnlHdLine_7.SuspendLayout();
            this.pnlHdLine_6.SuspendLayout();
            this.pnlHdLine_5.SuspendLayout();
            this.pnlHdLine_4.SuspendLayout();
            this.pnlHdLine_3.SuspendLayout();
            this.pnlHdLine_2.SuspendLayout();
            this.pnlGenkakeFl.SuspendLayout();
            this.pnlHdLine_1.SuspendLayout();
            this.pnlSetumei.SuspendLayout();
            this.grpBd.SuspendLayout();
            this.pnlBd_Spd.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spd1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.spd1_Main)).BeginInit();
            this.pnlBd_Total.SuspendLayout();
            this.pnlRireki.SuspendLayout();
            this.pnlHdLine_9.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlFoot
            // 
            this.pnlFoot.Controls.Add(this.lblMntPgId);
            this.pnlFoot.Controls.Add(this.lblMntPcNm);
            this.pnlFoot.Controls.Add(this.pnlRireki);
            this.pnlFoot.Controls.Add(this.lblNotice);
            this.pnlFoot.Location = new System.Drawing.Point(0, 521);
            this.pnlFoot.Size = new System.Drawing.Size(1114, 42);
            this.pnlFoot.TabIndex = 3;
            this.pnlFoot.Controls.SetChildIndex(this.lblF6, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblNotice, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF7, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF8, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF9, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF10, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF11, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF12, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblF5, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF9, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF10, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF8, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF11, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF7, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF12, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF6, 0);
            this.pnlFoot.Controls.SetChildIndex(this.btnF5, 0);
            this.pnlFoot.Controls.SetChildIndex(this.pnlRireki, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblMntPcNm, 0);
            this.pnlFoot.Controls.SetChildIndex(this.lblMntPgId, 0);
            // 
            // btnF5
            // 
            this.btnF5.Enabled = false;
            this.btnF5.Text = "";
            this.btnF5.Visible = false;
            // 
            // btnF7
            // 
            this.btnF7.Enabled = false;
            this.btnF7.Text = "";
            this.btnF7.Visible = false;
            // 
            // btnF11
            // 
            this.btnF11.Enabled = false;
            this.btnF11.Text = "";
            this.btnF11.Visible = false;
            // 
            // btnF8
            // 
            this.btnF8.Enabled = false;
            this.btnF8.Text = "";
            this.btnF8.Visible = false;
            // 
            // btnF10
            // 
            this.btnF10.Enabled = false;
            this.btnF10.Text = "";
            this.btnF10.Visible = false;
            // 
            // btnF9
            // 
            this.btnF9.Enabled = false;
            this.btnF9.Text = "";
            this.btnF9.Visible = false;
            // 
            // pnlTitle
            // 
            this.pnlTitle.Controls.Add(this.Ani_ProgressRev1);
            this.pnlTitle.Size = new System.Drawing.Size(1114, 34);
            this.pnlTitle.TabIndex = 0;
            this.pnlTitle.Controls.SetChildIndex(this.Ani_ProgressRev1, 0);
            this.pnlTitle.Controls.SetChildIndex(this.lblFrmTitle, 0);
            // 
            // lblF5
            // 
            this.lblF5.Visible = false;
            // 
            // lblF11
            // 
            this.lblF11.Visible = false;
            // 
            // lblF10
            // 
            this.lblF10.Visible = false;
            // 
            // lblF9
            // 
            this.lblF9.Visible = false;
            // 
            // lblF8
            // 
            this.lblF8.Visible = false;
            // 
            // lblF7
            // 
            this.lblF7.Visible = false;
            // 
            // lblFrmTitle
            // 
            this.lblFrmTitle.TabIndex = 0;
            this.lblFrmTitle.Text = "受注更新履歴照会";
            // 
            // pnl1
            // 
            this.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnl1.Controls.Add(this.grpBd);
            this.pnl1.Controls.Add(this.grpHd);
            this.pnl1.Controls.Add(this.grpKey);
            this.pnl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl1.Location = new System.Drawing.Point(0, 34);
            this.pnl1.Size = new System.Drawing.Size(1114, 460);
            this.pnl1.TabIndex = 1;
            // 
            // Ani_ProgressRev1
            // 
            this.Ani_ProgressRev1.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            this.Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Ani_ProgressRev1.Location = new System.Drawing.Point(1002, 12);
            this.Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            this.Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            this.Ani_ProgressRev1.StepInterval = 100;
            this.Ani_ProgressRev1.TabIndex = 1;
            this.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            this.Ani_ProgressRev1.Visible = false;
            // 
            // grpKey
            // 
            this.grpKey.BackColor = System.Drawing.Color.Transparent;
            this.grpKey.Controls.Add(this.pnlKey);
            this.grpKey.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpKey.Location = new System.Drawing.Point(0, 0);
            this.grpKey.Name = "grpKey";
            this.grpKey.Size = new System.Drawing.Size(1112, 64);
            this.grpKey.TabIndex = 1;
            this.grpKey.TabStop = false;
            this.grpKey.Text = "伝票指定";
            // 
            // pnlKey
            // 
            this.pnlKey.Controls.Add(this.Label4);
            this.pnlKey.Controls.Add(this.lblSimeType);
            this.pnlKey.Controls.Add(this.lblTokskNm2);
            this.pnlKey.Controls.Add(this.lblTokskNm1);
            this.pnlKey.Controls.Add(this.lblTokskCd);
            this.pnlKey.Controls.Add(this.lblZeiKbn);
            this.pnlKey.Controls.Add(this.lblZeiKbn_Title);
            this.pnlKey.Controls.Add(this.lblToksk_Title);
            this.pnlKey.Controls.Add(this.txtJyuNo);
            this.pnlKey.Controls.Add(this.lblMiNo_Title);
            this.pnlKey.Controls.Add(this.lblDenNo_Title);
            this.pnlKey.Controls.Add(this.lblMitNo);
            this.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlKey.Location = new System.Drawing.Point(3, 16);
            this.pnlKey.Name = "pnlKey";
            this.pnlKey.Size = new System.Drawing.Size(1106, 45);
            this.pnlKey.TabIndex = 0;
            // 
            // Label4
            // 
            this.Label4.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label4.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Label4.ForeColor = System.Drawing.Color.Black;
            this.Label4.Location = new System.Drawing.Point(523, 1);
            this.Label4.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label4.Name = "Label4";
            this.Label4.Size = new System.Drawing.Size(90, 19);
            this.Label4.TabIndex = 40;
            this.Label4.Text = "締切";
            this.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSimeType
            // 
            this.lblSimeType.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblSimeType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSimeType.ForeColor = System.Drawing.Color.Black;
            this.lblSimeType.Location = new System.Drawing.Point(614, 1);
            this.lblSimeType.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSimeType.Name = "lblSimeType";
            this.lblSimeType.Size = new System.Drawing.Size(99, 19);
            this.lblSimeType.TabIndex = 43;
            this.lblSimeType.Text = "ＫＫ";
            this.lblSimeType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskNm2
            // 
            this.lblTokskNm2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTokskNm2.ForeColor = System.Drawing.Color.Black;
            this.lblTokskNm2.Location = new System.Drawing.Point(523, 22);
            this.lblTokskNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskNm2.Name = "lblTokskNm2";
            this.lblTokskNm2.Size = new System.Drawing.Size(241, 19);
            this.lblTokskNm2.TabIndex = 42;
            this.lblTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblTokskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskNm1
            // 
            this.lblTokskNm1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTokskNm1.ForeColor = System.Drawing.Color.Black;
            this.lblTokskNm1.Location = new System.Drawing.Point(227, 22);
            this.lblTokskNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskNm1.Name = "lblTokskNm1";
            this.lblTokskNm1.Size = new System.Drawing.Size(298, 19);
            this.lblTokskNm1.TabIndex = 41;
            this.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskCd
            // 
            this.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTokskCd.ForeColor = System.Drawing.Color.Black;
            this.lblTokskCd.Location = new System.Drawing.Point(91, 22);
            this.lblTokskCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskCd.Name = "lblTokskCd";
            this.lblTokskCd.Size = new System.Drawing.Size(135, 19);
            this.lblTokskCd.TabIndex = 5;
            this.lblTokskCd.Text = "XXXXQXXXXQXXXX";
            this.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblZeiKbn
            // 
            this.lblZeiKbn.ForeColor = System.Drawing.Color.Black;
            this.lblZeiKbn.Location = new System.Drawing.Point(877, 1);
            this.lblZeiKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblZeiKbn.Name = "lblZeiKbn";
            this.lblZeiKbn.Size = new System.Drawing.Size(150, 19);
            this.lblZeiKbn.TabIndex = 8;
            this.lblZeiKbn.Text = "ＫＫＫ－ＫＫＫ－ＫＫ";
            this.lblZeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblZeiKbn_Title
            // 
            this.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblZeiKbn_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black;
            this.lblZeiKbn_Title.Location = new System.Drawing.Point(787, 1);
            this.lblZeiKbn_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblZeiKbn_Title.Name = "lblZeiKbn_Title";
            this.lblZeiKbn_Title.Size = new System.Drawing.Size(90, 19);
            this.lblZeiKbn_Title.TabIndex = 7;
            this.lblZeiKbn_Title.Text = "税区分等";
            this.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblToksk_Title
            // 
            this.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblToksk_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblToksk_Title.ForeColor = System.Drawing.Color.Black;
            this.lblToksk_Title.Location = new System.Drawing.Point(0, 22);
            this.lblToksk_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblToksk_Title.Name = "lblToksk_Title";
            this.lblToksk_Title.Size = new System.Drawing.Size(90, 19);
            this.lblToksk_Title.TabIndex = 4;
            this.lblToksk_Title.Text = "得意先";
            this.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtJyuNo
            // 
            this.txtJyuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            this.txtJyuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            this.txtJyuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtJyuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtJyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.txtJyuNo.DisabledForeColor = System.Drawing.Color.Black;
            this.txtJyuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtJyuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtJyuNo.Format = "Aa9";
            this.txtJyuNo.HighlightText = true;
            this.txtJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtJyuNo.Location = new System.Drawing.Point(91, 1);
            this.txtJyuNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.txtJyuNo.MaxLength = 9;
            this.txtJyuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char;
            this.txtJyuNo.Name = "txtJyuNo";
            this.txtJyuNo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton1});
            this.txtJyuNo.Size = new System.Drawing.Size(120, 19);
            this.txtJyuNo.TabIndex = 1;
            this.txtJyuNo.Text = "XXXXXXXXX";
            // 
            // DropDownButton1
            // 
            this.DropDownButton1.Name = "DropDownButton1";
            // 
            // lblMiNo_Title
            // 
            this.lblMiNo_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblMiNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMiNo_Title.ForeColor = System.Drawing.Color.Black;
            this.lblMiNo_Title.Location = new System.Drawing.Point(227, 1);
            this.lblMiNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMiNo_Title.Name = "lblMiNo_Title";
            this.lblMiNo_Title.Size = new System.Drawing.Size(90, 19);
            this.lblMiNo_Title.TabIndex = 0;
            this.lblMiNo_Title.Text = "見積No";
            this.lblMiNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblDenNo_Title
            // 
            this.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblDenNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblDenNo_Title.ForeColor = System.Drawing.Color.Black;
            this.lblDenNo_Title.Location = new System.Drawing.Point(0, 1);
            this.lblDenNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenNo_Title.Name = "lblDenNo_Title";
            this.lblDenNo_Title.Size = new System.Drawing.Size(90, 19);
            this.lblDenNo_Title.TabIndex = 0;
            this.lblDenNo_Title.Text = "受注No";
            this.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMitNo
            // 
            this.lblMitNo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblMitNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblMitNo.ForeColor = System.Drawing.Color.Black;
            this.lblMitNo.Location = new System.Drawing.Point(318, 1);
            this.lblMitNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMitNo.Name = "lblMitNo";
            this.lblMitNo.Size = new System.Drawing.Size(83, 19);
            this.lblMitNo.TabIndex = 13;
            this.lblMitNo.Text = "XXXXXXXXX";
            this.lblMitNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // grpHd
            // 
            this.grpHd.BackColor = System.Drawing.Color.Transparent;
            this.grpHd.Controls.Add(this.pnlHd);
            this.grpHd.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpHd.Location = new System.Drawing.Point(0, 64);
            this.grpHd.Name = "grpHd";
            this.grpHd.Size = new System.Drawing.Size(1112, 243);
            this.grpHd.TabIndex = 2;
            this.grpHd.TabStop = false;
            this.grpHd.Text = "基本情報";
            // 
            // pnlHd
            // 
            this.pnlHd.AutoScroll = true;
            this.pnlHd.Controls.Add(this.pnlHdLine_9);
            this.pnlHd.Controls.Add(this.pnlHdLine_8);
            this.pnlHd.Controls.Add(this.pnlHdLine_7);
            this.pnlHd.Controls.Add(this.pnlHdLine_6);
            this.pnlHd.Controls.Add(this.pnlHdLine_5);
            this.pnlHd.Controls.Add(this.pnlHdLine_4);
            this.pnlHd.Controls.Add(this.pnlHdLine_3);
            this.pnlHd.Controls.Add(this.pnlHdLine_2);
            this.pnlHd.Controls.Add(this.pnlHdLine_1);
            this.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlHd.Location = new System.Drawing.Point(3, 16);
            this.pnlHd.Name = "pnlHd";
            this.pnlHd.Size = new System.Drawing.Size(1106, 224);
            this.pnlHd.TabIndex = 0;
            // 
            // pnlHdLine_8
            // 
            this.pnlHdLine_8.Controls.Add(this.lblMemo);
            this.pnlHdLine_8.Controls.Add(this.btnMemo);
            this.pnlHdLine_8.Controls.Add(this.lblTekiNm2);
            this.pnlHdLine_8.Controls.Add(this.lblTekiNm1);
            this.pnlHdLine_8.Controls.Add(this.lblTekiCd);
            this.pnlHdLine_8.Controls.Add(this.lblTekiyou_Title);
            this.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_8.Location = new System.Drawing.Point(0, 189);
            this.pnlHdLine_8.Name = "pnlHdLine_8";
            this.pnlHdLine_8.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_8.TabIndex = 7;
            // 
            // lblMemo
            // 
            this.lblMemo.AutoEllipsis = true;
            this.lblMemo.AutoSize = true;
            this.lblMemo.ForeColor = System.Drawing.Color.Blue;
            this.lblMemo.Location = new System.Drawing.Point(620, 4);
            this.lblMemo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMemo.MaximumSize = new System.Drawing.Size(430, 17);
            this.lblMemo.Name = "lblMemo";
            this.lblMemo.Size = new System.Drawing.Size(77, 13);
            this.lblMemo.TabIndex = 15;
            this.lblMemo.Text = "ＫＫＫＫＱ";
            this.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // btnMemo
            // 
            this.btnMemo.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnMemo.ForeColor = System.Drawing.Color.White;
            this.btnMemo.Location = new System.Drawing.Point(523, 0);
            this.btnMemo.Name = "btnMemo";
            this.btnMemo.Size = new System.Drawing.Size(94, 21);
            this.btnMemo.TabIndex = 4;
            this.btnMemo.Text = "メモ表示";
            this.btnMemo.UseVisualStyleBackColor = false;
            // 
            // lblTekiNm2
            // 
            this.lblTekiNm2.BackColor = System.Drawing.Color.White;
            this.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiNm2.ForeColor = System.Drawing.Color.Black;
            this.lblTekiNm2.Location = new System.Drawing.Point(364, 1);
            this.lblTekiNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiNm2.Name = "lblTekiNm2";
            this.lblTekiNm2.Size = new System.Drawing.Size(161, 19);
            this.lblTekiNm2.TabIndex = 19;
            this.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiNm1
            // 
            this.lblTekiNm1.BackColor = System.Drawing.Color.White;
            this.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiNm1.ForeColor = System.Drawing.Color.Black;
            this.lblTekiNm1.Location = new System.Drawing.Point(212, 1);
            this.lblTekiNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiNm1.Name = "lblTekiNm1";
            this.lblTekiNm1.Size = new System.Drawing.Size(150, 19);
            this.lblTekiNm1.TabIndex = 18;
            this.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiCd
            // 
            this.lblTekiCd.BackColor = System.Drawing.Color.White;
            this.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTekiCd.ForeColor = System.Drawing.Color.Black;
            this.lblTekiCd.Location = new System.Drawing.Point(91, 1);
            this.lblTekiCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiCd.Name = "lblTekiCd";
            this.lblTekiCd.Size = new System.Drawing.Size(120, 19);
            this.lblTekiCd.TabIndex = 17;
            this.lblTekiCd.Text = "XXXXQXX";
            this.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTekiyou_Title
            // 
            this.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTekiyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTekiyou_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTekiyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTekiyou_Title.Name = "lblTekiyou_Title";
            this.lblTekiyou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTekiyou_Title.TabIndex = 0;
            this.lblTekiyou_Title.Text = "摘要";
            this.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_7
            // 
            this.pnlHdLine_7.Controls.Add(this.lblMokuteki);
            this.pnlHdLine_7.Controls.Add(this.lblSiharai);
            this.pnlHdLine_7.Controls.Add(this.lblSiharai_Title);
            this.pnlHdLine_7.Controls.Add(this.lblTorihikiHou);
            this.pnlHdLine_7.Controls.Add(this.lblMokuteki_Title);
            this.pnlHdLine_7.Controls.Add(this.lblTorihikiHou_Title);
            this.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_7.Location = new System.Drawing.Point(0, 168);
            this.pnlHdLine_7.Name = "pnlHdLine_7";
            this.pnlHdLine_7.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_7.TabIndex = 7;
            // 
            // lblMokuteki
            // 
            this.lblMokuteki.BackColor = System.Drawing.Color.White;
            this.lblMokuteki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblMokuteki.ForeColor = System.Drawing.Color.Black;
            this.lblMokuteki.Location = new System.Drawing.Point(877, 1);
            this.lblMokuteki.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMokuteki.Name = "lblMokuteki";
            this.lblMokuteki.Size = new System.Drawing.Size(81, 19);
            this.lblMokuteki.TabIndex = 23;
            this.lblMokuteki.Text = "ＫＫＫＫＱ";
            this.lblMokuteki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSiharai
            // 
            this.lblSiharai.BackColor = System.Drawing.Color.White;
            this.lblSiharai.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSiharai.ForeColor = System.Drawing.Color.Black;
            this.lblSiharai.Location = new System.Drawing.Point(614, 1);
            this.lblSiharai.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSiharai.Name = "lblSiharai";
            this.lblSiharai.Size = new System.Drawing.Size(99, 19);
            this.lblSiharai.TabIndex = 22;
            this.lblSiharai.Text = "ＫＫＫＫＱ";
            this.lblSiharai.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblSiharai_Title
            // 
            this.lblSiharai_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSiharai_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSiharai_Title.ForeColor = System.Drawing.Color.Black;
            this.lblSiharai_Title.Location = new System.Drawing.Point(523, 1);
            this.lblSiharai_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSiharai_Title.Name = "lblSiharai_Title";
            this.lblSiharai_Title.Size = new System.Drawing.Size(90, 19);
            this.lblSiharai_Title.TabIndex = 20;
            this.lblSiharai_Title.Text = "支払方法";
            this.lblSiharai_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTorihikiHou
            // 
            this.lblTorihikiHou.BackColor = System.Drawing.Color.White;
            this.lblTorihikiHou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTorihikiHou.ForeColor = System.Drawing.Color.Black;
            this.lblTorihikiHou.Location = new System.Drawing.Point(91, 1);
            this.lblTorihikiHou.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTorihikiHou.Name = "lblTorihikiHou";
            this.lblTorihikiHou.Size = new System.Drawing.Size(300, 19);
            this.lblTorihikiHou.TabIndex = 19;
            this.lblTorihikiHou.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ";
            this.lblTorihikiHou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMokuteki_Title
            // 
            this.lblMokuteki_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblMokuteki_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMokuteki_Title.ForeColor = System.Drawing.Color.Black;
            this.lblMokuteki_Title.Location = new System.Drawing.Point(787, 1);
            this.lblMokuteki_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMokuteki_Title.Name = "lblMokuteki_Title";
            this.lblMokuteki_Title.Size = new System.Drawing.Size(90, 19);
            this.lblMokuteki_Title.TabIndex = 21;
            this.lblMokuteki_Title.Text = "使用目的";
            this.lblMokuteki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTorihikiHou_Title
            // 
            this.lblTorihikiHou_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTorihikiHou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTorihikiHou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTorihikiHou_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTorihikiHou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTorihikiHou_Title.Name = "lblTorihikiHou_Title";
            this.lblTorihikiHou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTorihikiHou_Title.TabIndex = 0;
            this.lblTorihikiHou_Title.Text = "取引方法";
            this.lblTorihikiHou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_6
            // 
            this.pnlHdLine_6.Controls.Add(this.lblKenmei);
            this.pnlHdLine_6.Controls.Add(this.lblTokskTno);
            this.pnlHdLine_6.Controls.Add(this.lblTikuCd);
            this.pnlHdLine_6.Controls.Add(this.lblKenmei_Title);
            this.pnlHdLine_6.Controls.Add(this.lblTokskTno_Title);
            this.pnlHdLine_6.Controls.Add(this.lblTikuNm);
            this.pnlHdLine_6.Controls.Add(this.lblTiku_Title);
            this.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_6.Location = new System.Drawing.Point(0, 147);
            this.pnlHdLine_6.Name = "pnlHdLine_6";
            this.pnlHdLine_6.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_6.TabIndex = 5;
            // 
            // lblKenmei
            // 
            this.lblKenmei.BackColor = System.Drawing.Color.White;
            this.lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblKenmei.ForeColor = System.Drawing.Color.Black;
            this.lblKenmei.Location = new System.Drawing.Point(91, 1);
            this.lblKenmei.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKenmei.Name = "lblKenmei";
            this.lblKenmei.Size = new System.Drawing.Size(300, 19);
            this.lblKenmei.TabIndex = 18;
            this.lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTokskTno
            // 
            this.lblTokskTno.BackColor = System.Drawing.Color.White;
            this.lblTokskTno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTokskTno.ForeColor = System.Drawing.Color.Black;
            this.lblTokskTno.Location = new System.Drawing.Point(614, 1);
            this.lblTokskTno.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskTno.Name = "lblTokskTno";
            this.lblTokskTno.Size = new System.Drawing.Size(175, 19);
            this.lblTokskTno.TabIndex = 17;
            this.lblTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ";
            this.lblTokskTno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTikuCd
            // 
            this.lblTikuCd.BackColor = System.Drawing.Color.White;
            this.lblTikuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTikuCd.ForeColor = System.Drawing.Color.Black;
            this.lblTikuCd.Location = new System.Drawing.Point(877, 1);
            this.lblTikuCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTikuCd.Name = "lblTikuCd";
            this.lblTikuCd.Size = new System.Drawing.Size(55, 19);
            this.lblTikuCd.TabIndex = 16;
            this.lblTikuCd.Text = "XXXX";
            this.lblTikuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKenmei_Title
            // 
            this.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblKenmei_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblKenmei_Title.ForeColor = System.Drawing.Color.Black;
            this.lblKenmei_Title.Location = new System.Drawing.Point(0, 1);
            this.lblKenmei_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKenmei_Title.Name = "lblKenmei_Title";
            this.lblKenmei_Title.Size = new System.Drawing.Size(90, 19);
            this.lblKenmei_Title.TabIndex = 5;
            this.lblKenmei_Title.Text = "件名";
            this.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTokskTno_Title
            // 
            this.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTokskTno_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTokskTno_Title.Location = new System.Drawing.Point(523, 1);
            this.lblTokskTno_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTokskTno_Title.Name = "lblTokskTno_Title";
            this.lblTokskTno_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTokskTno_Title.TabIndex = 3;
            this.lblTokskTno_Title.Text = "先方注文No";
            this.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTikuNm
            // 
            this.lblTikuNm.ForeColor = System.Drawing.Color.Black;
            this.lblTikuNm.Location = new System.Drawing.Point(932, 1);
            this.lblTikuNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTikuNm.Name = "lblTikuNm";
            this.lblTikuNm.Size = new System.Drawing.Size(80, 19);
            this.lblTikuNm.TabIndex = 2;
            this.lblTikuNm.Text = "ＫＫＫＫＱ";
            this.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTiku_Title
            // 
            this.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTiku_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTiku_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTiku_Title.Location = new System.Drawing.Point(787, 1);
            this.lblTiku_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTiku_Title.Name = "lblTiku_Title";
            this.lblTiku_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTiku_Title.TabIndex = 0;
            this.lblTiku_Title.Text = "地区";
            this.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_5
            // 
            this.pnlHdLine_5.Controls.Add(this.lblAdr2);
            this.pnlHdLine_5.Controls.Add(this.lblAdr1);
            this.pnlHdLine_5.Controls.Add(this.lblPostNo);
            this.pnlHdLine_5.Controls.Add(this.lblAdr_Title);
            this.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_5.Location = new System.Drawing.Point(0, 126);
            this.pnlHdLine_5.Name = "pnlHdLine_5";
            this.pnlHdLine_5.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_5.TabIndex = 4;
            // 
            // lblAdr2
            // 
            this.lblAdr2.BackColor = System.Drawing.Color.White;
            this.lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblAdr2.ForeColor = System.Drawing.Color.Black;
            this.lblAdr2.Location = new System.Drawing.Point(523, 1);
            this.lblAdr2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblAdr2.Name = "lblAdr2";
            this.lblAdr2.Size = new System.Drawing.Size(266, 19);
            this.lblAdr2.TabIndex = 17;
            this.lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr1
            // 
            this.lblAdr1.BackColor = System.Drawing.Color.White;
            this.lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblAdr1.ForeColor = System.Drawing.Color.Black;
            this.lblAdr1.Location = new System.Drawing.Point(227, 1);
            this.lblAdr1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblAdr1.Name = "lblAdr1";
            this.lblAdr1.Size = new System.Drawing.Size(298, 19);
            this.lblAdr1.TabIndex = 16;
            this.lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblPostNo
            // 
            this.lblPostNo.BackColor = System.Drawing.Color.White;
            this.lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblPostNo.ForeColor = System.Drawing.Color.Black;
            this.lblPostNo.Location = new System.Drawing.Point(91, 1);
            this.lblPostNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblPostNo.Name = "lblPostNo";
            this.lblPostNo.Size = new System.Drawing.Size(120, 19);
            this.lblPostNo.TabIndex = 15;
            this.lblPostNo.Text = "XXXXQXXX";
            this.lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblAdr_Title
            // 
            this.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblAdr_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblAdr_Title.ForeColor = System.Drawing.Color.Black;
            this.lblAdr_Title.Location = new System.Drawing.Point(0, 1);
            this.lblAdr_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblAdr_Title.Name = "lblAdr_Title";
            this.lblAdr_Title.Size = new System.Drawing.Size(90, 19);
            this.lblAdr_Title.TabIndex = 0;
            this.lblAdr_Title.Text = "住所";
            this.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_4
            // 
            this.pnlHdLine_4.Controls.Add(this.lblNounyuNm2);
            this.pnlHdLine_4.Controls.Add(this.lblTelNo);
            this.pnlHdLine_4.Controls.Add(this.lblTelNo_Title);
            this.pnlHdLine_4.Controls.Add(this.lblNounyuNm1);
            this.pnlHdLine_4.Controls.Add(this.lblNounyuCd);
            this.pnlHdLine_4.Controls.Add(this.lblNounyu_Title);
            this.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_4.Location = new System.Drawing.Point(0, 105);
            this.pnlHdLine_4.Name = "pnlHdLine_4";
            this.pnlHdLine_4.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_4.TabIndex = 3;
            // 
            // lblNounyuNm2
            // 
            this.lblNounyuNm2.BackColor = System.Drawing.Color.White;
            this.lblNounyuNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblNounyuNm2.ForeColor = System.Drawing.Color.Black;
            this.lblNounyuNm2.Location = new System.Drawing.Point(523, 1);
            this.lblNounyuNm2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNounyuNm2.Name = "lblNounyuNm2";
            this.lblNounyuNm2.Size = new System.Drawing.Size(266, 19);
            this.lblNounyuNm2.TabIndex = 17;
            this.lblNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblNounyuNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTelNo
            // 
            this.lblTelNo.BackColor = System.Drawing.Color.White;
            this.lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTelNo.ForeColor = System.Drawing.Color.Black;
            this.lblTelNo.Location = new System.Drawing.Point(877, 1);
            this.lblTelNo.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTelNo.Name = "lblTelNo";
            this.lblTelNo.Size = new System.Drawing.Size(115, 19);
            this.lblTelNo.TabIndex = 18;
            this.lblTelNo.Text = "XXXXQXXXXQXXXXQ";
            this.lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTelNo_Title
            // 
            this.lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTelNo_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTelNo_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTelNo_Title.Location = new System.Drawing.Point(787, 1);
            this.lblTelNo_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTelNo_Title.Name = "lblTelNo_Title";
            this.lblTelNo_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTelNo_Title.TabIndex = 4;
            this.lblTelNo_Title.Text = "TEL";
            this.lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNounyuNm1
            // 
            this.lblNounyuNm1.BackColor = System.Drawing.Color.White;
            this.lblNounyuNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblNounyuNm1.ForeColor = System.Drawing.Color.Black;
            this.lblNounyuNm1.Location = new System.Drawing.Point(227, 1);
            this.lblNounyuNm1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNounyuNm1.Name = "lblNounyuNm1";
            this.lblNounyuNm1.Size = new System.Drawing.Size(298, 19);
            this.lblNounyuNm1.TabIndex = 16;
            this.lblNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblNounyuNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblNounyuCd
            // 
            this.lblNounyuCd.BackColor = System.Drawing.Color.White;
            this.lblNounyuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblNounyuCd.ForeColor = System.Drawing.Color.Black;
            this.lblNounyuCd.Location = new System.Drawing.Point(91, 1);
            this.lblNounyuCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNounyuCd.Name = "lblNounyuCd";
            this.lblNounyuCd.Size = new System.Drawing.Size(135, 19);
            this.lblNounyuCd.TabIndex = 15;
            this.lblNounyuCd.Text = "XXXXQXXXXQXXXX";
            this.lblNounyuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblNounyu_Title
            // 
            this.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblNounyu_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblNounyu_Title.ForeColor = System.Drawing.Color.Black;
            this.lblNounyu_Title.Location = new System.Drawing.Point(0, 1);
            this.lblNounyu_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNounyu_Title.Name = "lblNounyu_Title";
            this.lblNounyu_Title.Size = new System.Drawing.Size(90, 19);
            this.lblNounyu_Title.TabIndex = 0;
            this.lblNounyu_Title.Text = "納入先";
            this.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_3
            // 
            this.pnlHdLine_3.Controls.Add(this.lblGotantou);
            this.pnlHdLine_3.Controls.Add(this.lblTanCd);
            this.pnlHdLine_3.Controls.Add(this.lblGotantou_Sama);
            this.pnlHdLine_3.Controls.Add(this.lblGotantou_Title);
            this.pnlHdLine_3.Controls.Add(this.lblJigyouRm);
            this.pnlHdLine_3.Controls.Add(this.lblJigyou_Title);
            this.pnlHdLine_3.Controls.Add(this.lblTanRm);
            this.pnlHdLine_3.Controls.Add(this.lblTanto_Title);
            this.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_3.Location = new System.Drawing.Point(0, 84);
            this.pnlHdLine_3.Name = "pnlHdLine_3";
            this.pnlHdLine_3.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_3.TabIndex = 2;
            // 
            // lblGotantou
            // 
            this.lblGotantou.BackColor = System.Drawing.Color.White;
            this.lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblGotantou.ForeColor = System.Drawing.Color.Black;
            this.lblGotantou.Location = new System.Drawing.Point(614, 1);
            this.lblGotantou.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGotantou.Name = "lblGotantou";
            this.lblGotantou.Size = new System.Drawing.Size(175, 19);
            this.lblGotantou.TabIndex = 15;
            this.lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ";
            this.lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTanCd
            // 
            this.lblTanCd.BackColor = System.Drawing.Color.White;
            this.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblTanCd.ForeColor = System.Drawing.Color.Black;
            this.lblTanCd.Location = new System.Drawing.Point(91, 1);
            this.lblTanCd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanCd.Name = "lblTanCd";
            this.lblTanCd.Size = new System.Drawing.Size(55, 19);
            this.lblTanCd.TabIndex = 14;
            this.lblTanCd.Text = "XXXX";
            this.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou_Sama
            // 
            this.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent;
            this.lblGotantou_Sama.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black;
            this.lblGotantou_Sama.Location = new System.Drawing.Point(789, 1);
            this.lblGotantou_Sama.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGotantou_Sama.Name = "lblGotantou_Sama";
            this.lblGotantou_Sama.Size = new System.Drawing.Size(20, 19);
            this.lblGotantou_Sama.TabIndex = 7;
            this.lblGotantou_Sama.Text = "様";
            this.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblGotantou_Title
            // 
            this.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblGotantou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGotantou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblGotantou_Title.Location = new System.Drawing.Point(523, 1);
            this.lblGotantou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGotantou_Title.Name = "lblGotantou_Title";
            this.lblGotantou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblGotantou_Title.TabIndex = 5;
            this.lblGotantou_Title.Text = "先方担当者";
            this.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblJigyouRm
            // 
            this.lblJigyouRm.ForeColor = System.Drawing.Color.Black;
            this.lblJigyouRm.Location = new System.Drawing.Point(322, 1);
            this.lblJigyouRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblJigyouRm.Name = "lblJigyouRm";
            this.lblJigyouRm.Size = new System.Drawing.Size(80, 19);
            this.lblJigyouRm.TabIndex = 4;
            this.lblJigyouRm.Text = "ＫＫＫＫＱ";
            this.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJigyou_Title
            // 
            this.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblJigyou_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblJigyou_Title.ForeColor = System.Drawing.Color.Black;
            this.lblJigyou_Title.Location = new System.Drawing.Point(227, 1);
            this.lblJigyou_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblJigyou_Title.Name = "lblJigyou_Title";
            this.lblJigyou_Title.Size = new System.Drawing.Size(90, 19);
            this.lblJigyou_Title.TabIndex = 3;
            this.lblJigyou_Title.Text = "事業所";
            this.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblTanRm
            // 
            this.lblTanRm.ForeColor = System.Drawing.Color.Black;
            this.lblTanRm.Location = new System.Drawing.Point(146, 1);
            this.lblTanRm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanRm.Name = "lblTanRm";
            this.lblTanRm.Size = new System.Drawing.Size(80, 19);
            this.lblTanRm.TabIndex = 2;
            this.lblTanRm.Text = "ＫＫＫＫＱ";
            this.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblTanto_Title
            // 
            this.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblTanto_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblTanto_Title.ForeColor = System.Drawing.Color.Black;
            this.lblTanto_Title.Location = new System.Drawing.Point(0, 1);
            this.lblTanto_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblTanto_Title.Name = "lblTanto_Title";
            this.lblTanto_Title.Size = new System.Drawing.Size(90, 19);
            this.lblTanto_Title.TabIndex = 0;
            this.lblTanto_Title.Text = "担当者";
            this.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_2
            // 
            this.pnlHdLine_2.Controls.Add(this.lblGenkakeFl_Title);
            this.pnlHdLine_2.Controls.Add(this.pnlGenkakeFl);
            this.pnlHdLine_2.Controls.Add(this.lblSiyoNittei_Title);
            this.pnlHdLine_2.Controls.Add(this.lblSiyoNittei);
            this.pnlHdLine_2.Controls.Add(this.lblKikan);
            this.pnlHdLine_2.Controls.Add(this.lblKikan_Title);
            this.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_2.Location = new System.Drawing.Point(0, 63);
            this.pnlHdLine_2.Name = "pnlHdLine_2";
            this.pnlHdLine_2.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_2.TabIndex = 1;
            // 
            // lblGenkakeFl_Title
            // 
            this.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblGenkakeFl_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black;
            this.lblGenkakeFl_Title.Location = new System.Drawing.Point(787, 1);
            this.lblGenkakeFl_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title";
            this.lblGenkakeFl_Title.Size = new System.Drawing.Size(90, 19);
            this.lblGenkakeFl_Title.TabIndex = 20;
            this.lblGenkakeFl_Title.Text = "現掛区分";
            this.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlGenkakeFl
            // 
            this.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent;
            this.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlGenkakeFl.Controls.Add(this.radGenkakeFl_Mae);
            this.pnlGenkakeFl.Controls.Add(this.radGenkakeFl_Cash);
            this.pnlGenkakeFl.Controls.Add(this.radGenkakeFl_Kake);
            this.pnlGenkakeFl.Enabled = false;
            this.pnlGenkakeFl.Location = new System.Drawing.Point(877, 1);
            this.pnlGenkakeFl.Name = "pnlGenkakeFl";
            this.pnlGenkakeFl.Size = new System.Drawing.Size(170, 19);
            this.pnlGenkakeFl.TabIndex = 21;
            // 
            // radGenkakeFl_Mae
            // 
            this.radGenkakeFl_Mae.AutoSize = true;
            this.radGenkakeFl_Mae.Location = new System.Drawing.Point(110, 0);
            this.radGenkakeFl_Mae.Name = "radGenkakeFl_Mae";
            this.radGenkakeFl_Mae.Size = new System.Drawing.Size(53, 17);
            this.radGenkakeFl_Mae.TabIndex = 2;
            this.radGenkakeFl_Mae.Text = "前受";
            this.radGenkakeFl_Mae.UseVisualStyleBackColor = true;
            this.radGenkakeFl_Mae.Visible = false;
            // 
            // radGenkakeFl_Cash
            // 
            this.radGenkakeFl_Cash.AutoSize = true;
            this.radGenkakeFl_Cash.Location = new System.Drawing.Point(50, 0);
            this.radGenkakeFl_Cash.Name = "radGenkakeFl_Cash";
            this.radGenkakeFl_Cash.Size = new System.Drawing.Size(53, 17);
            this.radGenkakeFl_Cash.TabIndex = 1;
            this.radGenkakeFl_Cash.Text = "現金";
            this.radGenkakeFl_Cash.UseVisualStyleBackColor = true;
            // 
            // radGenkakeFl_Kake
            // 
            this.radGenkakeFl_Kake.AutoSize = true;
            this.radGenkakeFl_Kake.Checked = true;
            this.radGenkakeFl_Kake.Location = new System.Drawing.Point(4, 0);
            this.radGenkakeFl_Kake.Name = "radGenkakeFl_Kake";
            this.radGenkakeFl_Kake.Size = new System.Drawing.Size(39, 17);
            this.radGenkakeFl_Kake.TabIndex = 0;
            this.radGenkakeFl_Kake.TabStop = true;
            this.radGenkakeFl_Kake.Text = "掛";
            this.radGenkakeFl_Kake.UseVisualStyleBackColor = true;
            // 
            // lblSiyoNittei_Title
            // 
            this.lblSiyoNittei_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblSiyoNittei_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSiyoNittei_Title.ForeColor = System.Drawing.Color.Black;
            this.lblSiyoNittei_Title.Location = new System.Drawing.Point(0, 1);
            this.lblSiyoNittei_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSiyoNittei_Title.Name = "lblSiyoNittei_Title";
            this.lblSiyoNittei_Title.Size = new System.Drawing.Size(90, 19);
            this.lblSiyoNittei_Title.TabIndex = 48;
            this.lblSiyoNittei_Title.Text = "使用日程";
            this.lblSiyoNittei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSiyoNittei
            // 
            this.lblSiyoNittei.BackColor = System.Drawing.Color.White;
            this.lblSiyoNittei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblSiyoNittei.ForeColor = System.Drawing.Color.Black;
            this.lblSiyoNittei.Location = new System.Drawing.Point(91, 1);
            this.lblSiyoNittei.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblSiyoNittei.Name = "lblSiyoNittei";
            this.lblSiyoNittei.Size = new System.Drawing.Size(300, 19);
            this.lblSiyoNittei.TabIndex = 47;
            this.lblSiyoNittei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblSiyoNittei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKikan
            // 
            this.lblKikan.BackColor = System.Drawing.Color.White;
            this.lblKikan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblKikan.ForeColor = System.Drawing.Color.Black;
            this.lblKikan.Location = new System.Drawing.Point(614, 1);
            this.lblKikan.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKikan.Name = "lblKikan";
            this.lblKikan.Size = new System.Drawing.Size(99, 19);
            this.lblKikan.TabIndex = 29;
            this.lblKikan.Text = "ＫＫＫＫ";
            this.lblKikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKikan_Title
            // 
            this.lblKikan_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblKikan_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblKikan_Title.ForeColor = System.Drawing.Color.Black;
            this.lblKikan_Title.Location = new System.Drawing.Point(523, 1);
            this.lblKikan_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKikan_Title.Name = "lblKikan_Title";
            this.lblKikan_Title.Size = new System.Drawing.Size(90, 19);
            this.lblKikan_Title.TabIndex = 22;
            this.lblKikan_Title.Text = "期間";
            this.lblKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHdLine_1
            // 
            this.pnlHdLine_1.Controls.Add(this.lblImport);
            this.pnlHdLine_1.Controls.Add(this.lblKikanEndYmd_Title);
            this.pnlHdLine_1.Controls.Add(this.lblKikanEndYmd);
            this.pnlHdLine_1.Controls.Add(this.lblHaitKbn);
            this.pnlHdLine_1.Controls.Add(this.lblHaitTime);
            this.pnlHdLine_1.Controls.Add(this.lblHaitJoken);
            this.pnlHdLine_1.Controls.Add(this.Label6);
            this.pnlHdLine_1.Controls.Add(this.Label5);
            this.pnlHdLine_1.Controls.Add(this.lblHenkJoken);
            this.pnlHdLine_1.Controls.Add(this.lblHenkKbn);
            this.pnlHdLine_1.Controls.Add(this.lblHenkTime);
            this.pnlHdLine_1.Controls.Add(this.lblEndYmd);
            this.pnlHdLine_1.Controls.Add(this.lblHaitYmd);
            this.pnlHdLine_1.Controls.Add(this.lblEndYmd_Title);
            this.pnlHdLine_1.Controls.Add(this.lblHaitYmd_Title);
            this.pnlHdLine_1.Controls.Add(this.lblStartYmd_Title);
            this.pnlHdLine_1.Controls.Add(this.lblStartYmd);
            this.pnlHdLine_1.Controls.Add(this.lblDenYmd);
            this.pnlHdLine_1.Controls.Add(this.lblJyuYmd_Title);
            this.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_1.Location = new System.Drawing.Point(0, 0);
            this.pnlHdLine_1.Name = "pnlHdLine_1";
            this.pnlHdLine_1.Size = new System.Drawing.Size(1089, 63);
            this.pnlHdLine_1.TabIndex = 0;
            // 
            // lblImport
            // 
            this.lblImport.AutoEllipsis = true;
            this.lblImport.AutoSize = true;
            this.lblImport.ForeColor = System.Drawing.Color.Blue;
            this.lblImport.Location = new System.Drawing.Point(227, 4);
            this.lblImport.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblImport.MaximumSize = new System.Drawing.Size(430, 17);
            this.lblImport.Name = "lblImport";
            this.lblImport.Size = new System.Drawing.Size(105, 13);
            this.lblImport.TabIndex = 59;
            this.lblImport.Text = "伝票インポート";
            this.lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblKikanEndYmd_Title
            // 
            this.lblKikanEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblKikanEndYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblKikanEndYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblKikanEndYmd_Title.Location = new System.Drawing.Point(0, 43);
            this.lblKikanEndYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKikanEndYmd_Title.Name = "lblKikanEndYmd_Title";
            this.lblKikanEndYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblKikanEndYmd_Title.TabIndex = 52;
            this.lblKikanEndYmd_Title.Text = "終了日";
            this.lblKikanEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKikanEndYmd
            // 
            this.lblKikanEndYmd.BackColor = System.Drawing.Color.White;
            this.lblKikanEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblKikanEndYmd.ForeColor = System.Drawing.Color.Black;
            this.lblKikanEndYmd.Location = new System.Drawing.Point(91, 43);
            this.lblKikanEndYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblKikanEndYmd.Name = "lblKikanEndYmd";
            this.lblKikanEndYmd.Size = new System.Drawing.Size(120, 19);
            this.lblKikanEndYmd.TabIndex = 51;
            this.lblKikanEndYmd.Text = "YYYY/MM/DD(Ｋ)";
            this.lblKikanEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHaitKbn
            // 
            this.lblHaitKbn.BackColor = System.Drawing.Color.White;
            this.lblHaitKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHaitKbn.ForeColor = System.Drawing.Color.Black;
            this.lblHaitKbn.Location = new System.Drawing.Point(614, 22);
            this.lblHaitKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHaitKbn.Name = "lblHaitKbn";
            this.lblHaitKbn.Size = new System.Drawing.Size(99, 19);
            this.lblHaitKbn.TabIndex = 25;
            this.lblHaitKbn.Text = "ＫＫ";
            this.lblHaitKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitTime
            // 
            this.lblHaitTime.BackColor = System.Drawing.Color.White;
            this.lblHaitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHaitTime.ForeColor = System.Drawing.Color.Black;
            this.lblHaitTime.Location = new System.Drawing.Point(437, 22);
            this.lblHaitTime.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHaitTime.Name = "lblHaitTime";
            this.lblHaitTime.Size = new System.Drawing.Size(54, 19);
            this.lblHaitTime.TabIndex = 24;
            this.lblHaitTime.Text = "XXXXQ";
            this.lblHaitTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitJoken
            // 
            this.lblHaitJoken.BackColor = System.Drawing.Color.White;
            this.lblHaitJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHaitJoken.ForeColor = System.Drawing.Color.Black;
            this.lblHaitJoken.Location = new System.Drawing.Point(713, 22);
            this.lblHaitJoken.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHaitJoken.Name = "lblHaitJoken";
            this.lblHaitJoken.Size = new System.Drawing.Size(300, 19);
            this.lblHaitJoken.TabIndex = 45;
            this.lblHaitJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblHaitJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label6
            // 
            this.Label6.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label6.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Label6.ForeColor = System.Drawing.Color.Black;
            this.Label6.Location = new System.Drawing.Point(523, 43);
            this.Label6.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(90, 19);
            this.Label6.TabIndex = 22;
            this.Label6.Text = "返却条件";
            this.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label5
            // 
            this.Label5.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label5.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Label5.ForeColor = System.Drawing.Color.Black;
            this.Label5.Location = new System.Drawing.Point(523, 22);
            this.Label5.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(90, 19);
            this.Label5.TabIndex = 22;
            this.Label5.Text = "配達条件";
            this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHenkJoken
            // 
            this.lblHenkJoken.BackColor = System.Drawing.Color.White;
            this.lblHenkJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHenkJoken.ForeColor = System.Drawing.Color.Black;
            this.lblHenkJoken.Location = new System.Drawing.Point(713, 43);
            this.lblHenkJoken.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHenkJoken.Name = "lblHenkJoken";
            this.lblHenkJoken.Size = new System.Drawing.Size(300, 19);
            this.lblHenkJoken.TabIndex = 44;
            this.lblHenkJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.lblHenkJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHenkKbn
            // 
            this.lblHenkKbn.BackColor = System.Drawing.Color.White;
            this.lblHenkKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHenkKbn.ForeColor = System.Drawing.Color.Black;
            this.lblHenkKbn.Location = new System.Drawing.Point(614, 43);
            this.lblHenkKbn.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHenkKbn.Name = "lblHenkKbn";
            this.lblHenkKbn.Size = new System.Drawing.Size(99, 19);
            this.lblHenkKbn.TabIndex = 28;
            this.lblHenkKbn.Text = "ＫＫ";
            this.lblHenkKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHenkTime
            // 
            this.lblHenkTime.BackColor = System.Drawing.Color.White;
            this.lblHenkTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHenkTime.ForeColor = System.Drawing.Color.Black;
            this.lblHenkTime.Location = new System.Drawing.Point(437, 43);
            this.lblHenkTime.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHenkTime.Name = "lblHenkTime";
            this.lblHenkTime.Size = new System.Drawing.Size(54, 19);
            this.lblHenkTime.TabIndex = 27;
            this.lblHenkTime.Text = "XXXXQ";
            this.lblHenkTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblEndYmd
            // 
            this.lblEndYmd.BackColor = System.Drawing.Color.White;
            this.lblEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblEndYmd.ForeColor = System.Drawing.Color.Black;
            this.lblEndYmd.Location = new System.Drawing.Point(318, 43);
            this.lblEndYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblEndYmd.Name = "lblEndYmd";
            this.lblEndYmd.Size = new System.Drawing.Size(120, 19);
            this.lblEndYmd.TabIndex = 26;
            this.lblEndYmd.Text = "YYYY/MM/DD(Ｋ)";
            this.lblEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblHaitYmd
            // 
            this.lblHaitYmd.BackColor = System.Drawing.Color.White;
            this.lblHaitYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblHaitYmd.ForeColor = System.Drawing.Color.Black;
            this.lblHaitYmd.Location = new System.Drawing.Point(318, 22);
            this.lblHaitYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHaitYmd.Name = "lblHaitYmd";
            this.lblHaitYmd.Size = new System.Drawing.Size(120, 19);
            this.lblHaitYmd.TabIndex = 23;
            this.lblHaitYmd.Text = "YYYY/MM/DD(Ｋ)";
            this.lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblEndYmd_Title
            // 
            this.lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblEndYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblEndYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblEndYmd_Title.Location = new System.Drawing.Point(227, 43);
            this.lblEndYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblEndYmd_Title.Name = "lblEndYmd_Title";
            this.lblEndYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblEndYmd_Title.TabIndex = 21;
            this.lblEndYmd_Title.Text = "返却日時";
            this.lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHaitYmd_Title
            // 
            this.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblHaitYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblHaitYmd_Title.Location = new System.Drawing.Point(227, 22);
            this.lblHaitYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblHaitYmd_Title.Name = "lblHaitYmd_Title";
            this.lblHaitYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblHaitYmd_Title.TabIndex = 20;
            this.lblHaitYmd_Title.Text = "納品日時";
            this.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblStartYmd_Title
            // 
            this.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblStartYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblStartYmd_Title.Location = new System.Drawing.Point(0, 22);
            this.lblStartYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblStartYmd_Title.Name = "lblStartYmd_Title";
            this.lblStartYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblStartYmd_Title.TabIndex = 19;
            this.lblStartYmd_Title.Text = "開始日";
            this.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblStartYmd
            // 
            this.lblStartYmd.BackColor = System.Drawing.Color.White;
            this.lblStartYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblStartYmd.ForeColor = System.Drawing.Color.Black;
            this.lblStartYmd.Location = new System.Drawing.Point(91, 22);
            this.lblStartYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblStartYmd.Name = "lblStartYmd";
            this.lblStartYmd.Size = new System.Drawing.Size(120, 19);
            this.lblStartYmd.TabIndex = 14;
            this.lblStartYmd.Text = "YYYY/MM/DD(Ｋ)";
            this.lblStartYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblDenYmd
            // 
            this.lblDenYmd.BackColor = System.Drawing.Color.White;
            this.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.lblDenYmd.ForeColor = System.Drawing.Color.Black;
            this.lblDenYmd.Location = new System.Drawing.Point(91, 1);
            this.lblDenYmd.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblDenYmd.Name = "lblDenYmd";
            this.lblDenYmd.Size = new System.Drawing.Size(120, 19);
            this.lblDenYmd.TabIndex = 13;
            this.lblDenYmd.Text = "YYYY/MM/DD";
            this.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJyuYmd_Title
            // 
            this.lblJyuYmd_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblJyuYmd_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblJyuYmd_Title.ForeColor = System.Drawing.Color.Black;
            this.lblJyuYmd_Title.Location = new System.Drawing.Point(0, 1);
            this.lblJyuYmd_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblJyuYmd_Title.Name = "lblJyuYmd_Title";
            this.lblJyuYmd_Title.Size = new System.Drawing.Size(90, 19);
            this.lblJyuYmd_Title.TabIndex = 5;
            this.lblJyuYmd_Title.Text = "受注日";
            this.lblJyuYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblNotice
            // 
            this.lblNotice.Font = new System.Drawing.Font("ＭＳ ゴシック", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblNotice.ForeColor = System.Drawing.Color.Red;
            this.lblNotice.Location = new System.Drawing.Point(792, 1);
            this.lblNotice.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblNotice.Name = "lblNotice";
            this.lblNotice.Size = new System.Drawing.Size(290, 38);
            this.lblNotice.TabIndex = 30;
            this.lblNotice.Text = "※この伝票は既に削除されています。\r\n　最終履歴データの内容を表示しています。";
            this.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblNotice.Visible = false;
            // 
            // pnlSetumei
            // 
            this.pnlSetumei.BackColor = System.Drawing.Color.Transparent;
            this.pnlSetumei.Controls.Add(this.lblSetumei);
            this.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlSetumei.Location = new System.Drawing.Point(0, 494);
            this.pnlSetumei.Name = "pnlSetumei";
            this.pnlSetumei.Size = new System.Drawing.Size(1114, 27);
            this.pnlSetumei.TabIndex = 2;
            // 
            // lblSetumei
            // 
            this.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblSetumei.Location = new System.Drawing.Point(0, 0);
            this.lblSetumei.Name = "lblSetumei";
            this.lblSetumei.Size = new System.Drawing.Size(1114, 27);
            this.lblSetumei.TabIndex = 22;
            this.lblSetumei.Text = "項目説明文";
            this.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // grpBd
            // 
            this.grpBd.BackColor = System.Drawing.Color.Transparent;
            this.grpBd.Controls.Add(this.pnlBd_Spd);
            this.grpBd.Controls.Add(this.pnlBd_Total);
            this.grpBd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpBd.Location = new System.Drawing.Point(0, 307);
            this.grpBd.Name = "grpBd";
            this.grpBd.Size = new System.Drawing.Size(1112, 151);
            this.grpBd.TabIndex = 3;
            this.grpBd.TabStop = false;
            this.grpBd.Text = "明細情報";
            // 
            // pnlBd_Spd
            // 
            this.pnlBd_Spd.Controls.Add(this.spd1);
            this.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlBd_Spd.Location = new System.Drawing.Point(3, 16);
            this.pnlBd_Spd.Name = "pnlBd_Spd";
            this.pnlBd_Spd.Size = new System.Drawing.Size(1106, 92);
            this.pnlBd_Spd.TabIndex = 0;
            // 
            // spd1
            // 
            this.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ";
            this.spd1.AllowUserZoom = false;
            this.spd1.AutoClipboard = false;
            this.spd1.BackColor = System.Drawing.Color.LightSkyBlue;
            this.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.spd1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.spd1.Location = new System.Drawing.Point(0, 0);
            this.spd1.Name = "spd1";
            this.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None;
            this.spd1.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {
            this.spd1_Main});
            this.spd1.Size = new System.Drawing.Size(1106, 92);
            this.spd1.TabIndex = 8;
            this.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1.SetViewportLeftColumn(0, 0, 2);
            this.spd1.SetActiveViewport(0, 0, -1);
            // 
            // spd1_Main
            // 
            this.spd1_Main.Reset();
            this.spd1_Main.SheetName = "Main";
            this.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spd1_Main.ColumnCount = 51;
            this.spd1_Main.ColumnHeader.RowCount = 2;
            this.spd1_Main.RowCount = 48;
            this.spd1_Main.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 0).CellType = textCellType1;
            this.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 0).Locked = true;
            this.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ";
            this.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 1).CellType = textCellType2;
            this.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX";
            this.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 2).CellType = textCellType3;
            this.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 3).CellType = textCellType4;
            this.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＫ";
            this.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 4).CellType = textCellType5;
            this.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 4).Value = "ＫＫ";
            this.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 5).Value = "YYYY/MM/DD";
            this.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            numberCellType1.DecimalPlaces = 4;
            numberCellType1.ShowSeparator = true;
            this.spd1_Main.Cells.Get(0, 6).CellType = numberCellType1;
            this.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(0, 6).Value = 9999999.9999;
            this.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            numberCellType2.DecimalPlaces = 0;
            numberCellType2.ShowSeparator = true;
            this.spd1_Main.Cells.Get(0, 7).CellType = numberCellType2;
            this.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(0, 7).Value = 999999999;
            this.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 8).CellType = textCellType6;
            this.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 8).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 9).CellType = textCellType7;
            this.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 9).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 11).CellType = textCellType8;
            this.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(0, 11).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(0, 11).Value = "ＫＫＫＫ";
            this.spd1_Main.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(188)))), ((int)(((byte)(248)))), ((int)(((byte)(233)))));
            this.spd1_Main.Cells.Get(0, 12).CellType = checkBoxCellType1;
            this.spd1_Main.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(0, 12).Value = false;
            this.spd1_Main.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 0).CellType = textCellType9;
            this.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 0).Locked = true;
            this.spd1_Main.Cells.Get(1, 0).Value = "ＫＫ";
            this.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 1).CellType = textCellType10;
            this.spd1_Main.Cells.Get(1, 1).ColumnSpan = 2;
            this.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 1).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 3).CellType = textCellType11;
            this.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(1, 3).Locked = true;
            this.spd1_Main.Cells.Get(1, 3).Value = "9,999,999.9999";
            this.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 4).CellType = textCellType12;
            this.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 4).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 4).Value = "ＫＫ";
            this.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 6).CellType = textCellType13;
            this.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(1, 6).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 6).Value = "9,999,999.9999";
            this.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White;
            numberCellType3.DecimalPlaces = 0;
            numberCellType3.ShowSeparator = true;
            this.spd1_Main.Cells.Get(1, 7).CellType = numberCellType3;
            this.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(1, 7).Value = 999999999;
            this.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 8).CellType = textCellType14;
            this.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 8).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 8).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 9).CellType = textCellType15;
            this.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General;
            this.spd1_Main.Cells.Get(1, 9).ParseFormatString = "n";
            this.spd1_Main.Cells.Get(1, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            this.spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 10).CellType = textCellType16;
            this.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Cells.Get(1, 10).Value = "9,999,999.9999";
            this.spd1_Main.Cells.Get(1, 11).BackColor = System.Drawing.Color.White;
            this.spd1_Main.Cells.Get(1, 11).CellType = textCellType17;
            this.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Cells.Get(1, 11).Value = "ＫＫ";
            this.spd1_Main.Cells.Get(1, 12).BackColor = System.Drawing.Color.White;
            this.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooter.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Locked = false;
            this.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "商品コード";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "型番・規格";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "種別";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "終了日";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "受注原単価";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "受注原価";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "備考１";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = " ";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "セット";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "期間";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "ﾏｰｸ";
            this.spd1_Main.ColumnHeader.Cells.Get(0, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "出荷";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "受注数量";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "単位";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "　";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "受注単価";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "受注金額";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "備考２";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "仕入先";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "構成数";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "税区分";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "ﾒﾓ";
            this.spd1_Main.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.ColumnHeader.DefaultStyle.Locked = false;
            this.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21F;
            this.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21F;
            this.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Columns.Get(0).Label = "出荷";
            this.spd1_Main.Columns.Get(0).Locked = false;
            this.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(0).Width = 50F;
            this.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.Columns.Get(1).Label = "品名";
            this.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(1).Width = 140F;
            this.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(2).Width = 150F;
            this.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Label = "受注数量";
            this.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Columns.Get(3).Width = 95F;
            this.spd1_Main.Columns.Get(4).Label = "単位";
            this.spd1_Main.Columns.Get(4).Width = 45F;
            this.spd1_Main.Columns.Get(5).Label = "　";
            this.spd1_Main.Columns.Get(5).Width = 10F;
            this.spd1_Main.Columns.Get(6).Label = "受注単価";
            this.spd1_Main.Columns.Get(6).Width = 110F;
            this.spd1_Main.Columns.Get(7).Label = "受注金額";
            this.spd1_Main.Columns.Get(7).Width = 100F;
            this.spd1_Main.Columns.Get(8).Label = "備考２";
            this.spd1_Main.Columns.Get(8).Width = 274F;
            this.spd1_Main.Columns.Get(9).Label = "仕入先";
            this.spd1_Main.Columns.Get(9).Width = 150F;
            this.spd1_Main.Columns.Get(10).Label = "構成数";
            this.spd1_Main.Columns.Get(10).Width = 70F;
            this.spd1_Main.Columns.Get(12).Label = "ﾒﾓ";
            this.spd1_Main.Columns.Get(12).Width = 160F;
            this.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.DefaultStyle.Locked = false;
            this.spd1_Main.DefaultStyle.Parent = "DataAreaDefault";
            this.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.FilterBar.DefaultStyle.Locked = false;
            this.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            this.spd1_Main.FilterBarHeaderStyle.Locked = false;
            this.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.FrozenColumnCount = 2;
            this.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            this.spd1_Main.Protect = true;
            this.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2;
            this.spd1_Main.RowHeader.Columns.Default.Resizable = false;
            this.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.Columns.Get(0).Width = 36F;
            this.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            this.spd1_Main.RowHeader.DefaultStyle.Locked = false;
            this.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51)))));
            this.spd1_Main.SelectionForeColor = System.Drawing.Color.White;
            this.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single;
            this.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spd1_Main.SheetCornerStyle.Locked = false;
            this.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault";
            this.spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            // 
            // pnlBd_Total
            // 
            this.pnlBd_Total.BackColor = System.Drawing.Color.Transparent;
            this.pnlBd_Total.Controls.Add(this.lblOtherSum);
            this.pnlBd_Total.Controls.Add(this.lblOtherSum_Title);
            this.pnlBd_Total.Controls.Add(this.lblHanbaiSum);
            this.pnlBd_Total.Controls.Add(this.lblHanbaiSum_Title);
            this.pnlBd_Total.Controls.Add(this.lblRentalSum);
            this.pnlBd_Total.Controls.Add(this.lblRentalSum_Title);
            this.pnlBd_Total.Controls.Add(this.Label3);
            this.pnlBd_Total.Controls.Add(this.lblJurSum);
            this.pnlBd_Total.Controls.Add(this.lblJurSum_Title);
            this.pnlBd_Total.Controls.Add(this.lblZeiSum);
            this.pnlBd_Total.Controls.Add(this.lblGokeiKin);
            this.pnlBd_Total.Controls.Add(this.lblGokeiKin_Title);
            this.pnlBd_Total.Controls.Add(this.lblZeiSum_Title);
            this.pnlBd_Total.Controls.Add(this.lblInpKinSum);
            this.pnlBd_Total.Controls.Add(this.lblInpKinSum_Title);
            this.pnlBd_Total.Controls.Add(this.lblArariRitu);
            this.pnlBd_Total.Controls.Add(this.lblArariRitu_Title);
            this.pnlBd_Total.Controls.Add(this.lblArariGak);
            this.pnlBd_Total.Controls.Add(this.lblArariGak_Title);
            this.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlBd_Total.Location = new System.Drawing.Point(3, 108);
            this.pnlBd_Total.Name = "pnlBd_Total";
            this.pnlBd_Total.Size = new System.Drawing.Size(1106, 40);
            this.pnlBd_Total.TabIndex = 1;
            // 
            // lblOtherSum
            // 
            this.lblOtherSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblOtherSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblOtherSum.ForeColor = System.Drawing.Color.Black;
            this.lblOtherSum.Location = new System.Drawing.Point(220, 20);
            this.lblOtherSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblOtherSum.Name = "lblOtherSum";
            this.lblOtherSum.Size = new System.Drawing.Size(110, 19);
            this.lblOtherSum.TabIndex = 28;
            this.lblOtherSum.Text = "999,999,999";
            this.lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblOtherSum_Title
            // 
            this.lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblOtherSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblOtherSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblOtherSum_Title.Location = new System.Drawing.Point(220, 1);
            this.lblOtherSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblOtherSum_Title.Name = "lblOtherSum_Title";
            this.lblOtherSum_Title.Size = new System.Drawing.Size(110, 19);
            this.lblOtherSum_Title.TabIndex = 27;
            this.lblOtherSum_Title.Text = "その他計";
            this.lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHanbaiSum
            // 
            this.lblHanbaiSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblHanbaiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblHanbaiSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblHanbaiSum.ForeColor = System.Drawing.Color.Black;
            this.lblHanbaiSum.Location = new System.Drawing.Point(110, 20);
            this.lblHanbaiSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblHanbaiSum.Name = "lblHanbaiSum";
            this.lblHanbaiSum.Size = new System.Drawing.Size(110, 19);
            this.lblHanbaiSum.TabIndex = 26;
            this.lblHanbaiSum.Text = "999,999,999";
            this.lblHanbaiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblHanbaiSum_Title
            // 
            this.lblHanbaiSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblHanbaiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblHanbaiSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblHanbaiSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblHanbaiSum_Title.Location = new System.Drawing.Point(110, 1);
            this.lblHanbaiSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblHanbaiSum_Title.Name = "lblHanbaiSum_Title";
            this.lblHanbaiSum_Title.Size = new System.Drawing.Size(110, 19);
            this.lblHanbaiSum_Title.TabIndex = 25;
            this.lblHanbaiSum_Title.Text = "販売計";
            this.lblHanbaiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblRentalSum
            // 
            this.lblRentalSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRentalSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRentalSum.ForeColor = System.Drawing.Color.Black;
            this.lblRentalSum.Location = new System.Drawing.Point(0, 20);
            this.lblRentalSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblRentalSum.Name = "lblRentalSum";
            this.lblRentalSum.Size = new System.Drawing.Size(110, 19);
            this.lblRentalSum.TabIndex = 24;
            this.lblRentalSum.Text = "999,999,999";
            this.lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblRentalSum_Title
            // 
            this.lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRentalSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRentalSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblRentalSum_Title.Location = new System.Drawing.Point(0, 1);
            this.lblRentalSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblRentalSum_Title.Name = "lblRentalSum_Title";
            this.lblRentalSum_Title.Size = new System.Drawing.Size(110, 19);
            this.lblRentalSum_Title.TabIndex = 23;
            this.lblRentalSum_Title.Text = "レンタル計";
            this.lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label3
            // 
            this.Label3.BackColor = System.Drawing.Color.Transparent;
            this.Label3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Label3.ForeColor = System.Drawing.Color.Black;
            this.Label3.Location = new System.Drawing.Point(944, 20);
            this.Label3.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(25, 19);
            this.Label3.TabIndex = 21;
            this.Label3.Text = "Kg";
            this.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblJurSum
            // 
            this.lblJurSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblJurSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblJurSum.ForeColor = System.Drawing.Color.Black;
            this.lblJurSum.Location = new System.Drawing.Point(864, 20);
            this.lblJurSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblJurSum.Name = "lblJurSum";
            this.lblJurSum.Size = new System.Drawing.Size(80, 19);
            this.lblJurSum.TabIndex = 20;
            this.lblJurSum.Text = "99,999.99";
            this.lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblJurSum_Title
            // 
            this.lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblJurSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblJurSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblJurSum_Title.Location = new System.Drawing.Point(864, 1);
            this.lblJurSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblJurSum_Title.Name = "lblJurSum_Title";
            this.lblJurSum_Title.Size = new System.Drawing.Size(80, 19);
            this.lblJurSum_Title.TabIndex = 19;
            this.lblJurSum_Title.Text = "総重量";
            this.lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiSum
            // 
            this.lblZeiSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblZeiSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblZeiSum.ForeColor = System.Drawing.Color.Black;
            this.lblZeiSum.Location = new System.Drawing.Point(629, 20);
            this.lblZeiSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblZeiSum.Name = "lblZeiSum";
            this.lblZeiSum.Size = new System.Drawing.Size(110, 19);
            this.lblZeiSum.TabIndex = 16;
            this.lblZeiSum.Text = "99,999,999";
            this.lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblGokeiKin
            // 
            this.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblGokeiKin.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGokeiKin.ForeColor = System.Drawing.Color.Black;
            this.lblGokeiKin.Location = new System.Drawing.Point(739, 20);
            this.lblGokeiKin.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblGokeiKin.Name = "lblGokeiKin";
            this.lblGokeiKin.Size = new System.Drawing.Size(110, 19);
            this.lblGokeiKin.TabIndex = 15;
            this.lblGokeiKin.Text = "999,999,999";
            this.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblGokeiKin_Title
            // 
            this.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblGokeiKin_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black;
            this.lblGokeiKin_Title.Location = new System.Drawing.Point(739, 1);
            this.lblGokeiKin_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblGokeiKin_Title.Name = "lblGokeiKin_Title";
            this.lblGokeiKin_Title.Size = new System.Drawing.Size(110, 19);
            this.lblGokeiKin_Title.TabIndex = 14;
            this.lblGokeiKin_Title.Text = "合計金額";
            this.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblZeiSum_Title
            // 
            this.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblZeiSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblZeiSum_Title.Location = new System.Drawing.Point(629, 1);
            this.lblZeiSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblZeiSum_Title.Name = "lblZeiSum_Title";
            this.lblZeiSum_Title.Size = new System.Drawing.Size(110, 19);
            this.lblZeiSum_Title.TabIndex = 12;
            this.lblZeiSum_Title.Text = "外税計";
            this.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpKinSum
            // 
            this.lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblInpKinSum.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblInpKinSum.ForeColor = System.Drawing.Color.Black;
            this.lblInpKinSum.Location = new System.Drawing.Point(519, 20);
            this.lblInpKinSum.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblInpKinSum.Name = "lblInpKinSum";
            this.lblInpKinSum.Size = new System.Drawing.Size(110, 19);
            this.lblInpKinSum.TabIndex = 11;
            this.lblInpKinSum.Text = "999,999,999";
            this.lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblInpKinSum_Title
            // 
            this.lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblInpKinSum_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black;
            this.lblInpKinSum_Title.Location = new System.Drawing.Point(519, 1);
            this.lblInpKinSum_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblInpKinSum_Title.Name = "lblInpKinSum_Title";
            this.lblInpKinSum_Title.Size = new System.Drawing.Size(110, 19);
            this.lblInpKinSum_Title.TabIndex = 10;
            this.lblInpKinSum_Title.Text = "金額計";
            this.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariRitu
            // 
            this.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblArariRitu.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblArariRitu.ForeColor = System.Drawing.Color.Black;
            this.lblArariRitu.Location = new System.Drawing.Point(449, 20);
            this.lblArariRitu.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblArariRitu.Name = "lblArariRitu";
            this.lblArariRitu.Size = new System.Drawing.Size(40, 19);
            this.lblArariRitu.TabIndex = 9;
            this.lblArariRitu.Text = "999%";
            this.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariRitu_Title
            // 
            this.lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblArariRitu_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblArariRitu_Title.ForeColor = System.Drawing.Color.Black;
            this.lblArariRitu_Title.Location = new System.Drawing.Point(449, 1);
            this.lblArariRitu_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblArariRitu_Title.Name = "lblArariRitu_Title";
            this.lblArariRitu_Title.Size = new System.Drawing.Size(40, 19);
            this.lblArariRitu_Title.TabIndex = 8;
            this.lblArariRitu_Title.Text = "率";
            this.lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblArariGak
            // 
            this.lblArariGak.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(219)))), ((int)(((byte)(255)))), ((int)(((byte)(150)))));
            this.lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblArariGak.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblArariGak.ForeColor = System.Drawing.Color.Black;
            this.lblArariGak.Location = new System.Drawing.Point(339, 20);
            this.lblArariGak.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblArariGak.Name = "lblArariGak";
            this.lblArariGak.Size = new System.Drawing.Size(110, 19);
            this.lblArariGak.TabIndex = 7;
            this.lblArariGak.Text = "999,999,999";
            this.lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblArariGak_Title
            // 
            this.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblArariGak_Title.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblArariGak_Title.ForeColor = System.Drawing.Color.Black;
            this.lblArariGak_Title.Location = new System.Drawing.Point(339, 1);
            this.lblArariGak_Title.Margin = new System.Windows.Forms.Padding(0, 1, 0, 0);
            this.lblArariGak_Title.Name = "lblArariGak_Title";
            this.lblArariGak_Title.Size = new System.Drawing.Size(110, 19);
            this.lblArariGak_Title.TabIndex = 6;
            this.lblArariGak_Title.Text = "粗利";
            this.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlRireki
            // 
            this.pnlRireki.Controls.Add(this.btnMoveLast);
            this.pnlRireki.Controls.Add(this.btnMoveNext);
            this.pnlRireki.Controls.Add(this.lblLogFl);
            this.pnlRireki.Controls.Add(this.lblMntYmd);
            this.pnlRireki.Controls.Add(this.lblInpManRm);
            this.pnlRireki.Controls.Add(this.Label1);
            this.pnlRireki.Controls.Add(this.lblRirekiCnt);
            this.pnlRireki.Controls.Add(this.Label2);
            this.pnlRireki.Controls.Add(this.lblRirekiPos);
            this.pnlRireki.Controls.Add(this.btnMovePrevious);
            this.pnlRireki.Controls.Add(this.btnMoveFirst);
            this.pnlRireki.Location = new System.Drawing.Point(244, 0);
            this.pnlRireki.Name = "pnlRireki";
            this.pnlRireki.Size = new System.Drawing.Size(394, 42);
            this.pnlRireki.TabIndex = 0;
            // 
            // btnMoveLast
            // 
            this.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnMoveLast.Font = new System.Drawing.Font("ＭＳ ゴシック", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveLast.ForeColor = System.Drawing.Color.White;
            this.btnMoveLast.Location = new System.Drawing.Point(350, 3);
            this.btnMoveLast.Name = "btnMoveLast";
            this.btnMoveLast.Size = new System.Drawing.Size(37, 35);
            this.btnMoveLast.TabIndex = 18;
            this.btnMoveLast.Text = ">|";
            this.btnMoveLast.UseVisualStyleBackColor = false;
            // 
            // btnMoveNext
            // 
            this.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnMoveNext.Font = new System.Drawing.Font("ＭＳ ゴシック", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveNext.ForeColor = System.Drawing.Color.White;
            this.btnMoveNext.Location = new System.Drawing.Point(312, 3);
            this.btnMoveNext.Name = "btnMoveNext";
            this.btnMoveNext.Size = new System.Drawing.Size(37, 35);
            this.btnMoveNext.TabIndex = 17;
            this.btnMoveNext.Text = ">";
            this.btnMoveNext.UseVisualStyleBackColor = false;
            // 
            // lblLogFl
            // 
            this.lblLogFl.BackColor = System.Drawing.Color.White;
            this.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblLogFl.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblLogFl.ForeColor = System.Drawing.Color.Black;
            this.lblLogFl.Location = new System.Drawing.Point(250, 21);
            this.lblLogFl.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblLogFl.Name = "lblLogFl";
            this.lblLogFl.Size = new System.Drawing.Size(57, 19);
            this.lblLogFl.TabIndex = 16;
            this.lblLogFl.Text = "ＫＫＫ";
            this.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMntYmd
            // 
            this.lblMntYmd.BackColor = System.Drawing.Color.White;
            this.lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblMntYmd.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntYmd.ForeColor = System.Drawing.Color.Black;
            this.lblMntYmd.Location = new System.Drawing.Point(89, 21);
            this.lblMntYmd.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblMntYmd.Name = "lblMntYmd";
            this.lblMntYmd.Size = new System.Drawing.Size(148, 19);
            this.lblMntYmd.TabIndex = 15;
            this.lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS";
            this.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpManRm
            // 
            this.lblInpManRm.BackColor = System.Drawing.Color.White;
            this.lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblInpManRm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblInpManRm.ForeColor = System.Drawing.Color.Black;
            this.lblInpManRm.Location = new System.Drawing.Point(227, 1);
            this.lblInpManRm.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblInpManRm.Name = "lblInpManRm";
            this.lblInpManRm.Size = new System.Drawing.Size(80, 19);
            this.lblInpManRm.TabIndex = 14;
            this.lblInpManRm.Text = "ＫＫＫＫＱ";
            this.lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // Label1
            // 
            this.Label1.ForeColor = System.Drawing.Color.Black;
            this.Label1.Location = new System.Drawing.Point(189, 1);
            this.Label1.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(36, 19);
            this.Label1.TabIndex = 13;
            this.Label1.Text = "件中";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiCnt
            // 
            this.lblRirekiCnt.BackColor = System.Drawing.Color.White;
            this.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRirekiCnt.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRirekiCnt.ForeColor = System.Drawing.Color.Black;
            this.lblRirekiCnt.Location = new System.Drawing.Point(157, 1);
            this.lblRirekiCnt.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblRirekiCnt.Name = "lblRirekiCnt";
            this.lblRirekiCnt.Size = new System.Drawing.Size(32, 19);
            this.lblRirekiCnt.TabIndex = 12;
            this.lblRirekiCnt.Text = "999";
            this.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Label2
            // 
            this.Label2.ForeColor = System.Drawing.Color.Black;
            this.Label2.Location = new System.Drawing.Point(121, 1);
            this.Label2.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(36, 19);
            this.Label2.TabIndex = 11;
            this.Label2.Text = "件目";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblRirekiPos
            // 
            this.lblRirekiPos.BackColor = System.Drawing.Color.White;
            this.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.lblRirekiPos.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblRirekiPos.ForeColor = System.Drawing.Color.Black;
            this.lblRirekiPos.Location = new System.Drawing.Point(89, 1);
            this.lblRirekiPos.Margin = new System.Windows.Forms.Padding(0, 0, 0, 1);
            this.lblRirekiPos.Name = "lblRirekiPos";
            this.lblRirekiPos.Size = new System.Drawing.Size(32, 19);
            this.lblRirekiPos.TabIndex = 10;
            this.lblRirekiPos.Text = "999";
            this.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // btnMovePrevious
            // 
            this.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnMovePrevious.Font = new System.Drawing.Font("ＭＳ ゴシック", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMovePrevious.ForeColor = System.Drawing.Color.White;
            this.btnMovePrevious.Location = new System.Drawing.Point(46, 3);
            this.btnMovePrevious.Name = "btnMovePrevious";
            this.btnMovePrevious.Size = new System.Drawing.Size(37, 35);
            this.btnMovePrevious.TabIndex = 6;
            this.btnMovePrevious.Text = "<";
            this.btnMovePrevious.UseVisualStyleBackColor = false;
            // 
            // btnMoveFirst
            // 
            this.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(51)))), ((int)(((byte)(153)))), ((int)(((byte)(153)))));
            this.btnMoveFirst.Font = new System.Drawing.Font("ＭＳ ゴシック", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.btnMoveFirst.ForeColor = System.Drawing.Color.White;
            this.btnMoveFirst.Location = new System.Drawing.Point(8, 3);
            this.btnMoveFirst.Name = "btnMoveFirst";
            this.btnMoveFirst.Size = new System.Drawing.Size(37, 35);
            this.btnMoveFirst.TabIndex = 5;
            this.btnMoveFirst.Text = "|<";
            this.btnMoveFirst.UseVisualStyleBackColor = false;
            // 
            // lblMntPgId
            // 
            this.lblMntPgId.AutoSize = true;
            this.lblMntPgId.BackColor = System.Drawing.Color.Transparent;
            this.lblMntPgId.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntPgId.ForeColor = System.Drawing.Color.DimGray;
            this.lblMntPgId.Location = new System.Drawing.Point(1082, 4);
            this.lblMntPgId.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMntPgId.Name = "lblMntPgId";
            this.lblMntPgId.Size = new System.Drawing.Size(63, 13);
            this.lblMntPgId.TabIndex = 59;
            this.lblMntPgId.Text = "更新PGID";
            this.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblMntPcNm
            // 
            this.lblMntPcNm.AutoSize = true;
            this.lblMntPcNm.BackColor = System.Drawing.Color.Transparent;
            this.lblMntPcNm.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray;
            this.lblMntPcNm.Location = new System.Drawing.Point(1082, 21);
            this.lblMntPcNm.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.lblMntPcNm.Name = "lblMntPcNm";
            this.lblMntPcNm.Size = new System.Drawing.Size(63, 13);
            this.lblMntPcNm.TabIndex = 60;
            this.lblMntPcNm.Text = "更新PC名";
            this.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlHdLine_9
            // 
            this.pnlHdLine_9.Controls.Add(this.lblFilePath);
            this.pnlHdLine_9.Controls.Add(this.Label7);
            this.pnlHdLine_9.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlHdLine_9.Location = new System.Drawing.Point(0, 210);
            this.pnlHdLine_9.Name = "pnlHdLine_9";
            this.pnlHdLine_9.Size = new System.Drawing.Size(1089, 21);
            this.pnlHdLine_9.TabIndex = 103;
            // 
            // lblFilePath
            // 
            this.lblFilePath.AutoSize = true;
            this.lblFilePath.Location = new System.Drawing.Point(93, 4);
            this.lblFilePath.Name = "lblFilePath";
            this.lblFilePath.Size = new System.Drawing.Size(77, 13);
            this.lblFilePath.TabIndex = 17;
            this.lblFilePath.Text = "LinkLabel1";
            // 
            // Label7
            // 
            this.Label7.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.Label7.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Label7.ForeColor = System.Drawing.Color.Black;
            this.Label7.Location = new System.Drawing.Point(0, 1);
            this.Label7.Margin = new System.Windows.Forms.Padding(0, 1, 0, 1);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(90, 19);
            this.Label7.TabIndex = 0;
            this.Label7.Text = "ファイル";
            this.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Label7.UseMnemonic = false;
            // 
            // FRM_DR06_001
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.ClientSize = new System.Drawing.Size(1114, 563);
            this.Controls.Add(this.pnlSetumei);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(500, 560);
            this.Name = "FRM_DR06_001";
            this.Text = "受注更新履歴照会";
            this.Controls.SetChildIndex(this.pnlTitle, 0);
            this.Controls.SetChildIndex(this.pnlFoot, 0);
            this.Controls.SetChildIndex(this.pnlSetumei, 0);
            this.Controls.SetChildIndex(this.pnl1, 0);
            this.pnlFoot.ResumeLayout(false);
            this.pnlFoot.PerformLayout();
            this.pnlTitle.ResumeLayout(false);
            this.pnlTitle.PerformLayout();
            this.pnl1.ResumeLayout(false);
            this.grpKey.ResumeLayout(false);
            this.pnlKey.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.txtJyuNo)).EndInit();
            this.grpHd.ResumeLayout(false);
            this.pnlHd.ResumeLayout(false);
            this.pnlHdLine_8.ResumeLayout(false);
            this.pnlHdLine_8.PerformLayout();
            this.pnlHdLine_7.ResumeLayout(false);
            this.pnlHdLine_6.ResumeLayout(false);
            this.pnlHdLine_5.ResumeLayout(false);
            this.pnlHdLine_4.ResumeLayout(false);
            this.pnlHdLine_3.ResumeLayout(false);
            this.pnlHdLine_2.ResumeLayout(false);
            this.pnlGenkakeFl.ResumeLayout(false);
            this.pnlGenkakeFl.PerformLayout();
            this.pnlHdLine_1.ResumeLayout(false);
            this.pnlHdLine_1.PerformLayout();
            this.pnlSetumei.ResumeLayout(false);
            this.grpBd.ResumeLayout(false);
            this.pnlBd_Spd.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.spd1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.spd1_Main)).EndInit();
            this.pnlBd_Total.ResumeLayout(false);
            this.pnlRireki.ResumeLayout(false);
            this.pnlHdLine_9.ResumeLayout(false);
            this.pnlHdLine_9.PerformLayout();
            this.ResumeLayout(false);

	}
        #endregion
        private System.ComponentModel.IContainer components;
        private MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        private System.Windows.Forms.GroupBox grpKey;
        private System.Windows.Forms.Panel pnlKey;
        private System.Windows.Forms.Label Label4;
        private System.Windows.Forms.Label lblSimeType;
        private System.Windows.Forms.Label lblTokskNm2;
        private System.Windows.Forms.Label lblTokskNm1;
        private System.Windows.Forms.Label lblTokskCd;
        private System.Windows.Forms.Label lblZeiKbn;
        private System.Windows.Forms.Label lblZeiKbn_Title;
        private System.Windows.Forms.Label lblToksk_Title;
        private MiteRio.Ctl_GcColorText txtJyuNo;
        private GrapeCity.Win.Editors.DropDownButton DropDownButton1;
        private System.Windows.Forms.Label lblMiNo_Title;
        private System.Windows.Forms.Label lblDenNo_Title;
        private System.Windows.Forms.Label lblMitNo;
        private System.Windows.Forms.GroupBox grpHd;
        private System.Windows.Forms.Panel pnlHd;
        private System.Windows.Forms.Panel pnlHdLine_8;
        private System.Windows.Forms.Label lblMemo;
        private System.Windows.Forms.Button btnMemo;
        private System.Windows.Forms.Label lblTekiNm2;
        private System.Windows.Forms.Label lblTekiNm1;
        private System.Windows.Forms.Label lblTekiCd;
        private System.Windows.Forms.Label lblTekiyou_Title;
        private System.Windows.Forms.Panel pnlHdLine_7;
        private System.Windows.Forms.Label lblMokuteki;
        private System.Windows.Forms.Label lblSiharai;
        private System.Windows.Forms.Label lblSiharai_Title;
        private System.Windows.Forms.Label lblTorihikiHou;
        private System.Windows.Forms.Label lblMokuteki_Title;
        private System.Windows.Forms.Label lblTorihikiHou_Title;
        private System.Windows.Forms.Panel pnlHdLine_6;
        private System.Windows.Forms.Label lblKenmei;
        private System.Windows.Forms.Label lblTokskTno;
        private System.Windows.Forms.Label lblTikuCd;
        private System.Windows.Forms.Label lblKenmei_Title;
        private System.Windows.Forms.Label lblTokskTno_Title;
        private System.Windows.Forms.Label lblTikuNm;
        private System.Windows.Forms.Label lblTiku_Title;
        private System.Windows.Forms.Panel pnlHdLine_5;
        private System.Windows.Forms.Label lblAdr2;
        private System.Windows.Forms.Label lblAdr1;
        private System.Windows.Forms.Label lblPostNo;
        private System.Windows.Forms.Label lblAdr_Title;
        private System.Windows.Forms.Panel pnlHdLine_4;
        private System.Windows.Forms.Label lblNounyuNm2;
        private System.Windows.Forms.Label lblTelNo;
        private System.Windows.Forms.Label lblTelNo_Title;
        private System.Windows.Forms.Label lblNounyuNm1;
        private System.Windows.Forms.Label lblNounyuCd;
        private System.Windows.Forms.Label lblNounyu_Title;
        private System.Windows.Forms.Panel pnlHdLine_3;
        private System.Windows.Forms.Label lblGotantou;
        private System.Windows.Forms.Label lblTanCd;
        private System.Windows.Forms.Label lblGotantou_Sama;
        private System.Windows.Forms.Label lblGotantou_Title;
        private System.Windows.Forms.Label lblJigyouRm;
        private System.Windows.Forms.Label lblJigyou_Title;
        private System.Windows.Forms.Label lblTanRm;
        private System.Windows.Forms.Label lblTanto_Title;
        private System.Windows.Forms.Panel pnlHdLine_2;
        private System.Windows.Forms.Label lblGenkakeFl_Title;
        private System.Windows.Forms.Panel pnlGenkakeFl;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Mae;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Cash;
        private MiteRio.Ctl_ColorRadio radGenkakeFl_Kake;
        private System.Windows.Forms.Label lblSiyoNittei_Title;
        private System.Windows.Forms.Label lblSiyoNittei;
        private System.Windows.Forms.Label lblKikan;
        private System.Windows.Forms.Label lblKikan_Title;
        private System.Windows.Forms.Panel pnlHdLine_1;
        private System.Windows.Forms.Label lblImport;
        private System.Windows.Forms.Label lblKikanEndYmd_Title;
        private System.Windows.Forms.Label lblKikanEndYmd;
        private System.Windows.Forms.Label lblHaitKbn;
        private System.Windows.Forms.Label lblHaitTime;
        private System.Windows.Forms.Label lblHaitJoken;
        private System.Windows.Forms.Label Label6;
        private System.Windows.Forms.Label Label5;
        private System.Windows.Forms.Label lblHenkJoken;
        private System.Windows.Forms.Label lblHenkKbn;
        private System.Windows.Forms.Label lblHenkTime;
        private System.Windows.Forms.Label lblEndYmd;
        private System.Windows.Forms.Label lblHaitYmd;
        private System.Windows.Forms.Label lblEndYmd_Title;
        private System.Windows.Forms.Label lblHaitYmd_Title;
        private System.Windows.Forms.Label lblStartYmd_Title;
        private System.Windows.Forms.Label lblStartYmd;
        private System.Windows.Forms.Label lblDenYmd;
        private System.Windows.Forms.Label lblJyuYmd_Title;
        private System.Windows.Forms.Label lblNotice;
        private System.Windows.Forms.Panel pnlSetumei;
        private System.Windows.Forms.Label lblSetumei;
        private System.Windows.Forms.GroupBox grpBd;
        private System.Windows.Forms.Panel pnlBd_Spd;
        private FarPoint.Win.Spread.FpSpread spd1;
        private FarPoint.Win.Spread.SheetView spd1_Main;
        private System.Windows.Forms.Panel pnlBd_Total;
        private System.Windows.Forms.Label lblOtherSum;
        private System.Windows.Forms.Label lblOtherSum_Title;
        private System.Windows.Forms.Label lblHanbaiSum;
        private System.Windows.Forms.Label lblHanbaiSum_Title;
        private System.Windows.Forms.Label lblRentalSum;
        private System.Windows.Forms.Label lblRentalSum_Title;
        private System.Windows.Forms.Label Label3;
        private System.Windows.Forms.Label lblJurSum;
        private System.Windows.Forms.Label lblJurSum_Title;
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
        private System.Windows.Forms.Panel pnlHdLine_9;
        private System.Windows.Forms.LinkLabel lblFilePath;
        private System.Windows.Forms.Label Label7;
}
}
