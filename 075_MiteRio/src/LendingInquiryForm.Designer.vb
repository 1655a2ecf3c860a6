Partial Class LendingInquiryForm
    Inherits FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使って変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblColorSyuYoyaku = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblColorSyuSumi = New System.Windows.Forms.Label()
        Me.lblColorSyu = New System.Windows.Forms.Label()
        Me.lblHinBnrTitle1 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.rdoAllHin = New MiteRio.Ctl_ColorRadio()
        Me.rdoSetHin = New MiteRio.Ctl_ColorRadio()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtHinmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblHinBnrTitle2 = New System.Windows.Forms.Label()
        Me.lblHinBnrTitle3 = New System.Windows.Forms.Label()
        Me.chkHenYmd = New MiteRio.Ctl_ColorCheck()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkSyuSyuSumi = New MiteRio.Ctl_ColorCheck()
        Me.chkSyuSyu = New MiteRio.Ctl_ColorCheck()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtEndYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtHaitYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblColorHenSumi = New System.Windows.Forms.Label()
        Me.lblColorJyuSumi = New System.Windows.Forms.Label()
        Me.lblColorJyuZan = New System.Windows.Forms.Label()
        Me.lblColorJyuYoyaku = New System.Windows.Forms.Label()
        Me.lblColorMitumori = New System.Windows.Forms.Label()
        Me.chkSyuSumi = New MiteRio.Ctl_ColorCheck()
        Me.chkSyuKasi = New MiteRio.Ctl_ColorCheck()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rdoMeiNasi = New MiteRio.Ctl_ColorRadio()
        Me.rdoMeiAri = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rdoKasiJisk = New MiteRio.Ctl_ColorRadio()
        Me.rdoKasiYotei = New MiteRio.Ctl_ColorRadio()
        Me.rdoKasiAll = New MiteRio.Ctl_ColorRadio()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rdoTokskBetsu = New MiteRio.Ctl_ColorRadio()
        Me.rdoHinBetsu = New MiteRio.Ctl_ColorRadio()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radKikan1Week = New MiteRio.Ctl_ColorRadio()
        Me.radKikanSitei = New MiteRio.Ctl_ColorRadio()
        Me.radKikan1Year = New MiteRio.Ctl_ColorRadio()
        Me.radKikanHalfYear = New MiteRio.Ctl_ColorRadio()
        Me.radKikan3Month = New MiteRio.Ctl_ColorRadio()
        Me.radKikan1Month = New MiteRio.Ctl_ColorRadio()
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSyuSyuYoyaku = New MiteRio.Ctl_ColorCheck()
        Me.chkSyuZan = New MiteRio.Ctl_ColorCheck()
        Me.chkSyuYoyaku = New MiteRio.Ctl_ColorCheck()
        Me.chkSyuMit = New MiteRio.Ctl_ColorCheck()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblKaisiZaiko = New System.Windows.Forms.Label()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(1080, 42)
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
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(1080, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1080, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.lblColorSyuYoyaku)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.lblColorSyuSumi)
        Me.Panel1.Controls.Add(Me.lblColorSyu)
        Me.Panel1.Controls.Add(Me.lblHinBnrTitle1)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label56)
        Me.Panel1.Controls.Add(Me.txtHinmei)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd3)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd2)
        Me.Panel1.Controls.Add(Me.txtHinBnrCd1)
        Me.Panel1.Controls.Add(Me.txtHinKbn1)
        Me.Panel1.Controls.Add(Me.txtHinKbn2)
        Me.Panel1.Controls.Add(Me.lblHinKbnNm5)
        Me.Panel1.Controls.Add(Me.txtHinKbn3)
        Me.Panel1.Controls.Add(Me.lblHinKbnNm4)
        Me.Panel1.Controls.Add(Me.txtHinKbn4)
        Me.Panel1.Controls.Add(Me.lblHinKbnNm3)
        Me.Panel1.Controls.Add(Me.txtHinKbn5)
        Me.Panel1.Controls.Add(Me.lblHinKbnNm2)
        Me.Panel1.Controls.Add(Me.lblHinKbnNm1)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.lblHinBnrTitle2)
        Me.Panel1.Controls.Add(Me.lblHinBnrTitle3)
        Me.Panel1.Controls.Add(Me.lblHinBnrNm1)
        Me.Panel1.Controls.Add(Me.lblHinBnrNm2)
        Me.Panel1.Controls.Add(Me.lblHinBnrNm3)
        Me.Panel1.Controls.Add(Me.chkHenYmd)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.chkSyuSyuSumi)
        Me.Panel1.Controls.Add(Me.chkSyuSyu)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.txtEndYmd)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.txtHaitYmd)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblColorHenSumi)
        Me.Panel1.Controls.Add(Me.lblColorJyuSumi)
        Me.Panel1.Controls.Add(Me.lblColorJyuZan)
        Me.Panel1.Controls.Add(Me.lblColorJyuYoyaku)
        Me.Panel1.Controls.Add(Me.lblColorMitumori)
        Me.Panel1.Controls.Add(Me.chkSyuSumi)
        Me.Panel1.Controls.Add(Me.chkSyuKasi)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblSoukoRm)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkSyuSyuYoyaku)
        Me.Panel1.Controls.Add(Me.chkSyuZan)
        Me.Panel1.Controls.Add(Me.chkSyuYoyaku)
        Me.Panel1.Controls.Add(Me.chkSyuMit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1076, 260)
        Me.Panel1.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(987, 86)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 91
        Me.Label21.Text = "修理予約"
        '
        'lblColorSyuYoyaku
        '
        Me.lblColorSyuYoyaku.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorSyuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyuYoyaku.Location = New System.Drawing.Point(939, 83)
        Me.lblColorSyuYoyaku.Name = "lblColorSyuYoyaku"
        Me.lblColorSyuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyuYoyaku.TabIndex = 92
        Me.lblColorSyuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(987, 124)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "修理済"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(987, 105)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 88
        Me.Label23.Text = "修理中"
        '
        'lblColorSyuSumi
        '
        Me.lblColorSyuSumi.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorSyuSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyuSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyuSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyuSumi.Location = New System.Drawing.Point(939, 121)
        Me.lblColorSyuSumi.Name = "lblColorSyuSumi"
        Me.lblColorSyuSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyuSumi.TabIndex = 89
        Me.lblColorSyuSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorSyu
        '
        Me.lblColorSyu.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorSyu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyu.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyu.Location = New System.Drawing.Point(939, 102)
        Me.lblColorSyu.Name = "lblColorSyu"
        Me.lblColorSyu.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyu.TabIndex = 90
        Me.lblColorSyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrTitle1
        '
        Me.lblHinBnrTitle1.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblHinBnrTitle1.Location = New System.Drawing.Point(37, 69)
        Me.lblHinBnrTitle1.Name = "lblHinBnrTitle1"
        Me.lblHinBnrTitle1.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnrTitle1.TabIndex = 86
        Me.lblHinBnrTitle1.Text = "商品分類１"
        Me.lblHinBnrTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.rdoAllHin)
        Me.Panel6.Controls.Add(Me.rdoSetHin)
        Me.Panel6.Location = New System.Drawing.Point(114, 113)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(254, 22)
        Me.Panel6.TabIndex = 12
        '
        'rdoAllHin
        '
        Me.rdoAllHin.AutoSize = True
        Me.rdoAllHin.Location = New System.Drawing.Point(3, 2)
        Me.rdoAllHin.Name = "rdoAllHin"
        Me.rdoAllHin.Size = New System.Drawing.Size(53, 17)
        Me.rdoAllHin.TabIndex = 0
        Me.rdoAllHin.Text = "全て"
        Me.rdoAllHin.UseVisualStyleBackColor = True
        '
        'rdoSetHin
        '
        Me.rdoSetHin.AutoSize = True
        Me.rdoSetHin.Location = New System.Drawing.Point(68, 2)
        Me.rdoSetHin.Name = "rdoSetHin"
        Me.rdoSetHin.Size = New System.Drawing.Size(165, 17)
        Me.rdoSetHin.TabIndex = 1
        Me.rdoSetHin.Text = "セット品・構成品のみ"
        Me.rdoSetHin.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label20.Location = New System.Drawing.Point(37, 114)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 19)
        Me.Label20.TabIndex = 83
        Me.Label20.Text = "セット品"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(607, 50)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(147, 13)
        Me.Label56.TabIndex = 82
        Me.Label56.Text = "を含む（マスタ品名）"
        '
        'txtHinmei
        '
        Me.txtHinmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinmei.HighlightText = True
        Me.txtHinmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinmei.Location = New System.Drawing.Point(495, 47)
        Me.txtHinmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinmei.Name = "txtHinmei"
        Me.txtHinmei.Size = New System.Drawing.Size(112, 19)
        Me.txtHinmei.TabIndex = 3
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(681, 69)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 6
        Me.txtHinBnrCd3.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(114, 69)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 4
        Me.txtHinBnrCd1.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(395, 69)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 5
        Me.txtHinBnrCd2.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(453, 72)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 79
        Me.lblHinBnrNm2.Text = "商品分類名６７８９０"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(169, 72)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 78
        Me.lblHinBnrNm1.Text = "商品分類名６７８９０"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(738, 72)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 80
        Me.lblHinBnrNm3.Text = "商品分類名６７８９０"
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(198, 91)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 7
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(308, 91)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 8
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(580, 94)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 74
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(422, 91)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 9
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(458, 94)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 75
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(541, 91)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 10
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(343, 94)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 76
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(663, 91)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 11
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(228, 94)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 77
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(120, 94)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 73
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label41.Location = New System.Drawing.Point(37, 91)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 19)
        Me.Label41.TabIndex = 72
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label25.Location = New System.Drawing.Point(421, 47)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 81
        Me.Label25.Text = "品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrTitle2
        '
        Me.lblHinBnrTitle2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblHinBnrTitle2.Location = New System.Drawing.Point(320, 69)
        Me.lblHinBnrTitle2.Name = "lblHinBnrTitle2"
        Me.lblHinBnrTitle2.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnrTitle2.TabIndex = 84
        Me.lblHinBnrTitle2.Text = "商品分類２"
        Me.lblHinBnrTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrTitle3
        '
        Me.lblHinBnrTitle3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblHinBnrTitle3.Location = New System.Drawing.Point(607, 69)
        Me.lblHinBnrTitle3.Name = "lblHinBnrTitle3"
        Me.lblHinBnrTitle3.Size = New System.Drawing.Size(77, 19)
        Me.lblHinBnrTitle3.TabIndex = 85
        Me.lblHinBnrTitle3.Text = "商品分類３"
        Me.lblHinBnrTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHenYmd
        '
        Me.chkHenYmd.Checked = True
        Me.chkHenYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHenYmd.Location = New System.Drawing.Point(501, 228)
        Me.chkHenYmd.Name = "chkHenYmd"
        Me.chkHenYmd.Size = New System.Drawing.Size(179, 19)
        Me.chkHenYmd.TabIndex = 28
        Me.chkHenYmd.Text = "返却予定日を考慮する"
        Me.chkHenYmd.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label19.Location = New System.Drawing.Point(421, 227)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(77, 19)
        Me.Label19.TabIndex = 61
        Me.Label19.Text = "予定在庫"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSyuSyuSumi
        '
        Me.chkSyuSyuSumi.Checked = True
        Me.chkSyuSyuSumi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuSyuSumi.Location = New System.Drawing.Point(773, 203)
        Me.chkSyuSyuSumi.Name = "chkSyuSyuSumi"
        Me.chkSyuSyuSumi.Size = New System.Drawing.Size(69, 19)
        Me.chkSyuSyuSumi.TabIndex = 26
        Me.chkSyuSyuSumi.Text = "修済"
        Me.chkSyuSyuSumi.UseVisualStyleBackColor = True
        '
        'chkSyuSyu
        '
        Me.chkSyuSyu.Checked = True
        Me.chkSyuSyu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuSyu.Location = New System.Drawing.Point(723, 203)
        Me.chkSyuSyu.Name = "chkSyuSyu"
        Me.chkSyuSyu.Size = New System.Drawing.Size(76, 19)
        Me.chkSyuSyu.TabIndex = 25
        Me.chkSyuSyu.Text = "修中"
        Me.chkSyuSyu.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 163)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(119, 13)
        Me.Label18.TabIndex = 47
        Me.Label18.Text = "出力条件（固定）"
        '
        'txtEndYmd
        '
        Me.txtEndYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEndYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEndYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEndYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEndYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndYmd.Location = New System.Drawing.Point(681, 114)
        Me.txtEndYmd.Name = "txtEndYmd"
        Me.txtEndYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtEndYmd.orgMaxValue = "9999/12/31"
        Me.txtEndYmd.orgMinValue = "0001/01/01"
        Me.txtEndYmd.PromptChar = " "c
        Me.txtEndYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtEndYmd.TabIndex = 14
        Me.txtEndYmd.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label17.Location = New System.Drawing.Point(607, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 19)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "返却日"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitYmd
        '
        Me.txtHaitYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHaitYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd.Location = New System.Drawing.Point(498, 114)
        Me.txtHaitYmd.Name = "txtHaitYmd"
        Me.txtHaitYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtHaitYmd.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd.orgMinValue = "0001/01/01"
        Me.txtHaitYmd.PromptChar = " "c
        Me.txtHaitYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtHaitYmd.TabIndex = 13
        Me.txtHaitYmd.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label16.Location = New System.Drawing.Point(421, 114)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "納品日"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(987, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "返却済"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(987, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "貸出中"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(987, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "受注残"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(910, 228)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "予約"
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(910, 209)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 37
        Me.Label15.Text = "見積"
        Me.Label15.Visible = False
        '
        'lblColorHenSumi
        '
        Me.lblColorHenSumi.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorHenSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorHenSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorHenSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorHenSumi.Location = New System.Drawing.Point(939, 64)
        Me.lblColorHenSumi.Name = "lblColorHenSumi"
        Me.lblColorHenSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorHenSumi.TabIndex = 38
        Me.lblColorHenSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuSumi
        '
        Me.lblColorJyuSumi.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorJyuSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuSumi.Location = New System.Drawing.Point(939, 45)
        Me.lblColorJyuSumi.Name = "lblColorJyuSumi"
        Me.lblColorJyuSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuSumi.TabIndex = 39
        Me.lblColorJyuSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuZan
        '
        Me.lblColorJyuZan.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorJyuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuZan.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuZan.Location = New System.Drawing.Point(939, 26)
        Me.lblColorJyuZan.Name = "lblColorJyuZan"
        Me.lblColorJyuZan.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuZan.TabIndex = 40
        Me.lblColorJyuZan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuYoyaku
        '
        Me.lblColorJyuYoyaku.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorJyuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuYoyaku.Location = New System.Drawing.Point(862, 225)
        Me.lblColorJyuYoyaku.Name = "lblColorJyuYoyaku"
        Me.lblColorJyuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuYoyaku.TabIndex = 41
        Me.lblColorJyuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorJyuYoyaku.Visible = False
        '
        'lblColorMitumori
        '
        Me.lblColorMitumori.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.lblColorMitumori.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorMitumori.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorMitumori.ForeColor = System.Drawing.Color.Black
        Me.lblColorMitumori.Location = New System.Drawing.Point(862, 206)
        Me.lblColorMitumori.Name = "lblColorMitumori"
        Me.lblColorMitumori.Size = New System.Drawing.Size(42, 19)
        Me.lblColorMitumori.TabIndex = 42
        Me.lblColorMitumori.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorMitumori.Visible = False
        '
        'chkSyuSumi
        '
        Me.chkSyuSumi.Checked = True
        Me.chkSyuSumi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuSumi.Location = New System.Drawing.Point(672, 203)
        Me.chkSyuSumi.Name = "chkSyuSumi"
        Me.chkSyuSumi.Size = New System.Drawing.Size(76, 19)
        Me.chkSyuSumi.TabIndex = 24
        Me.chkSyuSumi.Text = "返済"
        Me.chkSyuSumi.UseVisualStyleBackColor = True
        '
        'chkSyuKasi
        '
        Me.chkSyuKasi.Checked = True
        Me.chkSyuKasi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuKasi.Location = New System.Drawing.Point(621, 203)
        Me.chkSyuKasi.Name = "chkSyuKasi"
        Me.chkSyuKasi.Size = New System.Drawing.Size(76, 19)
        Me.chkSyuKasi.TabIndex = 23
        Me.chkSyuKasi.Text = "貸中"
        Me.chkSyuKasi.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label10.Location = New System.Drawing.Point(421, 203)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "状況"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label9.Location = New System.Drawing.Point(37, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(114, 138)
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
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 15
        Me.txtTokskCd.Text = "12345678901234"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(244, 141)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 27
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.rdoMeiNasi)
        Me.Panel5.Controls.Add(Me.rdoMeiAri)
        Me.Panel5.Location = New System.Drawing.Point(498, 180)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(154, 22)
        Me.Panel5.TabIndex = 17
        '
        'rdoMeiNasi
        '
        Me.rdoMeiNasi.AutoSize = True
        Me.rdoMeiNasi.Location = New System.Drawing.Point(85, 1)
        Me.rdoMeiNasi.Name = "rdoMeiNasi"
        Me.rdoMeiNasi.Size = New System.Drawing.Size(53, 17)
        Me.rdoMeiNasi.TabIndex = 1
        Me.rdoMeiNasi.Text = "なし"
        Me.rdoMeiNasi.UseVisualStyleBackColor = True
        '
        'rdoMeiAri
        '
        Me.rdoMeiAri.AutoSize = True
        Me.rdoMeiAri.Checked = True
        Me.rdoMeiAri.Location = New System.Drawing.Point(3, 1)
        Me.rdoMeiAri.Name = "rdoMeiAri"
        Me.rdoMeiAri.Size = New System.Drawing.Size(53, 17)
        Me.rdoMeiAri.TabIndex = 0
        Me.rdoMeiAri.TabStop = True
        Me.rdoMeiAri.Text = "あり"
        Me.rdoMeiAri.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label8.Location = New System.Drawing.Point(421, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "明細"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.rdoKasiJisk)
        Me.Panel4.Controls.Add(Me.rdoKasiYotei)
        Me.Panel4.Controls.Add(Me.rdoKasiAll)
        Me.Panel4.Location = New System.Drawing.Point(113, 203)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(251, 22)
        Me.Panel4.TabIndex = 18
        '
        'rdoKasiJisk
        '
        Me.rdoKasiJisk.AutoSize = True
        Me.rdoKasiJisk.Location = New System.Drawing.Point(153, 1)
        Me.rdoKasiJisk.Name = "rdoKasiJisk"
        Me.rdoKasiJisk.Size = New System.Drawing.Size(81, 17)
        Me.rdoKasiJisk.TabIndex = 2
        Me.rdoKasiJisk.Text = "貸出実績"
        Me.rdoKasiJisk.UseVisualStyleBackColor = True
        '
        'rdoKasiYotei
        '
        Me.rdoKasiYotei.AutoSize = True
        Me.rdoKasiYotei.Location = New System.Drawing.Point(66, 1)
        Me.rdoKasiYotei.Name = "rdoKasiYotei"
        Me.rdoKasiYotei.Size = New System.Drawing.Size(81, 17)
        Me.rdoKasiYotei.TabIndex = 1
        Me.rdoKasiYotei.Text = "貸出予定"
        Me.rdoKasiYotei.UseVisualStyleBackColor = True
        '
        'rdoKasiAll
        '
        Me.rdoKasiAll.AutoSize = True
        Me.rdoKasiAll.Checked = True
        Me.rdoKasiAll.Location = New System.Drawing.Point(3, 1)
        Me.rdoKasiAll.Name = "rdoKasiAll"
        Me.rdoKasiAll.Size = New System.Drawing.Size(53, 17)
        Me.rdoKasiAll.TabIndex = 0
        Me.rdoKasiAll.TabStop = True
        Me.rdoKasiAll.Text = "全て"
        Me.rdoKasiAll.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label7.Location = New System.Drawing.Point(37, 203)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "照会内容"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rdoTokskBetsu)
        Me.Panel3.Controls.Add(Me.rdoHinBetsu)
        Me.Panel3.Location = New System.Drawing.Point(113, 180)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(178, 22)
        Me.Panel3.TabIndex = 16
        '
        'rdoTokskBetsu
        '
        Me.rdoTokskBetsu.AutoSize = True
        Me.rdoTokskBetsu.Location = New System.Drawing.Point(85, 1)
        Me.rdoTokskBetsu.Name = "rdoTokskBetsu"
        Me.rdoTokskBetsu.Size = New System.Drawing.Size(81, 17)
        Me.rdoTokskBetsu.TabIndex = 1
        Me.rdoTokskBetsu.Text = "得意先別"
        Me.rdoTokskBetsu.UseVisualStyleBackColor = True
        '
        'rdoHinBetsu
        '
        Me.rdoHinBetsu.AutoSize = True
        Me.rdoHinBetsu.Checked = True
        Me.rdoHinBetsu.Location = New System.Drawing.Point(3, 1)
        Me.rdoHinBetsu.Name = "rdoHinBetsu"
        Me.rdoHinBetsu.Size = New System.Drawing.Size(67, 17)
        Me.rdoHinBetsu.TabIndex = 0
        Me.rdoHinBetsu.TabStop = True
        Me.rdoHinBetsu.Text = "商品別"
        Me.rdoHinBetsu.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label5.Location = New System.Drawing.Point(37, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "集約"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = " "c
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radKikan1Week)
        Me.Panel2.Controls.Add(Me.radKikanSitei)
        Me.Panel2.Controls.Add(Me.radKikan1Year)
        Me.Panel2.Controls.Add(Me.radKikanHalfYear)
        Me.Panel2.Controls.Add(Me.radKikan3Month)
        Me.Panel2.Controls.Add(Me.radKikan1Month)
        Me.Panel2.Controls.Add(Me.txtKikanTo)
        Me.Panel2.Location = New System.Drawing.Point(255, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(512, 22)
        Me.Panel2.TabIndex = 1
        '
        'radKikan1Week
        '
        Me.radKikan1Week.AutoSize = True
        Me.radKikan1Week.Location = New System.Drawing.Point(3, 2)
        Me.radKikan1Week.Name = "radKikan1Week"
        Me.radKikan1Week.Size = New System.Drawing.Size(60, 17)
        Me.radKikan1Week.TabIndex = 0
        Me.radKikan1Week.Text = "1週間"
        Me.radKikan1Week.UseVisualStyleBackColor = True
        '
        'radKikanSitei
        '
        Me.radKikanSitei.AutoSize = True
        Me.radKikanSitei.Checked = True
        Me.radKikanSitei.Location = New System.Drawing.Point(339, 2)
        Me.radKikanSitei.Name = "radKikanSitei"
        Me.radKikanSitei.Size = New System.Drawing.Size(53, 17)
        Me.radKikanSitei.TabIndex = 5
        Me.radKikanSitei.TabStop = True
        Me.radKikanSitei.Text = "指定"
        Me.radKikanSitei.UseVisualStyleBackColor = True
        '
        'radKikan1Year
        '
        Me.radKikan1Year.AutoSize = True
        Me.radKikan1Year.Location = New System.Drawing.Point(280, 2)
        Me.radKikan1Year.Name = "radKikan1Year"
        Me.radKikan1Year.Size = New System.Drawing.Size(46, 17)
        Me.radKikan1Year.TabIndex = 4
        Me.radKikan1Year.Text = "1年"
        Me.radKikan1Year.UseVisualStyleBackColor = True
        '
        'radKikanHalfYear
        '
        Me.radKikanHalfYear.AutoSize = True
        Me.radKikanHalfYear.Location = New System.Drawing.Point(214, 2)
        Me.radKikanHalfYear.Name = "radKikanHalfYear"
        Me.radKikanHalfYear.Size = New System.Drawing.Size(53, 17)
        Me.radKikanHalfYear.TabIndex = 3
        Me.radKikanHalfYear.Text = "半年"
        Me.radKikanHalfYear.UseVisualStyleBackColor = True
        '
        'radKikan3Month
        '
        Me.radKikan3Month.AutoSize = True
        Me.radKikan3Month.Location = New System.Drawing.Point(141, 2)
        Me.radKikan3Month.Name = "radKikan3Month"
        Me.radKikan3Month.Size = New System.Drawing.Size(60, 17)
        Me.radKikan3Month.TabIndex = 2
        Me.radKikan3Month.Text = "3ヵ月"
        Me.radKikan3Month.UseVisualStyleBackColor = True
        '
        'radKikan1Month
        '
        Me.radKikan1Month.AutoSize = True
        Me.radKikan1Month.Location = New System.Drawing.Point(68, 2)
        Me.radKikan1Month.Name = "radKikan1Month"
        Me.radKikan1Month.Size = New System.Drawing.Size(60, 17)
        Me.radKikan1Month.TabIndex = 1
        Me.radKikan1Month.Text = "1ヵ月"
        Me.radKikan1Month.UseVisualStyleBackColor = True
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(392, 1)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = " "c
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 6
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(214, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "から"
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.AutoSize = True
        Me.lblSoukoRm.Location = New System.Drawing.Point(172, 229)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm.TabIndex = 18
        Me.lblSoukoRm.Text = "ＫＫＫＫＱ"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(246, 50)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRm.TabIndex = 18
        Me.lblHinRm.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(113, 226)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoRm
        Me.txtSoukoCd.orgNeedHinKouseihinFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 27
        Me.txtSoukoCd.Text = "1234"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(114, 47)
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
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 2
        Me.txtHinCd.Text = "12345678901234"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(51, 153, 153)
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(939, 229)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 29
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label3.Location = New System.Drawing.Point(37, 226)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "倉庫"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件（都度）"
        '
        'chkSyuSyuYoyaku
        '
        Me.chkSyuSyuYoyaku.Checked = True
        Me.chkSyuSyuYoyaku.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuSyuYoyaku.Location = New System.Drawing.Point(551, 203)
        Me.chkSyuSyuYoyaku.Name = "chkSyuSyuYoyaku"
        Me.chkSyuSyuYoyaku.Size = New System.Drawing.Size(70, 19)
        Me.chkSyuSyuYoyaku.TabIndex = 22
        Me.chkSyuSyuYoyaku.Text = "修予 /"
        Me.chkSyuSyuYoyaku.UseVisualStyleBackColor = True
        '
        'chkSyuZan
        '
        Me.chkSyuZan.Checked = True
        Me.chkSyuZan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuZan.Location = New System.Drawing.Point(501, 203)
        Me.chkSyuZan.Name = "chkSyuZan"
        Me.chkSyuZan.Size = New System.Drawing.Size(69, 19)
        Me.chkSyuZan.TabIndex = 21
        Me.chkSyuZan.Text = "受残"
        Me.chkSyuZan.UseVisualStyleBackColor = True
        '
        'chkSyuYoyaku
        '
        Me.chkSyuYoyaku.Checked = True
        Me.chkSyuYoyaku.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuYoyaku.Location = New System.Drawing.Point(966, 185)
        Me.chkSyuYoyaku.Name = "chkSyuYoyaku"
        Me.chkSyuYoyaku.Size = New System.Drawing.Size(76, 19)
        Me.chkSyuYoyaku.TabIndex = 20
        Me.chkSyuYoyaku.Text = "予約"
        Me.chkSyuYoyaku.UseVisualStyleBackColor = True
        Me.chkSyuYoyaku.Visible = False
        '
        'chkSyuMit
        '
        Me.chkSyuMit.Checked = True
        Me.chkSyuMit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSyuMit.Location = New System.Drawing.Point(911, 185)
        Me.chkSyuMit.Name = "chkSyuMit"
        Me.chkSyuMit.Size = New System.Drawing.Size(69, 19)
        Me.chkSyuMit.TabIndex = 19
        Me.chkSyuMit.Text = "見積"
        Me.chkSyuMit.UseVisualStyleBackColor = True
        Me.chkSyuMit.Visible = False
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 22)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(1076, 204)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 8)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 14
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 3
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXX999999"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "ＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 11).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = 99999
        Me.spdMain_Sheet1.Cells.Get(0, 12).BackColor = System.Drawing.Color.Pink
        Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = 999
        Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatInfo = CType(cultureInfo.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "状況"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先/商品"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "納品日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "返却予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "全数返却日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "倉庫略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "貸出数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "出荷済返却済"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "受注残返却残"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "9999年99月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "DataNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 10).Value = "返却済"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 11).Value = "返却残"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 12).Value = "月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 13).Value = "火"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 18.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 18.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(2).Height = 19.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 41.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 193.0!
        Me.spdMain_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(5).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(6).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(7).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(8).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "返却済"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 55.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "返却残"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 55.0!
        Me.spdMain_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(12).Label = "月"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 35.0!
        Me.spdMain_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(13).Label = "火"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 35.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FrozenColumnCount = 8
        Me.spdMain_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 33.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 17.0!
        Me.spdMain_Sheet1.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spdMain_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187)
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblKaisiZaiko
        '
        Me.lblKaisiZaiko.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKaisiZaiko.Location = New System.Drawing.Point(0, 0)
        Me.lblKaisiZaiko.Name = "lblKaisiZaiko"
        Me.lblKaisiZaiko.Size = New System.Drawing.Size(1076, 22)
        Me.lblKaisiZaiko.TabIndex = 1
        Me.lblKaisiZaiko.Text = "開始在庫数"
        Me.lblKaisiZaiko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKaisiZaiko.Visible = False
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.spdMain)
        Me.pnl2.Controls.Add(Me.lblKaisiZaiko)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2.Location = New System.Drawing.Point(0, 260)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(1076, 226)
        Me.pnl2.TabIndex = 2
        '
        'LendingInquiryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1080, 566)
        Me.Name = "LendingInquiryForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKikanFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radKikan1Week As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikanSitei As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikan1Year As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikanHalfYear As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikan3Month As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikan1Month As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtKikanTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents rdoTokskBetsu As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoHinBetsu As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rdoKasiJisk As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoKasiYotei As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoKasiAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents rdoMeiNasi As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoMeiAri As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Private WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblColorSyuSumi As System.Windows.Forms.Label
    Friend WithEvents lblColorSyu As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblColorHenSumi As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuSumi As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuZan As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuYoyaku As System.Windows.Forms.Label
    Friend WithEvents lblColorMitumori As System.Windows.Forms.Label
    Friend WithEvents chkSyuSumi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuKasi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuSyuSumi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuSyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtEndYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtHaitYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkHenYmd As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtHinmei As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinBnrCd3 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrTitle1 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents rdoAllHin As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoSetHin As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkSyuMit As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuZan As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuYoyaku As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuSyuYoyaku As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblColorSyuYoyaku As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblKaisiZaiko As System.Windows.Forms.Label
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
End Class
