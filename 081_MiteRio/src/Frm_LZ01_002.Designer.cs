namespace MiteRio
{
    public partial class FRM_LZ01_002 : System.Windows.Forms.Form
    {
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType1 = new FarPoint.Win.Spread.CellType.TextCellType();
            FarPoint.Win.Spread.CellType.TextCellType TextCellType2 = new FarPoint.Win.Spread.CellType.TextCellType();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_LZ01_002));
            this.Label2 = new System.Windows.Forms.Label();
            this.Panel1 = new System.Windows.Forms.Panel();
            this.cboJoken = new Ctl_GcColorCombo(components);
            this.btnHozonSakujo = new System.Windows.Forms.Button();
            this.btnHozonUwagaki = new System.Windows.Forms.Button();
            this.btnHozonNamae = new System.Windows.Forms.Button();
            this.chkKaiPage = new Ctl_ColorCheck();
            this.cboKey3 = new Ctl_GcColorCombo(components);
            this.cboKey2 = new Ctl_GcColorCombo(components);
            this.cboKey1 = new Ctl_GcColorCombo(components);
            this.tab1 = new System.Windows.Forms.TabControl();
            this.TabPage4 = new System.Windows.Forms.TabPage();
            this.lblSyukeiType = new System.Windows.Forms.Label();
            this.chkSouGokeiOn = new Ctl_ColorCheck();
            this.Label52 = new System.Windows.Forms.Label();
            this.lblLineCount = new System.Windows.Forms.Label();
            this.Label50 = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label17 = new System.Windows.Forms.Label();
            this.Label13 = new System.Windows.Forms.Label();
            this.Label5 = new System.Windows.Forms.Label();
            this.chkGokeiOn3 = new Ctl_ColorCheck();
            this.chkGokeiOn2 = new Ctl_ColorCheck();
            this.chkGokeiOn1 = new Ctl_ColorCheck();
            this.TabPage5 = new System.Windows.Forms.TabPage();
            this.Panel2 = new System.Windows.Forms.Panel();
            this.pnlKoumokuGoukei = new System.Windows.Forms.Panel();
            this.lblKoumokuGoukei = new System.Windows.Forms.Label();
            this.Label49 = new System.Windows.Forms.Label();
            this.spdOutputItem = new FarPoint.Win.Spread.FpSpread();
            this.spdOutputItem_Sheet1 = new FarPoint.Win.Spread.SheetView();
            this.spdOutputItem_Sheet2 = new FarPoint.Win.Spread.SheetView();
            this.btnMoveLeft = new System.Windows.Forms.Button();
            this.btnDelColumn = new System.Windows.Forms.Button();
            this.btnAddColumn = new System.Windows.Forms.Button();
            this.btnMoveRight = new System.Windows.Forms.Button();
            this.btnSelectOutput = new System.Windows.Forms.Button();
            this.TabPage1 = new System.Windows.Forms.TabPage();
            this.pnlTab1 = new System.Windows.Forms.Panel();
            this.txtChgYmdTo = new Ctl_GcColorDate(components);
            this.txtChgYmdFr = new Ctl_GcColorDate(components);
            this.Label60 = new System.Windows.Forms.Label();
            this.Label61 = new System.Windows.Forms.Label();
            this.Label7 = new System.Windows.Forms.Label();
            this.cboSyoriKbn = new Ctl_GcColorCombo(components);
            this.txtNyuSoukoCd = new Ctl_GcCdBox(components);
            this.lblNyuSoukoRm = new System.Windows.Forms.Label();
            this.txtSyuSoukoCd = new Ctl_GcCdBox(components);
            this.lblSyuSoukoRm = new System.Windows.Forms.Label();
            this.Label10 = new System.Windows.Forms.Label();
            this.Label3 = new System.Windows.Forms.Label();
            this.Label12 = new System.Windows.Forms.Label();
            this.txtJyuNoFr = new Ctl_GcColorText(components);
            this.DropDownButton2 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtJyuNoTo = new Ctl_GcColorText(components);
            this.DropDownButton1 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtDenNoFr = new Ctl_GcColorText(components);
            this.DropDownButton11 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtDenNoTo = new Ctl_GcColorText(components);
            this.DropDownButton12 = new GrapeCity.Win.Editors.DropDownButton();
            this.Label8 = new System.Windows.Forms.Label();
            this.Label6 = new System.Windows.Forms.Label();
            this.Label15 = new System.Windows.Forms.Label();
            this.Label16 = new System.Windows.Forms.Label();
            this.lblInpmanRm = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.txtInpman = new Ctl_GcCdBox(components);
            this.lblNounyuTitle = new System.Windows.Forms.Label();
            this.lblTekiyouHukumu = new System.Windows.Forms.Label();
            this.txtTekiyou = new Ctl_GcColorText(components);
            this.lblGotantouTitle = new System.Windows.Forms.Label();
            this.lblTikuTitle = new System.Windows.Forms.Label();
            this.lblTekiyouTitle = new System.Windows.Forms.Label();
            this.Label14 = new System.Windows.Forms.Label();
            this.Label70 = new System.Windows.Forms.Label();
            this.lblTanRm = new System.Windows.Forms.Label();
            this.cboJigyou = new Ctl_GcColorCombo(components);
            this.lblBukaRm = new System.Windows.Forms.Label();
            this.txtBukaCd = new Ctl_GcCdBox(components);
            this.txtTanCd = new Ctl_GcCdBox(components);
            this.lblJyuNoTitle = new System.Windows.Forms.Label();
            this.TabPage2 = new System.Windows.Forms.TabPage();
            this.pnlTab2 = new System.Windows.Forms.Panel();
            this.Label23 = new System.Windows.Forms.Label();
            this.txtKinTo = new Ctl_GcColorNum(components);
            this.DropDownButton10 = new GrapeCity.Win.Editors.DropDownButton();
            this.cboDenkuRm = new Ctl_GcColorCombo(components);
            this.txtTankaTo = new Ctl_GcColorNum(components);
            this.DropDownButton9 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtHinCdFr = new Ctl_GcCdBox(components);
            this.lblHinRmFr = new System.Windows.Forms.Label();
            this.txtSurTo = new Ctl_GcColorNum(components);
            this.DropDownButton8 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtHinCdTo = new Ctl_GcCdBox(components);
            this.lblHinRmTo = new System.Windows.Forms.Label();
            this.pnlMark = new System.Windows.Forms.Panel();
            this.radMarkAll = new Ctl_ColorRadio();
            this.radMarkNasi = new Ctl_ColorRadio();
            this.radMarkAri = new Ctl_ColorRadio();
            this.txtHinmei = new Ctl_GcColorText(components);
            this.Label55 = new System.Windows.Forms.Label();
            this.txtKikaku = new Ctl_GcColorText(components);
            this.Label57 = new System.Windows.Forms.Label();
            this.Label33 = new System.Windows.Forms.Label();
            this.Label79 = new System.Windows.Forms.Label();
            this.txtSurFr = new Ctl_GcColorNum(components);
            this.DropDownButton3 = new GrapeCity.Win.Editors.DropDownButton();
            this.Label78 = new System.Windows.Forms.Label();
            this.txtTankaFr = new Ctl_GcColorNum(components);
            this.DropDownButton4 = new GrapeCity.Win.Editors.DropDownButton();
            this.txtKinFr = new Ctl_GcColorNum(components);
            this.DropDownButton5 = new GrapeCity.Win.Editors.DropDownButton();
            this.Label73 = new System.Windows.Forms.Label();
            this.txtBikou = new Ctl_GcColorText(components);
            this.Label56 = new System.Windows.Forms.Label();
            this.Label24 = new System.Windows.Forms.Label();
            this.Label25 = new System.Windows.Forms.Label();
            this.Label28 = new System.Windows.Forms.Label();
            this.Label36 = new System.Windows.Forms.Label();
            this.Label29 = new System.Windows.Forms.Label();
            this.Label34 = new System.Windows.Forms.Label();
            this.Label82 = new System.Windows.Forms.Label();
            this.lblHinNm2Title = new System.Windows.Forms.Label();
            this.TabPage3 = new System.Windows.Forms.TabPage();
            this.pnlTab3 = new System.Windows.Forms.Panel();
            this.lblHinBnrNm3 = new System.Windows.Forms.Label();
            this.txtHinBnrCd3 = new Ctl_GcCdBox(components);
            this.txtHinBnrCd1 = new Ctl_GcCdBox(components);
            this.txtHinBnrCd2 = new Ctl_GcCdBox(components);
            this.lblHinBnrNm2 = new System.Windows.Forms.Label();
            this.lblHinBnrNm1 = new System.Windows.Forms.Label();
            this.Label75 = new System.Windows.Forms.Label();
            this.txtHinKbn1 = new Ctl_GcColorText(components);
            this.txtHinKbn2 = new Ctl_GcColorText(components);
            this.lblHinKbnNm5 = new System.Windows.Forms.Label();
            this.txtHinKbn3 = new Ctl_GcColorText(components);
            this.lblHinKbnNm4 = new System.Windows.Forms.Label();
            this.txtHinKbn4 = new Ctl_GcColorText(components);
            this.lblHinKbnNm3 = new System.Windows.Forms.Label();
            this.txtHinKbn5 = new Ctl_GcColorText(components);
            this.lblHinKbnNm2 = new System.Windows.Forms.Label();
            this.lblHinKbnNm1 = new System.Windows.Forms.Label();
            this.Label42 = new System.Windows.Forms.Label();
            this.Label41 = new System.Windows.Forms.Label();
            this.TabPage6 = new System.Windows.Forms.TabPage();
            this.pnl6 = new System.Windows.Forms.Panel();
            this.txtDesignSheetNm = new Ctl_GcColorText(components);
            this.btnShowDesignXls = new System.Windows.Forms.Button();
            this.Label51 = new System.Windows.Forms.Label();
            this.Label46 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOk = new System.Windows.Forms.Button();
            this.Label21 = new System.Windows.Forms.Label();
            this.GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(components);
            this.cboPrinter = new Ctl_GcColorCombo(components);
            this.ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(components);
            this.menuItemToLeft = new System.Windows.Forms.ToolStripMenuItem();
            this.menuItemToRight = new System.Windows.Forms.ToolStripMenuItem();
            this.menuItemChange = new System.Windows.Forms.ToolStripMenuItem();
            this.Panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.cboJoken).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey1).BeginInit();
            this.tab1.SuspendLayout();
            this.TabPage4.SuspendLayout();
            this.TabPage5.SuspendLayout();
            this.Panel2.SuspendLayout();
            this.pnlKoumokuGoukei.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem_Sheet1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem_Sheet2).BeginInit();
            this.TabPage1.SuspendLayout();
            this.pnlTab1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtChgYmdTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtChgYmdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboSyoriKbn).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtNyuSoukoCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSyuSoukoCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtJyuNoFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtJyuNoTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDenNoFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDenNoTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtInpman).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTekiyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtBukaCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTanCd).BeginInit();
            this.TabPage2.SuspendLayout();
            this.pnlTab2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtKinTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboDenkuRm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTankaTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinCdFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSurTo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinCdTo).BeginInit();
            this.pnlMark.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtHinmei).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKikaku).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSurFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTankaFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKinFr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtBikou).BeginInit();
            this.TabPage3.SuspendLayout();
            this.pnlTab3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn5).BeginInit();
            this.TabPage6.SuspendLayout();
            this.pnl6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtDesignSheetNm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.cboPrinter).BeginInit();
            this.ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // Label2
            // 
            this.Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label2.Location = new System.Drawing.Point(12, 10);
            this.Label2.Name = "Label2";
            this.Label2.Size = new System.Drawing.Size(77, 19);
            this.Label2.TabIndex = 0;
            this.Label2.Text = "帳票種類";
            this.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Panel1
            // 
            this.Panel1.Controls.Add(this.cboJoken);
            this.Panel1.Controls.Add(this.btnHozonSakujo);
            this.Panel1.Controls.Add(this.btnHozonUwagaki);
            this.Panel1.Controls.Add(this.btnHozonNamae);
            this.Panel1.Controls.Add(this.Label2);
            this.Panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.Panel1.Location = new System.Drawing.Point(0, 0);
            this.Panel1.Name = "Panel1";
            this.Panel1.Size = new System.Drawing.Size(744, 43);
            this.Panel1.TabIndex = 0;
            // 
            // cboJoken
            // 
            this.cboJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJoken.DropDown.AllowResize = false;
            this.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJoken.ListHeaderPane.Visible = false;
            this.cboJoken.Location = new System.Drawing.Point(89, 10);
            this.cboJoken.Name = "cboJoken";
            this.cboJoken.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.GcShortcut1.SetShortcuts(this.cboJoken, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] {
                        System.Windows.Forms.Keys.Space}, new object[] {
                        this.cboJoken}, new string[] {
                        "SwitchDropDown"}));
            this.cboJoken.Size = new System.Drawing.Size(269, 19);
            this.cboJoken.TabIndex = 4;
            // 
            // btnHozonSakujo
            // 
            this.btnHozonSakujo.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnHozonSakujo.ForeColor = System.Drawing.Color.White;
            this.btnHozonSakujo.Location = new System.Drawing.Point(647, 7);
            this.btnHozonSakujo.Name = "btnHozonSakujo";
            this.btnHozonSakujo.Size = new System.Drawing.Size(85, 25);
            this.btnHozonSakujo.TabIndex = 3;
            this.btnHozonSakujo.Text = "削除(&D)";
            this.btnHozonSakujo.UseVisualStyleBackColor = false;
            // 
            // btnHozonUwagaki
            // 
            this.btnHozonUwagaki.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnHozonUwagaki.ForeColor = System.Drawing.Color.White;
            this.btnHozonUwagaki.Location = new System.Drawing.Point(364, 7);
            this.btnHozonUwagaki.Name = "btnHozonUwagaki";
            this.btnHozonUwagaki.Size = new System.Drawing.Size(107, 25);
            this.btnHozonUwagaki.TabIndex = 1;
            this.btnHozonUwagaki.Text = "上書保存(&S)";
            this.btnHozonUwagaki.UseVisualStyleBackColor = false;
            // 
            // btnHozonNamae
            // 
            this.btnHozonNamae.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnHozonNamae.ForeColor = System.Drawing.Color.White;
            this.btnHozonNamae.Location = new System.Drawing.Point(475, 7);
            this.btnHozonNamae.Name = "btnHozonNamae";
            this.btnHozonNamae.Size = new System.Drawing.Size(168, 25);
            this.btnHozonNamae.TabIndex = 2;
            this.btnHozonNamae.Text = "名前を付けて保存(&A)";
            this.btnHozonNamae.UseVisualStyleBackColor = false;
            // 
            // chkKaiPage
            // 
            this.chkKaiPage.AutoSize = true;
            this.chkKaiPage.Location = new System.Drawing.Point(100, 13);
            this.chkKaiPage.Name = "chkKaiPage";
            this.chkKaiPage.Size = new System.Drawing.Size(222, 17);
            this.chkKaiPage.TabIndex = 0;
            this.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする";
            this.chkKaiPage.UseVisualStyleBackColor = true;
            // 
            // cboKey3
            // 
            this.cboKey3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboKey3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey3.DropDown.AllowResize = false;
            this.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboKey3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey3.ListHeaderPane.Visible = false;
            this.cboKey3.Location = new System.Drawing.Point(96, 67);
            this.cboKey3.Name = "cboKey3";
            this.cboKey3.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey3.Size = new System.Drawing.Size(120, 19);
            this.cboKey3.TabIndex = 4;
            // 
            // cboKey2
            // 
            this.cboKey2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboKey2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey2.DropDown.AllowResize = false;
            this.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboKey2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey2.ListHeaderPane.Visible = false;
            this.cboKey2.Location = new System.Drawing.Point(96, 46);
            this.cboKey2.Name = "cboKey2";
            this.cboKey2.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey2.Size = new System.Drawing.Size(120, 19);
            this.cboKey2.TabIndex = 2;
            // 
            // cboKey1
            // 
            this.cboKey1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboKey1.BackColor = System.Drawing.Color.FromArgb(255, 255, 80);
            this.cboKey1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboKey1.DropDown.AllowResize = false;
            this.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboKey1.ForeColor = System.Drawing.Color.Black;
            this.cboKey1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboKey1.ListHeaderPane.Visible = false;
            this.cboKey1.Location = new System.Drawing.Point(96, 25);
            this.cboKey1.Name = "cboKey1";
            this.cboKey1.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboKey1.Size = new System.Drawing.Size(120, 19);
            this.cboKey1.TabIndex = 0;
            // 
            // tab1
            // 
            this.tab1.Controls.Add(this.TabPage4);
            this.tab1.Controls.Add(this.TabPage5);
            this.tab1.Controls.Add(this.TabPage1);
            this.tab1.Controls.Add(this.TabPage2);
            this.tab1.Controls.Add(this.TabPage3);
            this.tab1.Controls.Add(this.TabPage6);
            this.tab1.Location = new System.Drawing.Point(5, 49);
            this.tab1.Name = "tab1";
            this.tab1.SelectedIndex = 0;
            this.tab1.Size = new System.Drawing.Size(730, 300);
            this.tab1.TabIndex = 1;
            // 
            // TabPage4
            // 
            this.TabPage4.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage4.Controls.Add(this.lblSyukeiType);
            this.TabPage4.Controls.Add(this.chkSouGokeiOn);
            this.TabPage4.Controls.Add(this.Label52);
            this.TabPage4.Controls.Add(this.lblLineCount);
            this.TabPage4.Controls.Add(this.Label50);
            this.TabPage4.Controls.Add(this.Label1);
            this.TabPage4.Controls.Add(this.Label17);
            this.TabPage4.Controls.Add(this.Label13);
            this.TabPage4.Controls.Add(this.Label5);
            this.TabPage4.Controls.Add(this.chkGokeiOn3);
            this.TabPage4.Controls.Add(this.chkGokeiOn2);
            this.TabPage4.Controls.Add(this.chkGokeiOn1);
            this.TabPage4.Controls.Add(this.cboKey1);
            this.TabPage4.Controls.Add(this.cboKey2);
            this.TabPage4.Controls.Add(this.cboKey3);
            this.TabPage4.Location = new System.Drawing.Point(4, 23);
            this.TabPage4.Name = "TabPage4";
            this.TabPage4.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage4.Size = new System.Drawing.Size(722, 273);
            this.TabPage4.TabIndex = 3;
            this.TabPage4.Text = "全般";
            // 
            // lblSyukeiType
            // 
            this.lblSyukeiType.AutoSize = true;
            this.lblSyukeiType.Location = new System.Drawing.Point(101, 100);
            this.lblSyukeiType.Name = "lblSyukeiType";
            this.lblSyukeiType.Size = new System.Drawing.Size(49, 13);
            this.lblSyukeiType.TabIndex = 60;
            this.lblSyukeiType.Text = "明細表";
            // 
            // chkSouGokeiOn
            // 
            this.chkSouGokeiOn.AutoSize = true;
            this.chkSouGokeiOn.Location = new System.Drawing.Point(101, 165);
            this.chkSouGokeiOn.Name = "chkSouGokeiOn";
            this.chkSouGokeiOn.Size = new System.Drawing.Size(82, 17);
            this.chkSouGokeiOn.TabIndex = 8;
            this.chkSouGokeiOn.Text = "表示する";
            this.chkSouGokeiOn.UseVisualStyleBackColor = true;
            // 
            // Label52
            // 
            this.Label52.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label52.Location = new System.Drawing.Point(18, 163);
            this.Label52.Name = "Label52";
            this.Label52.Size = new System.Drawing.Size(77, 19);
            this.Label52.TabIndex = 59;
            this.Label52.Text = "総合計";
            this.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblLineCount
            // 
            this.lblLineCount.AutoSize = true;
            this.lblLineCount.Location = new System.Drawing.Point(101, 122);
            this.lblLineCount.Name = "lblLineCount";
            this.lblLineCount.Size = new System.Drawing.Size(63, 13);
            this.lblLineCount.TabIndex = 7;
            this.lblLineCount.Text = "１行形式";
            // 
            // Label50
            // 
            this.Label50.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label50.Location = new System.Drawing.Point(18, 119);
            this.Label50.Name = "Label50";
            this.Label50.Size = new System.Drawing.Size(77, 19);
            this.Label50.TabIndex = 56;
            this.Label50.Text = "出力形式";
            this.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label1
            // 
            this.Label1.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label1.Location = new System.Drawing.Point(18, 97);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(77, 19);
            this.Label1.TabIndex = 55;
            this.Label1.Text = "集計タイプ";
            this.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label17
            // 
            this.Label17.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label17.Location = new System.Drawing.Point(18, 67);
            this.Label17.Name = "Label17";
            this.Label17.Size = new System.Drawing.Size(77, 19);
            this.Label17.TabIndex = 43;
            this.Label17.Text = "並べ替え";
            this.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label13
            // 
            this.Label13.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label13.Location = new System.Drawing.Point(18, 46);
            this.Label13.Name = "Label13";
            this.Label13.Size = new System.Drawing.Size(77, 19);
            this.Label13.TabIndex = 46;
            this.Label13.Text = "並べ替え";
            this.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label5
            // 
            this.Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label5.Location = new System.Drawing.Point(18, 25);
            this.Label5.Name = "Label5";
            this.Label5.Size = new System.Drawing.Size(77, 19);
            this.Label5.TabIndex = 45;
            this.Label5.Text = "並べ替え";
            this.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // chkGokeiOn3
            // 
            this.chkGokeiOn3.AutoSize = true;
            this.chkGokeiOn3.Location = new System.Drawing.Point(222, 69);
            this.chkGokeiOn3.Name = "chkGokeiOn3";
            this.chkGokeiOn3.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn3.TabIndex = 5;
            this.chkGokeiOn3.Text = "合計表示";
            this.chkGokeiOn3.UseVisualStyleBackColor = true;
            // 
            // chkGokeiOn2
            // 
            this.chkGokeiOn2.AutoSize = true;
            this.chkGokeiOn2.Location = new System.Drawing.Point(222, 48);
            this.chkGokeiOn2.Name = "chkGokeiOn2";
            this.chkGokeiOn2.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn2.TabIndex = 3;
            this.chkGokeiOn2.Text = "合計表示";
            this.chkGokeiOn2.UseVisualStyleBackColor = true;
            // 
            // chkGokeiOn1
            // 
            this.chkGokeiOn1.AutoSize = true;
            this.chkGokeiOn1.Location = new System.Drawing.Point(222, 27);
            this.chkGokeiOn1.Name = "chkGokeiOn1";
            this.chkGokeiOn1.Size = new System.Drawing.Size(82, 17);
            this.chkGokeiOn1.TabIndex = 1;
            this.chkGokeiOn1.Text = "合計表示";
            this.chkGokeiOn1.UseVisualStyleBackColor = true;
            // 
            // TabPage5
            // 
            this.TabPage5.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage5.Controls.Add(this.Panel2);
            this.TabPage5.Location = new System.Drawing.Point(4, 23);
            this.TabPage5.Name = "TabPage5";
            this.TabPage5.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage5.Size = new System.Drawing.Size(722, 273);
            this.TabPage5.TabIndex = 4;
            this.TabPage5.Text = "出力項目選択";
            // 
            // Panel2
            // 
            this.Panel2.Controls.Add(this.pnlKoumokuGoukei);
            this.Panel2.Controls.Add(this.Label49);
            this.Panel2.Controls.Add(this.spdOutputItem);
            this.Panel2.Controls.Add(this.btnMoveLeft);
            this.Panel2.Controls.Add(this.btnDelColumn);
            this.Panel2.Controls.Add(this.btnAddColumn);
            this.Panel2.Controls.Add(this.btnMoveRight);
            this.Panel2.Controls.Add(this.btnSelectOutput);
            this.Panel2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Panel2.Location = new System.Drawing.Point(3, 3);
            this.Panel2.Name = "Panel2";
            this.Panel2.Size = new System.Drawing.Size(716, 267);
            this.Panel2.TabIndex = 1;
            // 
            // pnlKoumokuGoukei
            // 
            this.pnlKoumokuGoukei.BackColor = System.Drawing.Color.Gray;
            this.pnlKoumokuGoukei.Controls.Add(this.lblKoumokuGoukei);
            this.pnlKoumokuGoukei.Location = new System.Drawing.Point(267, 229);
            this.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei";
            this.pnlKoumokuGoukei.Size = new System.Drawing.Size(427, 100);
            this.pnlKoumokuGoukei.TabIndex = 2;
            this.pnlKoumokuGoukei.Visible = false;
            // 
            // lblKoumokuGoukei
            // 
            this.lblKoumokuGoukei.ForeColor = System.Drawing.Color.White;
            this.lblKoumokuGoukei.Location = new System.Drawing.Point(3, 24);
            this.lblKoumokuGoukei.Name = "lblKoumokuGoukei";
            this.lblKoumokuGoukei.Size = new System.Drawing.Size(245, 13);
            this.lblKoumokuGoukei.TabIndex = 0;
            this.lblKoumokuGoukei.Text = "合計表は出力項目の選択はできません";
            this.lblKoumokuGoukei.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label49
            // 
            this.Label49.AutoSize = true;
            this.Label49.Location = new System.Drawing.Point(15, 10);
            this.Label49.Name = "Label49";
            this.Label49.Size = new System.Drawing.Size(651, 13);
            this.Label49.TabIndex = 3;
            this.Label49.Text = "出力項目を変更する場合は変更したい場所を選択して「出力項目変更」ボタンをクリック" +
    "してください";
            // 
            // spdOutputItem
            // 
            this.spdOutputItem.AccessibleDescription = "spdOutputItem, Sheet2, Row 0, Column 0, ";
            this.spdOutputItem.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.spdOutputItem.Location = new System.Drawing.Point(9, 50);
            this.spdOutputItem.Name = "spdOutputItem";
            this.spdOutputItem.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.spdOutputItem.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {
            this.spdOutputItem_Sheet1,
            this.spdOutputItem_Sheet2});
            this.spdOutputItem.Size = new System.Drawing.Size(699, 80);
            this.spdOutputItem.TabIndex = 0;
            this.spdOutputItem.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never;
            this.spdOutputItem.ActiveSheetIndex = 1;
            // 
            // spdOutputItem_Sheet1
            // 
            this.spdOutputItem_Sheet1.Reset();
            this.spdOutputItem_Sheet1.SheetName = "Sheet1";
            // Formulas and custom names must be loaded with R1C1 reference style
            this.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdOutputItem_Sheet1.ColumnCount = 1;
            this.spdOutputItem_Sheet1.RowCount = 1;
            this.spdOutputItem_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdOutputItem_Sheet1.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spdOutputItem_Sheet1.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdOutputItem_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet1.ColumnHeader.AutoText = FarPoint.Win.Spread.HeaderAutoText.Numbers;
            this.spdOutputItem_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdOutputItem_Sheet1.DefaultStyle.CellType = TextCellType1;
            this.spdOutputItem_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet1.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spdOutputItem_Sheet1.DefaultStyle.Locked = true;
            this.spdOutputItem_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
            this.spdOutputItem_Sheet1.DefaultStyle.Renderer = TextCellType1;
            this.spdOutputItem_Sheet1.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdOutputItem_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.GrayAreaBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(208)))), ((int)(((byte)(208)))), ((int)(((byte)(208)))));
            this.spdOutputItem_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(108)))), ((int)(((byte)(108)))), ((int)(((byte)(108))))));
            this.spdOutputItem_Sheet1.RowHeader.Columns.Default.Resizable = false;
            this.spdOutputItem_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault";
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.RowHeader.Visible = false;
            this.spdOutputItem_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet1.SheetCornerStyle.Parent = "CornerDefault";
            this.spdOutputItem_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(((int)(((byte)(108)))), ((int)(((byte)(108)))), ((int)(((byte)(108))))));
            // This must be the last thing done to the sheet
            this.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // spdOutputItem_Sheet2
            // 
            this.spdOutputItem_Sheet2.Reset();
            this.spdOutputItem_Sheet2.SheetName = "Sheet2";
            this.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            this.spdOutputItem_Sheet2.ColumnCount = 1;
            this.spdOutputItem_Sheet2.RowCount = 2;
            this.spdOutputItem_Sheet2.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(153)))), ((int)(((byte)(153))))), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187))))), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(51)))), ((int)(((byte)(51))))), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            this.spdOutputItem_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            this.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White;
            this.spdOutputItem_Sheet2.DefaultStyle.CellType = TextCellType2;
            this.spdOutputItem_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet2.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            this.spdOutputItem_Sheet2.DefaultStyle.Locked = true;
            this.spdOutputItem_Sheet2.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.DefaultStyle.Parent = "DataAreaDefault";
            this.spdOutputItem_Sheet2.DefaultStyle.Renderer = TextCellType2;
            this.spdOutputItem_Sheet2.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault";
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet2.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault";
            this.spdOutputItem_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.GrayAreaBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(208)))), ((int)(((byte)(208)))), ((int)(((byte)(208)))));
            this.spdOutputItem_Sheet2.RowHeader.Columns.Default.Resizable = false;
            this.spdOutputItem_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Parent = "RowHeaderDefault";
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On;
            this.spdOutputItem_Sheet2.RowHeader.Visible = false;
            this.spdOutputItem_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(221)))), ((int)(((byte)(187)))));
            this.spdOutputItem_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            this.spdOutputItem_Sheet2.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red;
            this.spdOutputItem_Sheet2.SheetCornerStyle.Parent = "CornerDefault";
            this.spdOutputItem_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On;
            // This must be the last thing done to the sheet
            this.spdOutputItem_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            // 
            // btnMoveLeft
            // 
            this.btnMoveLeft.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMoveLeft.ForeColor = System.Drawing.Color.White;
            this.btnMoveLeft.Location = new System.Drawing.Point(165, 143);
            this.btnMoveLeft.Name = "btnMoveLeft";
            this.btnMoveLeft.Size = new System.Drawing.Size(151, 23);
            this.btnMoveLeft.TabIndex = 2;
            this.btnMoveLeft.Text = "<　列を左へ移動(&L)";
            this.btnMoveLeft.UseVisualStyleBackColor = false;
            // 
            // btnDelColumn
            // 
            this.btnDelColumn.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnDelColumn.ForeColor = System.Drawing.Color.White;
            this.btnDelColumn.Location = new System.Drawing.Point(603, 143);
            this.btnDelColumn.Name = "btnDelColumn";
            this.btnDelColumn.Size = new System.Drawing.Size(105, 23);
            this.btnDelColumn.TabIndex = 5;
            this.btnDelColumn.Text = "列を削除(&K)";
            this.btnDelColumn.UseVisualStyleBackColor = false;
            // 
            // btnAddColumn
            // 
            this.btnAddColumn.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnAddColumn.ForeColor = System.Drawing.Color.White;
            this.btnAddColumn.Location = new System.Drawing.Point(497, 143);
            this.btnAddColumn.Name = "btnAddColumn";
            this.btnAddColumn.Size = new System.Drawing.Size(105, 23);
            this.btnAddColumn.TabIndex = 4;
            this.btnAddColumn.Text = "列を追加(&T)";
            this.btnAddColumn.UseVisualStyleBackColor = false;
            // 
            // btnMoveRight
            // 
            this.btnMoveRight.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnMoveRight.ForeColor = System.Drawing.Color.White;
            this.btnMoveRight.Location = new System.Drawing.Point(322, 143);
            this.btnMoveRight.Name = "btnMoveRight";
            this.btnMoveRight.Size = new System.Drawing.Size(151, 23);
            this.btnMoveRight.TabIndex = 3;
            this.btnMoveRight.Text = "列を右へ移動(&R) ＞";
            this.btnMoveRight.UseVisualStyleBackColor = false;
            // 
            // btnSelectOutput
            // 
            this.btnSelectOutput.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnSelectOutput.ForeColor = System.Drawing.Color.White;
            this.btnSelectOutput.Location = new System.Drawing.Point(18, 136);
            this.btnSelectOutput.Name = "btnSelectOutput";
            this.btnSelectOutput.Size = new System.Drawing.Size(131, 36);
            this.btnSelectOutput.TabIndex = 1;
            this.btnSelectOutput.Text = "出力項目変更(&C)";
            this.btnSelectOutput.UseVisualStyleBackColor = false;
            // 
            // TabPage1
            // 
            this.TabPage1.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage1.Controls.Add(this.pnlTab1);
            this.TabPage1.Location = new System.Drawing.Point(4, 23);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage1.Size = new System.Drawing.Size(722, 273);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "抜粋条件(基本情報)";
            this.TabPage1.UseVisualStyleBackColor = true;
            // 
            // pnlTab1
            // 
            this.pnlTab1.Controls.Add(this.txtChgYmdTo);
            this.pnlTab1.Controls.Add(this.txtChgYmdFr);
            this.pnlTab1.Controls.Add(this.Label60);
            this.pnlTab1.Controls.Add(this.Label61);
            this.pnlTab1.Controls.Add(this.Label7);
            this.pnlTab1.Controls.Add(this.cboSyoriKbn);
            this.pnlTab1.Controls.Add(this.txtNyuSoukoCd);
            this.pnlTab1.Controls.Add(this.txtSyuSoukoCd);
            this.pnlTab1.Controls.Add(this.lblNyuSoukoRm);
            this.pnlTab1.Controls.Add(this.lblSyuSoukoRm);
            this.pnlTab1.Controls.Add(this.Label10);
            this.pnlTab1.Controls.Add(this.Label3);
            this.pnlTab1.Controls.Add(this.Label12);
            this.pnlTab1.Controls.Add(this.txtJyuNoFr);
            this.pnlTab1.Controls.Add(this.txtJyuNoTo);
            this.pnlTab1.Controls.Add(this.txtDenNoFr);
            this.pnlTab1.Controls.Add(this.txtDenNoTo);
            this.pnlTab1.Controls.Add(this.Label8);
            this.pnlTab1.Controls.Add(this.Label6);
            this.pnlTab1.Controls.Add(this.Label15);
            this.pnlTab1.Controls.Add(this.Label16);
            this.pnlTab1.Controls.Add(this.lblInpmanRm);
            this.pnlTab1.Controls.Add(this.Label9);
            this.pnlTab1.Controls.Add(this.txtInpman);
            this.pnlTab1.Controls.Add(this.lblNounyuTitle);
            this.pnlTab1.Controls.Add(this.lblTekiyouHukumu);
            this.pnlTab1.Controls.Add(this.txtTekiyou);
            this.pnlTab1.Controls.Add(this.lblGotantouTitle);
            this.pnlTab1.Controls.Add(this.lblTikuTitle);
            this.pnlTab1.Controls.Add(this.lblTekiyouTitle);
            this.pnlTab1.Controls.Add(this.Label14);
            this.pnlTab1.Controls.Add(this.Label70);
            this.pnlTab1.Controls.Add(this.lblTanRm);
            this.pnlTab1.Controls.Add(this.cboJigyou);
            this.pnlTab1.Controls.Add(this.lblBukaRm);
            this.pnlTab1.Controls.Add(this.txtBukaCd);
            this.pnlTab1.Controls.Add(this.txtTanCd);
            this.pnlTab1.Controls.Add(this.lblJyuNoTitle);
            this.pnlTab1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTab1.Location = new System.Drawing.Point(3, 3);
            this.pnlTab1.Name = "pnlTab1";
            this.pnlTab1.Size = new System.Drawing.Size(716, 267);
            this.pnlTab1.TabIndex = 22;
            // 
            // txtChgYmdTo
            // 
            this.txtChgYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtChgYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtChgYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtChgYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtChgYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtChgYmdTo.Location = new System.Drawing.Point(567, 216);
            this.txtChgYmdTo.Name = "txtChgYmdTo";
            this.txtChgYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtChgYmdTo.orgMaxValue = "9999/12/31";
            this.txtChgYmdTo.orgMinValue = "0001/01/01";
            this.txtChgYmdTo.PromptChar = ' ';
            this.GcShortcut1.SetShortcuts(this.txtChgYmdTo, new GrapeCity.Win.Editors.ShortcutCollection(new System.Windows.Forms.Keys[] {
                        System.Windows.Forms.Keys.Space,
                        System.Windows.Forms.Keys.F3}, new object[] {
                        this.txtChgYmdTo,
                        this.txtChgYmdTo}, new string[] {
                        "SwitchDropDown",
                        "SetNow"}));
            this.txtChgYmdTo.Size = new System.Drawing.Size(97, 19);
            this.txtChgYmdTo.TabIndex = 13;
            this.txtChgYmdTo.Value = new System.DateTime(2010, 7, 8, 18, 8, 46, 0);
            // 
            // txtChgYmdFr
            // 
            this.txtChgYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtChgYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtChgYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtChgYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtChgYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtChgYmdFr.Location = new System.Drawing.Point(435, 216);
            this.txtChgYmdFr.Name = "txtChgYmdFr";
            this.txtChgYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtChgYmdFr.orgMaxValue = "9999/12/31";
            this.txtChgYmdFr.orgMinValue = "0001/01/01";
            this.txtChgYmdFr.PromptChar = ' ';
            this.txtChgYmdFr.Size = new System.Drawing.Size(99, 19);
            this.txtChgYmdFr.TabIndex = 12;
            this.txtChgYmdFr.Value = new System.DateTime(2010, 7, 8, 18, 8, 47, 0);
            // 
            // Label60
            // 
            this.Label60.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label60.Location = new System.Drawing.Point(358, 216);
            this.Label60.Name = "Label60";
            this.Label60.Size = new System.Drawing.Size(77, 19);
            this.Label60.TabIndex = 67;
            this.Label60.Text = "更新日";
            this.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label61
            // 
            this.Label61.AutoSize = true;
            this.Label61.Location = new System.Drawing.Point(540, 219);
            this.Label61.Name = "Label61";
            this.Label61.Size = new System.Drawing.Size(21, 13);
            this.Label61.TabIndex = 68;
            this.Label61.Text = "～";
            // 
            // Label7
            // 
            this.Label7.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label7.Location = new System.Drawing.Point(362, 18);
            this.Label7.Name = "Label7";
            this.Label7.Size = new System.Drawing.Size(77, 19);
            this.Label7.TabIndex = 33;
            this.Label7.Text = "処理区分";
            this.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboSyoriKbn
            // 
            this.cboSyoriKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboSyoriKbn.BackColor = System.Drawing.Color.White;
            this.cboSyoriKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboSyoriKbn.DropDown.AllowResize = false;
            this.cboSyoriKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSyoriKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboSyoriKbn.ForeColor = System.Drawing.Color.Black;
            this.cboSyoriKbn.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboSyoriKbn.ListHeaderPane.Visible = false;
            this.cboSyoriKbn.Location = new System.Drawing.Point(439, 18);
            this.cboSyoriKbn.Name = "cboSyoriKbn";
            this.cboSyoriKbn.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboSyoriKbn.Size = new System.Drawing.Size(126, 19);
            this.cboSyoriKbn.TabIndex = 2;
            // 
            // txtNyuSoukoCd
            // 
            this.txtNyuSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtNyuSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtNyuSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtNyuSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtNyuSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtNyuSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtNyuSoukoCd.Format = "Aa9#";
            this.txtNyuSoukoCd.HighlightText = true;
            this.txtNyuSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtNyuSoukoCd.Location = new System.Drawing.Point(439, 40);
            this.txtNyuSoukoCd.MaxLength = 4;
            this.txtNyuSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtNyuSoukoCd.Name = "txtNyuSoukoCd";
            this.txtNyuSoukoCd.orgHinBnrCd1Text = null;
            this.txtNyuSoukoCd.orgHinBnrCd2Text = null;
            this.txtNyuSoukoCd.orgHinBnrCd3Text = null;
            this.txtNyuSoukoCd.orgInvalidCdClear = true;
            this.txtNyuSoukoCd.orgLabelNm1 = null;
            this.txtNyuSoukoCd.orgLabelNm2 = null;
            this.txtNyuSoukoCd.orgLabelRm = this.lblNyuSoukoRm;
            this.txtNyuSoukoCd.orgNeedHinKouseihinFl = -1;
            this.txtNyuSoukoCd.orgNeedKeyDownSansyo = true;
            this.txtNyuSoukoCd.orgNeedValidCheck = true;
            this.txtNyuSoukoCd.orgNeedZaikoYou = false;
            this.txtNyuSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtNyuSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko;
            this.txtNyuSoukoCd.Size = new System.Drawing.Size(55, 19);
            this.txtNyuSoukoCd.TabIndex = 4;
            this.txtNyuSoukoCd.Text = "1234";
            // 
            // lblNyuSoukoRm
            // 
            this.lblNyuSoukoRm.AutoSize = true;
            this.lblNyuSoukoRm.Location = new System.Drawing.Point(496, 43);
            this.lblNyuSoukoRm.Name = "lblNyuSoukoRm";
            this.lblNyuSoukoRm.Size = new System.Drawing.Size(147, 13);
            this.lblNyuSoukoRm.TabIndex = 31;
            this.lblNyuSoukoRm.Text = "倉庫名ＫＱＫＫＫＫＱ";
            // 
            // txtSyuSoukoCd
            // 
            this.txtSyuSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtSyuSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtSyuSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtSyuSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtSyuSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtSyuSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtSyuSoukoCd.Format = "Aa9#";
            this.txtSyuSoukoCd.HighlightText = true;
            this.txtSyuSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtSyuSoukoCd.Location = new System.Drawing.Point(84, 40);
            this.txtSyuSoukoCd.MaxLength = 4;
            this.txtSyuSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtSyuSoukoCd.Name = "txtSyuSoukoCd";
            this.txtSyuSoukoCd.orgHinBnrCd1Text = null;
            this.txtSyuSoukoCd.orgHinBnrCd2Text = null;
            this.txtSyuSoukoCd.orgHinBnrCd3Text = null;
            this.txtSyuSoukoCd.orgInvalidCdClear = true;
            this.txtSyuSoukoCd.orgLabelNm1 = null;
            this.txtSyuSoukoCd.orgLabelNm2 = null;
            this.txtSyuSoukoCd.orgLabelRm = this.lblSyuSoukoRm;
            this.txtSyuSoukoCd.orgNeedHinKouseihinFl = -1;
            this.txtSyuSoukoCd.orgNeedKeyDownSansyo = true;
            this.txtSyuSoukoCd.orgNeedValidCheck = true;
            this.txtSyuSoukoCd.orgNeedZaikoYou = false;
            this.txtSyuSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtSyuSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko;
            this.txtSyuSoukoCd.Size = new System.Drawing.Size(55, 19);
            this.txtSyuSoukoCd.TabIndex = 3;
            this.txtSyuSoukoCd.Text = "1234";
            // 
            // lblSyuSoukoRm
            // 
            this.lblSyuSoukoRm.AutoSize = true;
            this.lblSyuSoukoRm.Location = new System.Drawing.Point(141, 43);
            this.lblSyuSoukoRm.Name = "lblSyuSoukoRm";
            this.lblSyuSoukoRm.Size = new System.Drawing.Size(147, 13);
            this.lblSyuSoukoRm.TabIndex = 31;
            this.lblSyuSoukoRm.Text = "倉庫名ＫＱＫＫＫＫＱ";
            // 
            // Label10
            // 
            this.Label10.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label10.Location = new System.Drawing.Point(7, 18);
            this.Label10.Name = "Label10";
            this.Label10.Size = new System.Drawing.Size(77, 19);
            this.Label10.TabIndex = 23;
            this.Label10.Text = "伝票No";
            this.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.Location = new System.Drawing.Point(187, 87);
            this.Label3.Name = "Label3";
            this.Label3.Size = new System.Drawing.Size(21, 13);
            this.Label3.TabIndex = 28;
            this.Label3.Text = "～";
            // 
            // Label12
            // 
            this.Label12.AutoSize = true;
            this.Label12.Location = new System.Drawing.Point(187, 21);
            this.Label12.Name = "Label12";
            this.Label12.Size = new System.Drawing.Size(21, 13);
            this.Label12.TabIndex = 28;
            this.Label12.Text = "～";
            // 
            // txtJyuNoFr
            // 
            this.txtJyuNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtJyuNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtJyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            this.txtJyuNoFr.BackColor = System.Drawing.Color.White;
            this.txtJyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight;
            this.txtJyuNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtJyuNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtJyuNoFr.ForeColor = System.Drawing.Color.Black;
            this.txtJyuNoFr.Format = "9";
            this.txtJyuNoFr.HighlightText = true;
            this.txtJyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtJyuNoFr.Location = new System.Drawing.Point(84, 84);
            this.txtJyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtJyuNoFr.Name = "txtJyuNoFr";
            this.txtJyuNoFr.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton2});
            this.txtJyuNoFr.Size = new System.Drawing.Size(99, 19);
            this.txtJyuNoFr.TabIndex = 8;
            this.txtJyuNoFr.Text = "123456789";
            // 
            // DropDownButton2
            // 
            this.DropDownButton2.Name = "DropDownButton2";
            // 
            // txtJyuNoTo
            // 
            this.txtJyuNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtJyuNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtJyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            this.txtJyuNoTo.BackColor = System.Drawing.Color.White;
            this.txtJyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight;
            this.txtJyuNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtJyuNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtJyuNoTo.ForeColor = System.Drawing.Color.Black;
            this.txtJyuNoTo.Format = "9";
            this.txtJyuNoTo.HighlightText = true;
            this.txtJyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtJyuNoTo.Location = new System.Drawing.Point(211, 84);
            this.txtJyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtJyuNoTo.Name = "txtJyuNoTo";
            this.txtJyuNoTo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton1});
            this.txtJyuNoTo.Size = new System.Drawing.Size(99, 19);
            this.txtJyuNoTo.TabIndex = 9;
            this.txtJyuNoTo.Text = "123456789";
            // 
            // DropDownButton1
            // 
            this.DropDownButton1.Name = "DropDownButton1";
            // 
            // txtDenNoFr
            // 
            this.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtDenNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtDenNoFr.BackColor = System.Drawing.Color.White;
            this.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight;
            this.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtDenNoFr.ForeColor = System.Drawing.Color.Black;
            this.txtDenNoFr.Format = "9";
            this.txtDenNoFr.HighlightText = true;
            this.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenNoFr.Location = new System.Drawing.Point(84, 18);
            this.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDenNoFr.Name = "txtDenNoFr";
            this.txtDenNoFr.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton11});
            this.txtDenNoFr.Size = new System.Drawing.Size(99, 19);
            this.txtDenNoFr.TabIndex = 0;
            this.txtDenNoFr.Text = "123456789";
            // 
            // DropDownButton11
            // 
            this.DropDownButton11.Name = "DropDownButton11";
            // 
            // txtDenNoTo
            // 
            this.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtDenNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtDenNoTo.BackColor = System.Drawing.Color.White;
            this.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight;
            this.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtDenNoTo.ForeColor = System.Drawing.Color.Black;
            this.txtDenNoTo.Format = "9";
            this.txtDenNoTo.HighlightText = true;
            this.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtDenNoTo.Location = new System.Drawing.Point(211, 18);
            this.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDenNoTo.Name = "txtDenNoTo";
            this.txtDenNoTo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton12});
            this.txtDenNoTo.Size = new System.Drawing.Size(99, 19);
            this.txtDenNoTo.TabIndex = 1;
            this.txtDenNoTo.Text = "123456789";
            // 
            // DropDownButton12
            // 
            this.DropDownButton12.Name = "DropDownButton12";
            // 
            // Label8
            // 
            this.Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label8.Location = new System.Drawing.Point(362, 40);
            this.Label8.Name = "Label8";
            this.Label8.Size = new System.Drawing.Size(77, 19);
            this.Label8.TabIndex = 0;
            this.Label8.Text = "入庫先倉庫";
            this.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label6
            // 
            this.Label6.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label6.Location = new System.Drawing.Point(7, 40);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(77, 19);
            this.Label6.TabIndex = 0;
            this.Label6.Text = "出庫元倉庫";
            this.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label15
            // 
            this.Label15.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label15.Location = new System.Drawing.Point(444, 62);
            this.Label15.Name = "Label15";
            this.Label15.Size = new System.Drawing.Size(77, 19);
            this.Label15.TabIndex = 0;
            this.Label15.Text = "担当者";
            this.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label16
            // 
            this.Label16.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label16.Location = new System.Drawing.Point(223, 62);
            this.Label16.Name = "Label16";
            this.Label16.Size = new System.Drawing.Size(77, 19);
            this.Label16.TabIndex = 0;
            this.Label16.Text = "部課";
            this.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblInpmanRm
            // 
            this.lblInpmanRm.AutoSize = true;
            this.lblInpmanRm.Location = new System.Drawing.Point(150, 219);
            this.lblInpmanRm.Name = "lblInpmanRm";
            this.lblInpmanRm.Size = new System.Drawing.Size(77, 13);
            this.lblInpmanRm.TabIndex = 17;
            this.lblInpmanRm.Text = "入力者略名";
            // 
            // Label9
            // 
            this.Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label9.Location = new System.Drawing.Point(7, 62);
            this.Label9.Name = "Label9";
            this.Label9.Size = new System.Drawing.Size(77, 19);
            this.Label9.TabIndex = 0;
            this.Label9.Text = "事業所";
            this.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtInpman
            // 
            this.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtInpman.Format = "Aa9#";
            this.txtInpman.HighlightText = true;
            this.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtInpman.Location = new System.Drawing.Point(84, 216);
            this.txtInpman.MaxLength = 4;
            this.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtInpman.Name = "txtInpman";
            this.txtInpman.orgHinBnrCd1Text = null;
            this.txtInpman.orgHinBnrCd2Text = null;
            this.txtInpman.orgHinBnrCd3Text = null;
            this.txtInpman.orgInvalidCdClear = true;
            this.txtInpman.orgLabelNm1 = null;
            this.txtInpman.orgLabelNm2 = null;
            this.txtInpman.orgLabelRm = this.lblInpmanRm;
            this.txtInpman.orgNeedHinKouseihinFl = -1;
            this.txtInpman.orgNeedKeyDownSansyo = true;
            this.txtInpman.orgNeedValidCheck = true;
            this.txtInpman.orgNeedZaikoYou = false;
            this.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto;
            this.txtInpman.Size = new System.Drawing.Size(55, 19);
            this.txtInpman.TabIndex = 11;
            this.txtInpman.Text = "1234";
            // 
            // lblNounyuTitle
            // 
            this.lblNounyuTitle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblNounyuTitle.Location = new System.Drawing.Point(7, 106);
            this.lblNounyuTitle.Name = "lblNounyuTitle";
            this.lblNounyuTitle.Size = new System.Drawing.Size(77, 19);
            this.lblNounyuTitle.TabIndex = 0;
            this.lblNounyuTitle.Text = "納入先";
            this.lblNounyuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblNounyuTitle.Visible = false;
            // 
            // lblTekiyouHukumu
            // 
            this.lblTekiyouHukumu.AutoSize = true;
            this.lblTekiyouHukumu.Location = new System.Drawing.Point(247, 197);
            this.lblTekiyouHukumu.Name = "lblTekiyouHukumu";
            this.lblTekiyouHukumu.Size = new System.Drawing.Size(49, 13);
            this.lblTekiyouHukumu.TabIndex = 15;
            this.lblTekiyouHukumu.Text = "を含む";
            // 
            // txtTekiyou
            // 
            this.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtTekiyou.HighlightText = true;
            this.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtTekiyou.Location = new System.Drawing.Point(84, 194);
            this.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtTekiyou.Name = "txtTekiyou";
            this.txtTekiyou.Size = new System.Drawing.Size(150, 19);
            this.txtTekiyou.TabIndex = 10;
            // 
            // lblGotantouTitle
            // 
            this.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblGotantouTitle.Location = new System.Drawing.Point(7, 128);
            this.lblGotantouTitle.Name = "lblGotantouTitle";
            this.lblGotantouTitle.Size = new System.Drawing.Size(77, 19);
            this.lblGotantouTitle.TabIndex = 0;
            this.lblGotantouTitle.Text = "ご担当者";
            this.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblGotantouTitle.Visible = false;
            // 
            // lblTikuTitle
            // 
            this.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTikuTitle.Location = new System.Drawing.Point(7, 150);
            this.lblTikuTitle.Name = "lblTikuTitle";
            this.lblTikuTitle.Size = new System.Drawing.Size(77, 19);
            this.lblTikuTitle.TabIndex = 0;
            this.lblTikuTitle.Text = "地区";
            this.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblTikuTitle.Visible = false;
            // 
            // lblTekiyouTitle
            // 
            this.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblTekiyouTitle.Location = new System.Drawing.Point(7, 194);
            this.lblTekiyouTitle.Name = "lblTekiyouTitle";
            this.lblTekiyouTitle.Size = new System.Drawing.Size(77, 19);
            this.lblTekiyouTitle.TabIndex = 0;
            this.lblTekiyouTitle.Text = "摘要";
            this.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label14
            // 
            this.Label14.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label14.Location = new System.Drawing.Point(7, 216);
            this.Label14.Name = "Label14";
            this.Label14.Size = new System.Drawing.Size(77, 19);
            this.Label14.TabIndex = 0;
            this.Label14.Text = "入力者";
            this.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label70
            // 
            this.Label70.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label70.Location = new System.Drawing.Point(7, 172);
            this.Label70.Name = "Label70";
            this.Label70.Size = new System.Drawing.Size(77, 19);
            this.Label70.TabIndex = 0;
            this.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Label70.Visible = false;
            // 
            // lblTanRm
            // 
            this.lblTanRm.AutoSize = true;
            this.lblTanRm.Location = new System.Drawing.Point(583, 65);
            this.lblTanRm.Name = "lblTanRm";
            this.lblTanRm.Size = new System.Drawing.Size(63, 13);
            this.lblTanRm.TabIndex = 8;
            this.lblTanRm.Text = "担当略名";
            // 
            // cboJigyou
            // 
            this.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboJigyou.DropDown.AllowResize = false;
            this.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboJigyou.ListHeaderPane.Visible = false;
            this.cboJigyou.Location = new System.Drawing.Point(84, 62);
            this.cboJigyou.Name = "cboJigyou";
            this.cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboJigyou.Size = new System.Drawing.Size(126, 19);
            this.cboJigyou.TabIndex = 5;
            // 
            // lblBukaRm
            // 
            this.lblBukaRm.AutoSize = true;
            this.lblBukaRm.Location = new System.Drawing.Point(358, 65);
            this.lblBukaRm.Name = "lblBukaRm";
            this.lblBukaRm.Size = new System.Drawing.Size(63, 13);
            this.lblBukaRm.TabIndex = 8;
            this.lblBukaRm.Text = "部課略名";
            // 
            // txtBukaCd
            // 
            this.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtBukaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtBukaCd.Format = "Aa9#";
            this.txtBukaCd.HighlightText = true;
            this.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtBukaCd.Location = new System.Drawing.Point(297, 62);
            this.txtBukaCd.MaxLength = 4;
            this.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtBukaCd.Name = "txtBukaCd";
            this.txtBukaCd.orgHinBnrCd1Text = null;
            this.txtBukaCd.orgHinBnrCd2Text = null;
            this.txtBukaCd.orgHinBnrCd3Text = null;
            this.txtBukaCd.orgInvalidCdClear = true;
            this.txtBukaCd.orgLabelNm1 = null;
            this.txtBukaCd.orgLabelNm2 = null;
            this.txtBukaCd.orgLabelRm = this.lblBukaRm;
            this.txtBukaCd.orgNeedHinKouseihinFl = -1;
            this.txtBukaCd.orgNeedKeyDownSansyo = true;
            this.txtBukaCd.orgNeedValidCheck = true;
            this.txtBukaCd.orgNeedZaikoYou = false;
            this.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka;
            this.txtBukaCd.Size = new System.Drawing.Size(55, 19);
            this.txtBukaCd.TabIndex = 6;
            this.txtBukaCd.Text = "1234";
            // 
            // txtTanCd
            // 
            this.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtTanCd.Format = "Aa9#";
            this.txtTanCd.HighlightText = true;
            this.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTanCd.Location = new System.Drawing.Point(522, 62);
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
            this.txtTanCd.Size = new System.Drawing.Size(55, 19);
            this.txtTanCd.TabIndex = 7;
            this.txtTanCd.Text = "1234";
            // 
            // lblJyuNoTitle
            // 
            this.lblJyuNoTitle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblJyuNoTitle.Location = new System.Drawing.Point(7, 84);
            this.lblJyuNoTitle.Name = "lblJyuNoTitle";
            this.lblJyuNoTitle.Size = new System.Drawing.Size(77, 19);
            this.lblJyuNoTitle.TabIndex = 0;
            this.lblJyuNoTitle.Text = "受注No";
            this.lblJyuNoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // TabPage2
            // 
            this.TabPage2.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage2.Controls.Add(this.pnlTab2);
            this.TabPage2.Location = new System.Drawing.Point(4, 23);
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage2.Size = new System.Drawing.Size(722, 273);
            this.TabPage2.TabIndex = 1;
            this.TabPage2.Text = "抜粋条件(明細情報)";
            this.TabPage2.UseVisualStyleBackColor = true;
            // 
            // pnlTab2
            // 
            this.pnlTab2.Controls.Add(this.Label23);
            this.pnlTab2.Controls.Add(this.txtKinTo);
            this.pnlTab2.Controls.Add(this.cboDenkuRm);
            this.pnlTab2.Controls.Add(this.txtTankaTo);
            this.pnlTab2.Controls.Add(this.txtHinCdFr);
            this.pnlTab2.Controls.Add(this.txtSurTo);
            this.pnlTab2.Controls.Add(this.txtHinCdTo);
            this.pnlTab2.Controls.Add(this.pnlMark);
            this.pnlTab2.Controls.Add(this.txtHinmei);
            this.pnlTab2.Controls.Add(this.Label55);
            this.pnlTab2.Controls.Add(this.txtKikaku);
            this.pnlTab2.Controls.Add(this.Label57);
            this.pnlTab2.Controls.Add(this.Label33);
            this.pnlTab2.Controls.Add(this.Label79);
            this.pnlTab2.Controls.Add(this.txtSurFr);
            this.pnlTab2.Controls.Add(this.Label78);
            this.pnlTab2.Controls.Add(this.txtTankaFr);
            this.pnlTab2.Controls.Add(this.txtKinFr);
            this.pnlTab2.Controls.Add(this.Label73);
            this.pnlTab2.Controls.Add(this.txtBikou);
            this.pnlTab2.Controls.Add(this.Label56);
            this.pnlTab2.Controls.Add(this.Label24);
            this.pnlTab2.Controls.Add(this.Label25);
            this.pnlTab2.Controls.Add(this.lblHinRmTo);
            this.pnlTab2.Controls.Add(this.lblHinRmFr);
            this.pnlTab2.Controls.Add(this.Label28);
            this.pnlTab2.Controls.Add(this.Label36);
            this.pnlTab2.Controls.Add(this.Label29);
            this.pnlTab2.Controls.Add(this.Label34);
            this.pnlTab2.Controls.Add(this.Label82);
            this.pnlTab2.Controls.Add(this.lblHinNm2Title);
            this.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTab2.Location = new System.Drawing.Point(3, 3);
            this.pnlTab2.Name = "pnlTab2";
            this.pnlTab2.Size = new System.Drawing.Size(716, 267);
            this.pnlTab2.TabIndex = 32;
            // 
            // Label23
            // 
            this.Label23.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label23.Location = new System.Drawing.Point(7, 14);
            this.Label23.Name = "Label23";
            this.Label23.Size = new System.Drawing.Size(77, 19);
            this.Label23.TabIndex = 1;
            this.Label23.Text = "伝区";
            this.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtKinTo
            // 
            this.txtKinTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtKinTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtKinTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtKinTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtKinTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtKinTo.Location = new System.Drawing.Point(568, 102);
            this.txtKinTo.Name = "txtKinTo";
            this.txtKinTo.orgDisableArrowKeys = false;
            this.txtKinTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtKinTo.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtKinTo.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtKinTo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton10});
            this.txtKinTo.Size = new System.Drawing.Size(99, 19);
            this.txtKinTo.TabIndex = 10;
            this.txtKinTo.Visible = false;
            // 
            // DropDownButton10
            // 
            this.DropDownButton10.Name = "DropDownButton10";
            // 
            // cboDenkuRm
            // 
            this.cboDenkuRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboDenkuRm.BackColor = System.Drawing.Color.White;
            this.cboDenkuRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboDenkuRm.DropDown.AllowResize = false;
            this.cboDenkuRm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboDenkuRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboDenkuRm.ForeColor = System.Drawing.Color.Black;
            this.cboDenkuRm.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboDenkuRm.ListHeaderPane.Visible = false;
            this.cboDenkuRm.Location = new System.Drawing.Point(84, 14);
            this.cboDenkuRm.Name = "cboDenkuRm";
            this.cboDenkuRm.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboDenkuRm.Size = new System.Drawing.Size(126, 19);
            this.cboDenkuRm.TabIndex = 0;
            // 
            // txtTankaTo
            // 
            this.txtTankaTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtTankaTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtTankaTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtTankaTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtTankaTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTankaTo.Location = new System.Drawing.Point(210, 102);
            this.txtTankaTo.Name = "txtTankaTo";
            this.txtTankaTo.orgDisableArrowKeys = false;
            this.txtTankaTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtTankaTo.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtTankaTo.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtTankaTo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton9});
            this.txtTankaTo.Size = new System.Drawing.Size(99, 19);
            this.txtTankaTo.TabIndex = 8;
            this.txtTankaTo.Visible = false;
            // 
            // DropDownButton9
            // 
            this.DropDownButton9.Name = "DropDownButton9";
            // 
            // txtHinCdFr
            // 
            this.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinCdFr.Format = "Aa9#";
            this.txtHinCdFr.HighlightText = true;
            this.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdFr.Location = new System.Drawing.Point(84, 36);
            this.txtHinCdFr.MaxLength = 14;
            this.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinCdFr.Name = "txtHinCdFr";
            this.txtHinCdFr.orgHinBnrCd1Text = null;
            this.txtHinCdFr.orgHinBnrCd2Text = null;
            this.txtHinCdFr.orgHinBnrCd3Text = null;
            this.txtHinCdFr.orgInvalidCdClear = true;
            this.txtHinCdFr.orgLabelNm1 = null;
            this.txtHinCdFr.orgLabelNm2 = null;
            this.txtHinCdFr.orgLabelRm = this.lblHinRmFr;
            this.txtHinCdFr.orgNeedHinKouseihinFl = -1;
            this.txtHinCdFr.orgNeedKeyDownSansyo = true;
            this.txtHinCdFr.orgNeedValidCheck = true;
            this.txtHinCdFr.orgNeedZaikoYou = false;
            this.txtHinCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdFr.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdFr.TabIndex = 1;
            this.txtHinCdFr.Text = "12345678901234";
            // 
            // lblHinRmFr
            // 
            this.lblHinRmFr.AutoSize = true;
            this.lblHinRmFr.Location = new System.Drawing.Point(210, 39);
            this.lblHinRmFr.Name = "lblHinRmFr";
            this.lblHinRmFr.Size = new System.Drawing.Size(147, 13);
            this.lblHinRmFr.TabIndex = 10;
            this.lblHinRmFr.Text = "商品略名ＱＫＫＫＫＱ";
            // 
            // txtSurTo
            // 
            this.txtSurTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtSurTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtSurTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtSurTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtSurTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtSurTo.Location = new System.Drawing.Point(210, 80);
            this.txtSurTo.Name = "txtSurTo";
            this.txtSurTo.orgDisableArrowKeys = false;
            this.txtSurTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtSurTo.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtSurTo.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtSurTo.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton8});
            this.txtSurTo.Size = new System.Drawing.Size(99, 19);
            this.txtSurTo.TabIndex = 6;
            // 
            // DropDownButton8
            // 
            this.DropDownButton8.Name = "DropDownButton8";
            // 
            // txtHinCdTo
            // 
            this.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinCdTo.Format = "Aa9#";
            this.txtHinCdTo.HighlightText = true;
            this.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinCdTo.Location = new System.Drawing.Point(412, 36);
            this.txtHinCdTo.MaxLength = 14;
            this.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinCdTo.Name = "txtHinCdTo";
            this.txtHinCdTo.orgHinBnrCd1Text = null;
            this.txtHinCdTo.orgHinBnrCd2Text = null;
            this.txtHinCdTo.orgHinBnrCd3Text = null;
            this.txtHinCdTo.orgInvalidCdClear = true;
            this.txtHinCdTo.orgLabelNm1 = null;
            this.txtHinCdTo.orgLabelNm2 = null;
            this.txtHinCdTo.orgLabelRm = this.lblHinRmTo;
            this.txtHinCdTo.orgNeedHinKouseihinFl = -1;
            this.txtHinCdTo.orgNeedKeyDownSansyo = true;
            this.txtHinCdTo.orgNeedValidCheck = true;
            this.txtHinCdTo.orgNeedZaikoYou = false;
            this.txtHinCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin;
            this.txtHinCdTo.Size = new System.Drawing.Size(126, 19);
            this.txtHinCdTo.TabIndex = 2;
            this.txtHinCdTo.Text = "12345678901234";
            // 
            // lblHinRmTo
            // 
            this.lblHinRmTo.AutoSize = true;
            this.lblHinRmTo.Location = new System.Drawing.Point(549, 39);
            this.lblHinRmTo.Name = "lblHinRmTo";
            this.lblHinRmTo.Size = new System.Drawing.Size(63, 13);
            this.lblHinRmTo.TabIndex = 10;
            this.lblHinRmTo.Text = "商品略名";
            // 
            // pnlMark
            // 
            this.pnlMark.Controls.Add(this.radMarkAll);
            this.pnlMark.Controls.Add(this.radMarkNasi);
            this.pnlMark.Controls.Add(this.radMarkAri);
            this.pnlMark.Location = new System.Drawing.Point(439, 146);
            this.pnlMark.Name = "pnlMark";
            this.pnlMark.Size = new System.Drawing.Size(229, 19);
            this.pnlMark.TabIndex = 12;
            // 
            // radMarkAll
            // 
            this.radMarkAll.AutoSize = true;
            this.radMarkAll.Location = new System.Drawing.Point(16, 1);
            this.radMarkAll.Name = "radMarkAll";
            this.radMarkAll.Size = new System.Drawing.Size(53, 17);
            this.radMarkAll.TabIndex = 0;
            this.radMarkAll.TabStop = true;
            this.radMarkAll.Text = "全て";
            this.radMarkAll.UseVisualStyleBackColor = true;
            // 
            // radMarkNasi
            // 
            this.radMarkNasi.AutoSize = true;
            this.radMarkNasi.Location = new System.Drawing.Point(154, 1);
            this.radMarkNasi.Name = "radMarkNasi";
            this.radMarkNasi.Size = new System.Drawing.Size(53, 17);
            this.radMarkNasi.TabIndex = 2;
            this.radMarkNasi.TabStop = true;
            this.radMarkNasi.Text = "なし";
            this.radMarkNasi.UseVisualStyleBackColor = true;
            // 
            // radMarkAri
            // 
            this.radMarkAri.AutoSize = true;
            this.radMarkAri.Location = new System.Drawing.Point(85, 1);
            this.radMarkAri.Name = "radMarkAri";
            this.radMarkAri.Size = new System.Drawing.Size(53, 17);
            this.radMarkAri.TabIndex = 1;
            this.radMarkAri.TabStop = true;
            this.radMarkAri.Text = "あり";
            this.radMarkAri.UseVisualStyleBackColor = true;
            // 
            // txtHinmei
            // 
            this.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinmei.HighlightText = true;
            this.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtHinmei.Location = new System.Drawing.Point(84, 58);
            this.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinmei.Name = "txtHinmei";
            this.txtHinmei.Size = new System.Drawing.Size(150, 19);
            this.txtHinmei.TabIndex = 3;
            // 
            // Label55
            // 
            this.Label55.AutoSize = true;
            this.Label55.Location = new System.Drawing.Point(238, 149);
            this.Label55.Name = "Label55";
            this.Label55.Size = new System.Drawing.Size(49, 13);
            this.Label55.TabIndex = 22;
            this.Label55.Text = "を含む";
            // 
            // txtKikaku
            // 
            this.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtKikaku.HighlightText = true;
            this.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtKikaku.Location = new System.Drawing.Point(439, 58);
            this.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtKikaku.Name = "txtKikaku";
            this.txtKikaku.Size = new System.Drawing.Size(150, 19);
            this.txtKikaku.TabIndex = 4;
            // 
            // Label57
            // 
            this.Label57.AutoSize = true;
            this.Label57.Location = new System.Drawing.Point(597, 61);
            this.Label57.Name = "Label57";
            this.Label57.Size = new System.Drawing.Size(49, 13);
            this.Label57.TabIndex = 16;
            this.Label57.Text = "を含む";
            // 
            // Label33
            // 
            this.Label33.AutoSize = true;
            this.Label33.Location = new System.Drawing.Point(544, 105);
            this.Label33.Name = "Label33";
            this.Label33.Size = new System.Drawing.Size(21, 13);
            this.Label33.TabIndex = 14;
            this.Label33.Text = "～";
            this.Label33.Visible = false;
            // 
            // Label79
            // 
            this.Label79.AutoSize = true;
            this.Label79.Location = new System.Drawing.Point(187, 105);
            this.Label79.Name = "Label79";
            this.Label79.Size = new System.Drawing.Size(21, 13);
            this.Label79.TabIndex = 14;
            this.Label79.Text = "～";
            this.Label79.Visible = false;
            // 
            // txtSurFr
            // 
            this.txtSurFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtSurFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtSurFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtSurFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtSurFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtSurFr.Location = new System.Drawing.Point(84, 80);
            this.txtSurFr.Name = "txtSurFr";
            this.txtSurFr.orgDisableArrowKeys = false;
            this.txtSurFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtSurFr.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtSurFr.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtSurFr.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton3});
            this.txtSurFr.Size = new System.Drawing.Size(99, 19);
            this.txtSurFr.TabIndex = 5;
            // 
            // DropDownButton3
            // 
            this.DropDownButton3.Name = "DropDownButton3";
            // 
            // Label78
            // 
            this.Label78.AutoSize = true;
            this.Label78.Location = new System.Drawing.Point(187, 83);
            this.Label78.Name = "Label78";
            this.Label78.Size = new System.Drawing.Size(21, 13);
            this.Label78.TabIndex = 14;
            this.Label78.Text = "～";
            // 
            // txtTankaFr
            // 
            this.txtTankaFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtTankaFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtTankaFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtTankaFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtTankaFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtTankaFr.Location = new System.Drawing.Point(84, 102);
            this.txtTankaFr.Name = "txtTankaFr";
            this.txtTankaFr.orgDisableArrowKeys = false;
            this.txtTankaFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtTankaFr.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtTankaFr.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtTankaFr.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton4});
            this.txtTankaFr.Size = new System.Drawing.Size(99, 19);
            this.txtTankaFr.TabIndex = 7;
            this.txtTankaFr.Visible = false;
            // 
            // DropDownButton4
            // 
            this.DropDownButton4.Name = "DropDownButton4";
            // 
            // txtKinFr
            // 
            this.txtKinFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtKinFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.txtKinFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtKinFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            this.txtKinFr.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtKinFr.Location = new System.Drawing.Point(439, 102);
            this.txtKinFr.Name = "txtKinFr";
            this.txtKinFr.orgDisableArrowKeys = false;
            this.txtKinFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Discard;
            this.txtKinFr.orgMaxValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            0});
            this.txtKinFr.orgMinValue = new decimal(new int[] {
            -1,
            -1,
            -1,
            -2147483648});
            this.txtKinFr.SideButtons.AddRange(new GrapeCity.Win.Editors.SideButtonBase[] {
            this.DropDownButton5});
            this.txtKinFr.Size = new System.Drawing.Size(99, 19);
            this.txtKinFr.TabIndex = 9;
            this.txtKinFr.Visible = false;
            // 
            // DropDownButton5
            // 
            this.DropDownButton5.Name = "DropDownButton5";
            // 
            // Label73
            // 
            this.Label73.AutoSize = true;
            this.Label73.Location = new System.Drawing.Point(385, 39);
            this.Label73.Name = "Label73";
            this.Label73.Size = new System.Drawing.Size(21, 13);
            this.Label73.TabIndex = 14;
            this.Label73.Text = "～";
            // 
            // txtBikou
            // 
            this.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtBikou.HighlightText = true;
            this.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtBikou.Location = new System.Drawing.Point(84, 146);
            this.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtBikou.Name = "txtBikou";
            this.txtBikou.Size = new System.Drawing.Size(150, 19);
            this.txtBikou.TabIndex = 11;
            // 
            // Label56
            // 
            this.Label56.AutoSize = true;
            this.Label56.Location = new System.Drawing.Point(238, 61);
            this.Label56.Name = "Label56";
            this.Label56.Size = new System.Drawing.Size(49, 13);
            this.Label56.TabIndex = 14;
            this.Label56.Text = "を含む";
            // 
            // Label24
            // 
            this.Label24.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label24.Location = new System.Drawing.Point(7, 36);
            this.Label24.Name = "Label24";
            this.Label24.Size = new System.Drawing.Size(77, 19);
            this.Label24.TabIndex = 1;
            this.Label24.Text = "商品";
            this.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label25
            // 
            this.Label25.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label25.Location = new System.Drawing.Point(7, 58);
            this.Label25.Name = "Label25";
            this.Label25.Size = new System.Drawing.Size(77, 19);
            this.Label25.TabIndex = 1;
            this.Label25.Text = "品名";
            this.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label28
            // 
            this.Label28.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label28.Location = new System.Drawing.Point(7, 80);
            this.Label28.Name = "Label28";
            this.Label28.Size = new System.Drawing.Size(77, 19);
            this.Label28.TabIndex = 1;
            this.Label28.Text = "数量";
            this.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label36
            // 
            this.Label36.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label36.Location = new System.Drawing.Point(362, 146);
            this.Label36.Name = "Label36";
            this.Label36.Size = new System.Drawing.Size(77, 19);
            this.Label36.TabIndex = 1;
            this.Label36.Text = "マーク";
            this.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label29
            // 
            this.Label29.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label29.Location = new System.Drawing.Point(7, 102);
            this.Label29.Name = "Label29";
            this.Label29.Size = new System.Drawing.Size(77, 19);
            this.Label29.TabIndex = 1;
            this.Label29.Text = "単価";
            this.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Label29.Visible = false;
            // 
            // Label34
            // 
            this.Label34.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label34.Location = new System.Drawing.Point(362, 102);
            this.Label34.Name = "Label34";
            this.Label34.Size = new System.Drawing.Size(77, 19);
            this.Label34.TabIndex = 1;
            this.Label34.Text = "金額";
            this.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.Label34.Visible = false;
            // 
            // Label82
            // 
            this.Label82.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label82.Location = new System.Drawing.Point(7, 146);
            this.Label82.Name = "Label82";
            this.Label82.Size = new System.Drawing.Size(77, 19);
            this.Label82.TabIndex = 1;
            this.Label82.Text = "備考";
            this.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblHinNm2Title
            // 
            this.lblHinNm2Title.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.lblHinNm2Title.Location = new System.Drawing.Point(362, 58);
            this.lblHinNm2Title.Name = "lblHinNm2Title";
            this.lblHinNm2Title.Size = new System.Drawing.Size(77, 19);
            this.lblHinNm2Title.TabIndex = 1;
            this.lblHinNm2Title.Text = "規格・型番";
            this.lblHinNm2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // TabPage3
            // 
            this.TabPage3.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage3.Controls.Add(this.pnlTab3);
            this.TabPage3.Location = new System.Drawing.Point(4, 23);
            this.TabPage3.Name = "TabPage3";
            this.TabPage3.Size = new System.Drawing.Size(722, 273);
            this.TabPage3.TabIndex = 2;
            this.TabPage3.Text = "抜粋条件(その他)";
            this.TabPage3.UseVisualStyleBackColor = true;
            // 
            // pnlTab3
            // 
            this.pnlTab3.Controls.Add(this.lblHinBnrNm3);
            this.pnlTab3.Controls.Add(this.txtHinBnrCd3);
            this.pnlTab3.Controls.Add(this.lblHinBnrNm2);
            this.pnlTab3.Controls.Add(this.txtHinBnrCd2);
            this.pnlTab3.Controls.Add(this.Label75);
            this.pnlTab3.Controls.Add(this.txtHinKbn1);
            this.pnlTab3.Controls.Add(this.lblHinBnrNm1);
            this.pnlTab3.Controls.Add(this.txtHinKbn2);
            this.pnlTab3.Controls.Add(this.lblHinKbnNm5);
            this.pnlTab3.Controls.Add(this.txtHinKbn3);
            this.pnlTab3.Controls.Add(this.lblHinKbnNm4);
            this.pnlTab3.Controls.Add(this.txtHinKbn4);
            this.pnlTab3.Controls.Add(this.lblHinKbnNm3);
            this.pnlTab3.Controls.Add(this.txtHinKbn5);
            this.pnlTab3.Controls.Add(this.lblHinKbnNm2);
            this.pnlTab3.Controls.Add(this.txtHinBnrCd1);
            this.pnlTab3.Controls.Add(this.lblHinKbnNm1);
            this.pnlTab3.Controls.Add(this.Label42);
            this.pnlTab3.Controls.Add(this.Label41);
            this.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTab3.Location = new System.Drawing.Point(0, 0);
            this.pnlTab3.Name = "pnlTab3";
            this.pnlTab3.Size = new System.Drawing.Size(722, 273);
            this.pnlTab3.TabIndex = 19;
            // 
            // lblHinBnrNm3
            // 
            this.lblHinBnrNm3.AutoSize = true;
            this.lblHinBnrNm3.Location = new System.Drawing.Point(547, 58);
            this.lblHinBnrNm3.Name = "lblHinBnrNm3";
            this.lblHinBnrNm3.Size = new System.Drawing.Size(105, 13);
            this.lblHinBnrNm3.TabIndex = 25;
            this.lblHinBnrNm3.Text = "商品分類名１２";
            // 
            // txtHinBnrCd3
            // 
            this.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinBnrCd3.Format = "Aa9#";
            this.txtHinBnrCd3.HighlightText = true;
            this.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinBnrCd3.Location = new System.Drawing.Point(492, 55);
            this.txtHinBnrCd3.MaxLength = 4;
            this.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinBnrCd3.Name = "txtHinBnrCd3";
            this.txtHinBnrCd3.orgHinBnrCd1Text = this.txtHinBnrCd1;
            this.txtHinBnrCd3.orgHinBnrCd2Text = this.txtHinBnrCd2;
            this.txtHinBnrCd3.orgHinBnrCd3Text = null;
            this.txtHinBnrCd3.orgInvalidCdClear = true;
            this.txtHinBnrCd3.orgLabelNm1 = null;
            this.txtHinBnrCd3.orgLabelNm2 = null;
            this.txtHinBnrCd3.orgLabelRm = this.lblHinBnrNm3;
            this.txtHinBnrCd3.orgNeedHinKouseihinFl = -1;
            this.txtHinBnrCd3.orgNeedKeyDownSansyo = true;
            this.txtHinBnrCd3.orgNeedValidCheck = true;
            this.txtHinBnrCd3.orgNeedZaikoYou = false;
            this.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3;
            this.txtHinBnrCd3.Size = new System.Drawing.Size(55, 19);
            this.txtHinBnrCd3.TabIndex = 7;
            this.txtHinBnrCd3.Text = "1234";
            // 
            // txtHinBnrCd1
            // 
            this.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinBnrCd1.Format = "Aa9#";
            this.txtHinBnrCd1.HighlightText = true;
            this.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinBnrCd1.Location = new System.Drawing.Point(94, 55);
            this.txtHinBnrCd1.MaxLength = 4;
            this.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinBnrCd1.Name = "txtHinBnrCd1";
            this.txtHinBnrCd1.orgHinBnrCd1Text = null;
            this.txtHinBnrCd1.orgHinBnrCd2Text = this.txtHinBnrCd2;
            this.txtHinBnrCd1.orgHinBnrCd3Text = this.txtHinBnrCd3;
            this.txtHinBnrCd1.orgInvalidCdClear = true;
            this.txtHinBnrCd1.orgLabelNm1 = null;
            this.txtHinBnrCd1.orgLabelNm2 = null;
            this.txtHinBnrCd1.orgLabelRm = this.lblHinBnrNm1;
            this.txtHinBnrCd1.orgNeedHinKouseihinFl = -1;
            this.txtHinBnrCd1.orgNeedKeyDownSansyo = true;
            this.txtHinBnrCd1.orgNeedValidCheck = true;
            this.txtHinBnrCd1.orgNeedZaikoYou = false;
            this.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1;
            this.txtHinBnrCd1.Size = new System.Drawing.Size(55, 19);
            this.txtHinBnrCd1.TabIndex = 5;
            this.txtHinBnrCd1.Text = "1234";
            // 
            // txtHinBnrCd2
            // 
            this.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            this.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinBnrCd2.Format = "Aa9#";
            this.txtHinBnrCd2.HighlightText = true;
            this.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable;
            this.txtHinBnrCd2.Location = new System.Drawing.Point(293, 55);
            this.txtHinBnrCd2.MaxLength = 4;
            this.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinBnrCd2.Name = "txtHinBnrCd2";
            this.txtHinBnrCd2.orgHinBnrCd1Text = this.txtHinBnrCd1;
            this.txtHinBnrCd2.orgHinBnrCd2Text = null;
            this.txtHinBnrCd2.orgHinBnrCd3Text = this.txtHinBnrCd3;
            this.txtHinBnrCd2.orgInvalidCdClear = true;
            this.txtHinBnrCd2.orgLabelNm1 = null;
            this.txtHinBnrCd2.orgLabelNm2 = null;
            this.txtHinBnrCd2.orgLabelRm = this.lblHinBnrNm2;
            this.txtHinBnrCd2.orgNeedHinKouseihinFl = -1;
            this.txtHinBnrCd2.orgNeedKeyDownSansyo = true;
            this.txtHinBnrCd2.orgNeedValidCheck = true;
            this.txtHinBnrCd2.orgNeedZaikoYou = false;
            this.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            this.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2;
            this.txtHinBnrCd2.Size = new System.Drawing.Size(55, 19);
            this.txtHinBnrCd2.TabIndex = 6;
            this.txtHinBnrCd2.Text = "1234";
            // 
            // lblHinBnrNm2
            // 
            this.lblHinBnrNm2.AutoSize = true;
            this.lblHinBnrNm2.Location = new System.Drawing.Point(347, 58);
            this.lblHinBnrNm2.Name = "lblHinBnrNm2";
            this.lblHinBnrNm2.Size = new System.Drawing.Size(105, 13);
            this.lblHinBnrNm2.TabIndex = 24;
            this.lblHinBnrNm2.Text = "商品分類名１２";
            // 
            // lblHinBnrNm1
            // 
            this.lblHinBnrNm1.AutoSize = true;
            this.lblHinBnrNm1.Location = new System.Drawing.Point(148, 58);
            this.lblHinBnrNm1.Name = "lblHinBnrNm1";
            this.lblHinBnrNm1.Size = new System.Drawing.Size(105, 13);
            this.lblHinBnrNm1.TabIndex = 12;
            this.lblHinBnrNm1.Text = "商品分類名１２";
            // 
            // Label75
            // 
            this.Label75.AutoSize = true;
            this.Label75.Location = new System.Drawing.Point(13, 18);
            this.Label75.Name = "Label75";
            this.Label75.Size = new System.Drawing.Size(105, 13);
            this.Label75.TabIndex = 18;
            this.Label75.Text = "商品マスタ条件";
            this.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtHinKbn1
            // 
            this.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinKbn1.BackColor = System.Drawing.Color.White;
            this.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinKbn1.ForeColor = System.Drawing.Color.Black;
            this.txtHinKbn1.Format = "H";
            this.txtHinKbn1.HighlightText = true;
            this.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtHinKbn1.Location = new System.Drawing.Point(178, 31);
            this.txtHinKbn1.MaxLength = 1;
            this.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinKbn1.Name = "txtHinKbn1";
            this.txtHinKbn1.Size = new System.Drawing.Size(20, 19);
            this.txtHinKbn1.TabIndex = 0;
            // 
            // txtHinKbn2
            // 
            this.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinKbn2.Format = "H";
            this.txtHinKbn2.HighlightText = true;
            this.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtHinKbn2.Location = new System.Drawing.Point(288, 31);
            this.txtHinKbn2.MaxLength = 1;
            this.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinKbn2.Name = "txtHinKbn2";
            this.txtHinKbn2.Size = new System.Drawing.Size(20, 19);
            this.txtHinKbn2.TabIndex = 1;
            // 
            // lblHinKbnNm5
            // 
            this.lblHinKbnNm5.AutoSize = true;
            this.lblHinKbnNm5.Location = new System.Drawing.Point(560, 34);
            this.lblHinKbnNm5.Name = "lblHinKbnNm5";
            this.lblHinKbnNm5.Size = new System.Drawing.Size(77, 13);
            this.lblHinKbnNm5.TabIndex = 9;
            this.lblHinKbnNm5.Text = "ＫＫＫＫＱ";
            // 
            // txtHinKbn3
            // 
            this.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinKbn3.Format = "H";
            this.txtHinKbn3.HighlightText = true;
            this.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtHinKbn3.Location = new System.Drawing.Point(402, 31);
            this.txtHinKbn3.MaxLength = 1;
            this.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinKbn3.Name = "txtHinKbn3";
            this.txtHinKbn3.Size = new System.Drawing.Size(20, 19);
            this.txtHinKbn3.TabIndex = 2;
            // 
            // lblHinKbnNm4
            // 
            this.lblHinKbnNm4.AutoSize = true;
            this.lblHinKbnNm4.Location = new System.Drawing.Point(438, 34);
            this.lblHinKbnNm4.Name = "lblHinKbnNm4";
            this.lblHinKbnNm4.Size = new System.Drawing.Size(77, 13);
            this.lblHinKbnNm4.TabIndex = 9;
            this.lblHinKbnNm4.Text = "ＫＫＫＫＱ";
            // 
            // txtHinKbn4
            // 
            this.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinKbn4.Format = "H";
            this.txtHinKbn4.HighlightText = true;
            this.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtHinKbn4.Location = new System.Drawing.Point(521, 31);
            this.txtHinKbn4.MaxLength = 1;
            this.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinKbn4.Name = "txtHinKbn4";
            this.txtHinKbn4.Size = new System.Drawing.Size(20, 19);
            this.txtHinKbn4.TabIndex = 3;
            // 
            // lblHinKbnNm3
            // 
            this.lblHinKbnNm3.AutoSize = true;
            this.lblHinKbnNm3.Location = new System.Drawing.Point(323, 34);
            this.lblHinKbnNm3.Name = "lblHinKbnNm3";
            this.lblHinKbnNm3.Size = new System.Drawing.Size(77, 13);
            this.lblHinKbnNm3.TabIndex = 9;
            this.lblHinKbnNm3.Text = "ＫＫＫＫＱ";
            // 
            // txtHinKbn5
            // 
            this.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtHinKbn5.Format = "H";
            this.txtHinKbn5.HighlightText = true;
            this.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.txtHinKbn5.Location = new System.Drawing.Point(643, 31);
            this.txtHinKbn5.MaxLength = 1;
            this.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtHinKbn5.Name = "txtHinKbn5";
            this.txtHinKbn5.Size = new System.Drawing.Size(20, 19);
            this.txtHinKbn5.TabIndex = 4;
            // 
            // lblHinKbnNm2
            // 
            this.lblHinKbnNm2.AutoSize = true;
            this.lblHinKbnNm2.Location = new System.Drawing.Point(208, 34);
            this.lblHinKbnNm2.Name = "lblHinKbnNm2";
            this.lblHinKbnNm2.Size = new System.Drawing.Size(77, 13);
            this.lblHinKbnNm2.TabIndex = 9;
            this.lblHinKbnNm2.Text = "ＫＫＫＫＱ";
            // 
            // lblHinKbnNm1
            // 
            this.lblHinKbnNm1.AutoSize = true;
            this.lblHinKbnNm1.Location = new System.Drawing.Point(100, 34);
            this.lblHinKbnNm1.Name = "lblHinKbnNm1";
            this.lblHinKbnNm1.Size = new System.Drawing.Size(77, 13);
            this.lblHinKbnNm1.TabIndex = 0;
            this.lblHinKbnNm1.Text = "ＫＫＫＫＱ";
            // 
            // Label42
            // 
            this.Label42.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label42.Location = new System.Drawing.Point(17, 55);
            this.Label42.Name = "Label42";
            this.Label42.Size = new System.Drawing.Size(77, 19);
            this.Label42.TabIndex = 2;
            this.Label42.Text = "商品分類";
            this.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label41
            // 
            this.Label41.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label41.Location = new System.Drawing.Point(17, 31);
            this.Label41.Name = "Label41";
            this.Label41.Size = new System.Drawing.Size(77, 19);
            this.Label41.TabIndex = 2;
            this.Label41.Text = "商品区分";
            this.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // TabPage6
            // 
            this.TabPage6.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.TabPage6.Controls.Add(this.pnl6);
            this.TabPage6.Location = new System.Drawing.Point(4, 23);
            this.TabPage6.Name = "TabPage6";
            this.TabPage6.Padding = new System.Windows.Forms.Padding(3);
            this.TabPage6.Size = new System.Drawing.Size(722, 273);
            this.TabPage6.TabIndex = 5;
            this.TabPage6.Text = "帳票設定";
            // 
            // pnl6
            // 
            this.pnl6.Controls.Add(this.txtDesignSheetNm);
            this.pnl6.Controls.Add(this.btnShowDesignXls);
            this.pnl6.Controls.Add(this.Label51);
            this.pnl6.Controls.Add(this.chkKaiPage);
            this.pnl6.Controls.Add(this.Label46);
            this.pnl6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnl6.Location = new System.Drawing.Point(3, 3);
            this.pnl6.Name = "pnl6";
            this.pnl6.Size = new System.Drawing.Size(716, 267);
            this.pnl6.TabIndex = 2;
            // 
            // txtDesignSheetNm
            // 
            this.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.txtDesignSheetNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Move;
            this.txtDesignSheetNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            this.txtDesignSheetNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.txtDesignSheetNm.HighlightText = true;
            this.txtDesignSheetNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
            this.txtDesignSheetNm.Location = new System.Drawing.Point(151, 33);
            this.txtDesignSheetNm.MaxLength = 30;
            this.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            this.txtDesignSheetNm.Name = "txtDesignSheetNm";
            this.txtDesignSheetNm.Size = new System.Drawing.Size(224, 19);
            this.txtDesignSheetNm.TabIndex = 1;
            this.txtDesignSheetNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ";
            // 
            // btnShowDesignXls
            // 
            this.btnShowDesignXls.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnShowDesignXls.ForeColor = System.Drawing.Color.White;
            this.btnShowDesignXls.Location = new System.Drawing.Point(381, 30);
            this.btnShowDesignXls.Name = "btnShowDesignXls";
            this.btnShowDesignXls.Size = new System.Drawing.Size(205, 25);
            this.btnShowDesignXls.TabIndex = 2;
            this.btnShowDesignXls.Text = "デザインファイルを表示(&H)";
            this.btnShowDesignXls.UseVisualStyleBackColor = false;
            // 
            // Label51
            // 
            this.Label51.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label51.Location = new System.Drawing.Point(15, 33);
            this.Label51.Name = "Label51";
            this.Label51.Size = new System.Drawing.Size(135, 19);
            this.Label51.TabIndex = 28;
            this.Label51.Text = "デザインシート名";
            this.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Label46
            // 
            this.Label46.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label46.Location = new System.Drawing.Point(15, 11);
            this.Label46.Name = "Label46";
            this.Label46.Size = new System.Drawing.Size(77, 19);
            this.Label46.TabIndex = 27;
            this.Label46.Text = "改ページ";
            this.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnCancel
            // 
            this.btnCancel.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnCancel.ForeColor = System.Drawing.Color.White;
            this.btnCancel.Location = new System.Drawing.Point(631, 360);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(100, 27);
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)";
            this.btnCancel.UseVisualStyleBackColor = false;
            // 
            // btnOk
            // 
            this.btnOk.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            this.btnOk.ForeColor = System.Drawing.Color.White;
            this.btnOk.Location = new System.Drawing.Point(531, 360);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(100, 27);
            this.btnOk.TabIndex = 2;
            this.btnOk.Text = "OK(F5)";
            this.btnOk.UseVisualStyleBackColor = false;
            // 
            // Label21
            // 
            this.Label21.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            this.Label21.Location = new System.Drawing.Point(27, 364);
            this.Label21.Name = "Label21";
            this.Label21.Size = new System.Drawing.Size(77, 19);
            this.Label21.TabIndex = 16;
            this.Label21.Text = "プリンタ";
            this.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // cboPrinter
            // 
            this.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Insert;
            this.cboPrinter.BackColor = System.Drawing.Color.White;
            this.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.cboPrinter.DropDown.AllowResize = false;
            this.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat;
            this.cboPrinter.ForeColor = System.Drawing.Color.Black;
            this.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cboPrinter.ListHeaderPane.Visible = false;
            this.cboPrinter.Location = new System.Drawing.Point(105, 364);
            this.cboPrinter.Name = "cboPrinter";
            this.cboPrinter.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            this.cboPrinter.Size = new System.Drawing.Size(400, 19);
            this.cboPrinter.TabIndex = 0;
            // 
            // ContextMenuStrip1
            // 
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.menuItemToLeft,
            this.menuItemToRight,
            this.menuItemChange});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            this.ContextMenuStrip1.Size = new System.Drawing.Size(147, 70);
            // 
            // menuItemToLeft
            // 
            this.menuItemToLeft.Name = "menuItemToLeft";
            this.menuItemToLeft.Size = new System.Drawing.Size(146, 22);
            this.menuItemToLeft.Text = "列を左に移動";
            // 
            // menuItemToRight
            // 
            this.menuItemToRight.Name = "menuItemToRight";
            this.menuItemToRight.Size = new System.Drawing.Size(146, 22);
            this.menuItemToRight.Text = "列を右移動";
            // 
            // menuItemChange
            // 
            this.menuItemChange.Name = "menuItemChange";
            this.menuItemChange.Size = new System.Drawing.Size(146, 22);
            this.menuItemChange.Text = "出力項目変更";
            // 
            // FRM_LZ01_002
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(240, 245, 240);
            this.ClientSize = new System.Drawing.Size(744, 396);
            this.Controls.Add(this.cboPrinter);
            this.Controls.Add(this.Label21);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOk);
            this.Controls.Add(this.tab1);
            this.Controls.Add(this.Panel1);
            this.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FRM_LZ01_002";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "入出庫明細表　詳細設定";
            this.Panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.cboJoken).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboKey1).EndInit();
            this.tab1.ResumeLayout(false);
            this.TabPage4.ResumeLayout(false);
            this.TabPage4.PerformLayout();
            this.TabPage5.ResumeLayout(false);
            this.Panel2.ResumeLayout(false);
            this.Panel2.PerformLayout();
            this.pnlKoumokuGoukei.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem).EndInit();
            this.spdOutputItem_Sheet1.FilterBarHeaderStyle.Locked = false;
            this.spdOutputItem_Sheet1.FilterBar.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdOutputItem_Sheet1.SheetCornerStyle.Locked = false;
            this.spdOutputItem_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet1.RowHeader.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet1.Protect = true;
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem_Sheet1).EndInit();
            this.spdOutputItem_Sheet2.FilterBarHeaderStyle.Locked = false;
            this.spdOutputItem_Sheet2.FilterBar.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet2.ColumnFooterSheetCornerStyle.Locked = false;
            this.spdOutputItem_Sheet2.SheetCornerStyle.Locked = false;
            this.spdOutputItem_Sheet2.ColumnFooter.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet2.RowHeader.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet2.ColumnHeader.DefaultStyle.Locked = false;
            this.spdOutputItem_Sheet2.Protect = true;
            ((System.ComponentModel.ISupportInitialize)this.spdOutputItem_Sheet2).EndInit();
            this.TabPage1.ResumeLayout(false);
            this.pnlTab1.ResumeLayout(false);
            this.pnlTab1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtChgYmdTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtChgYmdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboSyoriKbn).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtNyuSoukoCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSyuSoukoCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtJyuNoFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtJyuNoTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDenNoFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtDenNoTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtInpman).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTekiyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboJigyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtBukaCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTanCd).EndInit();
            this.TabPage2.ResumeLayout(false);
            this.pnlTab2.ResumeLayout(false);
            this.pnlTab2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtKinTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboDenkuRm).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTankaTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinCdFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSurTo).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinCdTo).EndInit();
            this.pnlMark.ResumeLayout(false);
            this.pnlMark.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtHinmei).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKikaku).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtSurFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtTankaFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtKinFr).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtBikou).EndInit();
            this.TabPage3.ResumeLayout(false);
            this.pnlTab3.ResumeLayout(false);
            this.pnlTab3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinBnrCd2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtHinKbn5).EndInit();
            this.TabPage6.ResumeLayout(false);
            this.pnl6.ResumeLayout(false);
            this.pnl6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtDesignSheetNm).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.cboPrinter).EndInit();
            this.ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);

        }
    }
}
