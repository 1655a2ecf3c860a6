Partial Class FRM_D61_001
    Inherits MiteRio.FRM_COM01_001

    'NOTE: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D61_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.txtUriDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblUriDenNo_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblRepDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.txtTokskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtNounyuCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtFaxNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTelNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.lblGotan_Title = New System.Windows.Forms.Label()
        Me.lblFax_Title = New System.Windows.Forms.Label()
        Me.lblTel_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.lblNounyu_Title = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd = New System.Windows.Forms.Panel()
        Me.txtSoukoCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtHinCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtRepairResult = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRepairContent = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRepairCost = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblHinNm2 = New System.Windows.Forms.Label()
        Me.lblHinNm1 = New System.Windows.Forms.Label()
        Me.txtRepYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtRepYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.txtSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtRepNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRepNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.lblRepResu_Title = New System.Windows.Forms.Label()
        Me.lblRepCont_Title = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblKeisyo = New System.Windows.Forms.Label()
        Me.txtGotantou_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblRepGotan_Title = New System.Windows.Forms.Label()
        Me.txtFaxNo_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTelNo_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblRepFax_Title = New System.Windows.Forms.Label()
        Me.lblRepTel_Title = New System.Windows.Forms.Label()
        Me.txtPostNo_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr1_Rep = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblRepAdr_Title = New System.Windows.Forms.Label()
        Me.lblRepSaki_Title = New System.Windows.Forms.Label()
        Me.lblRepKikan_Title = New System.Windows.Forms.Label()
        Me.lblSouko_Title = New System.Windows.Forms.Label()
        Me.lblSur_Title = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTan_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblHin_Title = New System.Windows.Forms.Label()
        Me.lblSitu_Title = New System.Windows.Forms.Label()
        Me.pnlJoukyoFl = New System.Windows.Forms.Panel()
        Me.radRepMaint_End = New MiteRio.Ctl_ColorRadio()
        Me.radMaint = New MiteRio.Ctl_ColorRadio()
        Me.radRepair = New MiteRio.Ctl_ColorRadio()
        Me.radReserve = New MiteRio.Ctl_ColorRadio()
        Me.PnlRen = New System.Windows.Forms.Panel()
        Me.txtRenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblRentKikan_Title = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtRenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuZaiko = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtUriDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBd.SuspendLayout()
        Me.pnlBd.SuspendLayout()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepairResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepairContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepairCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRepNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxNo_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1_Rep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJoukyoFl.SuspendLayout()
        Me.PnlRen.SuspendLayout()
        CType(Me.txtRenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 547)
        Me.pnlFoot.Size = New System.Drawing.Size(958, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblDenpyoInfo, 0)
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(958, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Controls.Add(Me.lblSetumei)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(958, 513)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(460, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(956, 49)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.txtUriDenNo)
        Me.pnlKey.Controls.Add(Me.lblUriDenNo_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblRepDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(950, 30)
        Me.pnlKey.TabIndex = 0
        '
        'txtUriDenNo
        '
        Me.txtUriDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtUriDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtUriDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtUriDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUriDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUriDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtUriDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtUriDenNo.Format = "9"
        Me.txtUriDenNo.HighlightText = True
        Me.txtUriDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriDenNo.Location = New System.Drawing.Point(306, 1)
        Me.txtUriDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtUriDenNo.MaxLength = 9
        Me.txtUriDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtUriDenNo.Name = "txtUriDenNo"
        Me.txtUriDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtUriDenNo.Size = New System.Drawing.Size(90, 19)
        Me.txtUriDenNo.TabIndex = 3
        Me.txtUriDenNo.Text = "999999999"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblUriDenNo_Title
        '
        Me.lblUriDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblUriDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblUriDenNo_Title.Location = New System.Drawing.Point(215, 1)
        Me.lblUriDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblUriDenNo_Title.Name = "lblUriDenNo_Title"
        Me.lblUriDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblUriDenNo_Title.TabIndex = 2
        Me.lblUriDenNo_Title.Text = "売上伝票No"
        Me.lblUriDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(90, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(90, 19)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblRepDenNo_Title
        '
        Me.lblRepDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblRepDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepDenNo_Title.Name = "lblRepDenNo_Title"
        Me.lblRepDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepDenNo_Title.TabIndex = 0
        Me.lblRepDenNo_Title.Text = "修理伝票No"
        Me.lblRepDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 49)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(956, 114)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "貸出情報"
        '
        'pnlHd
        '
        Me.pnlHd.Controls.Add(Me.txtTokskCd)
        Me.pnlHd.Controls.Add(Me.txtNounyuCd)
        Me.pnlHd.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHd.Controls.Add(Me.txtGotantou)
        Me.pnlHd.Controls.Add(Me.txtFaxNo)
        Me.pnlHd.Controls.Add(Me.txtTelNo)
        Me.pnlHd.Controls.Add(Me.txtPostNo)
        Me.pnlHd.Controls.Add(Me.txtAdr2)
        Me.pnlHd.Controls.Add(Me.txtAdr1)
        Me.pnlHd.Controls.Add(Me.txtNounyuNm2)
        Me.pnlHd.Controls.Add(Me.txtNounyuNm1)
        Me.pnlHd.Controls.Add(Me.lblTokskNm)
        Me.pnlHd.Controls.Add(Me.lblGotan_Title)
        Me.pnlHd.Controls.Add(Me.lblFax_Title)
        Me.pnlHd.Controls.Add(Me.lblTel_Title)
        Me.pnlHd.Controls.Add(Me.lblToksk_Title)
        Me.pnlHd.Controls.Add(Me.lblAdr_Title)
        Me.pnlHd.Controls.Add(Me.lblNounyu_Title)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(950, 95)
        Me.pnlHd.TabIndex = 0
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(90, 5)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.ReadOnly = True
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 1
        Me.txtTokskCd.TabStop = False
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Enabled = False
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(90, 26)
        Me.txtNounyuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtNounyuCd.Size = New System.Drawing.Size(125, 19)
        Me.txtNounyuCd.TabIndex = 2
        Me.txtNounyuCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(744, 68)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 21
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(591, 68)
        Me.txtGotantou.MaxLength = 20
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(150, 19)
        Me.txtGotantou.TabIndex = 10
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtFaxNo
        '
        Me.txtFaxNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFaxNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFaxNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFaxNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFaxNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFaxNo.HighlightText = True
        Me.txtFaxNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxNo.Location = New System.Drawing.Point(306, 70)
        Me.txtFaxNo.MaxLength = 15
        Me.txtFaxNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.txtFaxNo.TabIndex = 9
        Me.txtFaxNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTelNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTelNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(90, 68)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(122, 19)
        Me.txtTelNo.TabIndex = 8
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(90, 47)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(122, 19)
        Me.txtPostNo.TabIndex = 5
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(508, 47)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr2.TabIndex = 7
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(218, 47)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr1.TabIndex = 6
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNounyuNm2
        '
        Me.txtNounyuNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuNm2.HighlightText = True
        Me.txtNounyuNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm2.Location = New System.Drawing.Point(508, 26)
        Me.txtNounyuNm2.MaxLength = 40
        Me.txtNounyuNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuNm2.Name = "txtNounyuNm2"
        Me.txtNounyuNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtNounyuNm2.TabIndex = 4
        Me.txtNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNounyuNm1
        '
        Me.txtNounyuNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtNounyuNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtNounyuNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuNm1.HighlightText = True
        Me.txtNounyuNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm1.Location = New System.Drawing.Point(218, 26)
        Me.txtNounyuNm1.MaxLength = 40
        Me.txtNounyuNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuNm1.Name = "txtNounyuNm1"
        Me.txtNounyuNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtNounyuNm1.TabIndex = 3
        Me.txtNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTokskNm
        '
        Me.lblTokskNm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm.Location = New System.Drawing.Point(215, 5)
        Me.lblTokskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblTokskNm.TabIndex = 11
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotan_Title
        '
        Me.lblGotan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotan_Title.Location = New System.Drawing.Point(505, 68)
        Me.lblGotan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotan_Title.Name = "lblGotan_Title"
        Me.lblGotan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotan_Title.TabIndex = 9
        Me.lblGotan_Title.Text = "先方担当者"
        Me.lblGotan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFax_Title
        '
        Me.lblFax_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFax_Title.ForeColor = System.Drawing.Color.Black
        Me.lblFax_Title.Location = New System.Drawing.Point(215, 70)
        Me.lblFax_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFax_Title.Name = "lblFax_Title"
        Me.lblFax_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblFax_Title.TabIndex = 8
        Me.lblFax_Title.Text = "FAX"
        Me.lblFax_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTel_Title
        '
        Me.lblTel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTel_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTel_Title.Location = New System.Drawing.Point(3, 68)
        Me.lblTel_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTel_Title.Name = "lblTel_Title"
        Me.lblTel_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTel_Title.TabIndex = 7
        Me.lblTel_Title.Text = "TEL"
        Me.lblTel_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(3, 5)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 5
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(3, 47)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyu_Title
        '
        Me.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyu_Title.Location = New System.Drawing.Point(3, 26)
        Me.lblNounyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyu_Title.Name = "lblNounyu_Title"
        Me.lblNounyu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyu_Title.TabIndex = 0
        Me.lblNounyu_Title.Text = "納入先"
        Me.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 163)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(956, 321)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "修理情報"
        '
        'pnlBd
        '
        Me.pnlBd.Controls.Add(Me.txtSoukoCd)
        Me.pnlBd.Controls.Add(Me.txtHinCd)
        Me.pnlBd.Controls.Add(Me.txtRepairResult)
        Me.pnlBd.Controls.Add(Me.txtRepairContent)
        Me.pnlBd.Controls.Add(Me.txtRepairCost)
        Me.pnlBd.Controls.Add(Me.lblHinNm2)
        Me.pnlBd.Controls.Add(Me.lblHinNm1)
        Me.pnlBd.Controls.Add(Me.txtRepYmdTo)
        Me.pnlBd.Controls.Add(Me.txtRepYmdFr)
        Me.pnlBd.Controls.Add(Me.Label21)
        Me.pnlBd.Controls.Add(Me.lblSoukoNm)
        Me.pnlBd.Controls.Add(Me.txtSur)
        Me.pnlBd.Controls.Add(Me.txtRepNm2)
        Me.pnlBd.Controls.Add(Me.txtRepNm1)
        Me.pnlBd.Controls.Add(Me.btnSansyo)
        Me.pnlBd.Controls.Add(Me.lblRepResu_Title)
        Me.pnlBd.Controls.Add(Me.lblRepCont_Title)
        Me.pnlBd.Controls.Add(Me.Label18)
        Me.pnlBd.Controls.Add(Me.lblKeisyo)
        Me.pnlBd.Controls.Add(Me.txtGotantou_Rep)
        Me.pnlBd.Controls.Add(Me.lblRepGotan_Title)
        Me.pnlBd.Controls.Add(Me.txtFaxNo_Rep)
        Me.pnlBd.Controls.Add(Me.txtTelNo_Rep)
        Me.pnlBd.Controls.Add(Me.lblRepFax_Title)
        Me.pnlBd.Controls.Add(Me.lblRepTel_Title)
        Me.pnlBd.Controls.Add(Me.txtPostNo_Rep)
        Me.pnlBd.Controls.Add(Me.txtAdr2_Rep)
        Me.pnlBd.Controls.Add(Me.txtAdr1_Rep)
        Me.pnlBd.Controls.Add(Me.lblRepAdr_Title)
        Me.pnlBd.Controls.Add(Me.lblRepSaki_Title)
        Me.pnlBd.Controls.Add(Me.lblRepKikan_Title)
        Me.pnlBd.Controls.Add(Me.lblSouko_Title)
        Me.pnlBd.Controls.Add(Me.lblSur_Title)
        Me.pnlBd.Controls.Add(Me.lblJigyouRm)
        Me.pnlBd.Controls.Add(Me.lblJigyou_Title)
        Me.pnlBd.Controls.Add(Me.txtTanCd)
        Me.pnlBd.Controls.Add(Me.lblTanRm)
        Me.pnlBd.Controls.Add(Me.lblTan_Title)
        Me.pnlBd.Controls.Add(Me.txtDenYmd)
        Me.pnlBd.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlBd.Controls.Add(Me.lblHin_Title)
        Me.pnlBd.Controls.Add(Me.lblSitu_Title)
        Me.pnlBd.Controls.Add(Me.pnlJoukyoFl)
        Me.pnlBd.Controls.Add(Me.PnlRen)
        Me.pnlBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd.Name = "pnlBd"
        Me.pnlBd.Size = New System.Drawing.Size(950, 302)
        Me.pnlBd.TabIndex = 0
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSoukoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(309, 98)
        Me.txtSoukoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSoukoCd.MaxLength = 14
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 8
        Me.txtSoukoCd.Text = "XXXX"
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(90, 31)
        Me.txtHinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtHinCd.Size = New System.Drawing.Size(125, 19)
        Me.txtHinCd.TabIndex = 2
        Me.txtHinCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'txtRepairResult
        '
        Me.txtRepairResult.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepairResult.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtRepairResult.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepairResult.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepairResult.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepairResult.DropDown.AllowDrop = False
        Me.txtRepairResult.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRepairResult.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepairResult.HighlightText = True
        Me.txtRepairResult.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRepairResult.Location = New System.Drawing.Point(306, 237)
        Me.txtRepairResult.MaxLength = 1000
        Me.txtRepairResult.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtRepairResult.Multiline = True
        Me.txtRepairResult.Name = "txtRepairResult"
        Me.txtRepairResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRepairResult.Size = New System.Drawing.Size(293, 59)
        Me.txtRepairResult.TabIndex = 22
        Me.txtRepairResult.Text = "コメント05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫ" &
    "ＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20"
        '
        'txtRepairContent
        '
        Me.txtRepairContent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepairContent.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtRepairContent.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepairContent.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepairContent.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepairContent.DropDown.AllowDrop = False
        Me.txtRepairContent.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRepairContent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepairContent.HighlightText = True
        Me.txtRepairContent.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRepairContent.Location = New System.Drawing.Point(3, 237)
        Me.txtRepairContent.MaxLength = 1000
        Me.txtRepairContent.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtRepairContent.Multiline = True
        Me.txtRepairContent.Name = "txtRepairContent"
        Me.txtRepairContent.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRepairContent.Size = New System.Drawing.Size(293, 59)
        Me.txtRepairContent.TabIndex = 21
        Me.txtRepairContent.Text = "コメント05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫ" &
    "ＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20ＫＫＫＫ05ＫＫＫＫ10ＫＫＫＫ15ＫＫＫＫ20"
        '
        'txtRepairCost
        '
        Me.txtRepairCost.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepairCost.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtRepairCost.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepairCost.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepairCost.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepairCost.HighlightText = True
        Me.txtRepairCost.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRepairCost.Location = New System.Drawing.Point(90, 197)
        Me.txtRepairCost.Name = "txtRepairCost"
        Me.txtRepairCost.orgDisableArrowKeys = False
        Me.txtRepairCost.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtRepairCost.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtRepairCost.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtRepairCost.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtRepairCost.Size = New System.Drawing.Size(122, 19)
        Me.txtRepairCost.TabIndex = 20
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'lblHinNm2
        '
        Me.lblHinNm2.AutoSize = True
        Me.lblHinNm2.Location = New System.Drawing.Point(511, 34)
        Me.lblHinNm2.Name = "lblHinNm2"
        Me.lblHinNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinNm2.TabIndex = 50
        Me.lblHinNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblHinNm1
        '
        Me.lblHinNm1.AutoSize = True
        Me.lblHinNm1.Location = New System.Drawing.Point(218, 34)
        Me.lblHinNm1.Name = "lblHinNm1"
        Me.lblHinNm1.Size = New System.Drawing.Size(287, 13)
        Me.lblHinNm1.TabIndex = 49
        Me.lblHinNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtRepYmdTo
        '
        Me.txtRepYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRepYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRepYmdTo.Location = New System.Drawing.Point(727, 98)
        Me.txtRepYmdTo.Name = "txtRepYmdTo"
        Me.txtRepYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtRepYmdTo.orgMaxValue = "9999/12/31"
        Me.txtRepYmdTo.orgMinValue = "0001/01/01"
        Me.txtRepYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRepYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtRepYmdTo.TabIndex = 10
        Me.txtRepYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtRepYmdFr
        '
        Me.txtRepYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRepYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRepYmdFr.Location = New System.Drawing.Point(595, 98)
        Me.txtRepYmdFr.Name = "txtRepYmdFr"
        Me.txtRepYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtRepYmdFr.orgMaxValue = "9999/12/31"
        Me.txtRepYmdFr.orgMinValue = "0001/01/01"
        Me.txtRepYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRepYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtRepYmdFr.TabIndex = 9
        Me.txtRepYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(700, 101)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(21, 13)
        Me.Label21.TabIndex = 48
        Me.Label21.Text = "～"
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(371, 101)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoNm.TabIndex = 42
        Me.lblSoukoNm.Text = "ＫＫＫＫＫ"
        '
        'txtSur
        '
        Me.txtSur.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSur.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSur.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSur.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSur.HighlightText = True
        Me.txtSur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSur.Location = New System.Drawing.Point(90, 98)
        Me.txtSur.Name = "txtSur"
        Me.txtSur.orgDisableArrowKeys = False
        Me.txtSur.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtSur.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSur.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSur.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtSur.Size = New System.Drawing.Size(125, 19)
        Me.txtSur.TabIndex = 7
        Me.txtSur.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'txtRepNm2
        '
        Me.txtRepNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtRepNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRepNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepNm2.HighlightText = True
        Me.txtRepNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRepNm2.Location = New System.Drawing.Point(508, 135)
        Me.txtRepNm2.MaxLength = 40
        Me.txtRepNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtRepNm2.Name = "txtRepNm2"
        Me.txtRepNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtRepNm2.TabIndex = 13
        Me.txtRepNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtRepNm1
        '
        Me.txtRepNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRepNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtRepNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRepNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRepNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRepNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRepNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRepNm1.HighlightText = True
        Me.txtRepNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRepNm1.Location = New System.Drawing.Point(218, 135)
        Me.txtRepNm1.MaxLength = 40
        Me.txtRepNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtRepNm1.Name = "txtRepNm1"
        Me.txtRepNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtRepNm1.TabIndex = 12
        Me.txtRepNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(90, 133)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(65, 21)
        Me.btnSansyo.TabIndex = 11
        Me.btnSansyo.Text = "参照"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'lblRepResu_Title
        '
        Me.lblRepResu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepResu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepResu_Title.Location = New System.Drawing.Point(306, 218)
        Me.lblRepResu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepResu_Title.Name = "lblRepResu_Title"
        Me.lblRepResu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepResu_Title.TabIndex = 34
        Me.lblRepResu_Title.Text = "修理結果"
        Me.lblRepResu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRepCont_Title
        '
        Me.lblRepCont_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepCont_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepCont_Title.Location = New System.Drawing.Point(3, 218)
        Me.lblRepCont_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepCont_Title.Name = "lblRepCont_Title"
        Me.lblRepCont_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepCont_Title.TabIndex = 33
        Me.lblRepCont_Title.Text = "修理内容"
        Me.lblRepCont_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(3, 197)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 19)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "修理費用"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeisyo
        '
        Me.lblKeisyo.BackColor = System.Drawing.Color.Transparent
        Me.lblKeisyo.ForeColor = System.Drawing.Color.Black
        Me.lblKeisyo.Location = New System.Drawing.Point(767, 176)
        Me.lblKeisyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKeisyo.Name = "lblKeisyo"
        Me.lblKeisyo.Size = New System.Drawing.Size(20, 19)
        Me.lblKeisyo.TabIndex = 31
        Me.lblKeisyo.Text = "様"
        Me.lblKeisyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGotantou_Rep
        '
        Me.txtGotantou_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtGotantou_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtGotantou_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGotantou_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou_Rep.HighlightText = True
        Me.txtGotantou_Rep.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou_Rep.Location = New System.Drawing.Point(614, 176)
        Me.txtGotantou_Rep.MaxLength = 20
        Me.txtGotantou_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtGotantou_Rep.Name = "txtGotantou_Rep"
        Me.txtGotantou_Rep.Size = New System.Drawing.Size(150, 19)
        Me.txtGotantou_Rep.TabIndex = 19
        Me.txtGotantou_Rep.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblRepGotan_Title
        '
        Me.lblRepGotan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepGotan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepGotan_Title.Location = New System.Drawing.Point(505, 176)
        Me.lblRepGotan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepGotan_Title.Name = "lblRepGotan_Title"
        Me.lblRepGotan_Title.Size = New System.Drawing.Size(111, 19)
        Me.lblRepGotan_Title.TabIndex = 29
        Me.lblRepGotan_Title.Text = "修理先担当者"
        Me.lblRepGotan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFaxNo_Rep
        '
        Me.txtFaxNo_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtFaxNo_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtFaxNo_Rep.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFaxNo_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxNo_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFaxNo_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFaxNo_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFaxNo_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFaxNo_Rep.HighlightText = True
        Me.txtFaxNo_Rep.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxNo_Rep.Location = New System.Drawing.Point(306, 176)
        Me.txtFaxNo_Rep.MaxLength = 15
        Me.txtFaxNo_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFaxNo_Rep.Name = "txtFaxNo_Rep"
        Me.txtFaxNo_Rep.Size = New System.Drawing.Size(115, 19)
        Me.txtFaxNo_Rep.TabIndex = 18
        Me.txtFaxNo_Rep.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtTelNo_Rep
        '
        Me.txtTelNo_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTelNo_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTelNo_Rep.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTelNo_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTelNo_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelNo_Rep.HighlightText = True
        Me.txtTelNo_Rep.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo_Rep.Location = New System.Drawing.Point(90, 176)
        Me.txtTelNo_Rep.MaxLength = 15
        Me.txtTelNo_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTelNo_Rep.Name = "txtTelNo_Rep"
        Me.txtTelNo_Rep.Size = New System.Drawing.Size(122, 19)
        Me.txtTelNo_Rep.TabIndex = 17
        Me.txtTelNo_Rep.Text = "XXXXQXXXXQXXXXQ"
        '
        'lblRepFax_Title
        '
        Me.lblRepFax_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepFax_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepFax_Title.Location = New System.Drawing.Point(215, 176)
        Me.lblRepFax_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepFax_Title.Name = "lblRepFax_Title"
        Me.lblRepFax_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepFax_Title.TabIndex = 26
        Me.lblRepFax_Title.Text = "FAX"
        Me.lblRepFax_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRepTel_Title
        '
        Me.lblRepTel_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepTel_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepTel_Title.Location = New System.Drawing.Point(3, 176)
        Me.lblRepTel_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepTel_Title.Name = "lblRepTel_Title"
        Me.lblRepTel_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepTel_Title.TabIndex = 25
        Me.lblRepTel_Title.Text = "TEL"
        Me.lblRepTel_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPostNo_Rep
        '
        Me.txtPostNo_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtPostNo_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtPostNo_Rep.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPostNo_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPostNo_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo_Rep.HighlightText = True
        Me.txtPostNo_Rep.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo_Rep.Location = New System.Drawing.Point(90, 155)
        Me.txtPostNo_Rep.MaxLength = 8
        Me.txtPostNo_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtPostNo_Rep.Name = "txtPostNo_Rep"
        Me.txtPostNo_Rep.Size = New System.Drawing.Size(122, 19)
        Me.txtPostNo_Rep.TabIndex = 14
        Me.txtPostNo_Rep.Text = "XXXXQXXX"
        '
        'txtAdr2_Rep
        '
        Me.txtAdr2_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr2_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr2_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr2_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2_Rep.HighlightText = True
        Me.txtAdr2_Rep.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2_Rep.Location = New System.Drawing.Point(508, 156)
        Me.txtAdr2_Rep.MaxLength = 40
        Me.txtAdr2_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr2_Rep.Name = "txtAdr2_Rep"
        Me.txtAdr2_Rep.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr2_Rep.TabIndex = 16
        Me.txtAdr2_Rep.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1_Rep
        '
        Me.txtAdr1_Rep.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtAdr1_Rep.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtAdr1_Rep.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1_Rep.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1_Rep.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1_Rep.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAdr1_Rep.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1_Rep.HighlightText = True
        Me.txtAdr1_Rep.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1_Rep.Location = New System.Drawing.Point(218, 156)
        Me.txtAdr1_Rep.MaxLength = 40
        Me.txtAdr1_Rep.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAdr1_Rep.Name = "txtAdr1_Rep"
        Me.txtAdr1_Rep.Size = New System.Drawing.Size(290, 19)
        Me.txtAdr1_Rep.TabIndex = 15
        Me.txtAdr1_Rep.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblRepAdr_Title
        '
        Me.lblRepAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepAdr_Title.Location = New System.Drawing.Point(3, 155)
        Me.lblRepAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepAdr_Title.Name = "lblRepAdr_Title"
        Me.lblRepAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepAdr_Title.TabIndex = 21
        Me.lblRepAdr_Title.Text = "住所"
        Me.lblRepAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRepSaki_Title
        '
        Me.lblRepSaki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepSaki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepSaki_Title.Location = New System.Drawing.Point(3, 134)
        Me.lblRepSaki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepSaki_Title.Name = "lblRepSaki_Title"
        Me.lblRepSaki_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepSaki_Title.TabIndex = 20
        Me.lblRepSaki_Title.Text = "修理先名"
        Me.lblRepSaki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRepKikan_Title
        '
        Me.lblRepKikan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRepKikan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRepKikan_Title.Location = New System.Drawing.Point(505, 98)
        Me.lblRepKikan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRepKikan_Title.Name = "lblRepKikan_Title"
        Me.lblRepKikan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRepKikan_Title.TabIndex = 18
        Me.lblRepKikan_Title.Text = "修理期間"
        Me.lblRepKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSouko_Title
        '
        Me.lblSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSouko_Title.Location = New System.Drawing.Point(218, 98)
        Me.lblSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSouko_Title.Name = "lblSouko_Title"
        Me.lblSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSouko_Title.TabIndex = 17
        Me.lblSouko_Title.Text = "倉庫"
        Me.lblSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSur_Title
        '
        Me.lblSur_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSur_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSur_Title.Location = New System.Drawing.Point(3, 98)
        Me.lblSur_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSur_Title.Name = "lblSur_Title"
        Me.lblSur_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSur_Title.TabIndex = 16
        Me.lblSur_Title.Text = "数量"
        Me.lblSur_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(601, 77)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 15
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(505, 77)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 14
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(309, 77)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(371, 77)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 13
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTan_Title
        '
        Me.lblTan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTan_Title.Location = New System.Drawing.Point(218, 77)
        Me.lblTan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTan_Title.Name = "lblTan_Title"
        Me.lblTan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTan_Title.TabIndex = 11
        Me.lblTan_Title.Text = "担当者"
        Me.lblTan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(90, 77)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(125, 19)
        Me.txtDenYmd.TabIndex = 5
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(3, 77)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 9
        Me.lblDenYmd_Title.Text = "伝票日付"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHin_Title
        '
        Me.lblHin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHin_Title.Location = New System.Drawing.Point(3, 31)
        Me.lblHin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHin_Title.Name = "lblHin_Title"
        Me.lblHin_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHin_Title.TabIndex = 8
        Me.lblHin_Title.Text = "商品"
        Me.lblHin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSitu_Title
        '
        Me.lblSitu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSitu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSitu_Title.Location = New System.Drawing.Point(3, 10)
        Me.lblSitu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSitu_Title.Name = "lblSitu_Title"
        Me.lblSitu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSitu_Title.TabIndex = 6
        Me.lblSitu_Title.Text = "状況"
        Me.lblSitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJoukyoFl
        '
        Me.pnlJoukyoFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlJoukyoFl.Controls.Add(Me.radRepMaint_End)
        Me.pnlJoukyoFl.Controls.Add(Me.radMaint)
        Me.pnlJoukyoFl.Controls.Add(Me.radRepair)
        Me.pnlJoukyoFl.Controls.Add(Me.radReserve)
        Me.pnlJoukyoFl.Location = New System.Drawing.Point(90, 10)
        Me.pnlJoukyoFl.Name = "pnlJoukyoFl"
        Me.pnlJoukyoFl.Size = New System.Drawing.Size(408, 19)
        Me.pnlJoukyoFl.TabIndex = 1
        '
        'radRepMaint_End
        '
        Me.radRepMaint_End.AutoSize = True
        Me.radRepMaint_End.Location = New System.Drawing.Point(265, 0)
        Me.radRepMaint_End.Name = "radRepMaint_End"
        Me.radRepMaint_End.Size = New System.Drawing.Size(123, 17)
        Me.radRepMaint_End.TabIndex = 3
        Me.radRepMaint_End.Text = "修理・メンテ済"
        Me.radRepMaint_End.UseVisualStyleBackColor = True
        '
        'radMaint
        '
        Me.radMaint.AutoSize = True
        Me.radMaint.Location = New System.Drawing.Point(136, 0)
        Me.radMaint.Name = "radMaint"
        Me.radMaint.Size = New System.Drawing.Size(123, 17)
        Me.radMaint.TabIndex = 2
        Me.radMaint.Text = "メンテナンス中"
        Me.radMaint.UseVisualStyleBackColor = True
        '
        'radRepair
        '
        Me.radRepair.AutoSize = True
        Me.radRepair.Location = New System.Drawing.Point(63, 0)
        Me.radRepair.Name = "radRepair"
        Me.radRepair.Size = New System.Drawing.Size(67, 17)
        Me.radRepair.TabIndex = 1
        Me.radRepair.Text = "修理中"
        Me.radRepair.UseVisualStyleBackColor = True
        '
        'radReserve
        '
        Me.radReserve.AutoSize = True
        Me.radReserve.Checked = True
        Me.radReserve.Location = New System.Drawing.Point(4, 0)
        Me.radReserve.Name = "radReserve"
        Me.radReserve.Size = New System.Drawing.Size(53, 17)
        Me.radReserve.TabIndex = 0
        Me.radReserve.TabStop = True
        Me.radReserve.Text = "予約"
        Me.radReserve.UseVisualStyleBackColor = True
        '
        'PnlRen
        '
        Me.PnlRen.Controls.Add(Me.txtRenYmdFr)
        Me.PnlRen.Controls.Add(Me.lblRentKikan_Title)
        Me.PnlRen.Controls.Add(Me.Label30)
        Me.PnlRen.Controls.Add(Me.txtRenYmdTo)
        Me.PnlRen.Location = New System.Drawing.Point(504, 3)
        Me.PnlRen.Name = "PnlRen"
        Me.PnlRen.Size = New System.Drawing.Size(374, 35)
        Me.PnlRen.TabIndex = 51
        '
        'txtRenYmdFr
        '
        Me.txtRenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRenYmdFr.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRenYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRenYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRenYmdFr.ForeColor = System.Drawing.Color.Black
        Me.txtRenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenYmdFr.Location = New System.Drawing.Point(91, 7)
        Me.txtRenYmdFr.Name = "txtRenYmdFr"
        Me.txtRenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtRenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtRenYmdFr.orgMinValue = "0001/01/01"
        Me.txtRenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRenYmdFr.ReadOnly = True
        Me.txtRenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtRenYmdFr.TabIndex = 3
        Me.txtRenYmdFr.TabStop = False
        Me.txtRenYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'lblRentKikan_Title
        '
        Me.lblRentKikan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRentKikan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRentKikan_Title.Location = New System.Drawing.Point(5, 7)
        Me.lblRentKikan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblRentKikan_Title.Name = "lblRentKikan_Title"
        Me.lblRentKikan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblRentKikan_Title.TabIndex = 19
        Me.lblRentKikan_Title.Text = "貸出期間"
        Me.lblRentKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(196, 10)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(21, 13)
        Me.Label30.TabIndex = 45
        Me.Label30.Text = "～"
        '
        'txtRenYmdTo
        '
        Me.txtRenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtRenYmdTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRenYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtRenYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtRenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtRenYmdTo.ForeColor = System.Drawing.Color.Black
        Me.txtRenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtRenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRenYmdTo.Location = New System.Drawing.Point(223, 6)
        Me.txtRenYmdTo.Name = "txtRenYmdTo"
        Me.txtRenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtRenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtRenYmdTo.orgMinValue = "0001/01/01"
        Me.txtRenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRenYmdTo.ReadOnly = True
        Me.txtRenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtRenYmdTo.TabIndex = 4
        Me.txtRenYmdTo.TabStop = False
        Me.txtRenYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(460, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZaiko, Me.ToolStripSeparator2, Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(161, 126)
        '
        'mnuZaiko
        '
        Me.mnuZaiko.Name = "mnuZaiko"
        Me.mnuZaiko.Size = New System.Drawing.Size(160, 22)
        Me.mnuZaiko.Text = "倉庫別在庫一覧"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'mnuRowIns
        '
        Me.mnuRowIns.Name = "mnuRowIns"
        Me.mnuRowIns.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowIns.Text = "行の挿入"
        Me.mnuRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowUp
        '
        Me.mnuRowUp.Name = "mnuRowUp"
        Me.mnuRowUp.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowUp.Text = "行を上に移動"
        Me.mnuRowUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowDown
        '
        Me.mnuRowDown.Name = "mnuRowDown"
        Me.mnuRowDown.Size = New System.Drawing.Size(160, 22)
        Me.mnuRowDown.Text = "行を下に移動"
        Me.mnuRowDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(160, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSetumei.Location = New System.Drawing.Point(0, 484)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(956, 27)
        Me.lblSetumei.TabIndex = 23
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 61
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_D61_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(958, 589)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 560)
        Me.Name = "FRM_D61_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.txtUriDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd.ResumeLayout(False)
        Me.pnlBd.PerformLayout()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepairResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepairContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepairCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRepNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxNo_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1_Rep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJoukyoFl.ResumeLayout(False)
        Me.pnlJoukyoFl.PerformLayout()
        Me.PnlRen.ResumeLayout(False)
        Me.PnlRen.PerformLayout()
        CType(Me.txtRenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
