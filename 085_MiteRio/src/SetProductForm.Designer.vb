<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetProductForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ProductNameSubLabel = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblBuzaiSu = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProductNameLabel = New System.Windows.Forms.Label()
        Me.txtKanseiHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboKouseiHinFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.grpMeisai = New System.Windows.Forms.GroupBox()
        Me.txtItiranHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranKouseiSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.spdMeisai = New FarPoint.Win.Spread.FpSpread()
        Me.spdMeisai_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlHdInfo = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        CType(Me.txtKanseiHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKouseiHinFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMeisai.SuspendLayout()
        CType(Me.txtItiranHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKouseiSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "セット品登録"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpMeisai)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.Controls.Add(Me.Label11)
        Me.grpKey.Controls.Add(Me.ProductNameSubLabel)
        Me.grpKey.Controls.Add(Me.lblSoukoRm)
        Me.grpKey.Controls.Add(Me.Label13)
        Me.grpKey.Controls.Add(Me.lblBuzaiSu)
        Me.grpKey.Controls.Add(Me.Label8)
        Me.grpKey.Controls.Add(Me.ProductNameLabel)
        Me.grpKey.Controls.Add(Me.txtKanseiHinCd)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(788, 71)
        Me.grpKey.TabIndex = 2
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "セット品指定"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(12, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 19)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "構成数"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductNameSubLabel
        '
        Me.ProductNameSubLabel.ForeColor = System.Drawing.Color.Black
        Me.ProductNameSubLabel.Location = New System.Drawing.Point(527, 21)
        Me.ProductNameSubLabel.Name = "ProductNameSubLabel"
        Me.ProductNameSubLabel.Size = New System.Drawing.Size(218, 19)
        Me.ProductNameSubLabel.TabIndex = 32
        Me.ProductNameSubLabel.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductNameSubLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.AutoSize = True
        Me.lblSoukoRm.Location = New System.Drawing.Point(411, 46)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm.TabIndex = 31
        Me.lblSoukoRm.Text = "ＫＫＫＫＱ"
        Me.lblSoukoRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSoukoRm.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(325, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 19)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "倉庫"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.Visible = False
        '
        'lblBuzaiSu
        '
        Me.lblBuzaiSu.Location = New System.Drawing.Point(98, 46)
        Me.lblBuzaiSu.Name = "lblBuzaiSu"
        Me.lblBuzaiSu.Size = New System.Drawing.Size(50, 13)
        Me.lblBuzaiSu.TabIndex = 29
        Me.lblBuzaiSu.Text = "99999"
        Me.lblBuzaiSu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "セット品"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.ForeColor = System.Drawing.Color.Black
        Me.ProductNameLabel.Location = New System.Drawing.Point(227, 21)
        Me.ProductNameLabel.Name = "ProductNameLabel"
        Me.ProductNameLabel.Size = New System.Drawing.Size(296, 19)
        Me.ProductNameLabel.TabIndex = 27
        Me.ProductNameLabel.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKanseiHinCd
        '
        Me.txtKanseiHinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKanseiHinCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKanseiHinCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtKanseiHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKanseiHinCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKanseiHinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKanseiHinCd.Format = "Aa9#"
        Me.txtKanseiHinCd.HighlightText = True
        Me.txtKanseiHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKanseiHinCd.Location = New System.Drawing.Point(92, 21)
        Me.txtKanseiHinCd.MaxLength = 14
        Me.txtKanseiHinCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKanseiHinCd.Name = "txtKanseiHinCd"
        Me.txtKanseiHinCd.orgHinBnrCd1Text = Nothing
        Me.txtKanseiHinCd.orgHinBnrCd2Text = Nothing
        Me.txtKanseiHinCd.orgHinBnrCd3Text = Nothing
        Me.txtKanseiHinCd.orgInvalidCdClear = True
        Me.txtKanseiHinCd.orgLabelNm1 = Me.ProductNameLabel
        Me.txtKanseiHinCd.orgLabelNm2 = Me.ProductNameSubLabel
        Me.txtKanseiHinCd.orgLabelRm = Nothing
        Me.txtKanseiHinCd.orgNeedHinKouseihinFl = -1
        Me.txtKanseiHinCd.orgNeedKeyDownSansyo = True
        Me.txtKanseiHinCd.orgNeedValidCheck = True
        Me.txtKanseiHinCd.orgNeedZaikoYou = False
        Me.txtKanseiHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKanseiHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtKanseiHinCd.Size = New System.Drawing.Size(128, 19)
        Me.txtKanseiHinCd.TabIndex = 0
        Me.txtKanseiHinCd.Text = "12345678901234"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 19)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "構成/ｾｯﾄ品設定"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKouseiHinFl
        '
        Me.cboKouseiHinFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKouseiHinFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKouseiHinFl.DropDown.AllowResize = False
        Me.cboKouseiHinFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKouseiHinFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKouseiHinFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKouseiHinFl.ListHeaderPane.Visible = False
        Me.cboKouseiHinFl.Location = New System.Drawing.Point(129, 15)
        Me.cboKouseiHinFl.Name = "cboKouseiHinFl"
        Me.cboKouseiHinFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKouseiHinFl.Size = New System.Drawing.Size(195, 19)
        Me.cboKouseiHinFl.TabIndex = 1
        '
        'grpMeisai
        '
        Me.grpMeisai.Controls.Add(Me.txtItiranHinCd)
        Me.grpMeisai.Controls.Add(Me.txtDummy)
        Me.grpMeisai.Controls.Add(Me.txtItiranKouseiSur)
        Me.grpMeisai.Controls.Add(Me.spdMeisai)
        Me.grpMeisai.Controls.Add(Me.pnlHdInfo)
        Me.grpMeisai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMeisai.Location = New System.Drawing.Point(0, 71)
        Me.grpMeisai.Name = "grpMeisai"
        Me.grpMeisai.Size = New System.Drawing.Size(788, 387)
        Me.grpMeisai.TabIndex = 3
        Me.grpMeisai.TabStop = False
        Me.grpMeisai.Text = "構成部品情報"
        '
        'txtItiranHinCd
        '
        Me.txtItiranHinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranHinCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranHinCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtItiranHinCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHinCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtItiranHinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranHinCd.Format = "Aa9#"
        Me.txtItiranHinCd.HighlightText = True
        Me.txtItiranHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHinCd.Location = New System.Drawing.Point(656, 104)
        Me.txtItiranHinCd.MaxLength = 14
        Me.txtItiranHinCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtItiranHinCd.Name = "txtItiranHinCd"
        Me.txtItiranHinCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranHinCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranHinCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranHinCd.orgInvalidCdClear = True
        Me.txtItiranHinCd.orgLabelNm1 = Nothing
        Me.txtItiranHinCd.orgLabelNm2 = Nothing
        Me.txtItiranHinCd.orgLabelRm = Nothing
        Me.txtItiranHinCd.orgNeedHinKouseihinFl = -1
        Me.txtItiranHinCd.orgNeedKeyDownSansyo = True
        Me.txtItiranHinCd.orgNeedValidCheck = True
        Me.txtItiranHinCd.orgNeedZaikoYou = False
        Me.txtItiranHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtItiranHinCd.Size = New System.Drawing.Size(91, 20)
        Me.txtItiranHinCd.TabIndex = 5
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDummy.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDummy.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(134, 104)
        Me.txtDummy.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 1
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranKouseiSur
        '
        Me.txtItiranKouseiSur.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranKouseiSur.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKouseiSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranKouseiSur.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranKouseiSur.HighlightText = True
        Me.txtItiranKouseiSur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranKouseiSur.Location = New System.Drawing.Point(530, 104)
        Me.txtItiranKouseiSur.Name = "txtItiranKouseiSur"
        Me.txtItiranKouseiSur.orgDisableArrowKeys = True
        Me.txtItiranKouseiSur.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtItiranKouseiSur.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranKouseiSur.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranKouseiSur, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.Delete}, New Object() {Me.txtItiranKouseiSur, Me.txtItiranKouseiSur}, New String() {"SwitchDropDown", "SetZero"}))
        Me.txtItiranKouseiSur.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranKouseiSur.Spin.AllowSpin = False
        Me.txtItiranKouseiSur.Spin.SpinOnKeys = False
        Me.txtItiranKouseiSur.TabIndex = 4
        '
        'spdMeisai
        '
        Me.spdMeisai.AccessibleDescription = "spdMeisai, Sheet1, Row 0, Column 0, "
        Me.spdMeisai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMeisai.HorizontalScrollBarPolicy = CType(0, FarPoint.Win.Spread.ScrollBarPolicy)
        Me.spdMeisai.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMeisai.Location = New System.Drawing.Point(138, 145)
        Me.spdMeisai.Name = "spdMeisai"
        Me.spdMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMeisai.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMeisai_Sheet1})
        Me.spdMeisai.Size = New System.Drawing.Size(516, 149)
        Me.spdMeisai.TabIndex = 6
        Me.spdMeisai.SetViewportLeftColumn(0, 0, 3)
        Me.spdMeisai.SetActiveViewport(0, 0, -1)
        '
        'spdMeisai_Sheet1
        '
        Me.spdMeisai_Sheet1.Reset()
        Me.spdMeisai_Sheet1.SheetName = "Sheet1"
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMeisai_Sheet1.ColumnCount = 7
        Me.spdMeisai_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMeisai_Sheet1.Cells.Get(0, 1).Value = "KKKKQKKKKQKKKK▼"
        Me.spdMeisai_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 4).Value = "9,999,999▼"
        Me.spdMeisai_Sheet1.Cells.Get(0, 5).Value = "ＫＫ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.ColumnFooter.Columns.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooter.Rows.Default.VisualStyles = CType(0, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "構成品・商品コード"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "品名"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "構成数量"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "単位"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "倉庫"
        Me.spdMeisai_Sheet1.ColumnHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Get(0).Height = 17!
        Me.spdMeisai_Sheet1.Columns.Get(0).Label = "削除"
        Me.spdMeisai_Sheet1.Columns.Get(0).Width = 41!
        Me.spdMeisai_Sheet1.Columns.Get(1).Label = "構成品・商品コード"
        Me.spdMeisai_Sheet1.Columns.Get(1).Width = 134!
        Me.spdMeisai_Sheet1.Columns.Get(2).Label = "品名"
        Me.spdMeisai_Sheet1.Columns.Get(2).Width = 293!
        Me.spdMeisai_Sheet1.Columns.Get(3).Label = "規格・型番"
        Me.spdMeisai_Sheet1.Columns.Get(3).Width = 157!
        Me.spdMeisai_Sheet1.Columns.Get(4).Label = "構成数量"
        Me.spdMeisai_Sheet1.Columns.Get(4).Width = 97!
        Me.spdMeisai_Sheet1.Columns.Get(5).Label = "単位"
        Me.spdMeisai_Sheet1.Columns.Get(5).Width = 43!
        Me.spdMeisai_Sheet1.Columns.Get(6).Label = "倉庫"
        Me.spdMeisai_Sheet1.Columns.Get(6).Width = 85!
        Me.spdMeisai_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMeisai_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.FrozenColumnCount = 3
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.RowHeader.Rows.Default.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.Rows.Default.Height = 19!
        Me.spdMeisai_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.SheetCornerStyle.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.VisualStyles = CType(2, FarPoint.Win.VisualStyles)
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlHdInfo
        '
        Me.pnlHdInfo.Controls.Add(Me.Label1)
        Me.pnlHdInfo.Controls.Add(Me.cboKouseiHinFl)
        Me.pnlHdInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdInfo.Location = New System.Drawing.Point(3, 16)
        Me.pnlHdInfo.Name = "pnlHdInfo"
        Me.pnlHdInfo.Size = New System.Drawing.Size(782, 46)
        Me.pnlHdInfo.TabIndex = 0
        Me.pnlHdInfo.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSetumei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 458)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 28)
        Me.Panel1.TabIndex = 4
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(460, 8)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 33
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SetProductForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "SetProductForm"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.grpKey.PerformLayout()
        CType(Me.txtKanseiHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKouseiHinFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMeisai.ResumeLayout(False)
        CType(Me.txtItiranHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKouseiSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.Protect = True
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdInfo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents cboKouseiHinFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    Friend WithEvents spdMeisai As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMeisai_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ProductNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtKanseiHinCd As Ctl_GcCdBox
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblBuzaiSu As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDummy As Ctl_GcColorText
    Friend WithEvents ProductNameSubLabel As System.Windows.Forms.Label
    Friend WithEvents txtItiranHinCd As Ctl_GcCdBox
    Friend WithEvents txtItiranKouseiSur As Ctl_GcColorNum
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlHdInfo As System.Windows.Forms.Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
