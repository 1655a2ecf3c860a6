Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.pnlKobetu2.Controls.Add(Me.txtBikou2)
        Me.pnlKobetu2.Controls.Add(Me.btnKaitenritu)
        Me.pnlKobetu2.Controls.Add(Me.txtBikou)
        Me.pnlKobetu2.Controls.Add(Me.Label39)
        Me.pnlKobetu2.Controls.Add(Me.Label26)
        Me.pnlKobetu2.Controls.Add(Me.Label13)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnr1Title)
        Me.pnlKobetu2.Controls.Add(Me.txtGazoSansyo)
        Me.pnlKobetu2.Controls.Add(Me.Label9)
        Me.pnlKobetu2.Controls.Add(Me.Label30)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnr3Title)
        Me.pnlKobetu2.Controls.Add(Me.txtGazoPath)
        Me.pnlKobetu2.Controls.Add(Me.txtComment)
        Me.pnlKobetu2.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlKobetu2.Controls.Add(Me.Label29)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlKobetu2.Controls.Add(Me.picHinGazo)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnr2Title)
        Me.pnlKobetu2.Controls.Add(Me.Label32)
        Me.pnlKobetu2.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlKobetu2.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlKobetu2.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlKobetu2.Controls.Add(Me.txtTaniJur)
        Me.pnlKobetu2.Controls.Add(Me.Label35)
        Me.pnlKobetu2.Controls.Add(Me.Label36)
        Me.pnlKobetu2.Controls.Add(Me.txtHatuLotto)
        Me.pnlKobetu2.Controls.Add(Me.txtHinKbn5)
        Me.pnlKobetu2.Controls.Add(Me.Label37)
        Me.pnlKobetu2.Controls.Add(Me.Label14)
        Me.pnlKobetu2.Controls.Add(Me.BusinessCombo)
        Me.pnlKobetu2.Controls.Add(Me.lblHinKbn1)
        Me.pnlKobetu2.Controls.Add(Me.lblHinKbn2)
        Me.pnlKobetu2.Controls.Add(Me.lblHinKbn3)
        Me.pnlKobetu2.Controls.Add(Me.lblHinKbn4)
        Me.pnlKobetu2.Controls.Add(Me.lblHinKbn5)
        Me.pnlKobetu2.Controls.Add(Me.txtHinKbn1)
        Me.pnlKobetu2.Controls.Add(Me.txtHinKbn2)
        Me.pnlKobetu2.Controls.Add(Me.txtHinKbn3)
        Me.pnlKobetu2.Controls.Add(Me.txtHinKbn4)
        Me.pnlKobetu2.Controls.Add(Me.Label28)
        Me.pnlKobetu2.Controls.Add(Me.cboHanBnrFl)
        Me.pnlKobetu2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu2.Location = New System.Drawing.Point(0, 101)
        Me.pnlKobetu2.Name = "pnlKobetu2"
        Me.pnlKobetu2.Size = New System.Drawing.Size(823, 300)
        Me.pnlKobetu2.TabIndex = 186
        '
        'txtBikou3
        '
        Me.txtBikou3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou3.DropDown.AllowDrop = False
        Me.txtBikou3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou3.HighlightText = True
        Me.txtBikou3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou3.Location = New System.Drawing.Point(120, 278)
        Me.txtBikou3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou3.TabIndex = 22
        Me.txtBikou3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtBikou2
        '
        Me.txtBikou2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou2.DropDown.AllowDrop = False
        Me.txtBikou2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou2.HighlightText = True
        Me.txtBikou2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou2.Location = New System.Drawing.Point(120, 256)
        Me.txtBikou2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou2.TabIndex = 21
        Me.txtBikou2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnKaitenritu
        '
        Me.btnKaitenritu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKaitenritu.ForeColor = System.Drawing.Color.White
        Me.btnKaitenritu.Location = New System.Drawing.Point(418, 9)
        Me.btnKaitenritu.Name = "btnKaitenritu"
        Me.btnKaitenritu.Size = New System.Drawing.Size(107, 27)
        Me.btnKaitenritu.TabIndex = 12
        Me.btnKaitenritu.TabStop = False
        Me.btnKaitenritu.Text = "回転率"
        Me.btnKaitenritu.UseVisualStyleBackColor = False
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.DropDown.AllowDrop = False
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBikou.HighlightText = True
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(120, 234)
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(290, 19)
        Me.txtBikou.TabIndex = 20
        Me.txtBikou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(9, 278)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 19)
        Me.Label39.TabIndex = 187
        Me.Label39.Text = "備考3"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(9, 256)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 19)
        Me.Label26.TabIndex = 186
        Me.Label26.Text = "備考2"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(9, 234)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 19)
        Me.Label13.TabIndex = 185
        Me.Label13.Text = "備考"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(9, 9)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(110, 19)
        Me.lblHinBnr1Title.TabIndex = 87
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGazoSansyo
        '
        Me.txtGazoSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.txtGazoSansyo.ForeColor = System.Drawing.Color.White
        Me.txtGazoSansyo.Location = New System.Drawing.Point(244, 136)
        Me.txtGazoSansyo.Name = "txtGazoSansyo"
        Me.txtGazoSansyo.Size = New System.Drawing.Size(58, 20)
        Me.txtGazoSansyo.TabIndex = 12
        Me.txtGazoSansyo.TabStop = False
        Me.txtGazoSansyo.Text = "参照"
        Me.txtGazoSansyo.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(415, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 19)
        Me.Label9.TabIndex = 158
        Me.Label9.Text = "コメント"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(438, 118)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(81, 28)
        Me.Label30.TabIndex = 184
        Me.Label30.Text = "Ctrl+Enterで改行"
        '
        'lblHinBnr3Title
        '
        Me.lblHinBnr3Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr3Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr3Title.Location = New System.Drawing.Point(9, 53)
        Me.lblHinBnr3Title.Name = "lblHinBnr3Title"
        Me.lblHinBnr3Title.Size = New System.Drawing.Size(110, 19)
        Me.lblHinBnr3Title.TabIndex = 157
        Me.lblHinBnr3Title.Text = "商品分類３"
        Me.lblHinBnr3Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGazoPath
        '
        Me.txtGazoPath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtGazoPath.AcceptsReturn = True
        Me.txtGazoPath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtGazoPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGazoPath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGazoPath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtGazoPath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGazoPath.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtGazoPath.ForeColor = System.Drawing.Color.Black
        Me.txtGazoPath.HighlightText = True
        Me.txtGazoPath.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGazoPath.Location = New System.Drawing.Point(244, 156)
        Me.txtGazoPath.MaxLength = 500
        Me.txtGazoPath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGazoPath.Multiline = True
        Me.txtGazoPath.Name = "txtGazoPath"
        Me.txtGazoPath.ReadOnly = True
        Me.txtGazoPath.ScrollBarMode = GrapeCity.Win.Editors.ScrollBarMode.Automatic
        Me.txtGazoPath.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGazoPath.Size = New System.Drawing.Size(552, 30)
        Me.txtGazoPath.TabIndex = 183
        Me.txtGazoPath.TabStop = False
        Me.txtGazoPath.Text = "１１１１Ｑ１１１１Ｑ２２２２Ｑ２２２２Ｑ３３３３Ｑ３３３３Ｑ４４４４Ｑ４４４４Ｑ５５５５Ｑ５５５５Ｑ６６６６Ｑ" &
    "６６６６Ｑ７７７７Ｑ７７７７Ｑ８８８８Ｑ８８８８Ｑ９９９９Ｑ９９９９Ｑ００００Ｑ００００Ｑ１１１１Ｑ１１１１Ｑ" &
    "２２２２Ｑ２２２２Ｑ３３３３Ｑ"
        '
        'txtComment
        '
        Me.txtComment.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtComment.AcceptsReturn = True
        Me.txtComment.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtComment.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtComment.DropDown.AllowDrop = False
        Me.txtComment.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtComment.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtComment.HighlightText = True
        Me.txtComment.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtComment.Location = New System.Drawing.Point(525, 77)
        Me.txtComment.MaxLength = 500
        Me.txtComment.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(304, 72)
        Me.txtComment.TabIndex = 11
        Me.txtComment.Text = "１１１１Ｑ１１１１Ｑ２２２２Ｑ２２２２Ｑ３３３３Ｑ３３３３Ｑ４４４４Ｑ４４４４Ｑ５５５５Ｑ５５５５Ｑ６６６６Ｑ" &
    "６６６６Ｑ７７７７Ｑ７７７７Ｑ８８８８Ｑ８８８８Ｑ９９９９Ｑ９９９９Ｑ００００Ｑ００００Ｑ１１１１Ｑ１１１１Ｑ" &
    "２２２２Ｑ２２２２Ｑ３３３３Ｑ"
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
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(120, 53)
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
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 9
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
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(120, 9)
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
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 7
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
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(120, 31)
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
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 8
        Me.txtHinBnrCd2.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(181, 35)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 153
        Me.lblHinBnrNm2.Text = "商品分類名あいうえお"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(181, 56)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 156
        Me.lblHinBnrNm3.Text = "商品分類名あいうえお"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(9, 77)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 19)
        Me.Label29.TabIndex = 160
        Me.Label29.Text = "画像"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picHinGazo
        '
        Me.picHinGazo.BackColor = System.Drawing.Color.Gray
        Me.picHinGazo.Location = New System.Drawing.Point(120, 77)
        Me.picHinGazo.Name = "picHinGazo"
        Me.picHinGazo.Size = New System.Drawing.Size(121, 109)
        Me.picHinGazo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHinGazo.TabIndex = 161
        Me.picHinGazo.TabStop = False
        Me.picHinGazo.WaitOnLoad = True
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(9, 31)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(110, 19)
        Me.lblHinBnr2Title.TabIndex = 154
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(604, 213)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(34, 18)
        Me.Label32.TabIndex = 163
        Me.Label32.Text = "Kg"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTaniJur
        '
        Me.txtTaniJur.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTaniJur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTaniJur.DropDown.AllowDrop = False
        Me.txtTaniJur.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTaniJur.HighlightText = True
        Me.txtTaniJur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTaniJur.Location = New System.Drawing.Point(525, 212)
        Me.txtTaniJur.Name = "txtTaniJur"
        Me.txtTaniJur.orgDisableArrowKeys = False
        Me.txtTaniJur.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.BeepOnly
        Me.txtTaniJur.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtTaniJur.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTaniJur.Size = New System.Drawing.Size(76, 19)
        Me.txtTaniJur.Spin.AllowSpin = False
        Me.txtTaniJur.Spin.SpinOnKeys = False
        Me.txtTaniJur.Spin.SpinOnWheel = False
        Me.txtTaniJur.Spin.Wrap = False
        Me.txtTaniJur.TabIndex = 19
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(415, 212)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 19)
        Me.Label35.TabIndex = 129
        Me.Label35.Text = "単位重量"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(9, 190)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 19)
        Me.Label36.TabIndex = 87
        Me.Label36.Text = "商品区分"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHatuLotto
        '
        Me.txtHatuLotto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHatuLotto.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHatuLotto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHatuLotto.HighlightText = True
        Me.txtHatuLotto.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHatuLotto.Location = New System.Drawing.Point(697, 24)
        Me.txtHatuLotto.Name = "txtHatuLotto"
        Me.txtHatuLotto.orgDisableArrowKeys = False
        Me.txtHatuLotto.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.BeepOnly
        Me.txtHatuLotto.orgMaxValue = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.txtHatuLotto.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHatuLotto.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton4})
        Me.txtHatuLotto.Size = New System.Drawing.Size(63, 19)
        Me.txtHatuLotto.TabIndex = 24
        Me.txtHatuLotto.Value = New Decimal(New Integer() {32767, 0, 0, 0})
        Me.txtHatuLotto.Visible = False
        '
        'SpinButton4
        '
        Me.SpinButton4.Name = "SpinButton4"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.DropDown.AllowDrop = False
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinKbn5.Location = New System.Drawing.Point(670, 191)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(23, 19)
        Me.txtHinKbn5.TabIndex = 17
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(619, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(79, 19)
        Me.Label37.TabIndex = 151
        Me.Label37.Text = "発注ﾛｯﾄ"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label37.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(9, 212)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 19)
        Me.Label14.TabIndex = 87
        Me.Label14.Text = "事業所"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessCombo
        '
        Me.BusinessCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BusinessCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessCombo.DropDown.AllowResize = False
        Me.BusinessCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessCombo.ListHeaderPane.Visible = False
        Me.BusinessCombo.Location = New System.Drawing.Point(120, 212)
        Me.BusinessCombo.Name = "BusinessCombo"
        Me.BusinessCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessCombo.Size = New System.Drawing.Size(128, 19)
        Me.BusinessCombo.TabIndex = 18
        '
        'lblHinKbn1
        '
        Me.lblHinKbn1.BackColor = System.Drawing.Color.Transparent
        Me.lblHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.lblHinKbn1.Location = New System.Drawing.Point(129, 190)
        Me.lblHinKbn1.Name = "lblHinKbn1"
        Me.lblHinKbn1.Size = New System.Drawing.Size(80, 18)
        Me.lblHinKbn1.TabIndex = 87
        Me.lblHinKbn1.Text = "名称未設定"
        Me.lblHinKbn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn2
        '
        Me.lblHinKbn2.BackColor = System.Drawing.Color.Transparent
        Me.lblHinKbn2.ForeColor = System.Drawing.Color.Black
        Me.lblHinKbn2.Location = New System.Drawing.Point(244, 190)
        Me.lblHinKbn2.Name = "lblHinKbn2"
        Me.lblHinKbn2.Size = New System.Drawing.Size(80, 18)
        Me.lblHinKbn2.TabIndex = 87
        Me.lblHinKbn2.Text = "名称未設定"
        Me.lblHinKbn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn3
        '
        Me.lblHinKbn3.BackColor = System.Drawing.Color.Transparent
        Me.lblHinKbn3.ForeColor = System.Drawing.Color.Black
        Me.lblHinKbn3.Location = New System.Drawing.Point(358, 190)
        Me.lblHinKbn3.Name = "lblHinKbn3"
        Me.lblHinKbn3.Size = New System.Drawing.Size(80, 18)
        Me.lblHinKbn3.TabIndex = 87
        Me.lblHinKbn3.Text = "名称未設定"
        Me.lblHinKbn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn4
        '
        Me.lblHinKbn4.BackColor = System.Drawing.Color.Transparent
        Me.lblHinKbn4.ForeColor = System.Drawing.Color.Black
        Me.lblHinKbn4.Location = New System.Drawing.Point(473, 190)
        Me.lblHinKbn4.Name = "lblHinKbn4"
        Me.lblHinKbn4.Size = New System.Drawing.Size(80, 18)
        Me.lblHinKbn4.TabIndex = 87
        Me.lblHinKbn4.Text = "名称未設定"
        Me.lblHinKbn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinKbn5
        '
        Me.lblHinKbn5.BackColor = System.Drawing.Color.Transparent
        Me.lblHinKbn5.ForeColor = System.Drawing.Color.Black
        Me.lblHinKbn5.Location = New System.Drawing.Point(588, 190)
        Me.lblHinKbn5.Name = "lblHinKbn5"
        Me.lblHinKbn5.Size = New System.Drawing.Size(80, 18)
        Me.lblHinKbn5.TabIndex = 87
        Me.lblHinKbn5.Text = "名称未設定"
        Me.lblHinKbn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.DropDown.AllowDrop = False
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinKbn1.Location = New System.Drawing.Point(208, 191)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(23, 19)
        Me.txtHinKbn1.TabIndex = 13
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.DropDown.AllowDrop = False
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinKbn2.Location = New System.Drawing.Point(323, 191)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(23, 19)
        Me.txtHinKbn2.TabIndex = 14
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.DropDown.AllowDrop = False
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinKbn3.Location = New System.Drawing.Point(439, 191)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(23, 19)
        Me.txtHinKbn3.TabIndex = 15
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.DropDown.AllowDrop = False
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinKbn4.Location = New System.Drawing.Point(554, 191)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(23, 19)
        Me.txtHinKbn4.TabIndex = 16
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(415, 53)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 19)
        Me.Label28.TabIndex = 107
        Me.Label28.Text = "販売分類"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHanBnrFl
        '
        Me.cboHanBnrFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHanBnrFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHanBnrFl.DropDown.AllowResize = False
        Me.cboHanBnrFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHanBnrFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboHanBnrFl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHanBnrFl.ListHeaderPane.Visible = False
        Me.cboHanBnrFl.Location = New System.Drawing.Point(525, 53)
        Me.cboHanBnrFl.Name = "cboHanBnrFl"
        Me.cboHanBnrFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHanBnrFl.Size = New System.Drawing.Size(128, 19)
        Me.cboHanBnrFl.TabIndex = 10
        '
        'pnlKobetu1
        '
        Me.pnlKobetu1.Controls.Add(Me.Label2)
        Me.pnlKobetu1.Controls.Add(Me.radSiyoOff)
        Me.pnlKobetu1.Controls.Add(Me.InUseOnRadio)
        Me.pnlKobetu1.Controls.Add(Me.Account)
        Me.pnlKobetu1.Controls.Add(Me.txtRm)
        Me.pnlKobetu1.Controls.Add(Me.txtNm1)
        Me.pnlKobetu1.Controls.Add(Me.txtNm2)
        Me.pnlKobetu1.Controls.Add(Me.Label43)
        Me.pnlKobetu1.Controls.Add(Me.Label4)
        Me.pnlKobetu1.Controls.Add(Me.lblKikakuTitle)
        Me.pnlKobetu1.Controls.Add(Me.Label22)
        Me.pnlKobetu1.Controls.Add(Me.Label27)
        Me.pnlKobetu1.Controls.Add(Me.cboHinSyuCd)
        Me.pnlKobetu1.Controls.Add(Me.lblKobettu_TuisekiFl)
        Me.pnlKobetu1.Controls.Add(Me.Label5)
        Me.pnlKobetu1.Controls.Add(Me.lblTuisekiFl_Mae)
        Me.pnlKobetu1.Controls.Add(Me.cboTuisekiFl)
        Me.pnlKobetu1.Controls.Add(Me.cboZaikoYouhi)
        Me.pnlKobetu1.Controls.Add(Me.cboTaniNm)
        Me.pnlKobetu1.Controls.Add(Me.Label16)
        Me.pnlKobetu1.Controls.Add(Me.txtTaniNm)
        Me.pnlKobetu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu1.Location = New System.Drawing.Point(0, 0)
        Me.pnlKobetu1.Name = "pnlKobetu1"
        Me.pnlKobetu1.Size = New System.Drawing.Size(823, 101)
        Me.pnlKobetu1.TabIndex = 185
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "品名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radSiyoOff
        '
        Me.radSiyoOff.AutoSize = True
        Me.radSiyoOff.Location = New System.Drawing.Point(618, 55)
        Me.radSiyoOff.Name = "radSiyoOff"
        Me.radSiyoOff.Size = New System.Drawing.Size(95, 17)
        Me.radSiyoOff.TabIndex = 7
        Me.radSiyoOff.TabStop = True
        Me.radSiyoOff.Text = "使用しない"
        Me.radSiyoOff.UseVisualStyleBackColor = True
        '
        'InUseOnRadio
        '
        Me.InUseOnRadio.AutoSize = True
        Me.InUseOnRadio.Location = New System.Drawing.Point(525, 55)
        Me.InUseOnRadio.Name = "InUseOnRadio"
        Me.InUseOnRadio.Size = New System.Drawing.Size(81, 17)
        Me.InUseOnRadio.TabIndex = 6
        Me.InUseOnRadio.TabStop = True
        Me.InUseOnRadio.Text = "使用する"
        Me.InUseOnRadio.UseVisualStyleBackColor = True
        '
        'Account
        '
        Me.Account.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.Account.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.Account.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Account.DropDown.AllowDrop = False
        Me.Account.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.Account.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.Account.HighlightText = True
        Me.Account.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.Account.Location = New System.Drawing.Point(120, 34)
        Me.Account.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.Account.Name = "Account"
        Me.Account.Size = New System.Drawing.Size(290, 19)
        Me.Account.TabIndex = 2
        Me.Account.Text = "KKKK1KKKK2KKKK3KKKK4KKKK5KKKK6KKKK7KKKK8"
        '
        'txtRm
        '
        Me.txtRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRm.DropDown.AllowDrop = False
        Me.txtRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtRm.HighlightText = True
        Me.txtRm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRm.Location = New System.Drawing.Point(525, 33)
        Me.txtRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(154, 19)
        Me.txtRm.TabIndex = 3
        Me.txtRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNm1
        '
        Me.txtNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm1.DropDown.AllowDrop = False
        Me.txtNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm1.HighlightText = True
        Me.txtNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm1.Location = New System.Drawing.Point(120, 11)
        Me.txtNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtNm1.TabIndex = 0
        Me.txtNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNm2
        '
        Me.txtNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNm2.DropDown.AllowDrop = False
        Me.txtNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNm2.HighlightText = True
        Me.txtNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNm2.Location = New System.Drawing.Point(525, 11)
        Me.txtNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtNm2.TabIndex = 1
        Me.txtNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(415, 33)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(110, 19)
        Me.Label43.TabIndex = 81
        Me.Label43.Text = "略名"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 19)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKikakuTitle
        '
        Me.lblKikakuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikakuTitle.ForeColor = System.Drawing.Color.Black
        Me.lblKikakuTitle.Location = New System.Drawing.Point(415, 11)
        Me.lblKikakuTitle.Name = "lblKikakuTitle"
        Me.lblKikakuTitle.Size = New System.Drawing.Size(110, 19)
        Me.lblKikakuTitle.TabIndex = 82
        Me.lblKikakuTitle.Text = "規格・型番"
        Me.lblKikakuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(9, 55)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 19)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "商品種別"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(415, 55)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 19)
        Me.Label27.TabIndex = 87
        Me.Label27.Text = "使用区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHinSyuCd
        '
        Me.cboHinSyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboHinSyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuCd.DropDown.AllowResize = False
        Me.cboHinSyuCd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboHinSyuCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHinSyuCd.ListHeaderPane.Visible = False
        Me.cboHinSyuCd.Location = New System.Drawing.Point(120, 55)
        Me.cboHinSyuCd.Name = "cboHinSyuCd"
        Me.cboHinSyuCd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuCd.Size = New System.Drawing.Size(55, 19)
        Me.cboHinSyuCd.TabIndex = 4
        '
        'lblKobettu_TuisekiFl
        '
        Me.lblKobettu_TuisekiFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKobettu_TuisekiFl.ForeColor = System.Drawing.Color.Black
        Me.lblKobettu_TuisekiFl.Location = New System.Drawing.Point(185, 77)
        Me.lblKobettu_TuisekiFl.Name = "lblKobettu_TuisekiFl"
        Me.lblKobettu_TuisekiFl.Size = New System.Drawing.Size(110, 19)
        Me.lblKobettu_TuisekiFl.TabIndex = 105
        Me.lblKobettu_TuisekiFl.Text = "追跡番号使用"
        Me.lblKobettu_TuisekiFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(9, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 19)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "在庫管理要否"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTuisekiFl_Mae
        '
        Me.lblTuisekiFl_Mae.AutoSize = True
        Me.lblTuisekiFl_Mae.Location = New System.Drawing.Point(455, 80)
        Me.lblTuisekiFl_Mae.Name = "lblTuisekiFl_Mae"
        Me.lblTuisekiFl_Mae.Size = New System.Drawing.Size(161, 13)
        Me.lblTuisekiFl_Mae.TabIndex = 41
        Me.lblTuisekiFl_Mae.Text = "変更前追跡番号使用ﾌﾗｸﾞ"
        Me.lblTuisekiFl_Mae.Visible = False
        '
        'cboTuisekiFl
        '
        Me.cboTuisekiFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTuisekiFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTuisekiFl.DropDown.AllowResize = False
        Me.cboTuisekiFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTuisekiFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTuisekiFl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTuisekiFl.ListHeaderPane.Visible = False
        Me.cboTuisekiFl.Location = New System.Drawing.Point(295, 77)
        Me.cboTuisekiFl.Name = "cboTuisekiFl"
        Me.cboTuisekiFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTuisekiFl.Size = New System.Drawing.Size(87, 19)
        Me.cboTuisekiFl.TabIndex = 9
        '
        'cboZaikoYouhi
        '
        Me.cboZaikoYouhi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboZaikoYouhi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZaikoYouhi.DropDown.AllowResize = False
        Me.cboZaikoYouhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZaikoYouhi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboZaikoYouhi.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboZaikoYouhi.ListHeaderPane.Visible = False
        Me.cboZaikoYouhi.Location = New System.Drawing.Point(120, 77)
        Me.cboZaikoYouhi.Name = "cboZaikoYouhi"
        Me.cboZaikoYouhi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZaikoYouhi.Size = New System.Drawing.Size(55, 19)
        Me.cboZaikoYouhi.TabIndex = 8
        '
        'cboTaniNm
        '
        Me.cboTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaniNm.DropDown.AllowResize = False
        Me.cboTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTaniNm.HighlightText = True
        Me.cboTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboTaniNm.ListHeaderPane.Visible = False
        Me.cboTaniNm.Location = New System.Drawing.Point(295, 55)
        Me.cboTaniNm.Name = "cboTaniNm"
        Me.cboTaniNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaniNm.Size = New System.Drawing.Size(55, 19)
        Me.cboTaniNm.TabIndex = 5
        Me.cboTaniNm.Text = "ＫＫ"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(185, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 19)
        Me.Label16.TabIndex = 89
        Me.Label16.Text = "単位"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTaniNm
        '
        Me.txtTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTaniNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTaniNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTaniNm.HighlightText = True
        Me.txtTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTaniNm.Location = New System.Drawing.Point(631, 73)
        Me.txtTaniNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTaniNm.Name = "txtTaniNm"
        Me.txtTaniNm.Size = New System.Drawing.Size(147, 22)
        Me.txtTaniNm.TabIndex = 4
        Me.txtTaniNm.Text = "単位　長さ検証用非表示"
        Me.txtTaniNm.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(872, 35)
        Me.Panel2.TabIndex = 54
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
    End Sub
End Class
