Partial Class ReturnInputForm
    Inherits FRM_COM01_001

    '              注）ここから下は削らないでください．
    'VBのフォームデザイナで変更ができなくなります．
    '---------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container() '注)この行は自動生成されます．

        Dim FpDateCellType1 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReturnInputForm))
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType
        Dim CurrencyCellType1 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType
        Dim CurrencyCellType2 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType
        Dim CurrencyCellType3 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType

        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.grpJoken = New System.Windows.Forms.GroupBox()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.ItemNameLabel = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHin_Title = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtDenNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.BannerItemNameLabel = New System.Windows.Forms.Label()
        Me.lblHenkTanRm = New System.Windows.Forms.Label()
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHenkTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnr1_Title = New System.Windows.Forms.Label()
        Me.lblTanHenk_Title = New System.Windows.Forms.Label()
        Me.lblMeiEndYmd_Between = New System.Windows.Forms.Label()
        Me.txtMeiEndYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtMeiEndYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkHenkZanOnly = New MiteRio.Ctl_ColorCheck()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblMeiEndYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpDenpyo = New System.Windows.Forms.GroupBox()
        Me.pnlDenpyo_Spd = New System.Windows.Forms.Panel()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.ResultSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlDenpyo_Header = New System.Windows.Forms.Panel()
        Me.txtHenYmdSet = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnAllClear = New System.Windows.Forms.Button()
        Me.btnAllHenkyak = New System.Windows.Forms.Button()
        Me.pnlDenpyo_Footer = New System.Windows.Forms.Panel()
        Me.DetailSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd2_Main = New FarPoint.Win.Spread.SheetView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeiEndYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeiEndYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpDenpyo.SuspendLayout()
        Me.pnlDenpyo_Spd.SuspendLayout()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDenpyo_Header.SuspendLayout()
        CType(Me.txtHenYmdSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDenpyo_Footer.SuspendLayout()
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd2_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
        Me.pnlFoot.Size = New System.Drawing.Size(1146, 42)
        Me.pnlFoot.TabIndex = 4
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "履歴"
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1146, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpDenpyo)
        Me.pnl1.Controls.Add(Me.grpJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1146, 460)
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
        'grpJoken
        '
        Me.grpJoken.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken.Controls.Add(Me.pnlJoken)
        Me.grpJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(1144, 108)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.ItemNameLabel)
        Me.pnlJoken.Controls.Add(Me.txtHinCd)
        Me.pnlJoken.Controls.Add(Me.lblHin_Title)
        Me.pnlJoken.Controls.Add(Me.lblTokskRm)
        Me.pnlJoken.Controls.Add(Me.txtTokskCd)
        Me.pnlJoken.Controls.Add(Me.txtDenNo)
        Me.pnlJoken.Controls.Add(Me.BannerItemNameLabel)
        Me.pnlJoken.Controls.Add(Me.lblHenkTanRm)
        Me.pnlJoken.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlJoken.Controls.Add(Me.txtHenkTanCd)
        Me.pnlJoken.Controls.Add(Me.lblHinBnr1_Title)
        Me.pnlJoken.Controls.Add(Me.lblTanHenk_Title)
        Me.pnlJoken.Controls.Add(Me.lblMeiEndYmd_Between)
        Me.pnlJoken.Controls.Add(Me.txtMeiEndYmd_To)
        Me.pnlJoken.Controls.Add(Me.txtMeiEndYmd_Fr)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Controls.Add(Me.chkHenkZanOnly)
        Me.pnlJoken.Controls.Add(Me.lblDenNo_Title)
        Me.pnlJoken.Controls.Add(Me.lblToksk_Title)
        Me.pnlJoken.Controls.Add(Me.lblMeiEndYmd_Title)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(1138, 89)
        Me.pnlJoken.TabIndex = 0
        '
        'ItemNameLabel
        '
        Me.ItemNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.ItemNameLabel.ForeColor = System.Drawing.Color.Black
        Me.ItemNameLabel.Location = New System.Drawing.Point(667, 43)
        Me.ItemNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ItemNameLabel.Name = "lblHinRm"
        Me.ItemNameLabel.Size = New System.Drawing.Size(150, 19)
        Me.ItemNameLabel.TabIndex = 17
        Me.ItemNameLabel.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ItemNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ItemNameLabel.Visible = False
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
        Me.txtHinCd.Location = New System.Drawing.Point(542, 43)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.ItemNameLabel
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(125, 19)
        Me.txtHinCd.TabIndex = 16
        Me.txtHinCd.Text = "XXXXQXXXXQXXXX"
        Me.txtHinCd.Visible = False
        '
        'lblHin_Title
        '
        Me.lblHin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHin_Title.Location = New System.Drawing.Point(451, 43)
        Me.lblHin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHin_Title.Name = "lblHin_Title"
        Me.lblHin_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHin_Title.TabIndex = 15
        Me.lblHin_Title.Text = "商品"
        Me.lblHin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHin_Title.Visible = False
        '
        'lblTokskRm
        '
        Me.lblTokskRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm.Location = New System.Drawing.Point(216, 43)
        Me.lblTokskRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm.TabIndex = 14
        Me.lblTokskRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 43)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd.TabIndex = 13
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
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
        Me.txtDenNo.Location = New System.Drawing.Point(91, 22)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(94, 19)
        Me.txtDenNo.TabIndex = 8
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'BannerItemNameLabel
        '
        Me.BannerItemNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.BannerItemNameLabel.ForeColor = System.Drawing.Color.Black
        Me.BannerItemNameLabel.Location = New System.Drawing.Point(596, 22)
        Me.BannerItemNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BannerItemNameLabel.Name = "lblHinBnrNm1"
        Me.BannerItemNameLabel.Size = New System.Drawing.Size(80, 19)
        Me.BannerItemNameLabel.TabIndex = 11
        Me.BannerItemNameLabel.Text = "ＫＫＫＫＱ"
        Me.BannerItemNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BannerItemNameLabel.Visible = False
        '
        'lblHenkTanRm
        '
        Me.lblHenkTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblHenkTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblHenkTanRm.Location = New System.Drawing.Point(596, 1)
        Me.lblHenkTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkTanRm.Name = "lblHenkTanRm"
        Me.lblHenkTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblHenkTanRm.TabIndex = 6
        Me.lblHenkTanRm.Text = "ＫＫＫＫＱ"
        Me.lblHenkTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHenkTanRm.Visible = False
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinBnrCd1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(542, 22)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.BannerItemNameLabel
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd1.TabIndex = 10
        Me.txtHinBnrCd1.Text = "XXXX"
        Me.txtHinBnrCd1.Visible = False
        '
        'txtHenkTanCd
        '
        Me.txtHenkTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtHenkTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtHenkTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHenkTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenkTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHenkTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHenkTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenkTanCd.Format = "Aa9#"
        Me.txtHenkTanCd.HighlightText = True
        Me.txtHenkTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkTanCd.Location = New System.Drawing.Point(542, 1)
        Me.txtHenkTanCd.MaxLength = 4
        Me.txtHenkTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHenkTanCd.Name = "txtHenkTanCd"
        Me.txtHenkTanCd.orgHinBnrCd1Text = Nothing
        Me.txtHenkTanCd.orgHinBnrCd2Text = Nothing
        Me.txtHenkTanCd.orgHinBnrCd3Text = Nothing
        Me.txtHenkTanCd.orgInvalidCdClear = True
        Me.txtHenkTanCd.orgLabelNm1 = Nothing
        Me.txtHenkTanCd.orgLabelNm2 = Nothing
        Me.txtHenkTanCd.orgLabelRm = Me.lblHenkTanRm
        Me.txtHenkTanCd.orgNeedHinKouseihinFl = -1
        Me.txtHenkTanCd.orgNeedKeyDownSansyo = True
        Me.txtHenkTanCd.orgNeedValidCheck = True
        Me.txtHenkTanCd.orgNeedZaikoYou = False
        Me.txtHenkTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHenkTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtHenkTanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtHenkTanCd.TabIndex = 5
        Me.txtHenkTanCd.Text = "XXXX"
        Me.txtHenkTanCd.Visible = False
        '
        'lblHinBnr1_Title
        '
        Me.lblHinBnr1_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1_Title.Location = New System.Drawing.Point(451, 22)
        Me.lblHinBnr1_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinBnr1_Title.Name = "lblHinBnr1_Title"
        Me.lblHinBnr1_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHinBnr1_Title.TabIndex = 9
        Me.lblHinBnr1_Title.Text = "商品分類１"
        Me.lblHinBnr1_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHinBnr1_Title.Visible = False
        '
        'lblTanHenk_Title
        '
        Me.lblTanHenk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanHenk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanHenk_Title.Location = New System.Drawing.Point(451, 1)
        Me.lblTanHenk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanHenk_Title.Name = "lblTanHenk_Title"
        Me.lblTanHenk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanHenk_Title.TabIndex = 4
        Me.lblTanHenk_Title.Text = "引取担当者"
        Me.lblTanHenk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanHenk_Title.Visible = False
        '
        'lblMeiEndYmd_Between
        '
        Me.lblMeiEndYmd_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblMeiEndYmd_Between.ForeColor = System.Drawing.Color.Black
        Me.lblMeiEndYmd_Between.Location = New System.Drawing.Point(187, 1)
        Me.lblMeiEndYmd_Between.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMeiEndYmd_Between.Name = "lblMeiEndYmd_Between"
        Me.lblMeiEndYmd_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblMeiEndYmd_Between.TabIndex = 2
        Me.lblMeiEndYmd_Between.Text = "～"
        Me.lblMeiEndYmd_Between.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMeiEndYmd_To
        '
        Me.txtMeiEndYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMeiEndYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMeiEndYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMeiEndYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMeiEndYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMeiEndYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtMeiEndYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMeiEndYmd_To.Location = New System.Drawing.Point(211, 1)
        Me.txtMeiEndYmd_To.Name = "txtMeiEndYmd_To"
        Me.txtMeiEndYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetRecommendedValue
        Me.txtMeiEndYmd_To.orgMaxValue = "9999/12/31"
        Me.txtMeiEndYmd_To.orgMinValue = "0001/01/01"
        Me.txtMeiEndYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMeiEndYmd_To.Size = New System.Drawing.Size(94, 19)
        Me.txtMeiEndYmd_To.TabIndex = 3
        Me.txtMeiEndYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtMeiEndYmd_Fr
        '
        Me.txtMeiEndYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMeiEndYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMeiEndYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMeiEndYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMeiEndYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMeiEndYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtMeiEndYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMeiEndYmd_Fr.Location = New System.Drawing.Point(91, 1)
        Me.txtMeiEndYmd_Fr.Name = "txtMeiEndYmd_Fr"
        Me.txtMeiEndYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetRecommendedValue
        Me.txtMeiEndYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtMeiEndYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtMeiEndYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMeiEndYmd_Fr.Size = New System.Drawing.Size(94, 19)
        Me.txtMeiEndYmd_Fr.TabIndex = 1
        Me.txtMeiEndYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(670, 62)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 22)
        Me.btnSearch.TabIndex = 19
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkHenkZanOnly
        '
        Me.chkHenkZanOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkHenkZanOnly.Checked = True
        Me.chkHenkZanOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHenkZanOnly.Location = New System.Drawing.Point(3, 65)
        Me.chkHenkZanOnly.Name = "chkHenkZanOnly"
        Me.chkHenkZanOnly.Size = New System.Drawing.Size(124, 17)
        Me.chkHenkZanOnly.TabIndex = 18
        Me.chkHenkZanOnly.Text = "返却残ありのみ"
        Me.chkHenkZanOnly.UseVisualStyleBackColor = False
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 7
        Me.lblDenNo_Title.Text = "売上伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 43)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 12
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeiEndYmd_Title
        '
        Me.lblMeiEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMeiEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMeiEndYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblMeiEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMeiEndYmd_Title.Name = "lblMeiEndYmd_Title"
        Me.lblMeiEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMeiEndYmd_Title.TabIndex = 0
        Me.lblMeiEndYmd_Title.Text = "終了日"
        Me.lblMeiEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 494)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1146, 27)
        Me.pnlSetumei.TabIndex = 3
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1146, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDenpyo
        '
        Me.grpDenpyo.BackColor = System.Drawing.Color.Transparent
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Spd)
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Header)
        Me.grpDenpyo.Controls.Add(Me.pnlDenpyo_Footer)
        Me.grpDenpyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDenpyo.Location = New System.Drawing.Point(0, 108)
        Me.grpDenpyo.Name = "grpDenpyo"
        Me.grpDenpyo.Size = New System.Drawing.Size(1144, 350)
        Me.grpDenpyo.TabIndex = 1
        Me.grpDenpyo.TabStop = False
        Me.grpDenpyo.Text = "検索結果"
        '
        'pnlDenpyo_Spd
        '
        Me.pnlDenpyo_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlDenpyo_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlDenpyo_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlDenpyo_Spd.Controls.Add(Me.ResultSpread)
        Me.pnlDenpyo_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDenpyo_Spd.Location = New System.Drawing.Point(3, 42)
        Me.pnlDenpyo_Spd.Name = "pnlDenpyo_Spd"
        Me.pnlDenpyo_Spd.Size = New System.Drawing.Size(1138, 181)
        Me.pnlDenpyo_Spd.TabIndex = 1
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(519, 82)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 256
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.Fields.DecimalPart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEditorNum.Fields.DecimalPart.MaxDigits = 19
        Me.txtEditorNum.Fields.DecimalSeparator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEditorNum.Fields.IntegerPart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEditorNum.Fields.IntegerPart.MinDigits = 1
        Me.txtEditorNum.Fields.SignPrefix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEditorNum.Fields.SignSuffix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(363, 35)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetRecommendedValue
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtEditorNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, CType((System.Windows.Forms.Keys.Enter Or System.Windows.Forms.Keys.Control), System.Windows.Forms.Keys)}, New Object() {Me.txtEditorNum, Me.txtEditorNum, Me.txtEditorNum, Me.txtEditorNum}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.Spin.SpinOnKeys = False
        Me.txtEditorNum.Spin.Wrap = False
        Me.txtEditorNum.TabIndex = 2
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(250, 35)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetRecommendedValue
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.TabIndex = 1
        Me.txtEditorYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtEditorYmd.Visible = False
        '
        'ResultSpread
        '
        Me.ResultSpread.AccessibleDescription = "spd1, Main, Row 0, Column 0, 2009/10/31"
        Me.ResultSpread.AllowUserZoom = False
        Me.ResultSpread.AutoClipboard = False
        Me.ResultSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ResultSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ResultSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultSpread.Location = New System.Drawing.Point(0, 0)
        Me.ResultSpread.Name = "spd1"
        Me.ResultSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.ResultSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.ResultSpread.Size = New System.Drawing.Size(1138, 181)
        Me.ResultSpread.TabIndex = 255
        Me.ResultSpread.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.ResultSpread.SetViewportLeftColumn(0, 0, 2)
        Me.ResultSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '列数
        Me.spd1_Main.ColumnCount = 47
        '行数
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        '
        '行列データ
        '
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).Value = New Date(2009, 10, 31, 0, 0, 0, 0)
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 8).Value = "2009/10/31 ▼"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 9).Value = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'ColumnFooter
        '
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'ColumnHeader
        '
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "終了日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "貸出数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "返却残数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "今回返却日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "今回返却数"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "返却追跡番号"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        '
        'Columns
        '
        Me.spd1_Main.Columns.Get(0).AllowAutoSort = True
        FpDateCellType1.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        FpDateCellType1.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        FpDateCellType1.DateDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        FpDateCellType1.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        FpDateCellType1.TimeDefault = New Date(2009, 10, 19, 3, 21, 24, 0)
        FpDateCellType1.UserDefinedFormat = "yyyy/MM/dd"
        Me.spd1_Main.Columns.Get(0).CellType = FpDateCellType1
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "終了日"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 90.0!
        Me.spd1_Main.Columns.Get(1).AllowAutoSort = True
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.MaximumValue = 999999999.0R
        NumberCellType1.MinimumValue = -999999999.0R
        Me.spd1_Main.Columns.Get(1).CellType = NumberCellType1
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "伝票No"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 75.0!
        Me.spd1_Main.Columns.Get(2).AllowAutoSort = True
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(2).Label = "得意先略名"
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 145.0!
        Me.spd1_Main.Columns.Get(3).AllowAutoSort = True
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(3).Label = "商品コード"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 110.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(4).Label = "品名"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 160.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(5).Label = "型番・規格"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 100.0!
        CurrencyCellType1.DecimalPlaces = 0
        CurrencyCellType1.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType1.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType1.Separator = ","
        CurrencyCellType1.ShowCurrencySymbol = False
        CurrencyCellType1.ShowSeparator = True
        Me.spd1_Main.Columns.Get(6).CellType = CurrencyCellType1
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(6).Label = "貸出数"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 80.0!
        Me.spd1_Main.Columns.Get(7).AllowAutoSort = True
        CurrencyCellType2.DecimalPlaces = 0
        CurrencyCellType2.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType2.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType2.Separator = ","
        CurrencyCellType2.ShowCurrencySymbol = False
        CurrencyCellType2.ShowSeparator = True
        Me.spd1_Main.Columns.Get(7).CellType = CurrencyCellType2
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(7).Label = "返却残数"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 90.0!
        Me.spd1_Main.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Label = "今回返却日"
        Me.spd1_Main.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(8).Width = 100.0!
        CurrencyCellType3.DecimalPlaces = 0
        CurrencyCellType3.MaximumValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        CurrencyCellType3.MinimumValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        CurrencyCellType3.Separator = ","
        CurrencyCellType3.ShowCurrencySymbol = False
        CurrencyCellType3.ShowSeparator = True
        Me.spd1_Main.Columns.Get(9).CellType = CurrencyCellType3
        Me.spd1_Main.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(9).Label = "今回返却数"
        Me.spd1_Main.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(9).Width = 90.0!
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(10).Label = "返却追跡番号"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 160.0!
        '
        'DefaultStyle
        '
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        '
        'FilterBar
        '
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.FrozenColumnCount = 2
        '
        'Protection
        '
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'RowHeader
        '
        Me.spd1_Main.RowHeader.Columns.Get(0).AllowAutoSort = True
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'pnlDenpyo_Header
        '
        Me.pnlDenpyo_Header.BackColor = System.Drawing.Color.Transparent
        Me.pnlDenpyo_Header.Controls.Add(Me.txtHenYmdSet)
        Me.pnlDenpyo_Header.Controls.Add(Me.btnAllClear)
        Me.pnlDenpyo_Header.Controls.Add(Me.btnAllHenkyak)
        Me.pnlDenpyo_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDenpyo_Header.Location = New System.Drawing.Point(3, 16)
        Me.pnlDenpyo_Header.Name = "pnlDenpyo_Header"
        Me.pnlDenpyo_Header.Size = New System.Drawing.Size(1138, 26)
        Me.pnlDenpyo_Header.TabIndex = 0
        '
        'txtHenYmdSet
        '
        Me.txtHenYmdSet.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtHenYmdSet.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenYmdSet.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenYmdSet.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHenYmdSet.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHenYmdSet.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHenYmdSet.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenYmdSet.Location = New System.Drawing.Point(826, 4)
        Me.txtHenYmdSet.Name = "txtHenYmdSet"
        Me.txtHenYmdSet.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.SetRecommendedValue
        Me.txtHenYmdSet.orgMaxValue = "9999/12/31"
        Me.txtHenYmdSet.orgMinValue = "0001/01/01"
        Me.txtHenYmdSet.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenYmdSet.Size = New System.Drawing.Size(106, 19)
        Me.txtHenYmdSet.TabIndex = 2
        Me.txtHenYmdSet.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'btnAllClear
        '
        Me.btnAllClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllClear.ForeColor = System.Drawing.Color.White
        Me.btnAllClear.Location = New System.Drawing.Point(499, 0)
        Me.btnAllClear.Name = "btnAllClear"
        Me.btnAllClear.Size = New System.Drawing.Size(150, 25)
        Me.btnAllClear.TabIndex = 0
        Me.btnAllClear.Text = "返却ｸﾘｱ(Alt+C)"
        Me.btnAllClear.UseVisualStyleBackColor = False
        '
        'btnAllHenkyak
        '
        Me.btnAllHenkyak.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllHenkyak.ForeColor = System.Drawing.Color.White
        Me.btnAllHenkyak.Location = New System.Drawing.Point(670, 0)
        Me.btnAllHenkyak.Name = "btnAllHenkyak"
        Me.btnAllHenkyak.Size = New System.Drawing.Size(150, 25)
        Me.btnAllHenkyak.TabIndex = 1
        Me.btnAllHenkyak.Text = "全て返却(Alt+A)"
        Me.btnAllHenkyak.UseVisualStyleBackColor = False
        '
        'pnlDenpyo_Footer
        '
        Me.pnlDenpyo_Footer.BackColor = System.Drawing.Color.Transparent
        Me.pnlDenpyo_Footer.Controls.Add(Me.DetailSpread)
        Me.pnlDenpyo_Footer.Controls.Add(Me.Label4)
        Me.pnlDenpyo_Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDenpyo_Footer.Location = New System.Drawing.Point(3, 223)
        Me.pnlDenpyo_Footer.Name = "pnlDenpyo_Footer"
        Me.pnlDenpyo_Footer.Size = New System.Drawing.Size(1138, 124)
        Me.pnlDenpyo_Footer.TabIndex = 2
        '
        'DetailSpread
        '
        Me.DetailSpread.AccessibleDescription = "spd2, spd2_Main, Row 0, Column 0, 貸出期間"
        Me.DetailSpread.AllowUserZoom = False
        Me.DetailSpread.AutoClipboard = False
        Me.DetailSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DetailSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailSpread.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.DetailSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DetailSpread.Location = New System.Drawing.Point(196, 11)
        Me.DetailSpread.Name = "spd2"
        Me.DetailSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.DetailSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd2_Main})
        Me.DetailSpread.Size = New System.Drawing.Size(934, 101)
        Me.DetailSpread.TabIndex = 25
        Me.DetailSpread.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.DetailSpread.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.DetailSpread.SetViewportLeftColumn(0, 0, 2)
        Me.DetailSpread.SetActiveViewport(0, 0, -1)
        '
        'spd2_Main
        '
        Me.spd2_Main.Reset()
        '注: シート名は変更しないでください(シート名はプログラムで使用されています).
        Me.spd2_Main.SheetName = "spd2_Main"
        Me.spd2_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '列数
        Me.spd2_Main.ColumnCount = 6
        'ヘッダー行
        Me.spd2_Main.ColumnHeader.RowCount = 0
        '行数
        Me.spd2_Main.RowCount = 5
        Me.spd2_Main.RowHeader.ColumnCount = 0
        Me.spd2_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        '
        '行列データ
        '
        Me.spd2_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 0).Value = "貸出期間"
        Me.spd2_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(0, 1).Value = "ＫＫＫＫ（YYYY/MM/DD～YYYY/MM/DD）"
        Me.spd2_Main.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 2).Value = "明細備考"
        Me.spd2_Main.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 4).Value = "配送情報"
        Me.spd2_Main.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(0, 5).Value = "YYYY/MM/DD 99:99【ＫＫ】"
        Me.spd2_Main.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 0).CellType = TextCellType1
        Me.spd2_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 0).Locked = True
        Me.spd2_Main.Cells.Get(1, 0).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(1, 0).Value = "得意先名"
        Me.spd2_Main.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 1).CellType = TextCellType2
        Me.spd2_Main.Cells.Get(1, 1).ColumnSpan = 3
        Me.spd2_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(1, 1).Locked = True
        Me.spd2_Main.Cells.Get(1, 1).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 2).CellType = TextCellType3
        Me.spd2_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(1, 2).Locked = True
        Me.spd2_Main.Cells.Get(1, 2).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(1, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 3).CellType = TextCellType4
        Me.spd2_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(1, 3).Locked = True
        Me.spd2_Main.Cells.Get(1, 3).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(1, 3).Value = "ＫＫＫＫＫ"
        Me.spd2_Main.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 4).Value = "回収情報"
        Me.spd2_Main.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(1, 5).Value = "YYYY/MM/DD 99:99【ＫＫ】ＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(2, 0).CellType = TextCellType5
        Me.spd2_Main.Cells.Get(2, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 0).Locked = True
        Me.spd2_Main.Cells.Get(2, 0).Value = "納入先名"
        Me.spd2_Main.Cells.Get(2, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(2, 1).CellType = TextCellType6
        Me.spd2_Main.Cells.Get(2, 1).ColumnSpan = 3
        Me.spd2_Main.Cells.Get(2, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(2, 1).Locked = True
        Me.spd2_Main.Cells.Get(2, 1).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(2, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(2, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 2).BackColor = System.Drawing.Color.White
        Me.spd2_Main.Cells.Get(2, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(2, 2).Locked = True
        Me.spd2_Main.Cells.Get(2, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 3).BackColor = System.Drawing.Color.White
        Me.spd2_Main.Cells.Get(2, 3).CellType = TextCellType7
        Me.spd2_Main.Cells.Get(2, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(2, 3).Locked = True
        Me.spd2_Main.Cells.Get(2, 3).Value = "9,999,999.9999"
        Me.spd2_Main.Cells.Get(2, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(2, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(2, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(2, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(2, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(2, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(3, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(3, 0).Locked = True
        Me.spd2_Main.Cells.Get(3, 0).Value = "納入先住所"
        Me.spd2_Main.Cells.Get(3, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(3, 1).CellType = TextCellType8
        Me.spd2_Main.Cells.Get(3, 1).ColumnSpan = 3
        Me.spd2_Main.Cells.Get(3, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(3, 1).Locked = True
        Me.spd2_Main.Cells.Get(3, 1).ParseFormatString = "n"
        Me.spd2_Main.Cells.Get(3, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd2_Main.Cells.Get(3, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(3, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(3, 2).Locked = True
        Me.spd2_Main.Cells.Get(3, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(3, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(3, 3).Locked = True
        Me.spd2_Main.Cells.Get(3, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(3, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(3, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(3, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(3, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(3, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(3, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.Cells.Get(4, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 0).Locked = True
        Me.spd2_Main.Cells.Get(4, 0).Value = "追跡番号"
        Me.spd2_Main.Cells.Get(4, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(4, 1).ColumnSpan = 3
        Me.spd2_Main.Cells.Get(4, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(4, 1).Locked = False
        Me.spd2_Main.Cells.Get(4, 1).Value = "XXXX,XXX･･･"
        Me.spd2_Main.Cells.Get(4, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(4, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(4, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(4, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(4, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        ButtonCellType1.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.Text = "構成品"
        ButtonCellType1.TextColor = System.Drawing.Color.White
        Me.spd2_Main.Cells.Get(4, 4).CellType = ButtonCellType1
        Me.spd2_Main.Cells.Get(4, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Cells.Get(4, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd2_Main.Cells.Get(4, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd2_Main.Cells.Get(4, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        '
        'ColumnFooter
        '
        Me.spd2_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd2_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd2_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd2_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd2_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd2_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd2_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd2_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd2_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'ColumnHeader
        '
        Me.spd2_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd2_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '
        'Columns
        '
        Me.spd2_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Columns.Get(0).Locked = False
        Me.spd2_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Columns.Get(0).Width = 90.0!
        Me.spd2_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd2_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Columns.Get(1).Width = 250.0!
        Me.spd2_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Columns.Get(2).Width = 90.0!
        Me.spd2_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd2_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Columns.Get(3).Width = 250.0!
        Me.spd2_Main.Columns.Get(4).Width = 85.0!
        Me.spd2_Main.Columns.Get(5).Width = 169.0!
        '
        'DefaultStyle
        '
        Me.spd2_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd2_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Main.DefaultStyle.Locked = False
        Me.spd2_Main.DefaultStyle.Parent = "DataAreaDefault"
        '
        'FilterBar
        '
        Me.spd2_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd2_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd2_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd2_Main.FilterBarHeaderStyle.Locked = False
        Me.spd2_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd2_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.FrozenColumnCount = 2
        Me.spd2_Main.Protect = True
        Me.spd2_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd2_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd2_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd2_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd2_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.Rows.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd2_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.[Single]
        Me.spd2_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd2_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd2_Main.SheetCornerStyle.Locked = False
        Me.spd2_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd2_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd2_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(100, 10)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "詳細情報"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ReturnInputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1146, 563)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 420)
        Me.Name = "FRM_D13_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpJoken.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeiEndYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeiEndYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpDenpyo.ResumeLayout(False)
        Me.pnlDenpyo_Spd.ResumeLayout(False)
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDenpyo_Header.ResumeLayout(False)
        CType(Me.txtHenYmdSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDenpyo_Footer.ResumeLayout(False)
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd2_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
