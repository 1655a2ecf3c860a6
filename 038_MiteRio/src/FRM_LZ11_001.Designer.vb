<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ11_001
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
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.lblSoukoNm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtBnrCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBnrNmTo = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblBnrNmFr = New System.Windows.Forms.Label()
        Me.txtBnrCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboHinNarabi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTyohyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBnrCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBnrCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinNarabi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "帳簿在庫一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblTikuTitle)
        Me.Panel1.Controls.Add(Me.lblSoukoNm)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.txtBnrCdTo)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.lblBnrNmTo)
        Me.Panel1.Controls.Add(Me.lblBnrNmFr)
        Me.Panel1.Controls.Add(Me.txtBnrCdFr)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblTokskRmTo)
        Me.Panel1.Controls.Add(Me.lblHinRmFr)
        Me.Panel1.Controls.Add(Me.txtHinCdTo)
        Me.Panel1.Controls.Add(Me.txtHinCdFr)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboHinNarabi)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 148)
        Me.Panel1.TabIndex = 0
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(37, 92)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuTitle.TabIndex = 30
        Me.lblTikuTitle.Text = "倉庫"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSoukoNm
        '
        Me.lblSoukoNm.AutoSize = True
        Me.lblSoukoNm.Location = New System.Drawing.Point(171, 95)
        Me.lblSoukoNm.Name = "lblSoukoNm"
        Me.lblSoukoNm.Size = New System.Drawing.Size(63, 13)
        Me.lblSoukoNm.TabIndex = 31
        Me.lblSoukoNm.Text = "倉庫略名"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(114, 92)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoNm
        Me.txtSoukoCd.orgNeedHinKouseihinFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 8
        Me.txtSoukoCd.Text = "1234"
        '
        'txtBnrCdTo
        '
        Me.txtBnrCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtBnrCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtBnrCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBnrCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBnrCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtBnrCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtBnrCdTo.Format = "Aa9#"
        Me.txtBnrCdTo.HighlightText = True
        Me.txtBnrCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBnrCdTo.Location = New System.Drawing.Point(657, 47)
        Me.txtBnrCdTo.MaxLength = 4
        Me.txtBnrCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtBnrCdTo.Name = "txtBnrCdTo"
        Me.txtBnrCdTo.orgHinBnrCd1Text = Nothing
        Me.txtBnrCdTo.orgHinBnrCd2Text = Nothing
        Me.txtBnrCdTo.orgHinBnrCd3Text = Nothing
        Me.txtBnrCdTo.orgInvalidCdClear = True
        Me.txtBnrCdTo.orgLabelNm1 = Nothing
        Me.txtBnrCdTo.orgLabelNm2 = Nothing
        Me.txtBnrCdTo.orgLabelRm = Me.lblBnrNmTo
        Me.txtBnrCdTo.orgNeedHinKouseihinFl = -1
        Me.txtBnrCdTo.orgNeedKeyDownSansyo = True
        Me.txtBnrCdTo.orgNeedValidCheck = True
        Me.txtBnrCdTo.orgNeedZaikoYou = False
        Me.txtBnrCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtBnrCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtBnrCdTo.Size = New System.Drawing.Size(54, 19)
        Me.txtBnrCdTo.TabIndex = 5
        Me.txtBnrCdTo.Text = "1234"
        '
        'lblBnrNmTo
        '
        Me.lblBnrNmTo.AutoSize = True
        Me.lblBnrNmTo.Location = New System.Drawing.Point(712, 50)
        Me.lblBnrNmTo.Name = "lblBnrNmTo"
        Me.lblBnrNmTo.Size = New System.Drawing.Size(133, 13)
        Me.lblBnrNmTo.TabIndex = 27
        Me.lblBnrNmTo.Text = "商品略名ＫＫＫＫＱ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(638, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "～"
        '
        'lblBnrNmFr
        '
        Me.lblBnrNmFr.AutoSize = True
        Me.lblBnrNmFr.Location = New System.Drawing.Point(492, 50)
        Me.lblBnrNmFr.Name = "lblBnrNmFr"
        Me.lblBnrNmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblBnrNmFr.TabIndex = 26
        Me.lblBnrNmFr.Text = "商品略名ＫＫＫＫＫＱ"
        '
        'txtBnrCdFr
        '
        Me.txtBnrCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtBnrCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtBnrCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBnrCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBnrCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtBnrCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtBnrCdFr.Format = "Aa9#"
        Me.txtBnrCdFr.HighlightText = True
        Me.txtBnrCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBnrCdFr.Location = New System.Drawing.Point(437, 47)
        Me.txtBnrCdFr.MaxLength = 4
        Me.txtBnrCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtBnrCdFr.Name = "txtBnrCdFr"
        Me.txtBnrCdFr.orgHinBnrCd1Text = Nothing
        Me.txtBnrCdFr.orgHinBnrCd2Text = Nothing
        Me.txtBnrCdFr.orgHinBnrCd3Text = Nothing
        Me.txtBnrCdFr.orgInvalidCdClear = True
        Me.txtBnrCdFr.orgLabelNm1 = Nothing
        Me.txtBnrCdFr.orgLabelNm2 = Nothing
        Me.txtBnrCdFr.orgLabelRm = Me.lblBnrNmFr
        Me.txtBnrCdFr.orgNeedHinKouseihinFl = -1
        Me.txtBnrCdFr.orgNeedKeyDownSansyo = True
        Me.txtBnrCdFr.orgNeedValidCheck = True
        Me.txtBnrCdFr.orgNeedZaikoYou = False
        Me.txtBnrCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtBnrCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtBnrCdFr.Size = New System.Drawing.Size(54, 19)
        Me.txtBnrCdFr.TabIndex = 4
        Me.txtBnrCdFr.Text = "1234"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(361, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "分類"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(361, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 19)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "商品並び順"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(559, 73)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(133, 13)
        Me.lblTokskRmTo.TabIndex = 18
        Me.lblTokskRmTo.Text = "商品略名ＫＫＫＫＱ"
        '
        'lblHinRmFr
        '
        Me.lblHinRmFr.AutoSize = True
        Me.lblHinRmFr.Location = New System.Drawing.Point(247, 73)
        Me.lblHinRmFr.Name = "lblHinRmFr"
        Me.lblHinRmFr.Size = New System.Drawing.Size(133, 13)
        Me.lblHinRmFr.TabIndex = 18
        Me.lblHinRmFr.Text = "商品略名ＫＫＫＫＱ"
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(427, 70)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgHinBnrCd1Text = Nothing
        Me.txtHinCdTo.orgHinBnrCd2Text = Nothing
        Me.txtHinCdTo.orgHinBnrCd3Text = Nothing
        Me.txtHinCdTo.orgInvalidCdClear = True
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtHinCdTo.orgNeedHinKouseihinFl = -1
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdTo.TabIndex = 7
        Me.txtHinCdTo.Text = "12345678901234"
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.None
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(114, 70)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgHinBnrCd1Text = Nothing
        Me.txtHinCdFr.orgHinBnrCd2Text = Nothing
        Me.txtHinCdFr.orgHinBnrCd3Text = Nothing
        Me.txtHinCdFr.orgInvalidCdClear = True
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.lblHinRmFr
        Me.txtHinCdFr.orgNeedHinKouseihinFl = -1
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCdFr.TabIndex = 6
        Me.txtHinCdFr.Text = "12345678901234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(244, 47)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ProcessWithDefaultValue
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 3
        Me.txtKikanTo.Value = New Date(2010, 7, 5, 14, 3, 27, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 47)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ProcessWithDefaultValue
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 2
        Me.txtKikanFr.Value = New Date(2010, 7, 5, 14, 3, 28, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 111)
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
        Me.btnSearch.Location = New System.Drawing.Point(571, 111)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 117)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(400, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "～"
        '
        'cboHinNarabi
        '
        Me.cboHinNarabi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboHinNarabi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinNarabi.DropDown.AllowResize = False
        Me.cboHinNarabi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinNarabi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.cboHinNarabi.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "商品コード"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "商品カナ"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboHinNarabi.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboHinNarabi.ListHeaderPane.Visible = False
        Me.cboHinNarabi.Location = New System.Drawing.Point(437, 25)
        Me.cboHinNarabi.Name = "cboHinNarabi"
        Me.cboHinNarabi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinNarabi.Size = New System.Drawing.Size(120, 19)
        Me.cboHinNarabi.TabIndex = 1
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Dark
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "商品順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "倉庫別商品順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        SubItem5.Value = "商品別倉庫順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "分類１別商品順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        Me.cboTyohyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4, ListItem5, ListItem6})
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(114, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(229, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "商品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "帳票種別"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 148)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 338)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 6)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 18
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "N"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 9999999.9999R
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 14).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 14).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 15).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 15).Value = CType(99999999999.0R, Long)
        Me.spdMain_Sheet1.Cells.Get(0, 16).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 17).Value = "9999/99/99"
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "計フラグ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "ソートキー２"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "非表示商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "グループコード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "グループ名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "商品コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "商品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "棚卸評価法"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "繰越数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "仕入数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "売上数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "入庫数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "出庫数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "残高数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "残高金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "最終仕入日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "最終売上日"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(0).Label = "計フラグ"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 67.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "ソートキー２"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 96.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "非表示商品コード"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 133.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "グループコード"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 119.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "グループ名"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 92.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "商品コード"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 115.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "商品名"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 290.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "棚卸評価法"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 87.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "単価"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 110.0!
        Me.spdMain_Sheet1.Columns.Get(15).Label = "残高金額"
        Me.spdMain_Sheet1.Columns.Get(15).Width = 90.0!
        Me.spdMain_Sheet1.Columns.Get(16).Label = "最終仕入日"
        Me.spdMain_Sheet1.Columns.Get(16).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(17).Label = "最終売上日"
        Me.spdMain_Sheet1.Columns.Get(17).Width = 85.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 6
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        '  Revert to A1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LZ11_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LZ11_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBnrCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBnrCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinNarabi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTyohyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHinRmFr As System.Windows.Forms.Label
    Friend WithEvents txtHinCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtHinCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboHinNarabi As MiteRio.Ctl_GcColorCombo
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBnrCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblBnrNmTo As System.Windows.Forms.Label
    Friend WithEvents lblBnrNmFr As System.Windows.Forms.Label
    Friend WithEvents txtBnrCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTikuTitle As Label
    Friend WithEvents lblSoukoNm As Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
End Class
