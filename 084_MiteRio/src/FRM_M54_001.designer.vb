<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M54_001
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskNm1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.lblTkaKakeRateRent = New System.Windows.Forms.Label()
        Me.lblTkaSyuruiRent = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkUseKakeRate = New MiteRio.Ctl_ColorCheck()
        Me.chkAllHin = New MiteRio.Ctl_ColorCheck()
        Me.lblTkaKakeRate = New System.Windows.Forms.Label()
        Me.lblTaxProcFl = New System.Windows.Forms.Label()
        Me.lblTkaSyurui = New System.Windows.Forms.Label()
        Me.cboSortOrder = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnKakutei = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpMeisai = New System.Windows.Forms.GroupBox()
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.spdMeisai = New FarPoint.Win.Spread.FpSpread()
        Me.spdMeisai_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKey.SuspendLayout()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMeisai.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(929, 42)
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
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(929, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "得意先別商品単価登録"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpMeisai)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(929, 490)
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(119, 39)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Me.lblTokskNm1
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Nothing
        Me.txtTokskCd.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(128, 19)
        Me.txtTokskCd.TabIndex = 3
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskNm1
        '
        Me.lblTokskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1.Location = New System.Drawing.Point(254, 39)
        Me.lblTokskNm1.Name = "lblTokskNm1"
        Me.lblTokskNm1.Size = New System.Drawing.Size(296, 19)
        Me.lblTokskNm1.TabIndex = 14
        Me.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(13, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 19)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "得意先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgWorkerKousin
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(817, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.Controls.Add(Me.lblTkaKakeRateRent)
        Me.grpKey.Controls.Add(Me.lblTkaSyuruiRent)
        Me.grpKey.Controls.Add(Me.Label8)
        Me.grpKey.Controls.Add(Me.Label9)
        Me.grpKey.Controls.Add(Me.chkUseKakeRate)
        Me.grpKey.Controls.Add(Me.chkAllHin)
        Me.grpKey.Controls.Add(Me.lblTkaKakeRate)
        Me.grpKey.Controls.Add(Me.lblTaxProcFl)
        Me.grpKey.Controls.Add(Me.lblTkaSyurui)
        Me.grpKey.Controls.Add(Me.cboSortOrder)
        Me.grpKey.Controls.Add(Me.btnKakutei)
        Me.grpKey.Controls.Add(Me.Label5)
        Me.grpKey.Controls.Add(Me.Label4)
        Me.grpKey.Controls.Add(Me.Label3)
        Me.grpKey.Controls.Add(Me.Label2)
        Me.grpKey.Controls.Add(Me.Label1)
        Me.grpKey.Controls.Add(Me.lblTokskNm1)
        Me.grpKey.Controls.Add(Me.txtTokskCd)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(925, 117)
        Me.grpKey.TabIndex = 2
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "得意先指定"
        '
        'lblTkaKakeRateRent
        '
        Me.lblTkaKakeRateRent.AutoSize = True
        Me.lblTkaKakeRateRent.Location = New System.Drawing.Point(337, 89)
        Me.lblTkaKakeRateRent.Name = "lblTkaKakeRateRent"
        Me.lblTkaKakeRateRent.Size = New System.Drawing.Size(35, 13)
        Me.lblTkaKakeRateRent.TabIndex = 25
        Me.lblTkaKakeRateRent.Text = "999%"
        '
        'lblTkaSyuruiRent
        '
        Me.lblTkaSyuruiRent.AutoSize = True
        Me.lblTkaSyuruiRent.Location = New System.Drawing.Point(331, 65)
        Me.lblTkaSyuruiRent.Name = "lblTkaSyuruiRent"
        Me.lblTkaSyuruiRent.Size = New System.Drawing.Size(91, 13)
        Me.lblTkaSyuruiRent.TabIndex = 22
        Me.lblTkaSyuruiRent.Text = "ＫＫＫＫＱＫ"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(225, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 19)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "ﾚﾝﾀﾙ掛率"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(225, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 19)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "ﾚﾝﾀﾙ単価種類"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkUseKakeRate
        '
        Me.chkUseKakeRate.AutoSize = True
        Me.chkUseKakeRate.Checked = True
        Me.chkUseKakeRate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseKakeRate.Location = New System.Drawing.Point(447, 18)
        Me.chkUseKakeRate.Name = "chkUseKakeRate"
        Me.chkUseKakeRate.Size = New System.Drawing.Size(292, 17)
        Me.chkUseKakeRate.TabIndex = 2
        Me.chkUseKakeRate.Text = "商品ﾏｽﾀｰ単価×得意先単価掛率で表示する"
        Me.chkUseKakeRate.UseVisualStyleBackColor = True
        '
        'chkAllHin
        '
        Me.chkAllHin.AutoSize = True
        Me.chkAllHin.Location = New System.Drawing.Point(320, 18)
        Me.chkAllHin.Name = "chkAllHin"
        Me.chkAllHin.Size = New System.Drawing.Size(124, 17)
        Me.chkAllHin.TabIndex = 1
        Me.chkAllHin.Text = "全商品表示する"
        Me.chkAllHin.UseVisualStyleBackColor = True
        '
        'lblTkaKakeRate
        '
        Me.lblTkaKakeRate.AutoSize = True
        Me.lblTkaKakeRate.Location = New System.Drawing.Point(125, 89)
        Me.lblTkaKakeRate.Name = "lblTkaKakeRate"
        Me.lblTkaKakeRate.Size = New System.Drawing.Size(35, 13)
        Me.lblTkaKakeRate.TabIndex = 21
        Me.lblTkaKakeRate.Text = "999%"
        '
        'lblTaxProcFl
        '
        Me.lblTaxProcFl.AutoSize = True
        Me.lblTaxProcFl.Location = New System.Drawing.Point(527, 64)
        Me.lblTaxProcFl.Name = "lblTaxProcFl"
        Me.lblTaxProcFl.Size = New System.Drawing.Size(77, 13)
        Me.lblTaxProcFl.TabIndex = 21
        Me.lblTaxProcFl.Text = "請求時外税"
        '
        'lblTkaSyurui
        '
        Me.lblTkaSyurui.AutoSize = True
        Me.lblTkaSyurui.Location = New System.Drawing.Point(119, 65)
        Me.lblTkaSyurui.Name = "lblTkaSyurui"
        Me.lblTkaSyurui.Size = New System.Drawing.Size(91, 13)
        Me.lblTkaSyurui.TabIndex = 5
        Me.lblTkaSyurui.Text = "ＫＫＫＫＱＫ"
        '
        'cboSortOrder
        '
        Me.cboSortOrder.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSortOrder.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortOrder.DropDown.AllowResize = False
        Me.cboSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortOrder.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSortOrder.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem1.Value = "商品コード順"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "フリガナ順"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        SubItem3.Value = "登録順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "分類・商品コード順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboSortOrder.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2, ListItem3, ListItem4})
        Me.cboSortOrder.ListHeaderPane.Visible = False
        Me.cboSortOrder.Location = New System.Drawing.Point(119, 16)
        Me.cboSortOrder.Name = "cboSortOrder"
        Me.cboSortOrder.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortOrder.Size = New System.Drawing.Size(184, 19)
        Me.cboSortOrder.TabIndex = 0
        '
        'btnKakutei
        '
        Me.btnKakutei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKakutei.ForeColor = System.Drawing.Color.White
        Me.btnKakutei.Location = New System.Drawing.Point(617, 86)
        Me.btnKakutei.Name = "btnKakutei"
        Me.btnKakutei.Size = New System.Drawing.Size(139, 24)
        Me.btnKakutei.TabIndex = 6
        Me.btnKakutei.Text = "単価入力へ進む"
        Me.btnKakutei.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(444, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "税処理区分"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(13, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 19)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "販売掛率"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(13, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 19)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "販売単価種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(13, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 19)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "表示順"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpMeisai
        '
        Me.grpMeisai.Controls.Add(Me.txtDummy)
        Me.grpMeisai.Controls.Add(Me.txtItiranStr)
        Me.grpMeisai.Controls.Add(Me.txtItiranNum)
        Me.grpMeisai.Controls.Add(Me.txtItiranMstCd)
        Me.grpMeisai.Controls.Add(Me.spdMeisai)
        Me.grpMeisai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMeisai.Location = New System.Drawing.Point(0, 117)
        Me.grpMeisai.Name = "grpMeisai"
        Me.grpMeisai.Size = New System.Drawing.Size(925, 341)
        Me.grpMeisai.TabIndex = 3
        Me.grpMeisai.TabStop = False
        Me.grpMeisai.Text = "商品単価情報"
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDummy.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(426, 19)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 3
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranStr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.Location = New System.Drawing.Point(291, 19)
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranStr.TabIndex = 2
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(157, 19)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Delete}, New Object() {Me.txtItiranNum}, New String() {"SetZero"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 1
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtItiranMstCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtItiranMstCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(16, 19)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedHinKouseihinFl = -1
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedValidCheck = True
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtItiranMstCd.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranMstCd.TabIndex = 0
        '
        'spdMeisai
        '
        Me.spdMeisai.AccessibleDescription = "spdMeisai, Sheet1, Row 0, Column 0"
        Me.spdMeisai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMeisai.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMeisai.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMeisai.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spdMeisai.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMeisai.Location = New System.Drawing.Point(16, 77)
        Me.spdMeisai.Name = "spdMeisai"
        Me.spdMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMeisai.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMeisai_Sheet1})
        Me.spdMeisai.Size = New System.Drawing.Size(427, 128)
        Me.spdMeisai.TabIndex = 4
        Me.spdMeisai.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spdMeisai.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spdMeisai.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spdMeisai.SetViewportLeftColumn(0, 0, 4)
        Me.spdMeisai.SetActiveViewport(0, 0, -1)
        '
        'spdMeisai_Sheet1
        '
        Me.spdMeisai_Sheet1.Reset()
        Me.spdMeisai_Sheet1.SheetName = "Sheet1"
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMeisai_Sheet1.ColumnCount = 502
        Me.spdMeisai_Sheet1.ColumnHeader.RowCount = 2
        Me.spdMeisai_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMeisai_Sheet1.Cells.Get(0, 2).Value = "123456789a1234"
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).Value = "ＫＫ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 7).Value = "ＫＫ"
        Me.spdMeisai_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "商品コード"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "商品略名"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 4).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "規格・型番"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "分類名"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 2
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "単位"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "課税区分"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).ColumnSpan = 3
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "[レンタル] 税抜"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 11).ColumnSpan = 3
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "[レンタル] 税込"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 14).ColumnSpan = 3
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "[販売] 税抜"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 17).ColumnSpan = 3
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "[販売] 税込"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "変更フラグ"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "売上"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "標準売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = "単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = "標準売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "標準売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 16).Value = "単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 17).Value = "標準売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 18).Value = "売上単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 19).Value = "単価"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(1, 20).Value = "更新回数"
        Me.spdMeisai_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Get(0).Height = 17.0!
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMeisai_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.Columns.Get(0).Label = "変更フラグ"
        Me.spdMeisai_Sheet1.Columns.Get(0).Locked = False
        Me.spdMeisai_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(0).Width = 27.0!
        Me.spdMeisai_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(1).Width = 29.0!
        Me.spdMeisai_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(2).Width = 127.0!
        Me.spdMeisai_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(3).Width = 155.0!
        Me.spdMeisai_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(4).Width = 155.0!
        Me.spdMeisai_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(5).Width = 149.0!
        Me.spdMeisai_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(6).Width = 12.0!
        Me.spdMeisai_Sheet1.Columns.Get(7).Label = "売上"
        Me.spdMeisai_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(7).Width = 82.0!
        Me.spdMeisai_Sheet1.Columns.Get(8).Label = "標準売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(8).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(9).Label = "売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(9).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(10).Label = "単価"
        Me.spdMeisai_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(10).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(11).Label = "標準売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(11).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(12).Label = "売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(12).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(13).Label = "単価"
        Me.spdMeisai_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(13).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(14).Label = "標準売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(14).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(15).Label = "売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(15).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(16).Label = "単価"
        Me.spdMeisai_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(16).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(17).Label = "標準売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(17).Width = 102.0!
        Me.spdMeisai_Sheet1.Columns.Get(18).Label = "売上単価"
        Me.spdMeisai_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(18).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(19).Label = "単価"
        Me.spdMeisai_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.Columns.Get(19).Width = 100.0!
        Me.spdMeisai_Sheet1.Columns.Get(20).Label = "更新回数"
        Me.spdMeisai_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMeisai_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.FrozenColumnCount = 4
        Me.spdMeisai_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMeisai_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.Protect = True
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMeisai_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMeisai_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMeisai_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(3, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(CType(1, FarPoint.Win.Spread.GridLineType), System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMeisai_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSetumei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 458)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(925, 28)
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
        'bgWorkerHyoji
        '
        '
        'FRM_M54_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(929, 566)
        Me.Name = "FRM_M54_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKey.ResumeLayout(False)
        Me.grpKey.PerformLayout()
        CType(Me.cboSortOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMeisai.ResumeLayout(False)
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm1 As System.Windows.Forms.Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents cboSortOrder As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTkaKakeRate As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl As System.Windows.Forms.Label
    Friend WithEvents lblTkaSyurui As System.Windows.Forms.Label
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    Friend WithEvents txtItiranMstCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents spdMeisai As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMeisai_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents txtItiranStr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnKakutei As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkAllHin As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkUseKakeRate As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblTkaKakeRateRent As System.Windows.Forms.Label
    Friend WithEvents lblTkaSyuruiRent As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
