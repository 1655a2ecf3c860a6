Partial Class OrderReferenceForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OrderReferenceForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me._orderNoLabel = New System.Windows.Forms.Label()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.lblSirskCd = New System.Windows.Forms.Label()
        Me.TaxKindLabel = New System.Windows.Forms.Label()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblSirskNm = New System.Windows.Forms.Label()
        Me.lblSirsk_Title = New System.Windows.Forms.Label()
        Me.txtHtuNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblHtuNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me._headerPanel = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.lblTekiNm2 = New System.Windows.Forms.Label()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.lblTekiNm1 = New System.Windows.Forms.Label()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.lblTorihikiHou = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblKenmei = New System.Windows.Forms.Label()
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me._areaCodeLabel = New System.Windows.Forms.Label()
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me._areaNameLabel = New System.Windows.Forms.Label()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me._address2Label = New System.Windows.Forms.Label()
        Me.lblPostNo = New System.Windows.Forms.Label()
        Me._address1Label = New System.Windows.Forms.Label()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.lblChokusoNm2 = New System.Windows.Forms.Label()
        Me._phoneNoLabel = New System.Windows.Forms.Label()
        Me.lblChokusoNm1 = New System.Windows.Forms.Label()
        Me.lblTelNo_Title = New System.Windows.Forms.Label()
        Me.lblChokusoCd = New System.Windows.Forms.Label()
        Me.lblChokuso_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSiyoNittei = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Title = New System.Windows.Forms.Label()
        Me.pnlGenkakeFl = New System.Windows.Forms.Panel()
        Me.radGenkakeFl_Cash = New MiteRio.Ctl_ColorRadio()
        Me.radGenkakeFl_Kake = New MiteRio.Ctl_ColorRadio()
        Me.lblKikan_Title = New System.Windows.Forms.Label()
        Me.lblKikan = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblGotantou = New System.Windows.Forms.Label()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me._businessOfficeLabel = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHaitJoken = New System.Windows.Forms.Label()
        Me.lblHenkJoken = New System.Windows.Forms.Label()
        Me.lblHenkKbn = New System.Windows.Forms.Label()
        Me.lblHenkTime = New System.Windows.Forms.Label()
        Me.lblEndYmd = New System.Windows.Forms.Label()
        Me.lblHaitKbn = New System.Windows.Forms.Label()
        Me.lblHaitTime = New System.Windows.Forms.Label()
        Me.lblHaitYmd = New System.Windows.Forms.Label()
        Me.lblEndYmd_Title = New System.Windows.Forms.Label()
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.lblStartYmd_Title = New System.Windows.Forms.Label()
        Me.lblStartYmd = New System.Windows.Forms.Label()
        Me.pnlHtuState = New System.Windows.Forms.Panel()
        Me.radHtuState_Yyk = New MiteRio.Ctl_ColorRadio()
        Me.radHtuState_Htu = New MiteRio.Ctl_ColorRadio()
        Me.lblHtuState_Title = New System.Windows.Forms.Label()
        Me._voucherDateLabel = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me._spreadView = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblJurSum_Kg = New System.Windows.Forms.Label()
        Me.lblJurSum = New System.Windows.Forms.Label()
        Me.lblJurSum_Title = New System.Windows.Forms.Label()
        Me.lblOtherSum = New System.Windows.Forms.Label()
        Me.lblOtherSum_Title = New System.Windows.Forms.Label()
        Me.lblHanbaiSum = New System.Windows.Forms.Label()
        Me.lblHanbaiSum_Title = New System.Windows.Forms.Label()
        Me.lblRentalSum = New System.Windows.Forms.Label()
        Me.lblRentalSum_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum = New System.Windows.Forms.Label()
        Me._grandTotalLabel = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblInpKinSum = New System.Windows.Forms.Label()
        Me.lblInpKinSum_Title = New System.Windows.Forms.Label()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me._maintenanceDateLabel = New System.Windows.Forms.Label()
        Me._inputStaffLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._maintenanceProgramIdLabel = New System.Windows.Forms.Label()
        Me._maintenancePcNameLabel = New System.Windows.Forms.Label()
        Me.pnlHdLine_9 = New System.Windows.Forms.Panel()
        Me.lblFilePath = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtHtuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me._headerPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlHdLine_7.SuspendLayout()
        Me.pnlHdLine_6.SuspendLayout()
        Me.pnlHdLine_5.SuspendLayout()
        Me.pnlHdLine_4.SuspendLayout()
        Me.pnlHdLine_3.SuspendLayout()
        Me.pnlGenkakeFl.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.pnlHtuState.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me._spreadView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.pnlHdLine_9.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me._maintenanceProgramIdLabel)
        Me.pnlFoot.Controls.Add(Me._maintenancePcNameLabel)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Controls.Add(Me.lblNotice)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 531)
        Me.pnlFoot.Size = New System.Drawing.Size(1058, 42)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.lblNotice, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.pnlRireki, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me._maintenancePcNameLabel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me._maintenanceProgramIdLabel, 0)
        '
        'btnF5
        '
        Me.btnF5.Enabled = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1058, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Visible = False
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblF10
        '
        Me.lblF10.Visible = False
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "発注更新履歴照会"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1058, 470)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(946, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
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
        Me.grpKey.Size = New System.Drawing.Size(1056, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me._orderNoLabel)
        Me.pnlKey.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlKey.Controls.Add(Me.lblSirskCd)
        Me.pnlKey.Controls.Add(Me.TaxKindLabel)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblSirskNm)
        Me.pnlKey.Controls.Add(Me.lblSirsk_Title)
        Me.pnlKey.Controls.Add(Me.txtHtuNo)
        Me.pnlKey.Controls.Add(Me.lblHtuNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1050, 45)
        Me.pnlKey.TabIndex = 0
        '
        '_orderNoLabel
        '
        Me._orderNoLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me._orderNoLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._orderNoLabel.ForeColor = System.Drawing.Color.Black
        Me._orderNoLabel.Location = New System.Drawing.Point(318, 1)
        Me._orderNoLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._orderNoLabel.Name = "lblJyuNo"
        Me._orderNoLabel.Size = New System.Drawing.Size(90, 19)
        Me._orderNoLabel.TabIndex = 9
        Me._orderNoLabel.Text = "XXXXQXXXX"
        Me._orderNoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Title.TabIndex = 8
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskCd
        '
        Me.lblSirskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSirskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSirskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSirskCd.Location = New System.Drawing.Point(91, 22)
        Me.lblSirskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskCd.Name = "lblSirskCd"
        Me.lblSirskCd.Size = New System.Drawing.Size(136, 19)
        Me.lblSirskCd.TabIndex = 7
        Me.lblSirskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSirskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TaxKindLabel
        '
        Me.TaxKindLabel.ForeColor = System.Drawing.Color.Black
        Me.TaxKindLabel.Location = New System.Drawing.Point(613, 0)
        Me.TaxKindLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.TaxKindLabel.Name = "lblZeiKbn"
        Me.TaxKindLabel.Size = New System.Drawing.Size(150, 19)
        Me.TaxKindLabel.TabIndex = 3
        Me.TaxKindLabel.Text = "ＫＫＫ－ＫＫＫ－ＫＫ"
        Me.TaxKindLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 2
        Me.lblZeiKbn_Title.Text = "税区分等"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSirskNm
        '
        Me.lblSirskNm.ForeColor = System.Drawing.Color.Black
        Me.lblSirskNm.Location = New System.Drawing.Point(227, 22)
        Me.lblSirskNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirskNm.Name = "lblSirskNm"
        Me.lblSirskNm.Size = New System.Drawing.Size(575, 19)
        Me.lblSirskNm.TabIndex = 6
        Me.lblSirskNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirsk_Title
        '
        Me.lblSirsk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSirsk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSirsk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSirsk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblSirsk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSirsk_Title.Name = "lblSirsk_Title"
        Me.lblSirsk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSirsk_Title.TabIndex = 4
        Me.lblSirsk_Title.Text = "仕入先"
        Me.lblSirsk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHtuNo
        '
        Me.txtHtuNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHtuNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHtuNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHtuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHtuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHtuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHtuNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHtuNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHtuNo.Format = "Aa9"
        Me.txtHtuNo.HighlightText = True
        Me.txtHtuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHtuNo.Location = New System.Drawing.Point(91, 1)
        Me.txtHtuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtHtuNo.MaxLength = 9
        Me.txtHtuNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHtuNo.Name = "txtHtuNo"
        Me.txtHtuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtHtuNo.Size = New System.Drawing.Size(120, 19)
        Me.txtHtuNo.TabIndex = 1
        Me.txtHtuNo.Text = "XXXXQXXXX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblHtuNo_Title
        '
        Me.lblHtuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHtuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHtuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHtuNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblHtuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHtuNo_Title.Name = "lblHtuNo_Title"
        Me.lblHtuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHtuNo_Title.TabIndex = 0
        Me.lblHtuNo_Title.Text = "発注No"
        Me.lblHtuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me._headerPanel)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1056, 254)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        '_headerPanel
        '
        Me._headerPanel.AutoScroll = True
        Me._headerPanel.Controls.Add(Me.pnlHdLine_9)
        Me._headerPanel.Controls.Add(Me.Panel1)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_7)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_6)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_5)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_4)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_3)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_2)
        Me._headerPanel.Controls.Add(Me.pnlHdLine_1)
        Me._headerPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._headerPanel.Location = New System.Drawing.Point(3, 16)
        Me._headerPanel.Name = "pnlHd"
        Me._headerPanel.Size = New System.Drawing.Size(1050, 235)
        Me._headerPanel.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblMemo)
        Me.Panel1.Controls.Add(Me.lblTekiyou_Title)
        Me.Panel1.Controls.Add(Me.btnMemo)
        Me.Panel1.Controls.Add(Me.lblTekiNm2)
        Me.Panel1.Controls.Add(Me.lblTekiCd)
        Me.Panel1.Controls.Add(Me.lblTekiNm1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 189)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1050, 21)
        Me.Panel1.TabIndex = 9
        '
        'lblMemo
        '
        Me.lblMemo.AutoEllipsis = True
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(611, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 20
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(1, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(524, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(84, 21)
        Me.btnMemo.TabIndex = 4
        Me.btnMemo.Text = "メモ表示"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'lblTekiNm2
        '
        Me.lblTekiNm2.BackColor = System.Drawing.Color.White
        Me.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm2.Location = New System.Drawing.Point(364, 1)
        Me.lblTekiNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm2.Name = "lblTekiNm2"
        Me.lblTekiNm2.Size = New System.Drawing.Size(158, 19)
        Me.lblTekiNm2.TabIndex = 19
        Me.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiCd
        '
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(92, 1)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(120, 19)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiNm1
        '
        Me.lblTekiNm1.BackColor = System.Drawing.Color.White
        Me.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm1.Location = New System.Drawing.Point(213, 1)
        Me.lblTekiNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm1.Name = "lblTekiNm1"
        Me.lblTekiNm1.Size = New System.Drawing.Size(150, 19)
        Me.lblTekiNm1.TabIndex = 18
        Me.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.lblTorihikiHou)
        Me.pnlHdLine_7.Controls.Add(Me.Label12)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_7.TabIndex = 8
        '
        'lblTorihikiHou
        '
        Me.lblTorihikiHou.BackColor = System.Drawing.Color.White
        Me.lblTorihikiHou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTorihikiHou.ForeColor = System.Drawing.Color.Black
        Me.lblTorihikiHou.Location = New System.Drawing.Point(91, 1)
        Me.lblTorihikiHou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTorihikiHou.Name = "lblTorihikiHou"
        Me.lblTorihikiHou.Size = New System.Drawing.Size(300, 19)
        Me.lblTorihikiHou.TabIndex = 21
        Me.lblTorihikiHou.Text = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.lblTorihikiHou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(0, 1)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 19)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "取引方法"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei)
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_6.Controls.Add(Me._areaCodeLabel)
        Me.pnlHdLine_6.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_6.Controls.Add(Me._areaNameLabel)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_6.TabIndex = 5
        '
        'lblKenmei
        '
        Me.lblKenmei.BackColor = System.Drawing.Color.White
        Me.lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKenmei.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei.Location = New System.Drawing.Point(91, 1)
        Me.lblKenmei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei.Name = "lblKenmei"
        Me.lblKenmei.Size = New System.Drawing.Size(300, 19)
        Me.lblKenmei.TabIndex = 18
        Me.lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_areaCodeLabel
        '
        Me._areaCodeLabel.BackColor = System.Drawing.Color.White
        Me._areaCodeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._areaCodeLabel.ForeColor = System.Drawing.Color.Black
        Me._areaCodeLabel.Location = New System.Drawing.Point(614, 1)
        Me._areaCodeLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._areaCodeLabel.Name = "lblTikuCd"
        Me._areaCodeLabel.Size = New System.Drawing.Size(70, 19)
        Me._areaCodeLabel.TabIndex = 16
        Me._areaCodeLabel.Text = "XXXX"
        Me._areaCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(524, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_areaNameLabel
        '
        Me._areaNameLabel.ForeColor = System.Drawing.Color.Black
        Me._areaNameLabel.Location = New System.Drawing.Point(685, 1)
        Me._areaNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._areaNameLabel.Name = "lblTikuNm"
        Me._areaNameLabel.Size = New System.Drawing.Size(80, 19)
        Me._areaNameLabel.TabIndex = 2
        Me._areaNameLabel.Text = "ＫＫＫＫＱ"
        Me._areaNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_5.Controls.Add(Me._address2Label)
        Me.pnlHdLine_5.Controls.Add(Me.lblPostNo)
        Me.pnlHdLine_5.Controls.Add(Me._address1Label)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 126)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_5.TabIndex = 4
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_address2Label
        '
        Me._address2Label.BackColor = System.Drawing.Color.White
        Me._address2Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._address2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._address2Label.ForeColor = System.Drawing.Color.Black
        Me._address2Label.Location = New System.Drawing.Point(524, 1)
        Me._address2Label.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._address2Label.Name = "lblAdr2"
        Me._address2Label.Size = New System.Drawing.Size(241, 19)
        Me._address2Label.TabIndex = 17
        Me._address2Label.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me._address2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPostNo
        '
        Me.lblPostNo.BackColor = System.Drawing.Color.White
        Me.lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPostNo.ForeColor = System.Drawing.Color.Black
        Me.lblPostNo.Location = New System.Drawing.Point(91, 1)
        Me.lblPostNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblPostNo.Name = "lblPostNo"
        Me.lblPostNo.Size = New System.Drawing.Size(120, 19)
        Me.lblPostNo.TabIndex = 15
        Me.lblPostNo.Text = "XXXXQXXX"
        Me.lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_address1Label
        '
        Me._address1Label.BackColor = System.Drawing.Color.White
        Me._address1Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._address1Label.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._address1Label.ForeColor = System.Drawing.Color.Black
        Me._address1Label.Location = New System.Drawing.Point(227, 1)
        Me._address1Label.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._address1Label.Name = "lblAdr1"
        Me._address1Label.Size = New System.Drawing.Size(295, 19)
        Me._address1Label.TabIndex = 16
        Me._address1Label.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me._address1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.lblChokusoNm2)
        Me.pnlHdLine_4.Controls.Add(Me._phoneNoLabel)
        Me.pnlHdLine_4.Controls.Add(Me.lblChokusoNm1)
        Me.pnlHdLine_4.Controls.Add(Me.lblTelNo_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblChokusoCd)
        Me.pnlHdLine_4.Controls.Add(Me.lblChokuso_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'lblChokusoNm2
        '
        Me.lblChokusoNm2.BackColor = System.Drawing.Color.White
        Me.lblChokusoNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoNm2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChokusoNm2.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoNm2.Location = New System.Drawing.Point(524, 1)
        Me.lblChokusoNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoNm2.Name = "lblChokusoNm2"
        Me.lblChokusoNm2.Size = New System.Drawing.Size(241, 19)
        Me.lblChokusoNm2.TabIndex = 17
        Me.lblChokusoNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChokusoNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_phoneNoLabel
        '
        Me._phoneNoLabel.BackColor = System.Drawing.Color.White
        Me._phoneNoLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._phoneNoLabel.ForeColor = System.Drawing.Color.Black
        Me._phoneNoLabel.Location = New System.Drawing.Point(856, 1)
        Me._phoneNoLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._phoneNoLabel.Name = "lblTelNo"
        Me._phoneNoLabel.Size = New System.Drawing.Size(115, 19)
        Me._phoneNoLabel.TabIndex = 18
        Me._phoneNoLabel.Text = "XXXXQXXXXQXXXXQ"
        Me._phoneNoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChokusoNm1
        '
        Me.lblChokusoNm1.BackColor = System.Drawing.Color.White
        Me.lblChokusoNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoNm1.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoNm1.Location = New System.Drawing.Point(227, 1)
        Me.lblChokusoNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoNm1.Name = "lblChokusoNm1"
        Me.lblChokusoNm1.Size = New System.Drawing.Size(295, 19)
        Me.lblChokusoNm1.TabIndex = 16
        Me.lblChokusoNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblChokusoNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTelNo_Title
        '
        Me.lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTelNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo_Title.Location = New System.Drawing.Point(767, 1)
        Me.lblTelNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo_Title.Name = "lblTelNo_Title"
        Me.lblTelNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelNo_Title.TabIndex = 4
        Me.lblTelNo_Title.Text = "TEL"
        Me.lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblChokusoCd
        '
        Me.lblChokusoCd.BackColor = System.Drawing.Color.White
        Me.lblChokusoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblChokusoCd.ForeColor = System.Drawing.Color.Black
        Me.lblChokusoCd.Location = New System.Drawing.Point(91, 1)
        Me.lblChokusoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokusoCd.Name = "lblChokusoCd"
        Me.lblChokusoCd.Size = New System.Drawing.Size(136, 19)
        Me.lblChokusoCd.TabIndex = 15
        Me.lblChokusoCd.Text = "XXXXQXXXXQXXXX"
        Me.lblChokusoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChokuso_Title
        '
        Me.lblChokuso_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblChokuso_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblChokuso_Title.ForeColor = System.Drawing.Color.Black
        Me.lblChokuso_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblChokuso_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblChokuso_Title.Name = "lblChokuso_Title"
        Me.lblChokuso_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblChokuso_Title.TabIndex = 0
        Me.lblChokuso_Title.Text = "直送先"
        Me.lblChokuso_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.Label5)
        Me.pnlHdLine_3.Controls.Add(Me.lblSiyoNittei)
        Me.pnlHdLine_3.Controls.Add(Me.lblGenkakeFl_Title)
        Me.pnlHdLine_3.Controls.Add(Me.pnlGenkakeFl)
        Me.pnlHdLine_3.Controls.Add(Me.lblKikan_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblKikan)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(0, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "使用日程"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSiyoNittei
        '
        Me.lblSiyoNittei.BackColor = System.Drawing.Color.White
        Me.lblSiyoNittei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSiyoNittei.ForeColor = System.Drawing.Color.Black
        Me.lblSiyoNittei.Location = New System.Drawing.Point(91, 1)
        Me.lblSiyoNittei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiyoNittei.Name = "lblSiyoNittei"
        Me.lblSiyoNittei.Size = New System.Drawing.Size(300, 19)
        Me.lblSiyoNittei.TabIndex = 52
        Me.lblSiyoNittei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSiyoNittei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenkakeFl_Title
        '
        Me.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title.Location = New System.Drawing.Point(767, 1)
        Me.lblGenkakeFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title"
        Me.lblGenkakeFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenkakeFl_Title.TabIndex = 22
        Me.lblGenkakeFl_Title.Text = "現掛区分"
        Me.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlGenkakeFl
        '
        Me.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Cash)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Kake)
        Me.pnlGenkakeFl.Enabled = False
        Me.pnlGenkakeFl.Location = New System.Drawing.Point(856, 1)
        Me.pnlGenkakeFl.Name = "pnlGenkakeFl"
        Me.pnlGenkakeFl.Size = New System.Drawing.Size(170, 19)
        Me.pnlGenkakeFl.TabIndex = 23
        '
        'radGenkakeFl_Cash
        '
        Me.radGenkakeFl_Cash.AutoSize = True
        Me.radGenkakeFl_Cash.Location = New System.Drawing.Point(50, 0)
        Me.radGenkakeFl_Cash.Name = "radGenkakeFl_Cash"
        Me.radGenkakeFl_Cash.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Cash.TabIndex = 1
        Me.radGenkakeFl_Cash.Text = "現金"
        Me.radGenkakeFl_Cash.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Kake
        '
        Me.radGenkakeFl_Kake.AutoSize = True
        Me.radGenkakeFl_Kake.Checked = True
        Me.radGenkakeFl_Kake.Location = New System.Drawing.Point(4, 0)
        Me.radGenkakeFl_Kake.Name = "radGenkakeFl_Kake"
        Me.radGenkakeFl_Kake.Size = New System.Drawing.Size(39, 17)
        Me.radGenkakeFl_Kake.TabIndex = 0
        Me.radGenkakeFl_Kake.TabStop = True
        Me.radGenkakeFl_Kake.Text = "掛"
        Me.radGenkakeFl_Kake.UseVisualStyleBackColor = True
        '
        'lblKikan_Title
        '
        Me.lblKikan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikan_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKikan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikan_Title.Location = New System.Drawing.Point(524, 1)
        Me.lblKikan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikan_Title.Name = "lblKikan_Title"
        Me.lblKikan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKikan_Title.TabIndex = 34
        Me.lblKikan_Title.Text = "期間"
        Me.lblKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKikan
        '
        Me.lblKikan.BackColor = System.Drawing.Color.White
        Me.lblKikan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKikan.ForeColor = System.Drawing.Color.Black
        Me.lblKikan.Location = New System.Drawing.Point(614, 1)
        Me.lblKikan.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikan.Name = "lblKikan"
        Me.lblKikan.Size = New System.Drawing.Size(70, 19)
        Me.lblKikan.TabIndex = 41
        Me.lblKikan.Text = "ＫＫＫＫ"
        Me.lblKikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_2.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_2.Controls.Add(Me._businessOfficeLabel)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblGotantou
        '
        Me.lblGotantou.BackColor = System.Drawing.Color.White
        Me.lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGotantou.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou.Location = New System.Drawing.Point(614, 1)
        Me.lblGotantou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou.Name = "lblGotantou"
        Me.lblGotantou.Size = New System.Drawing.Size(150, 19)
        Me.lblGotantou.TabIndex = 15
        Me.lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(768, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 7
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(524, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 5
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_businessOfficeLabel
        '
        Me._businessOfficeLabel.ForeColor = System.Drawing.Color.Black
        Me._businessOfficeLabel.Location = New System.Drawing.Point(318, 1)
        Me._businessOfficeLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._businessOfficeLabel.Name = "lblJigyouRm"
        Me._businessOfficeLabel.Size = New System.Drawing.Size(80, 19)
        Me._businessOfficeLabel.TabIndex = 4
        Me._businessOfficeLabel.Text = "ＫＫＫＫＱ"
        Me._businessOfficeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(147, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblImport)
        Me.pnlHdLine_1.Controls.Add(Me.Label4)
        Me.pnlHdLine_1.Controls.Add(Me.Label3)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitJoken)
        Me.pnlHdLine_1.Controls.Add(Me.lblHenkJoken)
        Me.pnlHdLine_1.Controls.Add(Me.lblHenkKbn)
        Me.pnlHdLine_1.Controls.Add(Me.lblHenkTime)
        Me.pnlHdLine_1.Controls.Add(Me.lblEndYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitKbn)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitTime)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblEndYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblStartYmd)
        Me.pnlHdLine_1.Controls.Add(Me.pnlHtuState)
        Me.pnlHdLine_1.Controls.Add(Me.lblHtuState_Title)
        Me.pnlHdLine_1.Controls.Add(Me._voucherDateLabel)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1050, 63)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblImport
        '
        Me.lblImport.AutoEllipsis = True
        Me.lblImport.AutoSize = True
        Me.lblImport.ForeColor = System.Drawing.Color.Blue
        Me.lblImport.Location = New System.Drawing.Point(523, 4)
        Me.lblImport.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblImport.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(105, 13)
        Me.lblImport.TabIndex = 59
        Me.lblImport.Text = "伝票インポート"
        Me.lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(524, 43)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "返却条件"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(524, 22)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "配達条件"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitJoken
        '
        Me.lblHaitJoken.BackColor = System.Drawing.Color.White
        Me.lblHaitJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitJoken.ForeColor = System.Drawing.Color.Black
        Me.lblHaitJoken.Location = New System.Drawing.Point(686, 22)
        Me.lblHaitJoken.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitJoken.Name = "lblHaitJoken"
        Me.lblHaitJoken.Size = New System.Drawing.Size(300, 19)
        Me.lblHaitJoken.TabIndex = 50
        Me.lblHaitJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHaitJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHenkJoken
        '
        Me.lblHenkJoken.BackColor = System.Drawing.Color.White
        Me.lblHenkJoken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHenkJoken.ForeColor = System.Drawing.Color.Black
        Me.lblHenkJoken.Location = New System.Drawing.Point(686, 43)
        Me.lblHenkJoken.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkJoken.Name = "lblHenkJoken"
        Me.lblHenkJoken.Size = New System.Drawing.Size(300, 19)
        Me.lblHenkJoken.TabIndex = 49
        Me.lblHenkJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHenkJoken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHenkKbn
        '
        Me.lblHenkKbn.BackColor = System.Drawing.Color.White
        Me.lblHenkKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHenkKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHenkKbn.Location = New System.Drawing.Point(614, 43)
        Me.lblHenkKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkKbn.Name = "lblHenkKbn"
        Me.lblHenkKbn.Size = New System.Drawing.Size(70, 19)
        Me.lblHenkKbn.TabIndex = 40
        Me.lblHenkKbn.Text = "ＫＫ"
        Me.lblHenkKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHenkTime
        '
        Me.lblHenkTime.BackColor = System.Drawing.Color.White
        Me.lblHenkTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHenkTime.ForeColor = System.Drawing.Color.Black
        Me.lblHenkTime.Location = New System.Drawing.Point(438, 43)
        Me.lblHenkTime.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHenkTime.Name = "lblHenkTime"
        Me.lblHenkTime.Size = New System.Drawing.Size(55, 19)
        Me.lblHenkTime.TabIndex = 39
        Me.lblHenkTime.Text = "XXXXQ"
        Me.lblHenkTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEndYmd
        '
        Me.lblEndYmd.BackColor = System.Drawing.Color.White
        Me.lblEndYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEndYmd.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd.Location = New System.Drawing.Point(318, 43)
        Me.lblEndYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblEndYmd.Name = "lblEndYmd"
        Me.lblEndYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblEndYmd.TabIndex = 38
        Me.lblEndYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblEndYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHaitKbn
        '
        Me.lblHaitKbn.BackColor = System.Drawing.Color.White
        Me.lblHaitKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHaitKbn.Location = New System.Drawing.Point(614, 22)
        Me.lblHaitKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitKbn.Name = "lblHaitKbn"
        Me.lblHaitKbn.Size = New System.Drawing.Size(70, 19)
        Me.lblHaitKbn.TabIndex = 37
        Me.lblHaitKbn.Text = "ＫＫ"
        Me.lblHaitKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitTime
        '
        Me.lblHaitTime.BackColor = System.Drawing.Color.White
        Me.lblHaitTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitTime.ForeColor = System.Drawing.Color.Black
        Me.lblHaitTime.Location = New System.Drawing.Point(438, 22)
        Me.lblHaitTime.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitTime.Name = "lblHaitTime"
        Me.lblHaitTime.Size = New System.Drawing.Size(55, 19)
        Me.lblHaitTime.TabIndex = 36
        Me.lblHaitTime.Text = "XXXXQ"
        Me.lblHaitTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitYmd
        '
        Me.lblHaitYmd.BackColor = System.Drawing.Color.White
        Me.lblHaitYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaitYmd.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd.Location = New System.Drawing.Point(318, 22)
        Me.lblHaitYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd.Name = "lblHaitYmd"
        Me.lblHaitYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblHaitYmd.TabIndex = 35
        Me.lblHaitYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEndYmd_Title
        '
        Me.lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEndYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd_Title.Location = New System.Drawing.Point(227, 43)
        Me.lblEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblEndYmd_Title.Name = "lblEndYmd_Title"
        Me.lblEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblEndYmd_Title.TabIndex = 33
        Me.lblEndYmd_Title.Text = "返却日時"
        Me.lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(227, 22)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaitYmd_Title.TabIndex = 32
        Me.lblHaitYmd_Title.Text = "納品日時"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(1, 22)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblStartYmd_Title.TabIndex = 31
        Me.lblStartYmd_Title.Text = "開始日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStartYmd
        '
        Me.lblStartYmd.BackColor = System.Drawing.Color.White
        Me.lblStartYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStartYmd.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd.Location = New System.Drawing.Point(91, 22)
        Me.lblStartYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd.Name = "lblStartYmd"
        Me.lblStartYmd.Size = New System.Drawing.Size(120, 19)
        Me.lblStartYmd.TabIndex = 30
        Me.lblStartYmd.Text = "YYYY/MM/DD(Ｋ)"
        Me.lblStartYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHtuState
        '
        Me.pnlHtuState.BackColor = System.Drawing.Color.Transparent
        Me.pnlHtuState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHtuState.Controls.Add(Me.radHtuState_Yyk)
        Me.pnlHtuState.Controls.Add(Me.radHtuState_Htu)
        Me.pnlHtuState.Enabled = False
        Me.pnlHtuState.Location = New System.Drawing.Point(318, 1)
        Me.pnlHtuState.Name = "pnlHtuState"
        Me.pnlHtuState.Size = New System.Drawing.Size(122, 19)
        Me.pnlHtuState.TabIndex = 16
        '
        'radHtuState_Yyk
        '
        Me.radHtuState_Yyk.AutoSize = True
        Me.radHtuState_Yyk.Location = New System.Drawing.Point(63, 0)
        Me.radHtuState_Yyk.Name = "radHtuState_Yyk"
        Me.radHtuState_Yyk.Size = New System.Drawing.Size(53, 17)
        Me.radHtuState_Yyk.TabIndex = 1
        Me.radHtuState_Yyk.Text = "予約"
        Me.radHtuState_Yyk.UseVisualStyleBackColor = True
        '
        'radHtuState_Htu
        '
        Me.radHtuState_Htu.AutoSize = True
        Me.radHtuState_Htu.Checked = True
        Me.radHtuState_Htu.Location = New System.Drawing.Point(4, 0)
        Me.radHtuState_Htu.Name = "radHtuState_Htu"
        Me.radHtuState_Htu.Size = New System.Drawing.Size(53, 17)
        Me.radHtuState_Htu.TabIndex = 0
        Me.radHtuState_Htu.TabStop = True
        Me.radHtuState_Htu.Text = "発注"
        Me.radHtuState_Htu.UseVisualStyleBackColor = True
        '
        'lblHtuState_Title
        '
        Me.lblHtuState_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHtuState_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHtuState_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHtuState_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblHtuState_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHtuState_Title.Name = "lblHtuState_Title"
        Me.lblHtuState_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHtuState_Title.TabIndex = 15
        Me.lblHtuState_Title.Text = "状況"
        Me.lblHtuState_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_voucherDateLabel
        '
        Me._voucherDateLabel.BackColor = System.Drawing.Color.White
        Me._voucherDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._voucherDateLabel.ForeColor = System.Drawing.Color.Black
        Me._voucherDateLabel.Location = New System.Drawing.Point(91, 1)
        Me._voucherDateLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._voucherDateLabel.Name = "lblDenYmd"
        Me._voucherDateLabel.Size = New System.Drawing.Size(120, 19)
        Me._voucherDateLabel.TabIndex = 13
        Me._voucherDateLabel.Text = "YYYY/MM/DD"
        Me._voucherDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "発注日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(782, 3)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(290, 38)
        Me.lblNotice.TabIndex = 18
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示しています。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 504)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1058, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1058, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 318)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1056, 150)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me._spreadView)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1050, 91)
        Me.pnlBd_Spd.TabIndex = 0
        '
        '_spreadView
        '
        Me._spreadView.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ"
        Me._spreadView.AllowUserZoom = False
        Me._spreadView.AutoClipboard = False
        Me._spreadView.BackColor = System.Drawing.Color.LightSkyBlue
        Me._spreadView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._spreadView.Dock = System.Windows.Forms.DockStyle.Fill
        Me._spreadView.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._spreadView.Location = New System.Drawing.Point(0, 0)
        Me._spreadView.Name = "spd1"
        Me._spreadView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._spreadView.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me._spreadView.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me._spreadView.Size = New System.Drawing.Size(1050, 91)
        Me._spreadView.TabIndex = 8
        Me._spreadView.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me._spreadView.SetViewportLeftColumn(0, 0, 2)
        Me._spreadView.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 49
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 5).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 6).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 7).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 9).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(0, 9).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 10).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).Value = False
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 0).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 1).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 3).Locked = True
        Me.spd1_Main.Cells.Get(1, 3).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 4).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 4).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 5).Value = "ＫＫＫＫ"
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 6).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 6).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 7).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 7).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 8).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 8).ParseFormatString = "n"
        Me.spd1_Main.Cells.Get(1, 8).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 9).BackColor = System.Drawing.Color.White
        NumberCellType4.DecimalPlaces = 0
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 9).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = 999
        Me.spd1_Main.Cells.Get(1, 10).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 10).Value = "ＫＫ"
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "終了日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "受注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = "入荷"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "発注数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "期間"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "発注単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = "発注金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "受注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "入荷"
        Me.spd1_Main.Columns.Get(0).Locked = False
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 50.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "品名"
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 140.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 150.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Label = "発注数量"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 95.0!
        Me.spd1_Main.Columns.Get(4).Label = "単位"
        Me.spd1_Main.Columns.Get(4).Width = 45.0!
        Me.spd1_Main.Columns.Get(5).Label = "期間"
        Me.spd1_Main.Columns.Get(5).Width = 10.0!
        Me.spd1_Main.Columns.Get(6).Label = "発注単価"
        Me.spd1_Main.Columns.Get(6).Width = 110.0!
        Me.spd1_Main.Columns.Get(7).Label = "発注金額"
        Me.spd1_Main.Columns.Get(7).Width = 100.0!
        Me.spd1_Main.Columns.Get(8).Label = "備考２"
        Me.spd1_Main.Columns.Get(8).Width = 274.0!
        Me.spd1_Main.Columns.Get(9).Label = "受注行No"
        Me.spd1_Main.Columns.Get(9).Width = 80.0!
        Me.spd1_Main.Columns.Get(10).Label = "税区分"
        Me.spd1_Main.Columns.Get(10).Width = 50.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Main.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Kg)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblHanbaiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblHanbaiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum)
        Me.pnlBd_Total.Controls.Add(Me._grandTotalLabel)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 107)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1050, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblJurSum_Kg
        '
        Me.lblJurSum_Kg.BackColor = System.Drawing.Color.Transparent
        Me.lblJurSum_Kg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum_Kg.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Kg.Location = New System.Drawing.Point(805, 20)
        Me.lblJurSum_Kg.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJurSum_Kg.Name = "lblJurSum_Kg"
        Me.lblJurSum_Kg.Size = New System.Drawing.Size(25, 19)
        Me.lblJurSum_Kg.TabIndex = 39
        Me.lblJurSum_Kg.Text = "Kg"
        Me.lblJurSum_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJurSum
        '
        Me.lblJurSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum.Location = New System.Drawing.Point(725, 20)
        Me.lblJurSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurSum.Name = "lblJurSum"
        Me.lblJurSum.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum.TabIndex = 38
        Me.lblJurSum.Text = "99,999.99"
        Me.lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJurSum_Title
        '
        Me.lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Title.Location = New System.Drawing.Point(725, 1)
        Me.lblJurSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJurSum_Title.Name = "lblJurSum_Title"
        Me.lblJurSum_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum_Title.TabIndex = 37
        Me.lblJurSum_Title.Text = "総重量"
        Me.lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOtherSum
        '
        Me.lblOtherSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOtherSum.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum.Location = New System.Drawing.Point(222, 20)
        Me.lblOtherSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblOtherSum.Name = "lblOtherSum"
        Me.lblOtherSum.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum.TabIndex = 36
        Me.lblOtherSum.Text = "999,999,999"
        Me.lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtherSum_Title
        '
        Me.lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOtherSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum_Title.Location = New System.Drawing.Point(222, 1)
        Me.lblOtherSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblOtherSum_Title.Name = "lblOtherSum_Title"
        Me.lblOtherSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum_Title.TabIndex = 35
        Me.lblOtherSum_Title.Text = "その他計"
        Me.lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHanbaiSum
        '
        Me.lblHanbaiSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHanbaiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHanbaiSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHanbaiSum.ForeColor = System.Drawing.Color.Black
        Me.lblHanbaiSum.Location = New System.Drawing.Point(111, 20)
        Me.lblHanbaiSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHanbaiSum.Name = "lblHanbaiSum"
        Me.lblHanbaiSum.Size = New System.Drawing.Size(110, 19)
        Me.lblHanbaiSum.TabIndex = 34
        Me.lblHanbaiSum.Text = "999,999,999"
        Me.lblHanbaiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHanbaiSum_Title
        '
        Me.lblHanbaiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHanbaiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHanbaiSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHanbaiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHanbaiSum_Title.Location = New System.Drawing.Point(111, 1)
        Me.lblHanbaiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblHanbaiSum_Title.Name = "lblHanbaiSum_Title"
        Me.lblHanbaiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblHanbaiSum_Title.TabIndex = 33
        Me.lblHanbaiSum_Title.Text = "販売計"
        Me.lblHanbaiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRentalSum
        '
        Me.lblRentalSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRentalSum.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum.Location = New System.Drawing.Point(0, 20)
        Me.lblRentalSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRentalSum.Name = "lblRentalSum"
        Me.lblRentalSum.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum.TabIndex = 32
        Me.lblRentalSum.Text = "999,999,999"
        Me.lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRentalSum_Title
        '
        Me.lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRentalSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblRentalSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblRentalSum_Title.Name = "lblRentalSum_Title"
        Me.lblRentalSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum_Title.TabIndex = 31
        Me.lblRentalSum_Title.Text = "レンタル計"
        Me.lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSum
        '
        Me.lblZeiSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblZeiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum.Location = New System.Drawing.Point(494, 20)
        Me.lblZeiSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblZeiSum.Name = "lblZeiSum"
        Me.lblZeiSum.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum.TabIndex = 16
        Me.lblZeiSum.Text = "99,999,999"
        Me.lblZeiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_grandTotalLabel
        '
        Me._grandTotalLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me._grandTotalLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._grandTotalLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._grandTotalLabel.ForeColor = System.Drawing.Color.Black
        Me._grandTotalLabel.Location = New System.Drawing.Point(605, 20)
        Me._grandTotalLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me._grandTotalLabel.Name = "lblGokeiKin"
        Me._grandTotalLabel.Size = New System.Drawing.Size(110, 19)
        Me._grandTotalLabel.TabIndex = 15
        Me._grandTotalLabel.Text = "999,999,999"
        Me._grandTotalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(605, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(494, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpKinSum
        '
        Me.lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpKinSum.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum.Location = New System.Drawing.Point(383, 20)
        Me.lblInpKinSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpKinSum.Name = "lblInpKinSum"
        Me.lblInpKinSum.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum.TabIndex = 11
        Me.lblInpKinSum.Text = "999,999,999"
        Me.lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInpKinSum_Title
        '
        Me.lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum_Title.Location = New System.Drawing.Point(383, 1)
        Me.lblInpKinSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInpKinSum_Title.Name = "lblInpKinSum_Title"
        Me.lblInpKinSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum_Title.TabIndex = 10
        Me.lblInpKinSum_Title.Text = "金額計"
        Me.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRireki
        '
        Me.pnlRireki.Controls.Add(Me.btnMoveLast)
        Me.pnlRireki.Controls.Add(Me.btnMoveNext)
        Me.pnlRireki.Controls.Add(Me.lblLogFl)
        Me.pnlRireki.Controls.Add(Me._maintenanceDateLabel)
        Me.pnlRireki.Controls.Add(Me._inputStaffLabel)
        Me.pnlRireki.Controls.Add(Me.Label1)
        Me.pnlRireki.Controls.Add(Me.lblRirekiCnt)
        Me.pnlRireki.Controls.Add(Me.Label2)
        Me.pnlRireki.Controls.Add(Me.lblRirekiPos)
        Me.pnlRireki.Controls.Add(Me.btnMovePrevious)
        Me.pnlRireki.Controls.Add(Me.btnMoveFirst)
        Me.pnlRireki.Location = New System.Drawing.Point(244, 0)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(394, 42)
        Me.pnlRireki.TabIndex = 0
        '
        'btnMoveLast
        '
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(350, 3)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(312, 3)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveNext.TabIndex = 17
        Me.btnMoveNext.Text = ">"
        Me.btnMoveNext.UseVisualStyleBackColor = False
        '
        'lblLogFl
        '
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(250, 21)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(57, 19)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_maintenanceDateLabel
        '
        Me._maintenanceDateLabel.BackColor = System.Drawing.Color.White
        Me._maintenanceDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._maintenanceDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._maintenanceDateLabel.ForeColor = System.Drawing.Color.Black
        Me._maintenanceDateLabel.Location = New System.Drawing.Point(89, 21)
        Me._maintenanceDateLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me._maintenanceDateLabel.Name = "lblMntYmd"
        Me._maintenanceDateLabel.Size = New System.Drawing.Size(148, 19)
        Me._maintenanceDateLabel.TabIndex = 15
        Me._maintenanceDateLabel.Text = "YYYY/DD/DD HH:MM:SS"
        Me._maintenanceDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_inputStaffLabel
        '
        Me._inputStaffLabel.BackColor = System.Drawing.Color.White
        Me._inputStaffLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._inputStaffLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._inputStaffLabel.ForeColor = System.Drawing.Color.Black
        Me._inputStaffLabel.Location = New System.Drawing.Point(227, 1)
        Me._inputStaffLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me._inputStaffLabel.Name = "lblInpManRm"
        Me._inputStaffLabel.Size = New System.Drawing.Size(80, 19)
        Me._inputStaffLabel.TabIndex = 14
        Me._inputStaffLabel.Text = "ＫＫＫＫＱ"
        Me._inputStaffLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(189, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "件中"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRirekiCnt
        '
        Me.lblRirekiCnt.BackColor = System.Drawing.Color.White
        Me.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiCnt.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiCnt.Location = New System.Drawing.Point(157, 1)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(121, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "件目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRirekiPos
        '
        Me.lblRirekiPos.BackColor = System.Drawing.Color.White
        Me.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiPos.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiPos.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiPos.Location = New System.Drawing.Point(89, 1)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(46, 3)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(37, 35)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(8, 3)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        '
        '_maintenanceProgramIdLabel
        '
        Me._maintenanceProgramIdLabel.AutoSize = True
        Me._maintenanceProgramIdLabel.BackColor = System.Drawing.Color.Transparent
        Me._maintenanceProgramIdLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._maintenanceProgramIdLabel.ForeColor = System.Drawing.Color.DimGray
        Me._maintenanceProgramIdLabel.Location = New System.Drawing.Point(1009, 4)
        Me._maintenanceProgramIdLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._maintenanceProgramIdLabel.Name = "lblMntPgId"
        Me._maintenanceProgramIdLabel.Size = New System.Drawing.Size(63, 13)
        Me._maintenanceProgramIdLabel.TabIndex = 61
        Me._maintenanceProgramIdLabel.Text = "更新PGID"
        Me._maintenanceProgramIdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_maintenancePcNameLabel
        '
        Me._maintenancePcNameLabel.AutoSize = True
        Me._maintenancePcNameLabel.BackColor = System.Drawing.Color.Transparent
        Me._maintenancePcNameLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._maintenancePcNameLabel.ForeColor = System.Drawing.Color.DimGray
        Me._maintenancePcNameLabel.Location = New System.Drawing.Point(1009, 21)
        Me._maintenancePcNameLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me._maintenancePcNameLabel.Name = "lblMntPcNm"
        Me._maintenancePcNameLabel.Size = New System.Drawing.Size(63, 13)
        Me._maintenancePcNameLabel.TabIndex = 62
        Me._maintenancePcNameLabel.Text = "更新PC名"
        Me._maintenancePcNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_9
        '
        Me.pnlHdLine_9.Controls.Add(Me.lblFilePath)
        Me.pnlHdLine_9.Controls.Add(Me.Label6)
        Me.pnlHdLine_9.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_9.Location = New System.Drawing.Point(0, 210)
        Me.pnlHdLine_9.Name = "pnlHdLine_9"
        Me.pnlHdLine_9.Size = New System.Drawing.Size(1050, 21)
        Me.pnlHdLine_9.TabIndex = 11
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(93, 4)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(77, 13)
        Me.lblFilePath.TabIndex = 18
        Me.lblFilePath.Text = "LinkLabel1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(0, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "ファイル"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.UseMnemonic = False
        '
        'OrderReferenceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1058, 573)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 600)
        Me.Name = "FRM_DR21_001"
        Me.Text = "発注更新履歴照会"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.txtHtuNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me._headerPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_6.ResumeLayout(False)
        Me.pnlHdLine_5.ResumeLayout(False)
        Me.pnlHdLine_4.ResumeLayout(False)
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlGenkakeFl.ResumeLayout(False)
        Me.pnlGenkakeFl.PerformLayout()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlHdLine_1.PerformLayout()
        Me.pnlHtuState.ResumeLayout(False)
        Me.pnlHtuState.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me._spreadView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.pnlHdLine_9.ResumeLayout(False)
        Me.pnlHdLine_9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class OrderReferenceForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblHtuNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtHtuNo As Ctl_GcColorText
    Friend WithEvents lblSirsk_Title As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm As System.Windows.Forms.Label
    Friend WithEvents TaxKindLabel As System.Windows.Forms.Label
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents _headerPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents _businessOfficeLabel As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblChokuso_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_4 As System.Windows.Forms.Panel
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents lblTelNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents lblTiku_Title As System.Windows.Forms.Label
    Friend WithEvents _areaNameLabel As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblInpKinSum As System.Windows.Forms.Label
    Friend WithEvents lblInpKinSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Friend WithEvents _grandTotalLabel As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents _spreadView As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlRireki As System.Windows.Forms.Panel
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiPos As System.Windows.Forms.Label
    Friend WithEvents _inputStaffLabel As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiCnt As System.Windows.Forms.Label
    Friend WithEvents lblLogFl As System.Windows.Forms.Label
    Friend WithEvents _maintenanceDateLabel As System.Windows.Forms.Label
    Friend WithEvents btnMoveLast As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents lblZeiSum As System.Windows.Forms.Label
    Friend WithEvents lblSirskCd As System.Windows.Forms.Label
    Friend WithEvents _voucherDateLabel As System.Windows.Forms.Label
    Friend WithEvents lblGotantou As System.Windows.Forms.Label
    Friend WithEvents lblTanCd As System.Windows.Forms.Label
    Friend WithEvents lblChokusoNm2 As System.Windows.Forms.Label
    Friend WithEvents lblChokusoNm1 As System.Windows.Forms.Label
    Friend WithEvents lblChokusoCd As System.Windows.Forms.Label
End Class
