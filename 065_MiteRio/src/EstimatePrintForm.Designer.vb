Partial Class EstimatePrintForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EstimatePrintForm))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.BusinessCombo = New Ctl_GcColorCombo(Me.components)
        Me.lblJigyo = New System.Windows.Forms.Label()
        Me.chkWRRenkei = New Ctl_ColorCheck()
        Me.txtMitNoTo = New Ctl_GcColorText(Me.components)
        Me.txtMitNoFr = New Ctl_GcColorText(Me.components)
        Me.lblNoUsed03 = New System.Windows.Forms.Label()
        Me.lblEstNo = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkInsatuOn_FAX = New Ctl_ColorCheck()
        Me.chkInsatuOn_Sei = New Ctl_ColorCheck()
        Me.chkInsatuOn_Hikae = New Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChangeDateTo = New Ctl_GcColorDate(Me.components)
        Me.ChangeDateFrom = New Ctl_GcColorDate(Me.components)
        Me.pnlHakkoKbn = New System.Windows.Forms.Panel()
        Me.rdoHakkoAll = New Ctl_ColorRadio()
        Me.rdoHakkoYet = New Ctl_ColorRadio()
        Me.rdoHakkoAlready = New Ctl_ColorRadio()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAllChoose = New System.Windows.Forms.Button()
        Me.btnAllCancel = New System.Windows.Forms.Button()
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.ChangeDateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHakkoKbn.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(854, 42)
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
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(854, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM_COMMON
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(854, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTokskNm)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblToksk)
        Me.Panel1.Controls.Add(Me.BusinessCombo)
        Me.Panel1.Controls.Add(Me.lblJigyo)
        Me.Panel1.Controls.Add(Me.chkWRRenkei)
        Me.Panel1.Controls.Add(Me.txtMitNoTo)
        Me.Panel1.Controls.Add(Me.txtMitNoFr)
        Me.Panel1.Controls.Add(Me.lblNoUsed03)
        Me.Panel1.Controls.Add(Me.lblEstNo)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblEstDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ChangeDateTo)
        Me.Panel1.Controls.Add(Me.ChangeDateFrom)
        Me.Panel1.Controls.Add(Me.pnlHakkoKbn)
        Me.Panel1.Controls.Add(Me.lblHakkoKbn)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(850, 122)
        Me.Panel1.TabIndex = 0
        '
        'lblTokskNm
        '
        Me.lblTokskNm.Location = New System.Drawing.Point(598, 47)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(147, 19)
        Me.lblTokskNm.TabIndex = 53
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(473, 47)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = False
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskNm
        Me.txtTokskCd.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd.TabIndex = 5
        Me.txtTokskCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(402, 47)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(70, 19)
        Me.lblToksk.TabIndex = 54
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(95, 69)
        Me.BusinessCombo.Name = "cboJigyou"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(118, 19)
        Me.BusinessCombo.TabIndex = 6
        '
        'lblJigyo
        '
        Me.lblJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblJigyo.Location = New System.Drawing.Point(25, 69)
        Me.lblJigyo.Name = "lblJigyo"
        Me.lblJigyo.Size = New System.Drawing.Size(70, 19)
        Me.lblJigyo.TabIndex = 52
        Me.lblJigyo.Text = "事業所"
        Me.lblJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkWRRenkei
        '
        Me.chkWRRenkei.AutoSize = True
        Me.chkWRRenkei.Location = New System.Drawing.Point(341, 98)
        Me.chkWRRenkei.Name = "chkWRRenkei"
        Me.chkWRRenkei.Size = New System.Drawing.Size(187, 17)
        Me.chkWRRenkei.TabIndex = 9
        Me.chkWRRenkei.Text = "WebReport連携得意先のみ"
        Me.chkWRRenkei.UseVisualStyleBackColor = True
        '
        'txtMitNoTo
        '
        Me.txtMitNoTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMitNoTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMitNoTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoTo.DropDown.AllowDrop = False
        Me.txtMitNoTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNoTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNoTo.Format = "Aa9"
        Me.txtMitNoTo.HighlightText = True
        Me.txtMitNoTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMitNoTo.Location = New System.Drawing.Point(216, 47)
        Me.txtMitNoTo.MaxLength = 9
        Me.txtMitNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoTo.Name = "txtMitNoTo"
        Me.txtMitNoTo.Size = New System.Drawing.Size(77, 19)
        Me.txtMitNoTo.TabIndex = 4
        '
        'txtMitNoFr
        '
        Me.txtMitNoFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtMitNoFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.NoControl
        Me.txtMitNoFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNoFr.DropDown.AllowDrop = False
        Me.txtMitNoFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMitNoFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNoFr.Format = "Aa9"
        Me.txtMitNoFr.HighlightText = True
        Me.txtMitNoFr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMitNoFr.Location = New System.Drawing.Point(95, 47)
        Me.txtMitNoFr.MaxLength = 9
        Me.txtMitNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNoFr.Name = "txtMitNoFr"
        Me.txtMitNoFr.Size = New System.Drawing.Size(77, 19)
        Me.txtMitNoFr.TabIndex = 3
        '
        'lblNoUsed03
        '
        Me.lblNoUsed03.AutoSize = True
        Me.lblNoUsed03.Location = New System.Drawing.Point(192, 50)
        Me.lblNoUsed03.Name = "lblNoUsed03"
        Me.lblNoUsed03.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed03.TabIndex = 50
        Me.lblNoUsed03.Text = "～"
        '
        'lblEstNo
        '
        Me.lblEstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstNo.ForeColor = System.Drawing.Color.Black
        Me.lblEstNo.Location = New System.Drawing.Point(25, 47)
        Me.lblEstNo.Name = "lblEstNo"
        Me.lblEstNo.Size = New System.Drawing.Size(70, 19)
        Me.lblEstNo.TabIndex = 51
        Me.lblEstNo.Text = "見積No"
        Me.lblEstNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkInsatuOn_FAX)
        Me.Panel3.Controls.Add(Me.chkInsatuOn_Sei)
        Me.Panel3.Controls.Add(Me.chkInsatuOn_Hikae)
        Me.Panel3.Location = New System.Drawing.Point(473, 69)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(299, 19)
        Me.Panel3.TabIndex = 7
        '
        'chkInsatuOn_FAX
        '
        Me.chkInsatuOn_FAX.AutoSize = True
        Me.chkInsatuOn_FAX.Location = New System.Drawing.Point(179, 1)
        Me.chkInsatuOn_FAX.Name = "chkInsatuOn_FAX"
        Me.chkInsatuOn_FAX.Size = New System.Drawing.Size(103, 17)
        Me.chkInsatuOn_FAX.TabIndex = 2
        Me.chkInsatuOn_FAX.Text = C_XLS_SHEET_NM_FAX
        Me.chkInsatuOn_FAX.UseVisualStyleBackColor = True
        '
        'chkInsatuOn_Sei
        '
        Me.chkInsatuOn_Sei.AutoSize = True
        Me.chkInsatuOn_Sei.Location = New System.Drawing.Point(3, 1)
        Me.chkInsatuOn_Sei.Name = "chkInsatuOn_Sei"
        Me.chkInsatuOn_Sei.Size = New System.Drawing.Size(68, 17)
        Me.chkInsatuOn_Sei.TabIndex = 0
        Me.chkInsatuOn_Sei.Text = C_XLS_SHEET_NM_COMMON
        Me.chkInsatuOn_Sei.UseVisualStyleBackColor = True
        '
        'chkInsatuOn_Hikae
        '
        Me.chkInsatuOn_Hikae.AutoSize = True
        Me.chkInsatuOn_Hikae.Location = New System.Drawing.Point(77, 1)
        Me.chkInsatuOn_Hikae.Name = "chkInsatuOn_Hikae"
        Me.chkInsatuOn_Hikae.Size = New System.Drawing.Size(96, 17)
        Me.chkInsatuOn_Hikae.TabIndex = 1
        Me.chkInsatuOn_Hikae.Text = "見積書(控)"
        Me.chkInsatuOn_Hikae.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(402, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 19)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "出力"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(402, 25)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(70, 19)
        Me.lblEstDate.TabIndex = 44
        Me.lblEstDate.Text = "更新日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(570, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "～"
        '
        'ChangeDateTo
        '
        Me.ChangeDateTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.ChangeDateTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.ChangeDateTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateTo.Location = New System.Drawing.Point(594, 25)
        Me.ChangeDateTo.Name = "txtChgYmdTo"
        Me.ChangeDateTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Prompt
        Me.ChangeDateTo.orgMaxValue = "9999/12/31"
        Me.ChangeDateTo.orgMinValue = "0001/01/01"
        Me.ChangeDateTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateTo.Size = New System.Drawing.Size(95, 19)
        Me.ChangeDateTo.Spin.AllowSpin = False
        Me.ChangeDateTo.TabIndex = 2
        Me.ChangeDateTo.Value = New Date(2010, 7, 5, 16, 45, C_DSN_PAGEROW, 0)
        '
        'ChangeDateFrom
        '
        Me.ChangeDateFrom.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.ChangeDateFrom.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChangeDateFrom.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.ChangeDateFrom.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.ChangeDateFrom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ChangeDateFrom.Location = New System.Drawing.Point(473, 25)
        Me.ChangeDateFrom.Name = "txtChgYmdFr"
        Me.ChangeDateFrom.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Prompt
        Me.ChangeDateFrom.orgMaxValue = "9999/12/31"
        Me.ChangeDateFrom.orgMinValue = "0001/01/01"
        Me.ChangeDateFrom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.ChangeDateFrom.Size = New System.Drawing.Size(95, 19)
        Me.ChangeDateFrom.Spin.AllowSpin = False
        Me.ChangeDateFrom.TabIndex = 1
        Me.ChangeDateFrom.Value = New Date(2010, 7, 5, 16, 45, C_DSN_PAGEROW, 0)
        '
        'pnlHakkoKbn
        '
        Me.pnlHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAll)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoYet)
        Me.pnlHakkoKbn.Controls.Add(Me.rdoHakkoAlready)
        Me.pnlHakkoKbn.Location = New System.Drawing.Point(96, 25)
        Me.pnlHakkoKbn.Name = "pnlHakkoKbn"
        Me.pnlHakkoKbn.Size = New System.Drawing.Size(216, 19)
        Me.pnlHakkoKbn.TabIndex = 0
        '
        'rdoHakkoAll
        '
        Me.rdoHakkoAll.Location = New System.Drawing.Point(3, 0)
        Me.rdoHakkoAll.Name = "rdoHakkoAll"
        Me.rdoHakkoAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoHakkoAll.TabIndex = 0
        Me.rdoHakkoAll.Text = "全て"
        Me.rdoHakkoAll.UseVisualStyleBackColor = True
        '
        'rdoHakkoYet
        '
        Me.rdoHakkoYet.Checked = True
        Me.rdoHakkoYet.Location = New System.Drawing.Point(62, 0)
        Me.rdoHakkoYet.Name = "rdoHakkoYet"
        Me.rdoHakkoYet.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoYet.TabIndex = 1
        Me.rdoHakkoYet.TabStop = True
        Me.rdoHakkoYet.Text = "未発行"
        Me.rdoHakkoYet.UseVisualStyleBackColor = True
        '
        'rdoHakkoAlready
        '
        Me.rdoHakkoAlready.Location = New System.Drawing.Point(133, 0)
        Me.rdoHakkoAlready.Name = "rdoHakkoAlready"
        Me.rdoHakkoAlready.Size = New System.Drawing.Size(67, 17)
        Me.rdoHakkoAlready.TabIndex = 2
        Me.rdoHakkoAlready.Text = "発行済"
        Me.rdoHakkoAlready.UseVisualStyleBackColor = True
        '
        'lblHakkoKbn
        '
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.Location = New System.Drawing.Point(25, 25)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(70, 19)
        Me.lblHakkoKbn.TabIndex = 33
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 94)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 11
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 94)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(28, 98)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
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
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(23, 5)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed02.TabIndex = C_DSN_PAGEROW_FAX
        Me.lblNoUsed02.Text = "伝票一覧"
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(37, 20)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 35
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblNoUsed02)
        Me.Panel2.Controls.Add(Me.lblDataCnt)
        Me.Panel2.Controls.Add(Me.btnAllChoose)
        Me.Panel2.Controls.Add(Me.btnAllCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 122)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(850, 41)
        Me.Panel2.TabIndex = 1
        '
        'btnAllChoose
        '
        Me.btnAllChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllChoose.ForeColor = System.Drawing.Color.White
        Me.btnAllChoose.Location = New System.Drawing.Point(571, 9)
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Size = New System.Drawing.Size(100, 27)
        Me.btnAllChoose.TabIndex = 0
        Me.btnAllChoose.Text = "全て選択(&A)"
        Me.btnAllChoose.UseVisualStyleBackColor = False
        '
        'btnAllCancel
        '
        Me.btnAllCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCancel.ForeColor = System.Drawing.Color.White
        Me.btnAllCancel.Location = New System.Drawing.Point(677, 9)
        Me.btnAllCancel.Name = "btnAllCancel"
        Me.btnAllCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnAllCancel.TabIndex = 1
        Me.btnAllCancel.Text = "全て解除(&C)"
        Me.btnAllCancel.UseVisualStyleBackColor = False
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0, YYYY/MM/DD"
        Me.spdBody.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(0, 163)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(850, 323)
        Me.spdBody.TabIndex = 2
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 8
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 1).Value = "ZZZZZZZZZ"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 4).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 5).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdBody_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱ"
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "見積日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "見積No"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "納入先名１"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "開始日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "返却日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "営業担当者名"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "入力担当者"
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdBody_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(0).Label = "見積日"
        Me.spdBody_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(0).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(1).Label = "見積No"
        Me.spdBody_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(1).Width = 70.0!
        Me.spdBody_Sheet1.Columns.Get(2).Label = "得意先名１"
        Me.spdBody_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(2).Width = 285.0!
        Me.spdBody_Sheet1.Columns.Get(3).Label = "納入先名１"
        Me.spdBody_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(3).Width = 285.0!
        Me.spdBody_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(4).Label = "開始日"
        Me.spdBody_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(4).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdBody_Sheet1.Columns.Get(5).Label = "返却日"
        Me.spdBody_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(5).Width = 76.0!
        Me.spdBody_Sheet1.Columns.Get(6).Label = "営業担当者名"
        Me.spdBody_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(6).Width = 145.0!
        Me.spdBody_Sheet1.Columns.Get(7).Label = "入力担当者"
        Me.spdBody_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.Columns.Get(7).Width = 87.0!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdBody_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdBody_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'EstimatePrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(854, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_DL01_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMitNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMitNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.ChangeDateTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHakkoKbn.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
