Partial Class InboundHistoryForm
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
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InboundHistoryForm))
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.lblSyuSoukoCd = New System.Windows.Forms.Label()
        Me.lblNyuSoukoRm = New System.Windows.Forms.Label()
        Me.lblNyuSouko_Title = New System.Windows.Forms.Label()
        Me.lblSyuSoukoRm = New System.Windows.Forms.Label()
        Me.lblSyuSouko_Title = New System.Windows.Forms.Label()
        Me.lblSyoriKbn = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNyuSoukoCd = New System.Windows.Forms.Label()
        Me.txtDenNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblTekiNm2 = New System.Windows.Forms.Label()
        Me.lblTekiNm1 = New System.Windows.Forms.Label()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblJyuNo = New System.Windows.Forms.Label()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.lblGokeiSur = New System.Windows.Forms.Label()
        Me.lblSurSum_Title = New System.Windows.Forms.Label()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.lblInpManRm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblMntPgId = New System.Windows.Forms.Label()
        Me.lblMntPcNm = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_3.SuspendLayout()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlHdLine_1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblMntPgId)
        Me.pnlFoot.Controls.Add(Me.lblMntPcNm)
        Me.pnlFoot.Controls.Add(Me.pnlRireki)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 809)
        Me.pnlFoot.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnlFoot.Size = New System.Drawing.Size(1667, 62)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.pnlRireki, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPcNm, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblMntPgId, 0)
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
        Me.pnlTitle.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnlTitle.Size = New System.Drawing.Size(1667, 52)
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
        Me.lblFrmTitle.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblFrmTitle.Size = New System.Drawing.Size(581, 52)
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "入出庫更新履歴照会"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 52)
        Me.pnl1.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.pnl1.Size = New System.Drawing.Size(1667, 715)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1507, 18)
        Me.Ani_ProgressRev1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(143, 23)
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
        Me.grpKey.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpKey.Size = New System.Drawing.Size(1665, 95)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.lblSyuSoukoCd)
        Me.pnlKey.Controls.Add(Me.lblNyuSoukoRm)
        Me.pnlKey.Controls.Add(Me.lblNyuSouko_Title)
        Me.pnlKey.Controls.Add(Me.lblSyuSoukoRm)
        Me.pnlKey.Controls.Add(Me.lblSyuSouko_Title)
        Me.pnlKey.Controls.Add(Me.lblSyoriKbn)
        Me.pnlKey.Controls.Add(Me.Label3)
        Me.pnlKey.Controls.Add(Me.lblNyuSoukoCd)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(4, 25)
        Me.pnlKey.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1657, 65)
        Me.pnlKey.TabIndex = 0
        '
        'lblSyuSoukoCd
        '
        Me.lblSyuSoukoCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSyuSoukoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSyuSoukoCd.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSoukoCd.Location = New System.Drawing.Point(779, 34)
        Me.lblSyuSoukoCd.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblSyuSoukoCd.Name = "lblSyuSoukoCd"
        Me.lblSyuSoukoCd.Size = New System.Drawing.Size(78, 28)
        Me.lblSyuSoukoCd.TabIndex = 16
        Me.lblSyuSoukoCd.Text = "XXXX"
        Me.lblSyuSoukoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyuSoukoRm
        '
        Me.lblNyuSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblNyuSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSoukoRm.Location = New System.Drawing.Point(860, 2)
        Me.lblNyuSoukoRm.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblNyuSoukoRm.Name = "lblNyuSoukoRm"
        Me.lblNyuSoukoRm.Size = New System.Drawing.Size(114, 29)
        Me.lblNyuSoukoRm.TabIndex = 12
        Me.lblNyuSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblNyuSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyuSouko_Title
        '
        Me.lblNyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNyuSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSouko_Title.Location = New System.Drawing.Point(649, 2)
        Me.lblNyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblNyuSouko_Title.Name = "lblNyuSouko_Title"
        Me.lblNyuSouko_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblNyuSouko_Title.TabIndex = 10
        Me.lblNyuSouko_Title.Text = "入庫倉庫"
        Me.lblNyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyuSoukoRm
        '
        Me.lblSyuSoukoRm.BackColor = System.Drawing.Color.Transparent
        Me.lblSyuSoukoRm.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSoukoRm.Location = New System.Drawing.Point(860, 34)
        Me.lblSyuSoukoRm.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblSyuSoukoRm.Name = "lblSyuSoukoRm"
        Me.lblSyuSoukoRm.Size = New System.Drawing.Size(114, 29)
        Me.lblSyuSoukoRm.TabIndex = 15
        Me.lblSyuSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSyuSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyuSouko_Title
        '
        Me.lblSyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyuSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSyuSouko_Title.Location = New System.Drawing.Point(649, 34)
        Me.lblSyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblSyuSouko_Title.Name = "lblSyuSouko_Title"
        Me.lblSyuSouko_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblSyuSouko_Title.TabIndex = 13
        Me.lblSyuSouko_Title.Text = "出庫倉庫"
        Me.lblSyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyoriKbn
        '
        Me.lblSyoriKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSyoriKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSyoriKbn.ForeColor = System.Drawing.Color.Black
        Me.lblSyoriKbn.Location = New System.Drawing.Point(457, 2)
        Me.lblSyoriKbn.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblSyoriKbn.Name = "lblSyoriKbn"
        Me.lblSyoriKbn.Size = New System.Drawing.Size(135, 28)
        Me.lblSyoriKbn.TabIndex = 9
        Me.lblSyoriKbn.Text = "ＫＫＫＫＱ"
        Me.lblSyoriKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(329, 2)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(129, 29)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "処理区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNyuSoukoCd
        '
        Me.lblNyuSoukoCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblNyuSoukoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyuSoukoCd.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSoukoCd.Location = New System.Drawing.Point(779, 2)
        Me.lblNyuSoukoCd.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblNyuSoukoCd.Name = "lblNyuSoukoCd"
        Me.lblNyuSoukoCd.Size = New System.Drawing.Size(78, 28)
        Me.lblNyuSoukoCd.TabIndex = 7
        Me.lblNyuSoukoCd.Text = "XXXX"
        Me.lblNyuSoukoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(130, 2)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(150, 29)
        Me.txtDenNo.TabIndex = 1
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 2)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 95)
        Me.grpHd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpHd.Size = New System.Drawing.Size(1665, 154)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(4, 25)
        Me.pnlHd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1657, 124)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiNm2)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiNm1)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 64)
        Me.pnlHdLine_3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1657, 32)
        Me.pnlHdLine_3.TabIndex = 5
        '
        'lblTekiNm2
        '
        Me.lblTekiNm2.BackColor = System.Drawing.Color.White
        Me.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm2.Location = New System.Drawing.Point(457, 2)
        Me.lblTekiNm2.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTekiNm2.Name = "lblTekiNm2"
        Me.lblTekiNm2.Size = New System.Drawing.Size(213, 28)
        Me.lblTekiNm2.TabIndex = 19
        Me.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiNm1
        '
        Me.lblTekiNm1.BackColor = System.Drawing.Color.White
        Me.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm1.Location = New System.Drawing.Point(243, 2)
        Me.lblTekiNm1.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTekiNm1.Name = "lblTekiNm1"
        Me.lblTekiNm1.Size = New System.Drawing.Size(213, 28)
        Me.lblTekiNm1.TabIndex = 18
        Me.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiCd
        '
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(130, 2)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(106, 28)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 2)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblTanCd)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_2.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 32)
        Me.pnlHdLine_2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1657, 32)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(130, 2)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(78, 28)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(457, 2)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(114, 29)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(329, 2)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(214, 2)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(114, 29)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 2)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblJyuNo)
        Me.pnlHdLine_1.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1657, 32)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblJyuNo
        '
        Me.lblJyuNo.BackColor = System.Drawing.Color.White
        Me.lblJyuNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblJyuNo.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo.Location = New System.Drawing.Point(457, 2)
        Me.lblJyuNo.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblJyuNo.Name = "lblJyuNo"
        Me.lblJyuNo.Size = New System.Drawing.Size(128, 28)
        Me.lblJyuNo.TabIndex = 15
        Me.lblJyuNo.Text = "XXXXQXXXX"
        Me.lblJyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(329, 2)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblJyuNo_Title.TabIndex = 14
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.White
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(130, 2)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(149, 28)
        Me.lblDenYmd.TabIndex = 13
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 2)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(129, 29)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "入出庫日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 767)
        Me.pnlSetumei.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1667, 42)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1667, 42)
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
        Me.grpBd.Location = New System.Drawing.Point(0, 249)
        Me.grpBd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grpBd.Size = New System.Drawing.Size(1665, 464)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(4, 25)
        Me.pnlBd_Spd.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1657, 372)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1657, 372)
        Me.spd1.TabIndex = 8
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 46
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Locked = True
        Me.spd1_Main.Cells.Get(0, 0).Value = "ＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 2).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 4).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        NumberCellType2.DecimalPlaces = 4
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 5).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 6).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 7).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 7).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = False
        Me.spd1_Main.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 0).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 0).Locked = True
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 4).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 4).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 5).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 5).Value = "ＫＫ"
        Me.spd1_Main.Cells.Get(1, 6).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 6).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(1, 7).BackColor = System.Drawing.Color.White
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "倉庫ｺｰﾄﾞ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "倉庫略名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).Value = "数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = " "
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
        Me.spd1_Main.Columns.Get(3).Label = "倉庫略名"
        Me.spd1_Main.Columns.Get(3).Width = 78.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Label = "数量"
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 110.0!
        Me.spd1_Main.Columns.Get(5).Label = "単位"
        Me.spd1_Main.Columns.Get(5).Width = 45.0!
        Me.spd1_Main.Columns.Get(6).Label = " "
        Me.spd1_Main.Columns.Get(6).Width = 274.0!
        Me.spd1_Main.Columns.Get(7).Label = " "
        Me.spd1_Main.Columns.Get(7).Width = 35.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblNotice)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiSur)
        Me.pnlBd_Total.Controls.Add(Me.lblSurSum_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(4, 397)
        Me.pnlBd_Total.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1657, 62)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(29, 2)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(429, 58)
        Me.lblNotice.TabIndex = 17
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴データの内容を表示していま" &
    "す。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.Visible = False
        '
        'lblGokeiSur
        '
        Me.lblGokeiSur.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiSur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiSur.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGokeiSur.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiSur.Location = New System.Drawing.Point(537, 31)
        Me.lblGokeiSur.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblGokeiSur.Name = "lblGokeiSur"
        Me.lblGokeiSur.Size = New System.Drawing.Size(164, 29)
        Me.lblGokeiSur.TabIndex = 15
        Me.lblGokeiSur.Text = "9,999,999.9999"
        Me.lblGokeiSur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSurSum_Title
        '
        Me.lblSurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSurSum_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSurSum_Title.Location = New System.Drawing.Point(537, 2)
        Me.lblSurSum_Title.Margin = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblSurSum_Title.Name = "lblSurSum_Title"
        Me.lblSurSum_Title.Size = New System.Drawing.Size(164, 29)
        Me.lblSurSum_Title.TabIndex = 14
        Me.lblSurSum_Title.Text = "合計数量"
        Me.lblSurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlRireki
        '
        Me.pnlRireki.Controls.Add(Me.btnMoveLast)
        Me.pnlRireki.Controls.Add(Me.btnMoveNext)
        Me.pnlRireki.Controls.Add(Me.lblLogFl)
        Me.pnlRireki.Controls.Add(Me.lblMntYmd)
        Me.pnlRireki.Controls.Add(Me.lblInpManRm)
        Me.pnlRireki.Controls.Add(Me.Label1)
        Me.pnlRireki.Controls.Add(Me.lblRirekiCnt)
        Me.pnlRireki.Controls.Add(Me.Label2)
        Me.pnlRireki.Controls.Add(Me.lblRirekiPos)
        Me.pnlRireki.Controls.Add(Me.btnMovePrevious)
        Me.pnlRireki.Controls.Add(Me.btnMoveFirst)
        Me.pnlRireki.Location = New System.Drawing.Point(349, 0)
        Me.pnlRireki.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(563, 65)
        Me.pnlRireki.TabIndex = 0
        '
        'btnMoveLast
        '
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(500, 5)
        Me.btnMoveLast.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(53, 54)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(446, 5)
        Me.btnMoveNext.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(53, 54)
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
        Me.lblLogFl.Location = New System.Drawing.Point(357, 32)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(81, 29)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMntYmd
        '
        Me.lblMntYmd.BackColor = System.Drawing.Color.White
        Me.lblMntYmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMntYmd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntYmd.ForeColor = System.Drawing.Color.Black
        Me.lblMntYmd.Location = New System.Drawing.Point(127, 32)
        Me.lblMntYmd.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(211, 29)
        Me.lblMntYmd.TabIndex = 15
        Me.lblMntYmd.Text = "YYYY/DD/DD HH:MM:SS"
        Me.lblMntYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpManRm
        '
        Me.lblInpManRm.BackColor = System.Drawing.Color.White
        Me.lblInpManRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpManRm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpManRm.ForeColor = System.Drawing.Color.Black
        Me.lblInpManRm.Location = New System.Drawing.Point(324, 2)
        Me.lblInpManRm.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblInpManRm.Name = "lblInpManRm"
        Me.lblInpManRm.Size = New System.Drawing.Size(114, 29)
        Me.lblInpManRm.TabIndex = 14
        Me.lblInpManRm.Text = "ＫＫＫＫＱ"
        Me.lblInpManRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(270, 2)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 29)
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
        Me.lblRirekiCnt.Location = New System.Drawing.Point(224, 2)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(46, 29)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(173, 2)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 29)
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
        Me.lblRirekiPos.Location = New System.Drawing.Point(127, 2)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(46, 29)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(66, 5)
        Me.btnMovePrevious.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(53, 54)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(11, 5)
        Me.btnMoveFirst.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(53, 54)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        '
        'lblMntPgId
        '
        Me.lblMntPgId.AutoSize = True
        Me.lblMntPgId.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPgId.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPgId.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPgId.Location = New System.Drawing.Point(1441, 6)
        Me.lblMntPgId.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblMntPgId.Name = "lblMntPgId"
        Me.lblMntPgId.Size = New System.Drawing.Size(89, 20)
        Me.lblMntPgId.TabIndex = 63
        Me.lblMntPgId.Text = "更新PGID"
        Me.lblMntPgId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMntPcNm
        '
        Me.lblMntPcNm.AutoSize = True
        Me.lblMntPcNm.BackColor = System.Drawing.Color.Transparent
        Me.lblMntPcNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMntPcNm.ForeColor = System.Drawing.Color.DimGray
        Me.lblMntPcNm.Location = New System.Drawing.Point(1441, 32)
        Me.lblMntPcNm.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.lblMntPcNm.Name = "lblMntPcNm"
        Me.lblMntPcNm.Size = New System.Drawing.Size(89, 20)
        Me.lblMntPcNm.TabIndex = 64
        Me.lblMntPcNm.Text = "更新PC名"
        Me.lblMntPcNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InboundHistoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.ClientSize = New System.Drawing.Size(1667, 871)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.MinimumSize = New System.Drawing.Size(705, 831)
        Me.Name = "FRM_DR41_001"
        Me.Text = "入出庫更新履歴照会"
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
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_3.ResumeLayout(False)
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub



    '''<summary>
    ''' 伝票ヘッダー
    '''</summary>
    Private Structure HeaderRecord
        Public KAISYA_CD As String      '会社コード
        Public DATA_NO As Integer       '売上№
        Public SETL_YMD As String       '決済日付
        Public MON_SIMYMD As String     '月次締日付
        Public JDATA_NO As Integer      '受注№
        Public JYU_NO As String         '受注NO
        Public DEN_YMD As String        '伝票日付
        Public DEN_NO As Integer        '伝票№
        Public DENKU_CD As String       '伝票区分CD
        Public DENKU_RM As String       '伝票区分NM
        Public NYUSOUKO_CD As String     '入倉庫CD
        Public NYUSOUKO_RM As String   '入倉庫NM
        Public SYUSOUKO_CD As String    '出倉庫CD
        Public SYUSOUKO_RM As String    '出倉庫NM
        Public TAN_CD As String         '担当者CD
        Public TAN_RM As String         '担当者NM
        Public BUKA_CD As String            '部課CD
        Public JIGYOU_CD As String      '事業所CD
        Public JIGYOU_RM As String      '事業所NM
        Public TEKI_CD As String        '摘要CD
        Public TEKI_NM1 As String       '摘要NM1
        Public TEKI_NM2 As String       '摘要NM2
        Public DENH_FL As Integer       '伝票発行FLG
        Public LOG_FL As FKDef.genmLogKbn    '入出庫履歴FLG
        Public MNT_PG_ID As String      'MNT_PG_ID
        Public MNT_PC_NM As String      'MNT_PC_NM
        Public MNT_YMD As String        'MNT_YMD
        Public INPMAN As String         '入力者
        Public INPMAN_RM As String         '入力者
        Public CNTER As Integer         'ペンディングスクロール用カウンター
        Public TotalQuantity As Decimal
        Public Body As List(Of BodyRecord)
    End Structure

End Class
