<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F70_001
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F70_001))
        Me.pnlObject = New System.Windows.Forms.Panel()
        Me.PnlCd = New System.Windows.Forms.Panel()
        Me.lblTitleOldCd = New System.Windows.Forms.Label()
        Me.txtOldCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNm1 = New System.Windows.Forms.Label()
        Me.lblNm2 = New System.Windows.Forms.Label()
        Me.lblTitleNewCd = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNewCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtForChkNewCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PnlHinBnr = New System.Windows.Forms.Panel()
        Me.lblHinBnr1Title = New System.Windows.Forms.Label()
        Me.lblHinBnr2Title = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblExplanation01_01 = New System.Windows.Forms.Label()
        Me.lblExplanation02_02 = New System.Windows.Forms.Label()
        Me.lblExplanation02_01 = New System.Windows.Forms.Label()
        Me.cboTaisyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSkipFirst = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radConvImport = New MiteRio.Ctl_ColorRadio()
        Me.radConvHandInput = New MiteRio.Ctl_ColorRadio()
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlObject.SuspendLayout()
        Me.PnlCd.SuspendLayout()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlHinBnr.SuspendLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 450)
        Me.pnlFoot.Size = New System.Drawing.Size(785, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 0
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 1
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 7
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 2
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 6
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 3
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 5
        Me.btnF10.Text = "履歴"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 4
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(785, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "コード変更"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlObject)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(785, 416)
        '
        'pnlObject
        '
        Me.pnlObject.Controls.Add(Me.PnlCd)
        Me.pnlObject.Controls.Add(Me.Label8)
        Me.pnlObject.Controls.Add(Me.Label7)
        Me.pnlObject.Controls.Add(Me.Label6)
        Me.pnlObject.Controls.Add(Me.Label5)
        Me.pnlObject.Controls.Add(Me.PnlHinBnr)
        Me.pnlObject.Controls.Add(Me.GroupBox1)
        Me.pnlObject.Controls.Add(Me.cboTaisyo)
        Me.pnlObject.Controls.Add(Me.Label4)
        Me.pnlObject.Controls.Add(Me.chkSkipFirst)
        Me.pnlObject.Controls.Add(Me.Label2)
        Me.pnlObject.Controls.Add(Me.Label1)
        Me.pnlObject.Controls.Add(Me.radConvImport)
        Me.pnlObject.Controls.Add(Me.radConvHandInput)
        Me.pnlObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlObject.Location = New System.Drawing.Point(0, 0)
        Me.pnlObject.Name = "pnlObject"
        Me.pnlObject.Size = New System.Drawing.Size(785, 416)
        Me.pnlObject.TabIndex = 0
        '
        'PnlCd
        '
        Me.PnlCd.Controls.Add(Me.lblTitleOldCd)
        Me.PnlCd.Controls.Add(Me.txtOldCd)
        Me.PnlCd.Controls.Add(Me.lblNm1)
        Me.PnlCd.Controls.Add(Me.lblNm2)
        Me.PnlCd.Controls.Add(Me.lblTitleNewCd)
        Me.PnlCd.Controls.Add(Me.Label3)
        Me.PnlCd.Controls.Add(Me.txtNewCd)
        Me.PnlCd.Controls.Add(Me.txtForChkNewCd)
        Me.PnlCd.Location = New System.Drawing.Point(14, 336)
        Me.PnlCd.Name = "PnlCd"
        Me.PnlCd.Size = New System.Drawing.Size(885, 70)
        Me.PnlCd.TabIndex = 7
        '
        'lblTitleOldCd
        '
        Me.lblTitleOldCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleOldCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleOldCd.Location = New System.Drawing.Point(8, 3)
        Me.lblTitleOldCd.Name = "lblTitleOldCd"
        Me.lblTitleOldCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleOldCd.TabIndex = 0
        Me.lblTitleOldCd.Text = "旧コード"
        Me.lblTitleOldCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOldCd
        '
        Me.txtOldCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtOldCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtOldCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtOldCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtOldCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtOldCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtOldCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtOldCd.Format = "Aa9#"
        Me.txtOldCd.HighlightText = True
        Me.txtOldCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOldCd.Location = New System.Drawing.Point(103, 3)
        Me.txtOldCd.MaxLength = 14
        Me.txtOldCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtOldCd.Name = "txtOldCd"
        Me.txtOldCd.orgHinBnrCd1Text = Nothing
        Me.txtOldCd.orgHinBnrCd2Text = Nothing
        Me.txtOldCd.orgHinBnrCd3Text = Nothing
        Me.txtOldCd.orgInvalidCdClear = True
        Me.txtOldCd.orgLabelNm1 = Me.lblNm1
        Me.txtOldCd.orgLabelNm2 = Me.lblNm2
        Me.txtOldCd.orgLabelRm = Nothing
        Me.txtOldCd.orgNeedHinKouseihinFl = -1
        Me.txtOldCd.orgNeedKeyDownSansyo = True
        Me.txtOldCd.orgNeedValidCheck = True
        Me.txtOldCd.orgNeedZaikoYou = False
        Me.txtOldCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtOldCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtOldCd.Size = New System.Drawing.Size(133, 19)
        Me.txtOldCd.TabIndex = 8
        Me.txtOldCd.Text = "XXXXXXXXX0XXXX"
        '
        'lblNm1
        '
        Me.lblNm1.AutoSize = True
        Me.lblNm1.Location = New System.Drawing.Point(242, 6)
        Me.lblNm1.Name = "lblNm1"
        Me.lblNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblNm1.TabIndex = 0
        Me.lblNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNm2
        '
        Me.lblNm2.AutoSize = True
        Me.lblNm2.Location = New System.Drawing.Point(242, 22)
        Me.lblNm2.Name = "lblNm2"
        Me.lblNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblNm2.TabIndex = 90
        Me.lblNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitleNewCd
        '
        Me.lblTitleNewCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleNewCd.ForeColor = System.Drawing.Color.Black
        Me.lblTitleNewCd.Location = New System.Drawing.Point(8, 41)
        Me.lblTitleNewCd.Name = "lblTitleNewCd"
        Me.lblTitleNewCd.Size = New System.Drawing.Size(94, 19)
        Me.lblTitleNewCd.TabIndex = 0
        Me.lblTitleNewCd.Text = "新コード"
        Me.lblTitleNewCd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(381, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(490, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "←新コードの登録済みチェック用"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'txtNewCd
        '
        Me.txtNewCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNewCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNewCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNewCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNewCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNewCd.HighlightText = True
        Me.txtNewCd.Location = New System.Drawing.Point(103, 41)
        Me.txtNewCd.MaxLength = 14
        Me.txtNewCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNewCd.Name = "txtNewCd"
        Me.txtNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtNewCd.TabIndex = 9
        Me.txtNewCd.Text = "XXXXXXXXX0XXXX"
        '
        'txtForChkNewCd
        '
        Me.txtForChkNewCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtForChkNewCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtForChkNewCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtForChkNewCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtForChkNewCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtForChkNewCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtForChkNewCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtForChkNewCd.Format = "Aa9#"
        Me.txtForChkNewCd.HighlightText = True
        Me.txtForChkNewCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtForChkNewCd.Location = New System.Drawing.Point(242, 41)
        Me.txtForChkNewCd.MaxLength = 14
        Me.txtForChkNewCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtForChkNewCd.Name = "txtForChkNewCd"
        Me.txtForChkNewCd.orgHinBnrCd1Text = Nothing
        Me.txtForChkNewCd.orgHinBnrCd2Text = Nothing
        Me.txtForChkNewCd.orgHinBnrCd3Text = Nothing
        Me.txtForChkNewCd.orgInvalidCdClear = True
        Me.txtForChkNewCd.orgLabelNm1 = Nothing
        Me.txtForChkNewCd.orgLabelNm2 = Nothing
        Me.txtForChkNewCd.orgLabelRm = Nothing
        Me.txtForChkNewCd.orgNeedHinKouseihinFl = -1
        Me.txtForChkNewCd.orgNeedKeyDownSansyo = True
        Me.txtForChkNewCd.orgNeedValidCheck = True
        Me.txtForChkNewCd.orgNeedZaikoYou = False
        Me.txtForChkNewCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtForChkNewCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtForChkNewCd.Size = New System.Drawing.Size(133, 19)
        Me.txtForChkNewCd.TabIndex = 88
        Me.txtForChkNewCd.Text = "XXXXXXXXX0XXXX"
        Me.txtForChkNewCd.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(182, 271)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(553, 13)
        Me.Label8.TabIndex = 165
        Me.Label8.Text = "旧商品分類3コード (tab)　新商品分類3コード (tab) 商品分類1 (tab)　商品分類2   "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(138, 252)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(602, 13)
        Me.Label7.TabIndex = 164
        Me.Label7.Text = "※商品分類3を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(182, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(434, 13)
        Me.Label6.TabIndex = 163
        Me.Label6.Text = "旧商品分類2コード (tab)　新商品分類2コード (tab) 商品分類1 　"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(138, 214)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(602, 13)
        Me.Label5.TabIndex = 162
        Me.Label5.Text = "※商品分類2を変換する場合、以下のようにタブで区切ったテキストファイルを指定して下さい"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlHinBnr
        '
        Me.PnlHinBnr.Controls.Add(Me.lblHinBnr1Title)
        Me.PnlHinBnr.Controls.Add(Me.lblHinBnr2Title)
        Me.PnlHinBnr.Controls.Add(Me.lblHinBnrNm1)
        Me.PnlHinBnr.Controls.Add(Me.txtHinBnrCd2)
        Me.PnlHinBnr.Controls.Add(Me.txtHinBnrCd1)
        Me.PnlHinBnr.Controls.Add(Me.lblHinBnrNm2)
        Me.PnlHinBnr.Location = New System.Drawing.Point(14, 295)
        Me.PnlHinBnr.Name = "PnlHinBnr"
        Me.PnlHinBnr.Size = New System.Drawing.Size(607, 28)
        Me.PnlHinBnr.TabIndex = 4
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(8, 5)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(94, 19)
        Me.lblHinBnr1Title.TabIndex = 158
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(305, 5)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(94, 19)
        Me.lblHinBnr2Title.TabIndex = 160
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(158, 9)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 157
        Me.lblHinBnrNm1.Text = "商品分類名あいうえお"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd2.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinBnrCd2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(400, 5)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 6
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHinBnrCd1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHinBnrCd1.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHinBnrCd1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(103, 5)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 5
        Me.txtHinBnrCd1.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(455, 9)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 159
        Me.lblHinBnrNm2.Text = "商品分類名あいうえお"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblExplanation01_01)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_02)
        Me.GroupBox1.Controls.Add(Me.lblExplanation02_01)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(773, 98)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        '
        'lblExplanation01_01
        '
        Me.lblExplanation01_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation01_01.Location = New System.Drawing.Point(14, 16)
        Me.lblExplanation01_01.Name = "lblExplanation01_01"
        Me.lblExplanation01_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation01_01.TabIndex = 0
        Me.lblExplanation01_01.Text = "★マスターやデータ及び累計ファイルの旧コードを、登録されていない新コードに変換します。"
        Me.lblExplanation01_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_02
        '
        Me.lblExplanation02_02.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_02.Location = New System.Drawing.Point(14, 69)
        Me.lblExplanation02_02.Name = "lblExplanation02_02"
        Me.lblExplanation02_02.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_02.TabIndex = 0
        Me.lblExplanation02_02.Text = "　復元してから再処理を行ってください。"
        Me.lblExplanation02_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExplanation02_01
        '
        Me.lblExplanation02_01.ForeColor = System.Drawing.Color.Blue
        Me.lblExplanation02_01.Location = New System.Drawing.Point(14, 55)
        Me.lblExplanation02_01.Name = "lblExplanation02_01"
        Me.lblExplanation02_01.Size = New System.Drawing.Size(641, 14)
        Me.lblExplanation02_01.TabIndex = 0
        Me.lblExplanation02_01.Text = "★変更処理中にエラーが発生した場合は、新旧コードが混在している可能性がありますので"
        Me.lblExplanation02_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTaisyo
        '
        Me.cboTaisyo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaisyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaisyo.DropDown.AllowResize = False
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaisyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTaisyo.ListHeaderPane.Visible = False
        Me.cboTaisyo.Location = New System.Drawing.Point(117, 107)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaisyo.Size = New System.Drawing.Size(226, 19)
        Me.cboTaisyo.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(138, 194)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(483, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "※旧コードと新コードはタブで区切ったテキストファイルを指定して下さい"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSkipFirst
        '
        Me.chkSkipFirst.AutoSize = True
        Me.chkSkipFirst.Location = New System.Drawing.Point(141, 173)
        Me.chkSkipFirst.Name = "chkSkipFirst"
        Me.chkSkipFirst.Size = New System.Drawing.Size(152, 17)
        Me.chkSkipFirst.TabIndex = 3
        Me.chkSkipFirst.Text = "２行目から読み込む"
        Me.chkSkipFirst.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(22, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 19)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "対象"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(22, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 19)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "変換方法"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radConvImport
        '
        Me.radConvImport.Location = New System.Drawing.Point(122, 154)
        Me.radConvImport.Name = "radConvImport"
        Me.radConvImport.Size = New System.Drawing.Size(207, 20)
        Me.radConvImport.TabIndex = 2
        Me.radConvImport.Text = "指定のファイルから変換する"
        Me.radConvImport.UseVisualStyleBackColor = True
        '
        'radConvHandInput
        '
        Me.radConvHandInput.Checked = True
        Me.radConvHandInput.Location = New System.Drawing.Point(122, 128)
        Me.radConvHandInput.Name = "radConvHandInput"
        Me.radConvHandInput.Size = New System.Drawing.Size(221, 20)
        Me.radConvHandInput.TabIndex = 1
        Me.radConvHandInput.TabStop = True
        Me.radConvHandInput.Text = "この画面から手入力で変換する"
        Me.radConvHandInput.UseVisualStyleBackColor = True
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'FRM_F70_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(785, 492)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_F70_001"
        Me.Text = "コード変更"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlObject.ResumeLayout(False)
        Me.pnlObject.PerformLayout()
        Me.PnlCd.ResumeLayout(False)
        Me.PnlCd.PerformLayout()
        CType(Me.txtOldCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForChkNewCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlHinBnr.ResumeLayout(False)
        Me.PnlHinBnr.PerformLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cboTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblExplanation02_01 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation02_02 As System.Windows.Forms.Label
    Friend WithEvents lblExplanation01_01 As System.Windows.Forms.Label
    Friend WithEvents radConvHandInput As MiteRio.Ctl_ColorRadio
    Friend WithEvents radConvImport As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblTitleNewCd As System.Windows.Forms.Label
    Friend WithEvents lblTitleOldCd As System.Windows.Forms.Label
    Friend WithEvents lblNm1 As System.Windows.Forms.Label
    Friend WithEvents txtNewCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtOldCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents chkSkipFirst As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlObject As System.Windows.Forms.Panel
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboTaisyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtForChkNewCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNm2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents PnlHinBnr As System.Windows.Forms.Panel
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PnlCd As System.Windows.Forms.Panel
End Class
