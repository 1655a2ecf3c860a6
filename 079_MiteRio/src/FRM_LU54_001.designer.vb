Partial Class FRM_LU54_001
    Inherits MiteRio.FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU54_001))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDenNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkHyoji_HdTokSir = New MiteRio.Ctl_ColorCheck()
        Me.chkHyoji_HinNm = New MiteRio.Ctl_ColorCheck()
        Me.chkHyoji_TankaKin = New MiteRio.Ctl_ColorCheck()
        Me.chkHyoji_Sur = New MiteRio.Ctl_ColorCheck()
        Me.chkHyoji_LineNo = New MiteRio.Ctl_ColorCheck()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkHtu = New MiteRio.Ctl_ColorCheck()
        Me.chkSir = New MiteRio.Ctl_ColorCheck()
        Me.chkUri = New MiteRio.Ctl_ColorCheck()
        Me.chkJyu = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlTaisyo = New System.Windows.Forms.Panel()
        Me.radSir = New MiteRio.Ctl_ColorRadio()
        Me.radHtu = New MiteRio.Ctl_ColorRadio()
        Me.radUri = New MiteRio.Ctl_ColorRadio()
        Me.radJyu = New MiteRio.Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblDenJigyo = New System.Windows.Forms.Label()
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtDenNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlTaisyo.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 522)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = Global.MiteRio.FRM_LU54_001.C_XLS_SHEET_NM_MEI
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 488)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtDenNoFr)
        Me.Panel1.Controls.Add(Me.txtSirskCd)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.pnlTaisyo)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.lblSirskRm)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.lblDenJigyo)
        Me.Panel1.Controls.Add(Me.txtDenYmdTo)
        Me.Panel1.Controls.Add(Me.txtDenYmdFr)
        Me.Panel1.Controls.Add(Me.lblDenYmd_Title)
        Me.Panel1.Controls.Add(Me.Label61)
        Me.Panel1.Controls.Add(Me.lblDenNo_Title)
        Me.Panel1.Controls.Add(Me.Label71)
        Me.Panel1.Controls.Add(Me.txtDenNoTo)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 249)
        Me.Panel1.TabIndex = 0
        '
        'txtDenNoFr
        '
        Me.txtDenNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoFr.BackColor = System.Drawing.Color.White
        Me.txtDenNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoFr.Format = "Aa9"
        Me.txtDenNoFr.HighlightText = True
        Me.txtDenNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoFr.Location = New System.Drawing.Point(489, 82)
        Me.txtDenNoFr.MaxLength = 9
        Me.txtDenNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoFr.Name = "txtDenNoFr"
        Me.txtDenNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtDenNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoFr.TabIndex = 4
        Me.txtDenNoFr.Text = "123456789"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(489, 107)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedHinKouseihinFl = -1
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtSirskCd.TabIndex = 7
        Me.txtSirskCd.Text = "12345678901234"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(615, 110)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblSirskRm.TabIndex = 79
        Me.lblSirskRm.Text = "仕入先略名ＫＫＫＫＱ"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkHyoji_HdTokSir)
        Me.Panel3.Controls.Add(Me.chkHyoji_HinNm)
        Me.Panel3.Controls.Add(Me.chkHyoji_TankaKin)
        Me.Panel3.Controls.Add(Me.chkHyoji_Sur)
        Me.Panel3.Controls.Add(Me.chkHyoji_LineNo)
        Me.Panel3.Location = New System.Drawing.Point(489, 132)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(226, 79)
        Me.Panel3.TabIndex = 10
        '
        'chkHyoji_HdTokSir
        '
        Me.chkHyoji_HdTokSir.AutoSize = True
        Me.chkHyoji_HdTokSir.Location = New System.Drawing.Point(5, 19)
        Me.chkHyoji_HdTokSir.Name = "chkHyoji_HdTokSir"
        Me.chkHyoji_HdTokSir.Size = New System.Drawing.Size(194, 17)
        Me.chkHyoji_HdTokSir.TabIndex = 2
        Me.chkHyoji_HdTokSir.Text = "得意先・仕入先・倉庫略名"
        Me.chkHyoji_HdTokSir.UseVisualStyleBackColor = True
        '
        'chkHyoji_HinNm
        '
        Me.chkHyoji_HinNm.AutoSize = True
        Me.chkHyoji_HinNm.Location = New System.Drawing.Point(5, 57)
        Me.chkHyoji_HinNm.Name = "chkHyoji_HinNm"
        Me.chkHyoji_HinNm.Size = New System.Drawing.Size(68, 17)
        Me.chkHyoji_HinNm.TabIndex = 4
        Me.chkHyoji_HinNm.Text = "商品名"
        Me.chkHyoji_HinNm.UseVisualStyleBackColor = True
        '
        'chkHyoji_TankaKin
        '
        Me.chkHyoji_TankaKin.AutoSize = True
        Me.chkHyoji_TankaKin.Location = New System.Drawing.Point(5, 38)
        Me.chkHyoji_TankaKin.Name = "chkHyoji_TankaKin"
        Me.chkHyoji_TankaKin.Size = New System.Drawing.Size(96, 17)
        Me.chkHyoji_TankaKin.TabIndex = 3
        Me.chkHyoji_TankaKin.Text = "単価・金額"
        Me.chkHyoji_TankaKin.UseVisualStyleBackColor = True
        '
        'chkHyoji_Sur
        '
        Me.chkHyoji_Sur.AutoSize = True
        Me.chkHyoji_Sur.Location = New System.Drawing.Point(69, 1)
        Me.chkHyoji_Sur.Name = "chkHyoji_Sur"
        Me.chkHyoji_Sur.Size = New System.Drawing.Size(54, 17)
        Me.chkHyoji_Sur.TabIndex = 1
        Me.chkHyoji_Sur.Text = "数量"
        Me.chkHyoji_Sur.UseVisualStyleBackColor = True
        '
        'chkHyoji_LineNo
        '
        Me.chkHyoji_LineNo.AutoSize = True
        Me.chkHyoji_LineNo.Location = New System.Drawing.Point(5, 1)
        Me.chkHyoji_LineNo.Name = "chkHyoji_LineNo"
        Me.chkHyoji_LineNo.Size = New System.Drawing.Size(54, 17)
        Me.chkHyoji_LineNo.TabIndex = 0
        Me.chkHyoji_LineNo.Text = "行No"
        Me.chkHyoji_LineNo.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(396, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 19)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "リレー側表示"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkHtu)
        Me.Panel2.Controls.Add(Me.chkSir)
        Me.Panel2.Controls.Add(Me.chkUri)
        Me.Panel2.Controls.Add(Me.chkJyu)
        Me.Panel2.Location = New System.Drawing.Point(489, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(226, 36)
        Me.Panel2.TabIndex = 1
        '
        'chkHtu
        '
        Me.chkHtu.AutoSize = True
        Me.chkHtu.Location = New System.Drawing.Point(5, 18)
        Me.chkHtu.Name = "chkHtu"
        Me.chkHtu.Size = New System.Drawing.Size(54, 17)
        Me.chkHtu.TabIndex = 4
        Me.chkHtu.Text = "発注"
        Me.chkHtu.UseVisualStyleBackColor = True
        '
        'chkSir
        '
        Me.chkSir.AutoSize = True
        Me.chkSir.Location = New System.Drawing.Point(69, 18)
        Me.chkSir.Name = "chkSir"
        Me.chkSir.Size = New System.Drawing.Size(54, 17)
        Me.chkSir.TabIndex = 5
        Me.chkSir.Text = "仕入"
        Me.chkSir.UseVisualStyleBackColor = True
        '
        'chkUri
        '
        Me.chkUri.AutoSize = True
        Me.chkUri.Location = New System.Drawing.Point(69, 1)
        Me.chkUri.Name = "chkUri"
        Me.chkUri.Size = New System.Drawing.Size(54, 17)
        Me.chkUri.TabIndex = 2
        Me.chkUri.Text = "売上"
        Me.chkUri.UseVisualStyleBackColor = True
        '
        'chkJyu
        '
        Me.chkJyu.AutoSize = True
        Me.chkJyu.Location = New System.Drawing.Point(5, 1)
        Me.chkJyu.Name = "chkJyu"
        Me.chkJyu.Size = New System.Drawing.Size(54, 17)
        Me.chkJyu.TabIndex = 1
        Me.chkJyu.Text = "受注"
        Me.chkJyu.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(396, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 19)
        Me.Label5.TabIndex = 82
        Me.Label5.Text = "リレー伝票"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTaisyo
        '
        Me.pnlTaisyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTaisyo.Controls.Add(Me.radSir)
        Me.pnlTaisyo.Controls.Add(Me.radHtu)
        Me.pnlTaisyo.Controls.Add(Me.radUri)
        Me.pnlTaisyo.Controls.Add(Me.radJyu)
        Me.pnlTaisyo.Location = New System.Drawing.Point(111, 32)
        Me.pnlTaisyo.Name = "pnlTaisyo"
        Me.pnlTaisyo.Size = New System.Drawing.Size(229, 36)
        Me.pnlTaisyo.TabIndex = 0
        '
        'radSir
        '
        Me.radSir.AutoSize = True
        Me.radSir.Location = New System.Drawing.Point(92, 18)
        Me.radSir.Name = "radSir"
        Me.radSir.Size = New System.Drawing.Size(81, 17)
        Me.radSir.TabIndex = 4
        Me.radSir.TabStop = True
        Me.radSir.Text = "仕入伝票"
        Me.radSir.UseVisualStyleBackColor = True
        '
        'radHtu
        '
        Me.radHtu.AutoSize = True
        Me.radHtu.Location = New System.Drawing.Point(5, 18)
        Me.radHtu.Name = "radHtu"
        Me.radHtu.Size = New System.Drawing.Size(81, 17)
        Me.radHtu.TabIndex = 3
        Me.radHtu.TabStop = True
        Me.radHtu.Text = "発注伝票"
        Me.radHtu.UseVisualStyleBackColor = True
        '
        'radUri
        '
        Me.radUri.AutoSize = True
        Me.radUri.Location = New System.Drawing.Point(92, 0)
        Me.radUri.Name = "radUri"
        Me.radUri.Size = New System.Drawing.Size(81, 17)
        Me.radUri.TabIndex = 2
        Me.radUri.TabStop = True
        Me.radUri.Text = "売上伝票"
        Me.radUri.UseVisualStyleBackColor = True
        '
        'radJyu
        '
        Me.radJyu.AutoSize = True
        Me.radJyu.Location = New System.Drawing.Point(5, 0)
        Me.radJyu.Name = "radJyu"
        Me.radJyu.Size = New System.Drawing.Size(81, 17)
        Me.radJyu.TabIndex = 1
        Me.radJyu.TabStop = True
        Me.radJyu.Text = "受注伝票"
        Me.radJyu.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(28, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 19)
        Me.Label4.TabIndex = 81
        Me.Label4.Text = "基準伝票"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(396, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 19)
        Me.Label9.TabIndex = 78
        Me.Label9.Text = "仕入先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(152, 159)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(95, 19)
        Me.cboJigyou.TabIndex = 9
        '
        'lblDenJigyo
        '
        Me.lblDenJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblDenJigyo.Location = New System.Drawing.Point(28, 158)
        Me.lblDenJigyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenJigyo.Name = "lblDenJigyo"
        Me.lblDenJigyo.Size = New System.Drawing.Size(124, 19)
        Me.lblDenJigyo.TabIndex = 76
        Me.lblDenJigyo.Text = "基準伝票の事業所"
        Me.lblDenJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(243, 82)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearValueAndText
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtDenYmdTo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F3}, New System.Object() {Me.txtDenYmdTo, Me.txtDenYmdTo}, New System.String() {"SwitchDropDown", "SetNow"}))
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.Spin.AllowSpin = False
        Me.txtDenYmdTo.TabIndex = 3
        Me.txtDenYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(111, 82)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearValueAndText
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.Spin.AllowSpin = False
        Me.txtDenYmdFr.TabIndex = 2
        Me.txtDenYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(28, 82)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(87, 19)
        Me.lblDenYmd_Title.TabIndex = 71
        Me.lblDenYmd_Title.Text = "受注日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(216, 85)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(21, 13)
        Me.Label61.TabIndex = 72
        Me.Label61.Text = "～"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Location = New System.Drawing.Point(396, 82)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(96, 19)
        Me.lblDenNo_Title.TabIndex = 22
        Me.lblDenNo_Title.Text = "受注No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(592, 85)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(21, 13)
        Me.Label71.TabIndex = 24
        Me.Label71.Text = "～"
        '
        'txtDenNoTo
        '
        Me.txtDenNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDenNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenNoTo.BackColor = System.Drawing.Color.White
        Me.txtDenNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtDenNoTo.Format = "Aa9"
        Me.txtDenNoTo.HighlightText = True
        Me.txtDenNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNoTo.Location = New System.Drawing.Point(616, 82)
        Me.txtDenNoTo.MaxLength = 9
        Me.txtDenNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenNoTo.Name = "txtDenNoTo"
        Me.txtDenNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtDenNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNoTo.TabIndex = 5
        Me.txtDenNoTo.Text = "123456789"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(244, 135)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(133, 13)
        Me.lblHinRm.TabIndex = 18
        Me.lblHinRm.Text = "商品略名ＫＫＫＫＱ"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(244, 110)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 18
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(111, 132)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 8
        Me.txtHinCd.Text = "12345678901234"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(111, 107)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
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
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 6
        Me.txtTokskCd.Text = "12"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(660, 217)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 12
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        Me.btnSyosai.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(554, 217)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(28, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(28, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Main, Row 0, Column 0"
        Me.spdMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 249)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 235)
        Me.spdMain.TabIndex = 1
        Me.spdMain.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.White
        Me.spdMain.TabStrip.ActiveSheetTab.ForeColor = System.Drawing.Color.Black
        Me.spdMain.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain.TabStripRatio = 0.48026315789473684R
        Me.spdMain.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMain.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMain.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spdMain.SetViewportLeftColumn(0, 0, 6)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Main"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 46
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 2).CellType = TextCellType1
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        NumberCellType1.DecimalPlaces = 0
        NumberCellType1.FixedPoint = False
        NumberCellType1.MaximumValue = 10000000.0R
        NumberCellType1.MinimumValue = -10000000.0R
        NumberCellType1.Separator = ","
        NumberCellType1.ShowSeparator = True
        Me.spdMain_Sheet1.Cells.Get(0, 8).CellType = NumberCellType1
        Me.spdMain_Sheet1.Cells.Get(0, 8).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "99,999,99"
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.FixedPoint = False
        NumberCellType2.MaximumValue = 10000000.0R
        NumberCellType2.MinimumValue = -10000000.0R
        NumberCellType2.Separator = ","
        NumberCellType2.ShowSeparator = True
        Me.spdMain_Sheet1.Cells.Get(0, 9).CellType = NumberCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "99,999,99"
        Me.spdMain_Sheet1.Cells.Get(0, 11).CellType = TextCellType2
        Me.spdMain_Sheet1.Cells.Get(0, 11).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 13).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 20).CellType = TextCellType3
        Me.spdMain_Sheet1.Cells.Get(0, 20).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 20).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 22).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 22).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 29).CellType = TextCellType4
        Me.spdMain_Sheet1.Cells.Get(0, 29).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 29).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 31).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 31).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 38).CellType = TextCellType5
        Me.spdMain_Sheet1.Cells.Get(0, 38).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 38).Value = 999999999
        Me.spdMain_Sheet1.Cells.Get(0, 40).Locked = False
        Me.spdMain_Sheet1.Cells.Get(0, 40).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(1, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(1, 8).Locked = False
        Me.spdMain_Sheet1.Cells.Get(1, 8).Value = 9999999
        Me.spdMain_Sheet1.Cells.Get(1, 9).Value = 9999999
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "基準データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "合計行フラグ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "伝票日付"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "納品日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "商品名称１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "残数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "対象データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "受注No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "受注日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "商品名称１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 17).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 18).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 18).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "対象データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "売上No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 21).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 21).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 22).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 22).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "売上日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 23).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 23).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 24).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 24).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "商品名称１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 25).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 25).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 26).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 26).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 26).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 27).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 27).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 27).Value = "金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 28).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 28).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 28).Value = "対象データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 29).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 29).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 29).Value = "発注No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 30).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 30).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 30).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 31).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 31).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 31).Value = "発注日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 32).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 32).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 32).Value = "仕入先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 33).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 33).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 33).Value = "商品名称１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 34).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 34).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 34).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 35).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 35).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 35).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 36).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 36).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 36).Value = "金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 37).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 37).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 37).Value = "対象データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 38).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 38).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 38).Value = "仕入No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 39).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 39).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 39).Value = "行No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 40).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 40).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 40).Value = "仕入日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 41).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 41).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 41).Value = "仕入先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 42).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 42).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 42).Value = "商品名称１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 43).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 43).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 43).Value = "数量"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 44).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 44).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 44).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 45).BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 45).Locked = False
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 45).Value = "金額"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(2).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "伝票日付"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 76.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "納品日"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 76.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 206.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "商品名称１"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 225.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "残数"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "対象データNo"
        Me.spdMain_Sheet1.Columns.Get(10).Locked = True
        Me.spdMain_Sheet1.Columns.Get(11).Label = "受注No"
        Me.spdMain_Sheet1.Columns.Get(11).Locked = True
        Me.spdMain_Sheet1.Columns.Get(11).Width = 83.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "行No"
        Me.spdMain_Sheet1.Columns.Get(12).Locked = True
        Me.spdMain_Sheet1.Columns.Get(13).Label = "受注日"
        Me.spdMain_Sheet1.Columns.Get(13).Locked = True
        Me.spdMain_Sheet1.Columns.Get(13).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(14).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(14).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(15).Label = "商品名称１"
        Me.spdMain_Sheet1.Columns.Get(15).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(16).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(16).Width = 78.0!
        Me.spdMain_Sheet1.Columns.Get(17).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(17).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(18).Label = "金額"
        Me.spdMain_Sheet1.Columns.Get(18).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(19).Label = "対象データNo"
        Me.spdMain_Sheet1.Columns.Get(19).Locked = True
        Me.spdMain_Sheet1.Columns.Get(20).Label = "売上No"
        Me.spdMain_Sheet1.Columns.Get(20).Locked = True
        Me.spdMain_Sheet1.Columns.Get(20).Width = 79.0!
        Me.spdMain_Sheet1.Columns.Get(21).Label = "行No"
        Me.spdMain_Sheet1.Columns.Get(21).Locked = True
        Me.spdMain_Sheet1.Columns.Get(22).Label = "売上日"
        Me.spdMain_Sheet1.Columns.Get(22).Locked = True
        Me.spdMain_Sheet1.Columns.Get(22).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(23).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(23).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(24).Label = "商品名称１"
        Me.spdMain_Sheet1.Columns.Get(24).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(25).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(25).Width = 78.0!
        Me.spdMain_Sheet1.Columns.Get(26).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(26).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(27).Label = "金額"
        Me.spdMain_Sheet1.Columns.Get(27).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(28).Label = "対象データNo"
        Me.spdMain_Sheet1.Columns.Get(28).Locked = True
        Me.spdMain_Sheet1.Columns.Get(29).Label = "発注No"
        Me.spdMain_Sheet1.Columns.Get(29).Locked = True
        Me.spdMain_Sheet1.Columns.Get(29).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(30).Label = "行No"
        Me.spdMain_Sheet1.Columns.Get(30).Locked = True
        Me.spdMain_Sheet1.Columns.Get(31).Label = "発注日"
        Me.spdMain_Sheet1.Columns.Get(31).Locked = True
        Me.spdMain_Sheet1.Columns.Get(31).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(32).Label = "仕入先略名"
        Me.spdMain_Sheet1.Columns.Get(32).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(33).Label = "商品名称１"
        Me.spdMain_Sheet1.Columns.Get(33).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(34).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(34).Width = 78.0!
        Me.spdMain_Sheet1.Columns.Get(35).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(35).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(36).Label = "金額"
        Me.spdMain_Sheet1.Columns.Get(36).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(37).Label = "対象データNo"
        Me.spdMain_Sheet1.Columns.Get(37).Locked = True
        Me.spdMain_Sheet1.Columns.Get(38).Label = "仕入No"
        Me.spdMain_Sheet1.Columns.Get(38).Locked = True
        Me.spdMain_Sheet1.Columns.Get(38).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(39).Label = "行No"
        Me.spdMain_Sheet1.Columns.Get(39).Locked = True
        Me.spdMain_Sheet1.Columns.Get(40).Label = "仕入日"
        Me.spdMain_Sheet1.Columns.Get(40).Locked = True
        Me.spdMain_Sheet1.Columns.Get(40).Width = 81.0!
        Me.spdMain_Sheet1.Columns.Get(41).Label = "仕入先略名"
        Me.spdMain_Sheet1.Columns.Get(41).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(42).Label = "商品名称１"
        Me.spdMain_Sheet1.Columns.Get(42).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(43).Label = "数量"
        Me.spdMain_Sheet1.Columns.Get(43).Width = 78.0!
        Me.spdMain_Sheet1.Columns.Get(44).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(44).Width = 72.0!
        Me.spdMain_Sheet1.Columns.Get(45).Label = "金額"
        Me.spdMain_Sheet1.Columns.Get(45).Width = 72.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 6
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None)
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Inherit
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LU54_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 564)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_LU54_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlTaisyo.ResumeLayout(False)
        Me.pnlTaisyo.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
