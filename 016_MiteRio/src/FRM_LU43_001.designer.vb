Partial Class FRM_LU43_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkSaleOther = New MiteRio.Ctl_ColorCheck
        Me.chkRental = New MiteRio.Ctl_ColorCheck
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkKikanSiyo = New MiteRio.Ctl_ColorCheck
        Me.pnlMark = New System.Windows.Forms.Panel
        Me.radTokHin = New MiteRio.Ctl_ColorRadio
        Me.radSeq = New MiteRio.Ctl_ColorRadio
        Me.radTok = New MiteRio.Ctl_ColorRadio
        Me.radHinBnr = New MiteRio.Ctl_ColorRadio
        Me.radHin = New MiteRio.Ctl_ColorRadio
        Me.radHinBnr_Hin = New MiteRio.Ctl_ColorRadio
        Me.radTan = New MiteRio.Ctl_ColorRadio
        Me.radTan_Tok = New MiteRio.Ctl_ColorRadio
        Me.radTan_Seq = New MiteRio.Ctl_ColorRadio
        Me.radTan_HinBnr = New MiteRio.Ctl_ColorRadio
        Me.radTan_Hin = New MiteRio.Ctl_ColorRadio
        Me.chkPreview = New MiteRio.Ctl_ColorCheck
        Me.chkKaiSheet = New MiteRio.Ctl_ColorCheck
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTitleCdTo2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitleRmTo2 = New System.Windows.Forms.Label
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.txtTitleCdFr2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitleRmFr2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTitleCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitleRmTo = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtTitleCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTitleRmFr = New System.Windows.Forms.Label
        Me.chkAllZero = New MiteRio.Ctl_ColorCheck
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblNoUsed14 = New System.Windows.Forms.Label
        Me.lblPrinter = New System.Windows.Forms.Label
        Me.txtKikanTo2 = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtKikanFr2 = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlMark.SuspendLayout()
        CType(Me.txtTitleCdTo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdFr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitleCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 484)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 38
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
        Me.btnF10.TabIndex = 36
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売上実績表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 450)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkSaleOther)
        Me.Panel1.Controls.Add(Me.chkRental)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkKikanSiyo)
        Me.Panel1.Controls.Add(Me.pnlMark)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.chkKaiSheet)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtTitleCdTo2)
        Me.Panel1.Controls.Add(Me.lblTitleRmTo2)
        Me.Panel1.Controls.Add(Me.lblTitle2)
        Me.Panel1.Controls.Add(Me.txtTitleCdFr2)
        Me.Panel1.Controls.Add(Me.lblTitleRmFr2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtTitleCdTo)
        Me.Panel1.Controls.Add(Me.lblTitleRmTo)
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Controls.Add(Me.txtTitleCdFr)
        Me.Panel1.Controls.Add(Me.lblTitleRmFr)
        Me.Panel1.Controls.Add(Me.chkAllZero)
        Me.Panel1.Controls.Add(Me.cboPrinter)
        Me.Panel1.Controls.Add(Me.lblNoUsed14)
        Me.Panel1.Controls.Add(Me.lblPrinter)
        Me.Panel1.Controls.Add(Me.txtKikanTo2)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtKikanFr2)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 446)
        Me.Panel1.TabIndex = 0
        '
        'chkSaleOther
        '
        Me.chkSaleOther.AutoSize = True
        Me.chkSaleOther.Location = New System.Drawing.Point(191, 265)
        Me.chkSaleOther.Name = "chkSaleOther"
        Me.chkSaleOther.Size = New System.Drawing.Size(110, 17)
        Me.chkSaleOther.TabIndex = 13
        Me.chkSaleOther.Text = "販売・その他"
        Me.chkSaleOther.UseVisualStyleBackColor = True
        '
        'chkRental
        '
        Me.chkRental.AutoSize = True
        Me.chkRental.Location = New System.Drawing.Point(103, 264)
        Me.chkRental.Name = "chkRental"
        Me.chkRental.Size = New System.Drawing.Size(82, 17)
        Me.chkRental.TabIndex = 12
        Me.chkRental.Text = "レンタル"
        Me.chkRental.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(26, 263)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 19)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "種別"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKikanSiyo
        '
        Me.chkKikanSiyo.AutoSize = True
        Me.chkKikanSiyo.Location = New System.Drawing.Point(358, 159)
        Me.chkKikanSiyo.Name = "chkKikanSiyo"
        Me.chkKikanSiyo.Size = New System.Drawing.Size(131, 17)
        Me.chkKikanSiyo.TabIndex = 7
        Me.chkKikanSiyo.Text = "期間2を使用する"
        Me.chkKikanSiyo.UseVisualStyleBackColor = True
        '
        'pnlMark
        '
        Me.pnlMark.Controls.Add(Me.radTokHin)
        Me.pnlMark.Controls.Add(Me.radSeq)
        Me.pnlMark.Controls.Add(Me.radTok)
        Me.pnlMark.Controls.Add(Me.radHinBnr)
        Me.pnlMark.Controls.Add(Me.radHin)
        Me.pnlMark.Controls.Add(Me.radHinBnr_Hin)
        Me.pnlMark.Controls.Add(Me.radTan)
        Me.pnlMark.Controls.Add(Me.radTan_Tok)
        Me.pnlMark.Controls.Add(Me.radTan_Seq)
        Me.pnlMark.Controls.Add(Me.radTan_HinBnr)
        Me.pnlMark.Controls.Add(Me.radTan_Hin)
        Me.pnlMark.Location = New System.Drawing.Point(28, 52)
        Me.pnlMark.Name = "pnlMark"
        Me.pnlMark.Size = New System.Drawing.Size(748, 56)
        Me.pnlMark.TabIndex = 1
        '
        'radTokHin
        '
        Me.radTokHin.AutoSize = True
        Me.radTokHin.Location = New System.Drawing.Point(459, 8)
        Me.radTokHin.Name = "radTokHin"
        Me.radTokHin.Size = New System.Drawing.Size(123, 17)
        Me.radTokHin.TabIndex = 6
        Me.radTokHin.TabStop = True
        Me.radTokHin.Text = "得意先別商品別"
        Me.radTokHin.UseVisualStyleBackColor = True
        '
        'radSeq
        '
        Me.radSeq.AutoSize = True
        Me.radSeq.Location = New System.Drawing.Point(10, 8)
        Me.radSeq.Name = "radSeq"
        Me.radSeq.Size = New System.Drawing.Size(81, 17)
        Me.radSeq.TabIndex = 1
        Me.radSeq.TabStop = True
        Me.radSeq.Text = "請求先別"
        Me.radSeq.UseVisualStyleBackColor = True
        '
        'radTok
        '
        Me.radTok.AutoSize = True
        Me.radTok.Location = New System.Drawing.Point(97, 8)
        Me.radTok.Name = "radTok"
        Me.radTok.Size = New System.Drawing.Size(81, 17)
        Me.radTok.TabIndex = 2
        Me.radTok.TabStop = True
        Me.radTok.Text = "得意先別"
        Me.radTok.UseVisualStyleBackColor = True
        '
        'radHinBnr
        '
        Me.radHinBnr.AutoSize = True
        Me.radHinBnr.Location = New System.Drawing.Point(184, 9)
        Me.radHinBnr.Name = "radHinBnr"
        Me.radHinBnr.Size = New System.Drawing.Size(109, 17)
        Me.radHinBnr.TabIndex = 3
        Me.radHinBnr.TabStop = True
        Me.radHinBnr.Text = "商品分類Ｋ別"
        Me.radHinBnr.UseVisualStyleBackColor = True
        '
        'radHin
        '
        Me.radHin.AutoSize = True
        Me.radHin.Location = New System.Drawing.Point(299, 8)
        Me.radHin.Name = "radHin"
        Me.radHin.Size = New System.Drawing.Size(67, 17)
        Me.radHin.TabIndex = 4
        Me.radHin.TabStop = True
        Me.radHin.Text = "商品別"
        Me.radHin.UseVisualStyleBackColor = True
        '
        'radHinBnr_Hin
        '
        Me.radHinBnr_Hin.AutoSize = True
        Me.radHinBnr_Hin.Location = New System.Drawing.Point(10, 31)
        Me.radHinBnr_Hin.Name = "radHinBnr_Hin"
        Me.radHinBnr_Hin.Size = New System.Drawing.Size(151, 17)
        Me.radHinBnr_Hin.TabIndex = 7
        Me.radHinBnr_Hin.TabStop = True
        Me.radHinBnr_Hin.Text = "商品分類Ｋ別商品別"
        Me.radHinBnr_Hin.UseVisualStyleBackColor = True
        '
        'radTan
        '
        Me.radTan.AutoSize = True
        Me.radTan.Location = New System.Drawing.Point(372, 8)
        Me.radTan.Name = "radTan"
        Me.radTan.Size = New System.Drawing.Size(81, 17)
        Me.radTan.TabIndex = 5
        Me.radTan.TabStop = True
        Me.radTan.Text = "担当者別"
        Me.radTan.UseVisualStyleBackColor = True
        '
        'radTan_Tok
        '
        Me.radTan_Tok.AutoSize = True
        Me.radTan_Tok.Location = New System.Drawing.Point(306, 31)
        Me.radTan_Tok.Name = "radTan_Tok"
        Me.radTan_Tok.Size = New System.Drawing.Size(137, 17)
        Me.radTan_Tok.TabIndex = 9
        Me.radTan_Tok.TabStop = True
        Me.radTan_Tok.Text = "担当者別得意先別"
        Me.radTan_Tok.UseVisualStyleBackColor = True
        '
        'radTan_Seq
        '
        Me.radTan_Seq.AutoSize = True
        Me.radTan_Seq.Location = New System.Drawing.Point(163, 31)
        Me.radTan_Seq.Name = "radTan_Seq"
        Me.radTan_Seq.Size = New System.Drawing.Size(137, 17)
        Me.radTan_Seq.TabIndex = 8
        Me.radTan_Seq.TabStop = True
        Me.radTan_Seq.Text = "担当者別請求先別"
        Me.radTan_Seq.UseVisualStyleBackColor = True
        '
        'radTan_HinBnr
        '
        Me.radTan_HinBnr.AutoSize = True
        Me.radTan_HinBnr.Location = New System.Drawing.Point(449, 31)
        Me.radTan_HinBnr.Name = "radTan_HinBnr"
        Me.radTan_HinBnr.Size = New System.Drawing.Size(165, 17)
        Me.radTan_HinBnr.TabIndex = 10
        Me.radTan_HinBnr.TabStop = True
        Me.radTan_HinBnr.Text = "担当者別商品分類Ｋ別"
        Me.radTan_HinBnr.UseVisualStyleBackColor = True
        '
        'radTan_Hin
        '
        Me.radTan_Hin.AutoSize = True
        Me.radTan_Hin.Location = New System.Drawing.Point(620, 31)
        Me.radTan_Hin.Name = "radTan_Hin"
        Me.radTan_Hin.Size = New System.Drawing.Size(123, 17)
        Me.radTan_Hin.TabIndex = 11
        Me.radTan_Hin.TabStop = True
        Me.radTan_Hin.Text = "担当者別商品別"
        Me.radTan_Hin.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(29, 360)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 17
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'chkKaiSheet
        '
        Me.chkKaiSheet.AutoSize = True
        Me.chkKaiSheet.Location = New System.Drawing.Point(29, 317)
        Me.chkKaiSheet.Name = "chkKaiSheet"
        Me.chkKaiSheet.Size = New System.Drawing.Size(82, 17)
        Me.chkKaiSheet.TabIndex = 16
        Me.chkKaiSheet.Text = "改ページ"
        Me.chkKaiSheet.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(336, 244)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "～"
        '
        'txtTitleCdTo2
        '
        Me.txtTitleCdTo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTitleCdTo2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTitleCdTo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdTo2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTitleCdTo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTitleCdTo2.Format = "Aa9#"
        Me.txtTitleCdTo2.HighlightText = True
        Me.txtTitleCdTo2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdTo2.Location = New System.Drawing.Point(363, 241)
        Me.txtTitleCdTo2.MaxLength = 14
        Me.txtTitleCdTo2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTitleCdTo2.Name = "txtTitleCdTo2"
        Me.txtTitleCdTo2.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdTo2.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdTo2.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdTo2.orgInvalidCdClear = True
        Me.txtTitleCdTo2.orgLabelNm1 = Nothing
        Me.txtTitleCdTo2.orgLabelNm2 = Nothing
        Me.txtTitleCdTo2.orgLabelRm = Me.lblTitleRmTo2
        Me.txtTitleCdTo2.orgNeedHinKouseihinFl = -1
        Me.txtTitleCdTo2.orgNeedKeyDownSansyo = True
        Me.txtTitleCdTo2.orgNeedValidCheck = True
        Me.txtTitleCdTo2.orgNeedZaikoYou = False
        Me.txtTitleCdTo2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdTo2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdTo2.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdTo2.TabIndex = 11
        Me.txtTitleCdTo2.Text = "12345678901234"
        '
        'lblTitleRmTo2
        '
        Me.lblTitleRmTo2.AutoSize = True
        Me.lblTitleRmTo2.Location = New System.Drawing.Point(495, 244)
        Me.lblTitleRmTo2.Name = "lblTitleRmTo2"
        Me.lblTitleRmTo2.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmTo2.TabIndex = 69
        Me.lblTitleRmTo2.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle2.Location = New System.Drawing.Point(26, 222)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle2.TabIndex = 67
        Me.lblTitle2.Text = "得意先"
        Me.lblTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTitleCdFr2
        '
        Me.txtTitleCdFr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTitleCdFr2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTitleCdFr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdFr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTitleCdFr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTitleCdFr2.Format = "Aa9#"
        Me.txtTitleCdFr2.HighlightText = True
        Me.txtTitleCdFr2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdFr2.Location = New System.Drawing.Point(136, 222)
        Me.txtTitleCdFr2.MaxLength = 14
        Me.txtTitleCdFr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTitleCdFr2.Name = "txtTitleCdFr2"
        Me.txtTitleCdFr2.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdFr2.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdFr2.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdFr2.orgInvalidCdClear = True
        Me.txtTitleCdFr2.orgLabelNm1 = Nothing
        Me.txtTitleCdFr2.orgLabelNm2 = Nothing
        Me.txtTitleCdFr2.orgLabelRm = Me.lblTitleRmFr2
        Me.txtTitleCdFr2.orgNeedHinKouseihinFl = -1
        Me.txtTitleCdFr2.orgNeedKeyDownSansyo = True
        Me.txtTitleCdFr2.orgNeedValidCheck = True
        Me.txtTitleCdFr2.orgNeedZaikoYou = False
        Me.txtTitleCdFr2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdFr2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdFr2.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdFr2.TabIndex = 10
        Me.txtTitleCdFr2.Text = "12345678901234"
        '
        'lblTitleRmFr2
        '
        Me.lblTitleRmFr2.AutoSize = True
        Me.lblTitleRmFr2.Location = New System.Drawing.Point(262, 225)
        Me.lblTitleRmFr2.Name = "lblTitleRmFr2"
        Me.lblTitleRmFr2.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmFr2.TabIndex = 68
        Me.lblTitleRmFr2.Text = "得意先略名ＫＫＫＫＱ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(336, 206)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Text = "～"
        '
        'txtTitleCdTo
        '
        Me.txtTitleCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTitleCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTitleCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTitleCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTitleCdTo.Format = "Aa9#"
        Me.txtTitleCdTo.HighlightText = True
        Me.txtTitleCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdTo.Location = New System.Drawing.Point(363, 203)
        Me.txtTitleCdTo.MaxLength = 14
        Me.txtTitleCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTitleCdTo.Name = "txtTitleCdTo"
        Me.txtTitleCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdTo.orgInvalidCdClear = True
        Me.txtTitleCdTo.orgLabelNm1 = Nothing
        Me.txtTitleCdTo.orgLabelNm2 = Nothing
        Me.txtTitleCdTo.orgLabelRm = Me.lblTitleRmTo
        Me.txtTitleCdTo.orgNeedHinKouseihinFl = -1
        Me.txtTitleCdTo.orgNeedKeyDownSansyo = True
        Me.txtTitleCdTo.orgNeedValidCheck = True
        Me.txtTitleCdTo.orgNeedZaikoYou = False
        Me.txtTitleCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdTo.TabIndex = 9
        Me.txtTitleCdTo.Text = "12345678901234"
        '
        'lblTitleRmTo
        '
        Me.lblTitleRmTo.AutoSize = True
        Me.lblTitleRmTo.Location = New System.Drawing.Point(495, 206)
        Me.lblTitleRmTo.Name = "lblTitleRmTo"
        Me.lblTitleRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmTo.TabIndex = 63
        Me.lblTitleRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(26, 180)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(110, 19)
        Me.lblTitle.TabIndex = 61
        Me.lblTitle.Text = "得意先"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTitleCdFr
        '
        Me.txtTitleCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTitleCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTitleCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTitleCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTitleCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTitleCdFr.Format = "Aa9#"
        Me.txtTitleCdFr.HighlightText = True
        Me.txtTitleCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTitleCdFr.Location = New System.Drawing.Point(136, 180)
        Me.txtTitleCdFr.MaxLength = 14
        Me.txtTitleCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTitleCdFr.Name = "txtTitleCdFr"
        Me.txtTitleCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTitleCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTitleCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTitleCdFr.orgInvalidCdClear = True
        Me.txtTitleCdFr.orgLabelNm1 = Nothing
        Me.txtTitleCdFr.orgLabelNm2 = Nothing
        Me.txtTitleCdFr.orgLabelRm = Me.lblTitleRmFr
        Me.txtTitleCdFr.orgNeedHinKouseihinFl = -1
        Me.txtTitleCdFr.orgNeedKeyDownSansyo = True
        Me.txtTitleCdFr.orgNeedValidCheck = True
        Me.txtTitleCdFr.orgNeedZaikoYou = False
        Me.txtTitleCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTitleCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTitleCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTitleCdFr.TabIndex = 8
        Me.txtTitleCdFr.Text = "12345678901234"
        '
        'lblTitleRmFr
        '
        Me.lblTitleRmFr.AutoSize = True
        Me.lblTitleRmFr.Location = New System.Drawing.Point(262, 183)
        Me.lblTitleRmFr.Name = "lblTitleRmFr"
        Me.lblTitleRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTitleRmFr.TabIndex = 62
        Me.lblTitleRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'chkAllZero
        '
        Me.chkAllZero.AutoSize = True
        Me.chkAllZero.Location = New System.Drawing.Point(29, 291)
        Me.chkAllZero.Name = "chkAllZero"
        Me.chkAllZero.Size = New System.Drawing.Size(96, 17)
        Me.chkAllZero.TabIndex = 14
        Me.chkAllZero.Text = "全て０除外"
        Me.chkAllZero.UseVisualStyleBackColor = True
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(110, 380)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(456, 19)
        Me.cboPrinter.TabIndex = 18
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(3, 344)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 47
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(26, 380)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 46
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo2
        '
        Me.txtKikanTo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo2.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo2.Location = New System.Drawing.Point(240, 157)
        Me.txtKikanTo2.Name = "txtKikanTo2"
        Me.txtKikanTo2.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ReturnToCurrentOrDefault
        Me.txtKikanTo2.orgMaxValue = "9999/12/31"
        Me.txtKikanTo2.orgMinValue = "0001/01/01"
        Me.txtKikanTo2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo2.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanTo2.TabIndex = 6
        Me.txtKikanTo2.Value = New Date(2010, 7, 1, 18, 1, 6, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(219, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "～"
        '
        'txtKikanFr2
        '
        Me.txtKikanFr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr2.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr2.Location = New System.Drawing.Point(103, 157)
        Me.txtKikanFr2.Name = "txtKikanFr2"
        Me.txtKikanFr2.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ReturnToCurrentOrDefault
        Me.txtKikanFr2.orgMaxValue = "9999/12/31"
        Me.txtKikanFr2.orgMinValue = "0001/01/01"
        Me.txtKikanFr2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr2.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanFr2.TabIndex = 5
        Me.txtKikanFr2.Value = New Date(2010, 7, 1, 18, 1, 8, 0)
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(26, 157)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "期間2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(26, 111)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(125, 19)
        Me.Label33.TabIndex = 41
        Me.Label33.Text = "伝票の事業所"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(151, 111)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 2
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(240, 134)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ReturnToCurrentOrDefault
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanTo.TabIndex = 4
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 18, 1, 6, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "～"
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(103, 134)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ReturnToCurrentOrDefault
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanFr.TabIndex = 3
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 18, 1, 8, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(26, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "帳票種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(26, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'FRM_LU43_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 526)
        Me.Name = "FRM_LU43_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlMark.ResumeLayout(False)
        Me.pnlMark.PerformLayout()
        CType(Me.txtTitleCdTo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdFr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitleCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
