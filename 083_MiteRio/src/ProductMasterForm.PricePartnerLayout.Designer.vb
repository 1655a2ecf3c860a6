Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        'txtHuriTnkNukiRent
        '
        Me.txtHuriTnkNukiRent.Location = New System.Drawing.Point(327, 64)
        Me.txtHuriTnkNukiRent.Name = "txtHuriTnkNukiRent"
        Me.txtHuriTnkNukiRent.orgDisableArrowKeys = False
        Me.txtHuriTnkNukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtHuriTnkNukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHuriTnkNukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHuriTnkNukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHuriTnkNukiRent.Spin.AllowSpin = False
        Me.txtHuriTnkNukiRent.Spin.SpinOnKeys = False
        Me.txtHuriTnkNukiRent.Spin.SpinOnWheel = False
        Me.txtHuriTnkNukiRent.Spin.Wrap = False
        Me.txtHuriTnkNukiRent.TabIndex = 51
        '
        'lblCaseNuki
        '
        Me.lblCaseNuki.AutoSize = True
        Me.lblCaseNuki.Location = New System.Drawing.Point(352, 26)
        Me.lblCaseNuki.Name = "lblCaseNuki"
        Me.lblCaseNuki.Size = New System.Drawing.Size(35, 13)
        Me.lblCaseNuki.TabIndex = 104
        Me.lblCaseNuki.Text = "税抜"
        '
        'txtHgenTnkNukiRent
        '
        Me.txtHgenTnkNukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHgenTnkNukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHgenTnkNukiRent.DropDown.AllowDrop = False
        Me.txtHgenTnkNukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHgenTnkNukiRent.HighlightText = True
        Me.txtHgenTnkNukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHgenTnkNukiRent.Location = New System.Drawing.Point(327, 41)
        Me.txtHgenTnkNukiRent.Name = "txtHgenTnkNukiRent"
        Me.txtHgenTnkNukiRent.orgDisableArrowKeys = False
        Me.txtHgenTnkNukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtHgenTnkNukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHgenTnkNukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHgenTnkNukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHgenTnkNukiRent.Spin.AllowSpin = False
        Me.txtHgenTnkNukiRent.Spin.SpinOnKeys = False
        Me.txtHgenTnkNukiRent.Spin.SpinOnWheel = False
        Me.txtHgenTnkNukiRent.Spin.Wrap = False
        Me.txtHgenTnkNukiRent.TabIndex = 50
        Me.txtHgenTnkNukiRent.Value = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(458, 26)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(35, 13)
        Me.Label53.TabIndex = 104
        Me.Label53.Text = "税込"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(549, 66)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(35, 13)
        Me.Label49.TabIndex = 104
        Me.Label49.Text = "税抜"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(549, 131)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(35, 13)
        Me.Label52.TabIndex = 104
        Me.Label52.Text = "税抜"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(9, 179)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(110, 19)
        Me.Label73.TabIndex = 149
        Me.Label73.Text = "標準仕入単価"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(250, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 105
        Me.Label11.Text = "税込"
        '
        'lblCaseKomi
        '
        Me.lblCaseKomi.AutoSize = True
        Me.lblCaseKomi.Location = New System.Drawing.Point(549, 86)
        Me.lblCaseKomi.Name = "lblCaseKomi"
        Me.lblCaseKomi.Size = New System.Drawing.Size(35, 13)
        Me.lblCaseKomi.TabIndex = 105
        Me.lblCaseKomi.Text = "税込"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label72.ForeColor = System.Drawing.Color.Black
        Me.Label72.Location = New System.Drawing.Point(9, 156)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(110, 19)
        Me.Label72.TabIndex = 149
        Me.Label72.Text = "売上単価４"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHuriTnkKomi
        '
        Me.txtHuriTnkKomi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHuriTnkKomi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHuriTnkKomi.DropDown.AllowDrop = False
        Me.txtHuriTnkKomi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHuriTnkKomi.HighlightText = True
        Me.txtHuriTnkKomi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHuriTnkKomi.Location = New System.Drawing.Point(221, 64)
        Me.txtHuriTnkKomi.Name = "txtHuriTnkKomi"
        Me.txtHuriTnkKomi.orgDisableArrowKeys = False
        Me.txtHuriTnkKomi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtHuriTnkKomi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHuriTnkKomi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHuriTnkKomi.Size = New System.Drawing.Size(100, 19)
        Me.txtHuriTnkKomi.Spin.AllowSpin = False
        Me.txtHuriTnkKomi.Spin.SpinOnKeys = False
        Me.txtHuriTnkKomi.Spin.SpinOnWheel = False
        Me.txtHuriTnkKomi.Spin.Wrap = False
        Me.txtHuriTnkKomi.TabIndex = 44
        '
        'txtUriTnk1_Komi
        '
        Me.txtUriTnk1_Komi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUriTnk1_Komi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk1_Komi.DropDown.AllowDrop = False
        Me.txtUriTnk1_Komi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk1_Komi.HighlightText = True
        Me.txtUriTnk1_Komi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk1_Komi.Location = New System.Drawing.Point(221, 87)
        Me.txtUriTnk1_Komi.Name = "txtUriTnk1_Komi"
        Me.txtUriTnk1_Komi.orgDisableArrowKeys = False
        Me.txtUriTnk1_Komi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtUriTnk1_Komi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk1_Komi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk1_Komi.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk1_Komi.Spin.AllowSpin = False
        Me.txtUriTnk1_Komi.Spin.SpinOnKeys = False
        Me.txtUriTnk1_Komi.Spin.SpinOnWheel = False
        Me.txtUriTnk1_Komi.Spin.Wrap = False
        Me.txtUriTnk1_Komi.TabIndex = 45
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(9, 133)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(110, 19)
        Me.Label71.TabIndex = 149
        Me.Label71.Text = "売上単価３"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUriTnk2_Komi
        '
        Me.txtUriTnk2_Komi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUriTnk2_Komi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk2_Komi.DropDown.AllowDrop = False
        Me.txtUriTnk2_Komi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk2_Komi.HighlightText = True
        Me.txtUriTnk2_Komi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk2_Komi.Location = New System.Drawing.Point(221, 110)
        Me.txtUriTnk2_Komi.Name = "txtUriTnk2_Komi"
        Me.txtUriTnk2_Komi.orgDisableArrowKeys = False
        Me.txtUriTnk2_Komi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtUriTnk2_Komi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk2_Komi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk2_Komi.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk2_Komi.Spin.AllowSpin = False
        Me.txtUriTnk2_Komi.Spin.SpinOnKeys = False
        Me.txtUriTnk2_Komi.Spin.SpinOnWheel = False
        Me.txtUriTnk2_Komi.Spin.Wrap = False
        Me.txtUriTnk2_Komi.TabIndex = 46
        '
        'txtUriTnk3_Komi
        '
        Me.txtUriTnk3_Komi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUriTnk3_Komi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk3_Komi.DropDown.AllowDrop = False
        Me.txtUriTnk3_Komi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk3_Komi.HighlightText = True
        Me.txtUriTnk3_Komi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk3_Komi.Location = New System.Drawing.Point(221, 133)
        Me.txtUriTnk3_Komi.Name = "txtUriTnk3_Komi"
        Me.txtUriTnk3_Komi.orgDisableArrowKeys = False
        Me.txtUriTnk3_Komi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtUriTnk3_Komi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk3_Komi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk3_Komi.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk3_Komi.Spin.AllowSpin = False
        Me.txtUriTnk3_Komi.Spin.SpinOnKeys = False
        Me.txtUriTnk3_Komi.Spin.SpinOnWheel = False
        Me.txtUriTnk3_Komi.Spin.Wrap = False
        Me.txtUriTnk3_Komi.TabIndex = 47
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(9, 110)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(110, 19)
        Me.Label70.TabIndex = 149
        Me.Label70.Text = "売上単価２"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUriTnk4_Komi
        '
        Me.txtUriTnk4_Komi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtUriTnk4_Komi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk4_Komi.DropDown.AllowDrop = False
        Me.txtUriTnk4_Komi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk4_Komi.HighlightText = True
        Me.txtUriTnk4_Komi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk4_Komi.Location = New System.Drawing.Point(221, 156)
        Me.txtUriTnk4_Komi.Name = "txtUriTnk4_Komi"
        Me.txtUriTnk4_Komi.orgDisableArrowKeys = False
        Me.txtUriTnk4_Komi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtUriTnk4_Komi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk4_Komi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk4_Komi.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk4_Komi.Spin.AllowSpin = False
        Me.txtUriTnk4_Komi.Spin.SpinOnKeys = False
        Me.txtUriTnk4_Komi.Spin.SpinOnWheel = False
        Me.txtUriTnk4_Komi.Spin.Wrap = False
        Me.txtUriTnk4_Komi.TabIndex = 48
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label69.ForeColor = System.Drawing.Color.Black
        Me.Label69.Location = New System.Drawing.Point(9, 87)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(110, 19)
        Me.Label69.TabIndex = 149
        Me.Label69.Text = "売上単価１"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHsirTnkKomi
        '
        Me.txtHsirTnkKomi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHsirTnkKomi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHsirTnkKomi.DropDown.AllowDrop = False
        Me.txtHsirTnkKomi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHsirTnkKomi.HighlightText = True
        Me.txtHsirTnkKomi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHsirTnkKomi.Location = New System.Drawing.Point(221, 179)
        Me.txtHsirTnkKomi.Name = "txtHsirTnkKomi"
        Me.txtHsirTnkKomi.orgDisableArrowKeys = False
        Me.txtHsirTnkKomi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtHsirTnkKomi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHsirTnkKomi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHsirTnkKomi.Size = New System.Drawing.Size(100, 19)
        Me.txtHsirTnkKomi.Spin.AllowSpin = False
        Me.txtHsirTnkKomi.Spin.SpinOnKeys = False
        Me.txtHsirTnkKomi.Spin.SpinOnWheel = False
        Me.txtHsirTnkKomi.Spin.Wrap = False
        Me.txtHsirTnkKomi.TabIndex = 49
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(9, 64)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(110, 19)
        Me.Label67.TabIndex = 147
        Me.Label67.Text = "標準売上単価"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetu5
        '
        Me.pnlKobetu5.Controls.Add(Me.Label20)
        Me.pnlKobetu5.Controls.Add(Me.Label34)
        Me.pnlKobetu5.Controls.Add(Me.lblTokskRm)
        Me.pnlKobetu5.Controls.Add(Me.txtTokskCd)
        Me.pnlKobetu5.Controls.Add(Me.Label47)
        Me.pnlKobetu5.Controls.Add(Me.lblSirskRm)
        Me.pnlKobetu5.Controls.Add(Me.txtTaiyoNensu)
        Me.pnlKobetu5.Controls.Add(Me.txtSirskCd)
        Me.pnlKobetu5.Controls.Add(Me.txtSyutokuKin)
        Me.pnlKobetu5.Controls.Add(Me.Label38)
        Me.pnlKobetu5.Controls.Add(Me.txtSyutokuYmd)
        Me.pnlKobetu5.Controls.Add(Me.Label42)
        Me.pnlKobetu5.Controls.Add(Me.Label46)
        Me.pnlKobetu5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu5.Location = New System.Drawing.Point(0, 567)
        Me.pnlKobetu5.Name = "pnlKobetu5"
        Me.pnlKobetu5.Size = New System.Drawing.Size(823, 96)
        Me.pnlKobetu5.TabIndex = 189
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(9, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 19)
        Me.Label20.TabIndex = 124
        Me.Label20.Text = "得意先"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(9, 30)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 19)
        Me.Label34.TabIndex = 125
        Me.Label34.Text = "仕入先"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(257, 11)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 126
        Me.lblTokskRm.Text = "得意先略名６７８９０"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(120, 8)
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
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(129, 19)
        Me.txtTokskCd.TabIndex = 31
        Me.txtTokskCd.Text = "1234567"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(798, 67)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 13)
        Me.Label47.TabIndex = 182
        Me.Label47.Text = "年"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(257, 33)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskRm.TabIndex = 127
        Me.lblSirskRm.Text = "仕入先略名"
        '
        'txtTaiyoNensu
        '
        Me.txtTaiyoNensu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTaiyoNensu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTaiyoNensu.DropDown.AllowDrop = False
        Me.txtTaiyoNensu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTaiyoNensu.HighlightText = True
        Me.txtTaiyoNensu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTaiyoNensu.Location = New System.Drawing.Point(743, 64)
        Me.txtTaiyoNensu.Name = "txtTaiyoNensu"
        Me.txtTaiyoNensu.orgDisableArrowKeys = False
        Me.txtTaiyoNensu.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtTaiyoNensu.orgMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtTaiyoNensu.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTaiyoNensu.Size = New System.Drawing.Size(52, 19)
        Me.txtTaiyoNensu.Spin.AllowSpin = False
        Me.txtTaiyoNensu.Spin.SpinOnKeys = False
        Me.txtTaiyoNensu.Spin.SpinOnWheel = False
        Me.txtTaiyoNensu.Spin.Wrap = False
        Me.txtTaiyoNensu.TabIndex = 35
        Me.txtTaiyoNensu.Value = New Decimal(New Integer() {1200, 0, 0, 0})
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(120, 30)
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
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(129, 19)
        Me.txtSirskCd.TabIndex = 32
        Me.txtSirskCd.Text = "1234567"
        '
        'txtSyutokuKin
        '
        Me.txtSyutokuKin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSyutokuKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSyutokuKin.DropDown.AllowDrop = False
        Me.txtSyutokuKin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSyutokuKin.HighlightText = True
        Me.txtSyutokuKin.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyutokuKin.Location = New System.Drawing.Point(524, 64)
        Me.txtSyutokuKin.Name = "txtSyutokuKin"
        Me.txtSyutokuKin.orgDisableArrowKeys = False
        Me.txtSyutokuKin.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtSyutokuKin.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtSyutokuKin.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSyutokuKin.Size = New System.Drawing.Size(100, 19)
        Me.txtSyutokuKin.Spin.AllowSpin = False
        Me.txtSyutokuKin.Spin.SpinOnKeys = False
        Me.txtSyutokuKin.Spin.SpinOnWheel = False
        Me.txtSyutokuKin.Spin.Wrap = False
        Me.txtSyutokuKin.TabIndex = 34
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(11, 64)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 19)
        Me.Label38.TabIndex = 178
        Me.Label38.Text = "取得日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSyutokuYmd
        '
        Me.txtSyutokuYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSyutokuYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSyutokuYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSyutokuYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSyutokuYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyutokuYmd.Location = New System.Drawing.Point(120, 64)
        Me.txtSyutokuYmd.Name = "txtSyutokuYmd"
        Me.txtSyutokuYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtSyutokuYmd.orgMaxValue = "9999/12/31"
        Me.txtSyutokuYmd.orgMinValue = "0001/01/01"
        Me.txtSyutokuYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtSyutokuYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys)}, New Object() {Me.txtSyutokuYmd, Me.txtSyutokuYmd, Me.txtSyutokuYmd}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtSyutokuYmd.Size = New System.Drawing.Size(102, 19)
        Me.txtSyutokuYmd.TabIndex = 33
        Me.txtSyutokuYmd.Value = New Date(2010, 11, 12, 13, 25, 17, 0)
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(415, 64)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(110, 19)
        Me.Label42.TabIndex = 178
        Me.Label42.Text = "取得価格"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(633, 64)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(110, 19)
        Me.Label46.TabIndex = 178
        Me.Label46.Text = "耐用年数"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetu4_Kamoku
        '
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.ExecDebitSubsidiary)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.txtDaijinKariKmk)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.DeptDebitSubsidiary)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.YayoiDebitSubsidiary)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.DeptDebitAccount)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.YayoiDebitAccount)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.chkKariHjoFl)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.Label55)
        Me.pnlKobetu4_Kamoku.Controls.Add(Me.Label31)
        Me.pnlKobetu4_Kamoku.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu4_Kamoku.Location = New System.Drawing.Point(0, 528)
        Me.pnlKobetu4_Kamoku.Name = "pnlKobetu4_Kamoku"
        Me.pnlKobetu4_Kamoku.Size = New System.Drawing.Size(823, 39)
        Me.pnlKobetu4_Kamoku.TabIndex = 188
        '
        'ExecDebitSubsidiary
        '
        Me.ExecDebitSubsidiary.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.ExecDebitSubsidiary.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.ExecDebitSubsidiary.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.ExecDebitSubsidiary.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ExecDebitSubsidiary.DropDown.AllowDrop = False
        Me.ExecDebitSubsidiary.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.ExecDebitSubsidiary.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ExecDebitSubsidiary.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExecDebitSubsidiary.HighlightText = True
        Me.ExecDebitSubsidiary.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ExecDebitSubsidiary.Location = New System.Drawing.Point(625, 9)
        Me.ExecDebitSubsidiary.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.ExecDebitSubsidiary.Name = "ExecDebitSubsidiary"
        Me.ExecDebitSubsidiary.Size = New System.Drawing.Size(57, 19)
        Me.ExecDebitSubsidiary.TabIndex = 126
        Me.ExecDebitSubsidiary.Text = "1234"
        '
        'txtDaijinKariKmk
        '
        Me.txtDaijinKariKmk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtDaijinKariKmk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtDaijinKariKmk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDaijinKariKmk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDaijinKariKmk.DropDown.AllowDrop = False
        Me.txtDaijinKariKmk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDaijinKariKmk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDaijinKariKmk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDaijinKariKmk.HighlightText = True
        Me.txtDaijinKariKmk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDaijinKariKmk.Location = New System.Drawing.Point(120, 12)
        Me.txtDaijinKariKmk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDaijinKariKmk.Name = "txtDaijinKariKmk"
        Me.txtDaijinKariKmk.Size = New System.Drawing.Size(57, 19)
        Me.txtDaijinKariKmk.TabIndex = 125
        Me.txtDaijinKariKmk.Text = "1234"
        '
        'DeptDebitSubsidiary
        '
        Me.DeptDebitSubsidiary.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.DeptDebitSubsidiary.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.DeptDebitSubsidiary.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.DeptDebitSubsidiary.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.DeptDebitSubsidiary.DropDown.AllowDrop = False
        Me.DeptDebitSubsidiary.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DeptDebitSubsidiary.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.DeptDebitSubsidiary.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeptDebitSubsidiary.HighlightText = True
        Me.DeptDebitSubsidiary.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DeptDebitSubsidiary.Location = New System.Drawing.Point(613, 8)
        Me.DeptDebitSubsidiary.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DeptDebitSubsidiary.Name = "DeptDebitSubsidiary"
        Me.DeptDebitSubsidiary.Size = New System.Drawing.Size(57, 19)
        Me.DeptDebitSubsidiary.TabIndex = 4
        Me.DeptDebitSubsidiary.Text = "1234"
        '
        'YayoiDebitSubsidiary
        '
        Me.YayoiDebitSubsidiary.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.YayoiDebitSubsidiary.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.YayoiDebitSubsidiary.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.YayoiDebitSubsidiary.DropDown.AllowDrop = False
        Me.YayoiDebitSubsidiary.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.YayoiDebitSubsidiary.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.YayoiDebitSubsidiary.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.YayoiDebitSubsidiary.HighlightText = True
        Me.YayoiDebitSubsidiary.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.YayoiDebitSubsidiary.Location = New System.Drawing.Point(613, 12)
        Me.YayoiDebitSubsidiary.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.YayoiDebitSubsidiary.Name = "YayoiDebitSubsidiary"
        Me.YayoiDebitSubsidiary.Size = New System.Drawing.Size(199, 19)
        Me.YayoiDebitSubsidiary.TabIndex = 5
        Me.YayoiDebitSubsidiary.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'DeptDebitAccount
        '
        Me.DeptDebitAccount.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.DeptDebitAccount.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.DeptDebitAccount.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.DeptDebitAccount.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.DeptDebitAccount.DropDown.AllowDrop = False
        Me.DeptDebitAccount.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.DeptDebitAccount.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.DeptDebitAccount.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeptDebitAccount.HighlightText = True
        Me.DeptDebitAccount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DeptDebitAccount.Location = New System.Drawing.Point(120, 8)
        Me.DeptDebitAccount.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.DeptDebitAccount.Name = "DeptDebitAccount"
        Me.DeptDebitAccount.Size = New System.Drawing.Size(57, 19)
        Me.DeptDebitAccount.TabIndex = 1
        Me.DeptDebitAccount.Text = "1234"
        '
        'YayoiDebitAccount
        '
        Me.YayoiDebitAccount.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.YayoiDebitAccount.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.YayoiDebitAccount.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.YayoiDebitAccount.DropDown.AllowDrop = False
        Me.YayoiDebitAccount.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.YayoiDebitAccount.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.YayoiDebitAccount.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.YayoiDebitAccount.HighlightText = True
        Me.YayoiDebitAccount.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.YayoiDebitAccount.Location = New System.Drawing.Point(120, 15)
        Me.YayoiDebitAccount.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.YayoiDebitAccount.Name = "YayoiDebitAccount"
        Me.YayoiDebitAccount.Size = New System.Drawing.Size(199, 19)
        Me.YayoiDebitAccount.TabIndex = 2
        Me.YayoiDebitAccount.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫ"
        '
        'chkKariHjoFl
        '
        Me.chkKariHjoFl.AutoSize = True
        Me.chkKariHjoFl.Location = New System.Drawing.Point(528, 10)
        Me.chkKariHjoFl.Name = "chkKariHjoFl"
        Me.chkKariHjoFl.Size = New System.Drawing.Size(82, 17)
        Me.chkKariHjoFl.TabIndex = 3
        Me.chkKariHjoFl.Text = "使用する"
        Me.chkKariHjoFl.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(415, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(110, 19)
        Me.Label55.TabIndex = 124
        Me.Label55.Text = "補助科目"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(9, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 19)
        Me.Label31.TabIndex = 124
        Me.Label31.Text = "借方科目"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetu3
        '
        Me.pnlKobetu3.Controls.Add(Me.Label21)
        Me.pnlKobetu3.Controls.Add(Me.Label41)
        Me.pnlKobetu3.Controls.Add(Me.ExpenseFlagCheck)
        Me.pnlKobetu3.Controls.Add(Me.Label12)
        Me.pnlKobetu3.Controls.Add(Me.lblSyokeihiTitle)
        Me.pnlKobetu3.Controls.Add(Me.Label6)
        Me.pnlKobetu3.Controls.Add(Me.Label7)
        Me.pnlKobetu3.Controls.Add(Me.txtHiriSur)
        Me.pnlKobetu3.Controls.Add(Me.txtLeadTime)
        Me.pnlKobetu3.Controls.Add(Me.cboKazeiUricd)
        Me.pnlKobetu3.Controls.Add(Me.cboKazeiSircd)
        Me.pnlKobetu3.Controls.Add(Me.cboKngHsuFl)
        Me.pnlKobetu3.Controls.Add(Me.Label10)
        Me.pnlKobetu3.Controls.Add(Me.cboKakerituYouhi)
        Me.pnlKobetu3.Controls.Add(Me.Label23)
        Me.pnlKobetu3.Controls.Add(Me.cboTanaHou)
        Me.pnlKobetu3.Controls.Add(Me.Label33)
        Me.pnlKobetu3.Controls.Add(Me.cboGenkaHou)
        Me.pnlKobetu3.Controls.Add(Me.Label48)
        Me.pnlKobetu3.Controls.Add(Me.Label15)
        Me.pnlKobetu3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu3.Location = New System.Drawing.Point(0, 401)
        Me.pnlKobetu3.Name = "pnlKobetu3"
        Me.pnlKobetu3.Size = New System.Drawing.Size(823, 127)
        Me.pnlKobetu3.TabIndex = 187
        '
        'ExpenseFlagCheck
        '
        Me.ExpenseFlagCheck.AutoSize = True
        Me.ExpenseFlagCheck.Location = New System.Drawing.Point(122, 109)
        Me.ExpenseFlagCheck.Name = "ExpenseFlagCheck"
        Me.ExpenseFlagCheck.Size = New System.Drawing.Size(68, 17)
        Me.ExpenseFlagCheck.TabIndex = 9
        Me.ExpenseFlagCheck.Text = "諸経費"
        Me.ExpenseFlagCheck.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(9, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 19)
        Me.Label12.TabIndex = 87
        Me.Label12.Text = "金額端数区分"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyokeihiTitle
        '
        Me.lblSyokeihiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyokeihiTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSyokeihiTitle.Location = New System.Drawing.Point(9, 107)
        Me.lblSyokeihiTitle.Name = "lblSyokeihiTitle"
        Me.lblSyokeihiTitle.Size = New System.Drawing.Size(110, 19)
        Me.lblSyokeihiTitle.TabIndex = 186
        Me.lblSyokeihiTitle.Text = "諸経費区分"
        Me.lblSyokeihiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(633, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 19)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "ﾘｰﾄﾞﾀｲﾑ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(415, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 19)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "標準入数"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHiriSur
        '
        Me.txtHiriSur.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHiriSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHiriSur.DropDown.AllowDrop = False
        Me.txtHiriSur.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHiriSur.HighlightText = True
        Me.txtHiriSur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHiriSur.Location = New System.Drawing.Point(525, 57)
        Me.txtHiriSur.Name = "txtHiriSur"
        Me.txtHiriSur.orgDisableArrowKeys = False
        Me.txtHiriSur.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtHiriSur.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHiriSur.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHiriSur.Size = New System.Drawing.Size(76, 19)
        Me.txtHiriSur.Spin.AllowSpin = False
        Me.txtHiriSur.Spin.SpinOnKeys = False
        Me.txtHiriSur.Spin.SpinOnWheel = False
        Me.txtHiriSur.Spin.Wrap = False
        Me.txtHiriSur.TabIndex = 5
        '
        'txtLeadTime
        '
        Me.txtLeadTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtLeadTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtLeadTime.DropDown.AllowDrop = False
        Me.txtLeadTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLeadTime.HighlightText = True
        Me.txtLeadTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLeadTime.Location = New System.Drawing.Point(744, 56)
        Me.txtLeadTime.Name = "txtLeadTime"
        Me.txtLeadTime.orgDisableArrowKeys = False
        Me.txtLeadTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueAppliedToTarget
        Me.txtLeadTime.orgMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtLeadTime.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtLeadTime.Size = New System.Drawing.Size(52, 19)
        Me.txtLeadTime.Spin.AllowSpin = False
        Me.txtLeadTime.Spin.SpinOnKeys = False
        Me.txtLeadTime.Spin.SpinOnWheel = False
        Me.txtLeadTime.Spin.Wrap = False
        Me.txtLeadTime.TabIndex = 6
        Me.txtLeadTime.Value = New Decimal(New Integer() {1200, 0, 0, 0})
        '
        'cboKazeiUricd
        '
        Me.cboKazeiUricd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKazeiUricd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazeiUricd.DropDown.AllowResize = False
        Me.cboKazeiUricd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiUricd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKazeiUricd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiUricd.ListHeaderPane.Visible = False
        Me.cboKazeiUricd.Location = New System.Drawing.Point(162, 10)
        Me.cboKazeiUricd.Name = "cboKazeiUricd"
        Me.cboKazeiUricd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiUricd.Size = New System.Drawing.Size(62, 19)
        Me.cboKazeiUricd.TabIndex = 0
        '
        'cboKazeiSircd
        '
        Me.cboKazeiSircd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKazeiSircd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazeiSircd.DropDown.AllowResize = False
        Me.cboKazeiSircd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazeiSircd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKazeiSircd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKazeiSircd.ListHeaderPane.Visible = False
        Me.cboKazeiSircd.Location = New System.Drawing.Point(277, 10)
        Me.cboKazeiSircd.Name = "cboKazeiSircd"
        Me.cboKazeiSircd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazeiSircd.Size = New System.Drawing.Size(63, 19)
        Me.cboKazeiSircd.TabIndex = 1
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKngHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKngHsuFl.DropDown.AllowResize = False
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKngHsuFl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        Me.cboKngHsuFl.Location = New System.Drawing.Point(120, 32)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(149, 19)
        Me.cboKngHsuFl.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(415, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 19)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "掛率使用要否"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKakerituYouhi
        '
        Me.cboKakerituYouhi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboKakerituYouhi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKakerituYouhi.DropDown.AllowResize = False
        Me.cboKakerituYouhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKakerituYouhi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKakerituYouhi.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKakerituYouhi.ListHeaderPane.Visible = False
        Me.cboKakerituYouhi.Location = New System.Drawing.Point(525, 33)
        Me.cboKakerituYouhi.Name = "cboKakerituYouhi"
        Me.cboKakerituYouhi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKakerituYouhi.Size = New System.Drawing.Size(76, 19)
        Me.cboKakerituYouhi.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(9, 76)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 19)
        Me.Label23.TabIndex = 109
        Me.Label23.Text = "棚卸評価法"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTanaHou
        '
        Me.cboTanaHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboTanaHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTanaHou.DropDown.AllowResize = False
        Me.cboTanaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanaHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTanaHou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTanaHou.ListHeaderPane.Visible = False
        Me.cboTanaHou.Location = New System.Drawing.Point(120, 76)
        Me.cboTanaHou.Name = "cboTanaHou"
        Me.cboTanaHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTanaHou.Size = New System.Drawing.Size(149, 19)
        Me.cboTanaHou.TabIndex = 7
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(9, 54)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 19)
        Me.Label33.TabIndex = 111
        Me.Label33.Text = "販売原価計算法"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboGenkaHou
        '
        Me.cboGenkaHou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboGenkaHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkaHou.DropDown.AllowResize = False
        Me.cboGenkaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkaHou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboGenkaHou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboGenkaHou.ListHeaderPane.Visible = False
        Me.cboGenkaHou.Location = New System.Drawing.Point(120, 54)
        Me.cboGenkaHou.Name = "cboGenkaHou"
        Me.cboGenkaHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkaHou.Size = New System.Drawing.Size(149, 19)
        Me.cboGenkaHou.TabIndex = 4
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(798, 59)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(21, 13)
        Me.Label48.TabIndex = 132
        Me.Label48.Text = "日"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(9, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 19)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = "課税区分"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKobetu2
        '
        Me.pnlKobetu2.Controls.Add(Me.txtBikou3)
    End Sub
End Class
