Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(10, 9)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(63, 17)
        Me.lblMode.TabIndex = 51
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(80, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "コード"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(290, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(371, 13)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "登録済みの商品コードを指定すると修正モードになります"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(156, 9)
        Me.txtCd.MaxLength = 14
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgHinBnrCd1Text = Nothing
        Me.txtCd.orgHinBnrCd2Text = Nothing
        Me.txtCd.orgHinBnrCd3Text = Nothing
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Nothing
        Me.txtCd.orgNeedHinKouseihinFl = -1
        Me.txtCd.orgNeedKeyDownSansyo = True
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgNeedZaikoYou = False
        Me.txtCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtCd.Size = New System.Drawing.Size(129, 19)
        Me.txtCd.TabIndex = 0
        Me.txtCd.Text = "1234567890123"
        '
        'lblSetumei
        '
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSetumei.Location = New System.Drawing.Point(35, 17)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(266, 18)
        Me.lblSetumei.TabIndex = 46
        Me.lblSetumei.Text = "説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranHead
        '
        Me.pnlItiranHead.Controls.Add(Me.Panel1)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlItiranHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Size = New System.Drawing.Size(894, 156)
        Me.pnlItiranHead.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblCurrentName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 133)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(894, 23)
        Me.Panel1.TabIndex = 85
        '
        'lblCurrentName
        '
        Me.lblCurrentName.AutoSize = True
        Me.lblCurrentName.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCurrentName.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentName.Location = New System.Drawing.Point(6, 2)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(233, 16)
        Me.lblCurrentName.TabIndex = 73
        Me.lblCurrentName.Text = "1234567 商品名１、商品名２"
        Me.lblCurrentName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlItiranJoken
        '
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Size = New System.Drawing.Size(894, 133)
        Me.pnlItiranJoken.TabIndex = 78
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 13)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "検索条件"
        '
        'btnJokenSyosai
        '
        Me.btnJokenSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenSyosai.ForeColor = System.Drawing.Color.White
        Me.btnJokenSyosai.Location = New System.Drawing.Point(13, 54)
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Size = New System.Drawing.Size(99, 23)
        Me.btnJokenSyosai.TabIndex = 5
        Me.btnJokenSyosai.Text = "詳細条件(&S)"
        Me.btnJokenSyosai.UseVisualStyleBackColor = False
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(514, 18)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 5
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'grpJokenSyosai
        '
        Me.grpJokenSyosai.Controls.Add(Me.pnlFind_TuisekiFl)
        Me.grpJokenSyosai.Controls.Add(Me.lblFind_TuisekiFl)
        Me.grpJokenSyosai.Controls.Add(Me.Panel6)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.Label56)
        Me.grpJokenSyosai.Controls.Add(Me.Label68)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd3)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd2)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindHinBnrCd1)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr3)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr2)
        Me.grpJokenSyosai.Controls.Add(Me.lblItiranHinBnr1)
        Me.grpJokenSyosai.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpJokenSyosai.Location = New System.Drawing.Point(0, 61)
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Size = New System.Drawing.Size(894, 72)
        Me.grpJokenSyosai.TabIndex = 84
        Me.grpJokenSyosai.TabStop = False
        '
        'pnlFind_TuisekiFl
        '
        Me.pnlFind_TuisekiFl.Controls.Add(Me.chkFindTuisekiFlOff)
        Me.pnlFind_TuisekiFl.Controls.Add(Me.chkFindTuisekiFlOn)
        Me.pnlFind_TuisekiFl.Location = New System.Drawing.Point(611, 45)
        Me.pnlFind_TuisekiFl.Name = "pnlFind_TuisekiFl"
        Me.pnlFind_TuisekiFl.Size = New System.Drawing.Size(141, 19)
        Me.pnlFind_TuisekiFl.TabIndex = 11
        '
        'chkFindTuisekiFlOff
        '
        Me.chkFindTuisekiFlOff.AutoSize = True
        Me.chkFindTuisekiFlOff.Location = New System.Drawing.Point(71, 2)
        Me.chkFindTuisekiFlOff.Name = "chkFindTuisekiFlOff"
        Me.chkFindTuisekiFlOff.Size = New System.Drawing.Size(68, 17)
        Me.chkFindTuisekiFlOff.TabIndex = 1
        Me.chkFindTuisekiFlOff.Text = "しない"
        Me.chkFindTuisekiFlOff.UseVisualStyleBackColor = True
        '
        'chkFindTuisekiFlOn
        '
        Me.chkFindTuisekiFlOn.AutoSize = True
        Me.chkFindTuisekiFlOn.Location = New System.Drawing.Point(5, 2)
        Me.chkFindTuisekiFlOn.Name = "chkFindTuisekiFlOn"
        Me.chkFindTuisekiFlOn.Size = New System.Drawing.Size(54, 17)
        Me.chkFindTuisekiFlOn.TabIndex = 0
        Me.chkFindTuisekiFlOn.Text = "する"
        Me.chkFindTuisekiFlOn.UseVisualStyleBackColor = True
        '
        'lblFind_TuisekiFl
        '
        Me.lblFind_TuisekiFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblFind_TuisekiFl.Location = New System.Drawing.Point(510, 45)
        Me.lblFind_TuisekiFl.Name = "lblFind_TuisekiFl"
        Me.lblFind_TuisekiFl.Size = New System.Drawing.Size(104, 19)
        Me.lblFind_TuisekiFl.TabIndex = 79
        Me.lblFind_TuisekiFl.Text = "追跡番号使用"
        Me.lblFind_TuisekiFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.chkFindSiyoOff)
        Me.Panel6.Controls.Add(Me.chkFindSiyoOn)
        Me.Panel6.Location = New System.Drawing.Point(303, 45)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(198, 19)
        Me.Panel6.TabIndex = 10
        '
        'chkFindSiyoOff
        '
        Me.chkFindSiyoOff.AutoSize = True
        Me.chkFindSiyoOff.Location = New System.Drawing.Point(91, 2)
        Me.chkFindSiyoOff.Name = "chkFindSiyoOff"
        Me.chkFindSiyoOff.Size = New System.Drawing.Size(96, 17)
        Me.chkFindSiyoOff.TabIndex = 1
        Me.chkFindSiyoOff.Text = "使用しない"
        Me.chkFindSiyoOff.UseVisualStyleBackColor = True
        '
        'chkFindSiyoOn
        '
        Me.chkFindSiyoOn.AutoSize = True
        Me.chkFindSiyoOn.Location = New System.Drawing.Point(5, 2)
        Me.chkFindSiyoOn.Name = "chkFindSiyoOn"
        Me.chkFindSiyoOn.Size = New System.Drawing.Size(82, 17)
        Me.chkFindSiyoOn.TabIndex = 0
        Me.chkFindSiyoOn.Text = "使用する"
        Me.chkFindSiyoOn.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkFindZaikoHi)
        Me.Panel4.Controls.Add(Me.chkFindZaikoYou)
        Me.Panel4.Location = New System.Drawing.Point(78, 45)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(141, 19)
        Me.Panel4.TabIndex = 8
        '
        'chkFindZaikoHi
        '
        Me.chkFindZaikoHi.AutoSize = True
        Me.chkFindZaikoHi.Location = New System.Drawing.Point(71, 2)
        Me.chkFindZaikoHi.Name = "chkFindZaikoHi"
        Me.chkFindZaikoHi.Size = New System.Drawing.Size(54, 17)
        Me.chkFindZaikoHi.TabIndex = 1
        Me.chkFindZaikoHi.Text = "不要"
        Me.chkFindZaikoHi.UseVisualStyleBackColor = True
        '
        'chkFindZaikoYou
        '
        Me.chkFindZaikoYou.AutoSize = True
        Me.chkFindZaikoYou.Location = New System.Drawing.Point(5, 2)
        Me.chkFindZaikoYou.Name = "chkFindZaikoYou"
        Me.chkFindZaikoYou.Size = New System.Drawing.Size(54, 17)
        Me.chkFindZaikoYou.TabIndex = 0
        Me.chkFindZaikoYou.Text = "必要"
        Me.chkFindZaikoYou.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label56.Location = New System.Drawing.Point(235, 45)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(70, 19)
        Me.Label56.TabIndex = 77
        Me.Label56.Text = "使用区分"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(10, 45)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(70, 19)
        Me.Label68.TabIndex = 77
        Me.Label68.Text = "在庫管理"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFindHinBnrCd3
        '
        Me.txtFindHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindHinBnrCd3.Format = "Aa9#"
        Me.txtFindHinBnrCd3.HighlightText = True
        Me.txtFindHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindHinBnrCd3.Location = New System.Drawing.Point(365, 23)
        Me.txtFindHinBnrCd3.MaxLength = 4
        Me.txtFindHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindHinBnrCd3.Name = "txtFindHinBnrCd3"
        Me.txtFindHinBnrCd3.orgHinBnrCd1Text = Me.txtFindHinBnrCd1
        Me.txtFindHinBnrCd3.orgHinBnrCd2Text = Me.txtFindHinBnrCd2
        Me.txtFindHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtFindHinBnrCd3.orgInvalidCdClear = True
        Me.txtFindHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtFindHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtFindHinBnrCd3.orgLabelRm = Nothing
        Me.txtFindHinBnrCd3.orgNeedHinKouseihinFl = -1
        Me.txtFindHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtFindHinBnrCd3.orgNeedValidCheck = False
        Me.txtFindHinBnrCd3.orgNeedZaikoYou = False
        Me.txtFindHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtFindHinBnrCd3.Size = New System.Drawing.Size(53, 19)
        Me.txtFindHinBnrCd3.TabIndex = 2
        Me.txtFindHinBnrCd3.Text = "1234"
        '
        'txtFindHinBnrCd1
        '
        Me.txtFindHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindHinBnrCd1.Format = "Aa9#"
        Me.txtFindHinBnrCd1.HighlightText = True
        Me.txtFindHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindHinBnrCd1.Location = New System.Drawing.Point(92, 23)
        Me.txtFindHinBnrCd1.MaxLength = 4
        Me.txtFindHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindHinBnrCd1.Name = "txtFindHinBnrCd1"
        Me.txtFindHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtFindHinBnrCd1.orgHinBnrCd2Text = Me.txtFindHinBnrCd2
        Me.txtFindHinBnrCd1.orgHinBnrCd3Text = Me.txtFindHinBnrCd3
        Me.txtFindHinBnrCd1.orgInvalidCdClear = True
        Me.txtFindHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtFindHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtFindHinBnrCd1.orgLabelRm = Nothing
        Me.txtFindHinBnrCd1.orgNeedHinKouseihinFl = -1
        Me.txtFindHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtFindHinBnrCd1.orgNeedValidCheck = False
        Me.txtFindHinBnrCd1.orgNeedZaikoYou = False
        Me.txtFindHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtFindHinBnrCd1.Size = New System.Drawing.Size(53, 19)
        Me.txtFindHinBnrCd1.TabIndex = 0
        Me.txtFindHinBnrCd1.Text = "1234"
        '
        'txtFindHinBnrCd2
        '
        Me.txtFindHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFindHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFindHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtFindHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFindHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFindHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFindHinBnrCd2.Format = "Aa9#"
        Me.txtFindHinBnrCd2.HighlightText = True
        Me.txtFindHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFindHinBnrCd2.Location = New System.Drawing.Point(229, 23)
        Me.txtFindHinBnrCd2.MaxLength = 4
        Me.txtFindHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtFindHinBnrCd2.Name = "txtFindHinBnrCd2"
        Me.txtFindHinBnrCd2.orgHinBnrCd1Text = Me.txtFindHinBnrCd1
        Me.txtFindHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtFindHinBnrCd2.orgHinBnrCd3Text = Me.txtFindHinBnrCd3
        Me.txtFindHinBnrCd2.orgInvalidCdClear = True
        Me.txtFindHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtFindHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtFindHinBnrCd2.orgLabelRm = Nothing
        Me.txtFindHinBnrCd2.orgNeedHinKouseihinFl = -1
        Me.txtFindHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtFindHinBnrCd2.orgNeedValidCheck = False
        Me.txtFindHinBnrCd2.orgNeedZaikoYou = False
        Me.txtFindHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtFindHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtFindHinBnrCd2.Size = New System.Drawing.Size(53, 19)
        Me.txtFindHinBnrCd2.TabIndex = 1
        Me.txtFindHinBnrCd2.Text = "1234"
        '
        'lblItiranHinBnr3
        '
        Me.lblItiranHinBnr3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr3.Location = New System.Drawing.Point(283, 23)
        Me.lblItiranHinBnr3.Name = "lblItiranHinBnr3"
        Me.lblItiranHinBnr3.Size = New System.Drawing.Size(83, 19)
        Me.lblItiranHinBnr3.TabIndex = 75
        Me.lblItiranHinBnr3.Text = "分類１"
        Me.lblItiranHinBnr3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItiranHinBnr2
        '
        Me.lblItiranHinBnr2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr2.Location = New System.Drawing.Point(147, 23)
        Me.lblItiranHinBnr2.Name = "lblItiranHinBnr2"
        Me.lblItiranHinBnr2.Size = New System.Drawing.Size(83, 19)
        Me.lblItiranHinBnr2.TabIndex = 75
        Me.lblItiranHinBnr2.Text = "分類１"
        Me.lblItiranHinBnr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItiranHinBnr1
        '
        Me.lblItiranHinBnr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(10, 23)
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(83, 19)
        Me.lblItiranHinBnr1.TabIndex = 75
        Me.lblItiranHinBnr1.Text = "分類１２３"
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(88, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "事業所"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radSearchKm
        '
        Me.radSearchKm.AutoSize = True
        Me.radSearchKm.Location = New System.Drawing.Point(228, 33)
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchKm.TabIndex = 3
        Me.radSearchKm.TabStop = True
        Me.radSearchKm.Text = "カナ"
        Me.radSearchKm.UseVisualStyleBackColor = True
        '
        'txtJoken
        '
        Me.txtJoken.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtJoken.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJoken.DropDown.AllowDrop = False
        Me.txtJoken.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtJoken.Format = "Aa9"
        Me.txtJoken.HighlightText = True
        Me.txtJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJoken.Location = New System.Drawing.Point(297, 32)
        Me.txtJoken.MaxLength = 80
        Me.txtJoken.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Size = New System.Drawing.Size(136, 19)
        Me.txtJoken.TabIndex = 4
        Me.txtJoken.Text = "9999"
        '
        'radSearchNm
        '
        Me.radSearchNm.AutoSize = True
        Me.radSearchNm.Location = New System.Drawing.Point(164, 33)
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchNm.TabIndex = 2
        Me.radSearchNm.TabStop = True
        Me.radSearchNm.Text = "名称"
        Me.radSearchNm.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(439, 35)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        '
        'radSearchCd
        '
        Me.radSearchCd.AutoSize = True
        Me.radSearchCd.Location = New System.Drawing.Point(91, 33)
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Size = New System.Drawing.Size(67, 17)
        Me.radSearchCd.TabIndex = 1
        Me.radSearchCd.TabStop = True
        Me.radSearchCd.Text = "コード"
        Me.radSearchCd.UseVisualStyleBackColor = True
        '
        'cboItiranJigyou
        '
        Me.cboItiranJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranJigyou.DropDown.AllowResize = False
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranJigyou.ListHeaderPane.Visible = False
        Me.cboItiranJigyou.Location = New System.Drawing.Point(159, 11)
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboItiranJigyou.Size = New System.Drawing.Size(130, 19)
        Me.cboItiranJigyou.TabIndex = 0
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 531)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(940, 35)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(457, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(75, 8)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(122, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(35, 13)
        Me.Label41.TabIndex = 187
        Me.Label41.Text = "売上"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(237, 13)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 187
        Me.Label21.Text = "仕入"
        '
        'ProductMasterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 566)
        Me.Controls.Add(Me.pnlKobetu)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "ProductMasterForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlKobetu, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinKmk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoKmk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHinBnr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHinBnr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHinBnr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMultiLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu.ResumeLayout(False)
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.pnlKobetu7.ResumeLayout(False)
        Me.pnlKobetu7.PerformLayout()
        Me.pnlKobetu6.ResumeLayout(False)
        Me.pnlKobetu6.PerformLayout()
        CType(Me.txtHgenTnkNuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMessonTnkNuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHsirTnkKomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZaikoTnkNuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk4_KomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHuriTnkNuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk3_KomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk1_Nuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk2_KomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk2_Nuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk1_KomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk3_Nuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHuriTnkKomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk4_Nuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHgenTnkKomiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHsirTnkNukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk4_NukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReturnTankExcludedBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk3_NukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHgenTnkKomi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk2_NukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMessonTnkKomi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk1_NukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHuriTnkNukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHgenTnkNukiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHuriTnkKomi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk1_Komi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk2_Komi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk3_Komi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriTnk4_Komi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHsirTnkKomi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu5.ResumeLayout(False)
        Me.pnlKobetu5.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaiyoNensu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyutokuKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyutokuYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu4_Kamoku.ResumeLayout(False)
        Me.pnlKobetu4_Kamoku.PerformLayout()
        CType(Me.ExecDebitSubsidiary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaijinKariKmk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeptDebitSubsidiary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YayoiDebitSubsidiary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeptDebitAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.YayoiDebitAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu3.ResumeLayout(False)
        Me.pnlKobetu3.PerformLayout()
        CType(Me.txtHiriSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeadTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazeiUricd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazeiSircd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKakerituYouhi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTanaHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkaHou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu2.ResumeLayout(False)
        Me.pnlKobetu2.PerformLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGazoPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHinGazo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaniJur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHatuLotto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHanBnrFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu1.ResumeLayout(False)
        Me.pnlKobetu1.PerformLayout()
        CType(Me.Account, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinSyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTuisekiFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZaikoYouhi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        Me.grpJokenSyosai.ResumeLayout(False)
        Me.pnlFind_TuisekiFl.ResumeLayout(False)
        Me.pnlFind_TuisekiFl.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtFindHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
