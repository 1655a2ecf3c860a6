Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'spdMaster
        '
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 356)
        Me.spdMaster.TabIndex = 8
        Me.spdMaster.SetViewportLeftColumn(0, 0, 5)
        Me.spdMaster.SetActiveViewport(0, 0, -1)
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 502
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 48.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.FrozenColumnCount = 5
        Me.spdMaster_Sheet1.Protect = True
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(181, 13)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 66
        Me.lblHinBnrNm1.Text = "商品分類名あいうえお"
        '
        'pnlKobetu
        '
        Me.pnlKobetu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetu.Controls.Add(Me.Panel2)
        Me.pnlKobetu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKobetu.Location = New System.Drawing.Point(49, 57)
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Size = New System.Drawing.Size(874, 426)
        Me.pnlKobetu.TabIndex = 0
        '
        'pnlKobetuBody
        '
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu7)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu6)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu5)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu4_Kamoku)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu3)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu2)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu1)
        Me.pnlKobetuBody.Location = New System.Drawing.Point(5, 41)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.Size = New System.Drawing.Size(840, 380)
        Me.pnlKobetuBody.TabIndex = 1
        '
        'pnlKobetu7
        '
        Me.pnlKobetu7.Controls.Add(Me.Label18)
        Me.pnlKobetu7.Controls.Add(Me.lblInpman)
        Me.pnlKobetu7.Controls.Add(Me.MaintenanceDateLabel)
        Me.pnlKobetu7.Controls.Add(Me.Label24)
        Me.pnlKobetu7.Controls.Add(Me.lblCnter)
        Me.pnlKobetu7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu7.Location = New System.Drawing.Point(0, 881)
        Me.pnlKobetu7.Name = "pnlKobetu7"
        Me.pnlKobetu7.Size = New System.Drawing.Size(823, 50)
        Me.pnlKobetu7.TabIndex = 191
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(24, 25)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "登録担当者"
        '
        'lblInpman
        '
        Me.lblInpman.AutoSize = True
        Me.lblInpman.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpman.Location = New System.Drawing.Point(108, 25)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(77, 13)
        Me.lblInpman.TabIndex = 16
        Me.lblInpman.Text = "登録担当者"
        '
        'MaintenanceDateLabel
        '
        Me.MaintenanceDateLabel.AutoSize = True
        Me.MaintenanceDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintenanceDateLabel.Location = New System.Drawing.Point(292, 25)
        Me.MaintenanceDateLabel.Name = "MaintenanceDateLabel"
        Me.MaintenanceDateLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintenanceDateLabel.TabIndex = 54
        Me.MaintenanceDateLabel.Text = "更新日時"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(209, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "更新日時"
        '
        'lblCnter
        '
        Me.lblCnter.AutoSize = True
        Me.lblCnter.Location = New System.Drawing.Point(221, 6)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(105, 13)
        Me.lblCnter.TabIndex = 133
        Me.lblCnter.Text = "更新回数非表示"
        Me.lblCnter.Visible = False
        '
        'pnlKobetu6
        '
        Me.pnlKobetu6.Controls.Add(Me.Label54)
        Me.pnlKobetu6.Controls.Add(Me.lblRentalTanka)
        Me.pnlKobetu6.Controls.Add(Me.Label50)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtMessonTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHsirTnkKomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtZaikoTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_KomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_KomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_KomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_KomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkKomiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_Nuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenTnkKomiRent)
        Me.pnlKobetu6.Controls.Add(Me.Label45)
        Me.pnlKobetu6.Controls.Add(Me.txtHsirTnkNukiRent)
        Me.pnlKobetu6.Controls.Add(Me.Label51)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_NukiRent)
        Me.pnlKobetu6.Controls.Add(Me.ReturnTankExcludedBox)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_NukiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_NukiRent)
        Me.pnlKobetu6.Controls.Add(Me.txtMessonTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_NukiRent)
        Me.pnlKobetu6.Controls.Add(Me.Label8)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkNukiRent)
        Me.pnlKobetu6.Controls.Add(Me.lblCaseNuki)
        Me.pnlKobetu6.Controls.Add(Me.txtHgenTnkNukiRent)
        Me.pnlKobetu6.Controls.Add(Me.Label53)
        Me.pnlKobetu6.Controls.Add(Me.Label49)
        Me.pnlKobetu6.Controls.Add(Me.Label52)
        Me.pnlKobetu6.Controls.Add(Me.Label73)
        Me.pnlKobetu6.Controls.Add(Me.Label11)
        Me.pnlKobetu6.Controls.Add(Me.lblCaseKomi)
        Me.pnlKobetu6.Controls.Add(Me.Label72)
        Me.pnlKobetu6.Controls.Add(Me.txtHuriTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk1_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label71)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk2_Komi)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk3_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label70)
        Me.pnlKobetu6.Controls.Add(Me.txtUriTnk4_Komi)
        Me.pnlKobetu6.Controls.Add(Me.Label69)
        Me.pnlKobetu6.Controls.Add(Me.txtHsirTnkKomi)
        Me.pnlKobetu6.Controls.Add(Me.Label67)
        Me.pnlKobetu6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKobetu6.Location = New System.Drawing.Point(0, 663)
        Me.pnlKobetu6.Name = "pnlKobetu6"
        Me.pnlKobetu6.Size = New System.Drawing.Size(823, 218)
        Me.pnlKobetu6.TabIndex = 190
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(9, 41)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(110, 19)
        Me.Label54.TabIndex = 147
        Me.Label54.Text = "標準原価単価"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRentalTanka
        '
        Me.lblRentalTanka.BackColor = System.Drawing.Color.OliveDrab
        Me.lblRentalTanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRentalTanka.ForeColor = System.Drawing.Color.White
        Me.lblRentalTanka.Location = New System.Drawing.Point(327, 4)
        Me.lblRentalTanka.Name = "lblRentalTanka"
        Me.lblRentalTanka.Size = New System.Drawing.Size(201, 18)
        Me.lblRentalTanka.TabIndex = 122
        Me.lblRentalTanka.Text = "ﾚﾝﾀﾙ単価"
        Me.lblRentalTanka.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.OliveDrab
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label50.ForeColor = System.Drawing.Color.White
        Me.Label50.Location = New System.Drawing.Point(120, 4)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(201, 18)
        Me.Label50.TabIndex = 122
        Me.Label50.Text = "販売単価"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtHgenTnkNuki
        '
        Me.txtHgenTnkNuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHgenTnkNuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHgenTnkNuki.DropDown.AllowDrop = False
        Me.txtHgenTnkNuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHgenTnkNuki.HighlightText = True
        Me.txtHgenTnkNuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHgenTnkNuki.Location = New System.Drawing.Point(120, 41)
        Me.txtHgenTnkNuki.Name = "txtHgenTnkNuki"
        Me.txtHgenTnkNuki.orgDisableArrowKeys = False
        Me.txtHgenTnkNuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHgenTnkNuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHgenTnkNuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHgenTnkNuki.Size = New System.Drawing.Size(100, 19)
        Me.txtHgenTnkNuki.Spin.AllowSpin = False
        Me.txtHgenTnkNuki.Spin.SpinOnKeys = False
        Me.txtHgenTnkNuki.Spin.SpinOnWheel = False
        Me.txtHgenTnkNuki.Spin.Wrap = False
        Me.txtHgenTnkNuki.TabIndex = 36
        Me.txtHgenTnkNuki.Value = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        '
        'txtMessonTnkNuki
        '
        Me.txtMessonTnkNuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMessonTnkNuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMessonTnkNuki.DropDown.AllowDrop = False
        Me.txtMessonTnkNuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMessonTnkNuki.HighlightText = True
        Me.txtMessonTnkNuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMessonTnkNuki.Location = New System.Drawing.Point(586, 63)
        Me.txtMessonTnkNuki.Name = "txtMessonTnkNuki"
        Me.txtMessonTnkNuki.orgDisableArrowKeys = False
        Me.txtMessonTnkNuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtMessonTnkNuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtMessonTnkNuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMessonTnkNuki.Size = New System.Drawing.Size(100, 19)
        Me.txtMessonTnkNuki.Spin.AllowSpin = False
        Me.txtMessonTnkNuki.Spin.SpinOnKeys = False
        Me.txtMessonTnkNuki.Spin.SpinOnWheel = False
        Me.txtMessonTnkNuki.Spin.Wrap = False
        Me.txtMessonTnkNuki.TabIndex = 64
        Me.txtMessonTnkNuki.Value = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        '
        'txtHsirTnkKomiRent
        '
        Me.txtHsirTnkKomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHsirTnkKomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHsirTnkKomiRent.DropDown.AllowDrop = False
        Me.txtHsirTnkKomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHsirTnkKomiRent.HighlightText = True
        Me.txtHsirTnkKomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHsirTnkKomiRent.Location = New System.Drawing.Point(428, 179)
        Me.txtHsirTnkKomiRent.Name = "txtHsirTnkKomiRent"
        Me.txtHsirTnkKomiRent.orgDisableArrowKeys = False
        Me.txtHsirTnkKomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHsirTnkKomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHsirTnkKomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHsirTnkKomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHsirTnkKomiRent.Spin.AllowSpin = False
        Me.txtHsirTnkKomiRent.Spin.SpinOnKeys = False
        Me.txtHsirTnkKomiRent.Spin.SpinOnWheel = False
        Me.txtHsirTnkKomiRent.Spin.Wrap = False
        Me.txtHsirTnkKomiRent.TabIndex = 63
        '
        'txtZaikoTnkNuki
        '
        Me.txtZaikoTnkNuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtZaikoTnkNuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZaikoTnkNuki.DropDown.AllowDrop = False
        Me.txtZaikoTnkNuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtZaikoTnkNuki.HighlightText = True
        Me.txtZaikoTnkNuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZaikoTnkNuki.Location = New System.Drawing.Point(586, 128)
        Me.txtZaikoTnkNuki.Name = "txtZaikoTnkNuki"
        Me.txtZaikoTnkNuki.orgDisableArrowKeys = False
        Me.txtZaikoTnkNuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtZaikoTnkNuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtZaikoTnkNuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtZaikoTnkNuki.Size = New System.Drawing.Size(100, 19)
        Me.txtZaikoTnkNuki.Spin.AllowSpin = False
        Me.txtZaikoTnkNuki.Spin.SpinOnKeys = False
        Me.txtZaikoTnkNuki.Spin.SpinOnWheel = False
        Me.txtZaikoTnkNuki.Spin.Wrap = False
        Me.txtZaikoTnkNuki.TabIndex = 66
        Me.txtZaikoTnkNuki.Value = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        '
        'txtUriTnk4_KomiRent
        '
        Me.txtUriTnk4_KomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk4_KomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk4_KomiRent.DropDown.AllowDrop = False
        Me.txtUriTnk4_KomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk4_KomiRent.HighlightText = True
        Me.txtUriTnk4_KomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk4_KomiRent.Location = New System.Drawing.Point(428, 156)
        Me.txtUriTnk4_KomiRent.Name = "txtUriTnk4_KomiRent"
        Me.txtUriTnk4_KomiRent.orgDisableArrowKeys = False
        Me.txtUriTnk4_KomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk4_KomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk4_KomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk4_KomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk4_KomiRent.Spin.AllowSpin = False
        Me.txtUriTnk4_KomiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk4_KomiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk4_KomiRent.Spin.Wrap = False
        Me.txtUriTnk4_KomiRent.TabIndex = 62
        '
        'txtHuriTnkNuki
        '
        Me.txtHuriTnkNuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHuriTnkNuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHuriTnkNuki.DropDown.AllowDrop = False
        Me.txtHuriTnkNuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHuriTnkNuki.HighlightText = True
        Me.txtHuriTnkNuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHuriTnkNuki.Location = New System.Drawing.Point(120, 64)
        Me.txtHuriTnkNuki.Name = "txtHuriTnkNuki"
        Me.txtHuriTnkNuki.orgDisableArrowKeys = False
        Me.txtHuriTnkNuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHuriTnkNuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHuriTnkNuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHuriTnkNuki.Size = New System.Drawing.Size(100, 19)
        Me.txtHuriTnkNuki.Spin.AllowSpin = False
        Me.txtHuriTnkNuki.Spin.SpinOnKeys = False
        Me.txtHuriTnkNuki.Spin.SpinOnWheel = False
        Me.txtHuriTnkNuki.Spin.Wrap = False
        Me.txtHuriTnkNuki.TabIndex = 37
        '
        'txtUriTnk3_KomiRent
        '
        Me.txtUriTnk3_KomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk3_KomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk3_KomiRent.DropDown.AllowDrop = False
        Me.txtUriTnk3_KomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk3_KomiRent.HighlightText = True
        Me.txtUriTnk3_KomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk3_KomiRent.Location = New System.Drawing.Point(428, 133)
        Me.txtUriTnk3_KomiRent.Name = "txtUriTnk3_KomiRent"
        Me.txtUriTnk3_KomiRent.orgDisableArrowKeys = False
        Me.txtUriTnk3_KomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk3_KomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk3_KomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk3_KomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk3_KomiRent.Spin.AllowSpin = False
        Me.txtUriTnk3_KomiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk3_KomiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk3_KomiRent.Spin.Wrap = False
        Me.txtUriTnk3_KomiRent.TabIndex = 61
        '
        'txtUriTnk1_Nuki
        '
        Me.txtUriTnk1_Nuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk1_Nuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk1_Nuki.DropDown.AllowDrop = False
        Me.txtUriTnk1_Nuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk1_Nuki.HighlightText = True
        Me.txtUriTnk1_Nuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk1_Nuki.Location = New System.Drawing.Point(120, 87)
        Me.txtUriTnk1_Nuki.Name = "txtUriTnk1_Nuki"
        Me.txtUriTnk1_Nuki.orgDisableArrowKeys = False
        Me.txtUriTnk1_Nuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk1_Nuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk1_Nuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk1_Nuki.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk1_Nuki.Spin.AllowSpin = False
        Me.txtUriTnk1_Nuki.Spin.SpinOnKeys = False
        Me.txtUriTnk1_Nuki.Spin.SpinOnWheel = False
        Me.txtUriTnk1_Nuki.Spin.Wrap = False
        Me.txtUriTnk1_Nuki.TabIndex = 38
        '
        'txtUriTnk2_KomiRent
        '
        Me.txtUriTnk2_KomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk2_KomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk2_KomiRent.DropDown.AllowDrop = False
        Me.txtUriTnk2_KomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk2_KomiRent.HighlightText = True
        Me.txtUriTnk2_KomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk2_KomiRent.Location = New System.Drawing.Point(428, 110)
        Me.txtUriTnk2_KomiRent.Name = "txtUriTnk2_KomiRent"
        Me.txtUriTnk2_KomiRent.orgDisableArrowKeys = False
        Me.txtUriTnk2_KomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk2_KomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk2_KomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk2_KomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk2_KomiRent.Spin.AllowSpin = False
        Me.txtUriTnk2_KomiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk2_KomiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk2_KomiRent.Spin.Wrap = False
        Me.txtUriTnk2_KomiRent.TabIndex = 60
        '
        'txtUriTnk2_Nuki
        '
        Me.txtUriTnk2_Nuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk2_Nuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk2_Nuki.DropDown.AllowDrop = False
        Me.txtUriTnk2_Nuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk2_Nuki.HighlightText = True
        Me.txtUriTnk2_Nuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk2_Nuki.Location = New System.Drawing.Point(120, 110)
        Me.txtUriTnk2_Nuki.Name = "txtUriTnk2_Nuki"
        Me.txtUriTnk2_Nuki.orgDisableArrowKeys = False
        Me.txtUriTnk2_Nuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk2_Nuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk2_Nuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk2_Nuki.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk2_Nuki.Spin.AllowSpin = False
        Me.txtUriTnk2_Nuki.Spin.SpinOnKeys = False
        Me.txtUriTnk2_Nuki.Spin.SpinOnWheel = False
        Me.txtUriTnk2_Nuki.Spin.Wrap = False
        Me.txtUriTnk2_Nuki.TabIndex = 39
        '
        'txtUriTnk1_KomiRent
        '
        Me.txtUriTnk1_KomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk1_KomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk1_KomiRent.DropDown.AllowDrop = False
        Me.txtUriTnk1_KomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk1_KomiRent.HighlightText = True
        Me.txtUriTnk1_KomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk1_KomiRent.Location = New System.Drawing.Point(428, 87)
        Me.txtUriTnk1_KomiRent.Name = "txtUriTnk1_KomiRent"
        Me.txtUriTnk1_KomiRent.orgDisableArrowKeys = False
        Me.txtUriTnk1_KomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk1_KomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk1_KomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk1_KomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk1_KomiRent.Spin.AllowSpin = False
        Me.txtUriTnk1_KomiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk1_KomiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk1_KomiRent.Spin.Wrap = False
        Me.txtUriTnk1_KomiRent.TabIndex = 59
        '
        'txtUriTnk3_Nuki
        '
        Me.txtUriTnk3_Nuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk3_Nuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk3_Nuki.DropDown.AllowDrop = False
        Me.txtUriTnk3_Nuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk3_Nuki.HighlightText = True
        Me.txtUriTnk3_Nuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk3_Nuki.Location = New System.Drawing.Point(120, 133)
        Me.txtUriTnk3_Nuki.Name = "txtUriTnk3_Nuki"
        Me.txtUriTnk3_Nuki.orgDisableArrowKeys = False
        Me.txtUriTnk3_Nuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk3_Nuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk3_Nuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk3_Nuki.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk3_Nuki.Spin.AllowSpin = False
        Me.txtUriTnk3_Nuki.Spin.SpinOnKeys = False
        Me.txtUriTnk3_Nuki.Spin.SpinOnWheel = False
        Me.txtUriTnk3_Nuki.Spin.Wrap = False
        Me.txtUriTnk3_Nuki.TabIndex = 40
        '
        'txtHuriTnkKomiRent
        '
        Me.txtHuriTnkKomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHuriTnkKomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHuriTnkKomiRent.DropDown.AllowDrop = False
        Me.txtHuriTnkKomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHuriTnkKomiRent.HighlightText = True
        Me.txtHuriTnkKomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHuriTnkKomiRent.Location = New System.Drawing.Point(428, 64)
        Me.txtHuriTnkKomiRent.Name = "txtHuriTnkKomiRent"
        Me.txtHuriTnkKomiRent.orgDisableArrowKeys = False
        Me.txtHuriTnkKomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHuriTnkKomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHuriTnkKomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHuriTnkKomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHuriTnkKomiRent.Spin.AllowSpin = False
        Me.txtHuriTnkKomiRent.Spin.SpinOnKeys = False
        Me.txtHuriTnkKomiRent.Spin.SpinOnWheel = False
        Me.txtHuriTnkKomiRent.Spin.Wrap = False
        Me.txtHuriTnkKomiRent.TabIndex = 58
        '
        'txtUriTnk4_Nuki
        '
        Me.txtUriTnk4_Nuki.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk4_Nuki.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk4_Nuki.DropDown.AllowDrop = False
        Me.txtUriTnk4_Nuki.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk4_Nuki.HighlightText = True
        Me.txtUriTnk4_Nuki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk4_Nuki.Location = New System.Drawing.Point(120, 156)
        Me.txtUriTnk4_Nuki.Name = "txtUriTnk4_Nuki"
        Me.txtUriTnk4_Nuki.orgDisableArrowKeys = False
        Me.txtUriTnk4_Nuki.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk4_Nuki.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk4_Nuki.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk4_Nuki.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk4_Nuki.Spin.AllowSpin = False
        Me.txtUriTnk4_Nuki.Spin.SpinOnKeys = False
        Me.txtUriTnk4_Nuki.Spin.SpinOnWheel = False
        Me.txtUriTnk4_Nuki.Spin.Wrap = False
        Me.txtUriTnk4_Nuki.TabIndex = 41
        '
        'txtHgenTnkKomiRent
        '
        Me.txtHgenTnkKomiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHgenTnkKomiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHgenTnkKomiRent.DropDown.AllowDrop = False
        Me.txtHgenTnkKomiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHgenTnkKomiRent.HighlightText = True
        Me.txtHgenTnkKomiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHgenTnkKomiRent.Location = New System.Drawing.Point(428, 41)
        Me.txtHgenTnkKomiRent.Name = "txtHgenTnkKomiRent"
        Me.txtHgenTnkKomiRent.orgDisableArrowKeys = False
        Me.txtHgenTnkKomiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHgenTnkKomiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHgenTnkKomiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHgenTnkKomiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHgenTnkKomiRent.Spin.AllowSpin = False
        Me.txtHgenTnkKomiRent.Spin.SpinOnKeys = False
        Me.txtHgenTnkKomiRent.Spin.SpinOnWheel = False
        Me.txtHgenTnkKomiRent.Spin.Wrap = False
        Me.txtHgenTnkKomiRent.TabIndex = 57
        Me.txtHgenTnkKomiRent.Visible = False
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(546, 41)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(110, 19)
        Me.Label45.TabIndex = 87
        Me.Label45.Text = "滅損単価"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHsirTnkNukiRent
        '
        Me.txtHsirTnkNukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHsirTnkNukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHsirTnkNukiRent.DropDown.AllowDrop = False
        Me.txtHsirTnkNukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHsirTnkNukiRent.HighlightText = True
        Me.txtHsirTnkNukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHsirTnkNukiRent.Location = New System.Drawing.Point(327, 179)
        Me.txtHsirTnkNukiRent.Name = "txtHsirTnkNukiRent"
        Me.txtHsirTnkNukiRent.orgDisableArrowKeys = False
        Me.txtHsirTnkNukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHsirTnkNukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHsirTnkNukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHsirTnkNukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtHsirTnkNukiRent.Spin.AllowSpin = False
        Me.txtHsirTnkNukiRent.Spin.SpinOnKeys = False
        Me.txtHsirTnkNukiRent.Spin.SpinOnWheel = False
        Me.txtHsirTnkNukiRent.Spin.Wrap = False
        Me.txtHsirTnkNukiRent.TabIndex = 56
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(546, 106)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(110, 19)
        Me.Label51.TabIndex = 87
        Me.Label51.Text = "在庫単価"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUriTnk4_NukiRent
        '
        Me.txtUriTnk4_NukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk4_NukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk4_NukiRent.DropDown.AllowDrop = False
        Me.txtUriTnk4_NukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk4_NukiRent.HighlightText = True
        Me.txtUriTnk4_NukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk4_NukiRent.Location = New System.Drawing.Point(327, 156)
        Me.txtUriTnk4_NukiRent.Name = "txtUriTnk4_NukiRent"
        Me.txtUriTnk4_NukiRent.orgDisableArrowKeys = False
        Me.txtUriTnk4_NukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk4_NukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk4_NukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk4_NukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk4_NukiRent.Spin.AllowSpin = False
        Me.txtUriTnk4_NukiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk4_NukiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk4_NukiRent.Spin.Wrap = False
        Me.txtUriTnk4_NukiRent.TabIndex = 55
        '
        'ReturnTankExcludedBox
        '
        Me.ReturnTankExcludedBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ReturnTankExcludedBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ReturnTankExcludedBox.DropDown.AllowDrop = False
        Me.ReturnTankExcludedBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ReturnTankExcludedBox.HighlightText = True
        Me.ReturnTankExcludedBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ReturnTankExcludedBox.Location = New System.Drawing.Point(120, 179)
        Me.ReturnTankExcludedBox.Name = "ReturnTankExcludedBox"
        Me.ReturnTankExcludedBox.orgDisableArrowKeys = False
        Me.ReturnTankExcludedBox.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.ReturnTankExcludedBox.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.ReturnTankExcludedBox.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ReturnTankExcludedBox.Size = New System.Drawing.Size(100, 19)
        Me.ReturnTankExcludedBox.Spin.AllowSpin = False
        Me.ReturnTankExcludedBox.Spin.SpinOnKeys = False
        Me.ReturnTankExcludedBox.Spin.SpinOnWheel = False
        Me.ReturnTankExcludedBox.Spin.Wrap = False
        Me.ReturnTankExcludedBox.TabIndex = 42
        '
        'txtUriTnk3_NukiRent
        '
        Me.txtUriTnk3_NukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk3_NukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk3_NukiRent.DropDown.AllowDrop = False
        Me.txtUriTnk3_NukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk3_NukiRent.HighlightText = True
        Me.txtUriTnk3_NukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk3_NukiRent.Location = New System.Drawing.Point(327, 133)
        Me.txtUriTnk3_NukiRent.Name = "txtUriTnk3_NukiRent"
        Me.txtUriTnk3_NukiRent.orgDisableArrowKeys = False
        Me.txtUriTnk3_NukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk3_NukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk3_NukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk3_NukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk3_NukiRent.Spin.AllowSpin = False
        Me.txtUriTnk3_NukiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk3_NukiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk3_NukiRent.Spin.Wrap = False
        Me.txtUriTnk3_NukiRent.TabIndex = 54
        '
        'txtHgenTnkKomi
        '
        Me.txtHgenTnkKomi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHgenTnkKomi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHgenTnkKomi.DropDown.AllowDrop = False
        Me.txtHgenTnkKomi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHgenTnkKomi.HighlightText = True
        Me.txtHgenTnkKomi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHgenTnkKomi.Location = New System.Drawing.Point(221, 41)
        Me.txtHgenTnkKomi.Name = "txtHgenTnkKomi"
        Me.txtHgenTnkKomi.orgDisableArrowKeys = False
        Me.txtHgenTnkKomi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtHgenTnkKomi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtHgenTnkKomi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHgenTnkKomi.Size = New System.Drawing.Size(100, 19)
        Me.txtHgenTnkKomi.Spin.AllowSpin = False
        Me.txtHgenTnkKomi.Spin.SpinOnKeys = False
        Me.txtHgenTnkKomi.Spin.SpinOnWheel = False
        Me.txtHgenTnkKomi.Spin.Wrap = False
        Me.txtHgenTnkKomi.TabIndex = 43
        Me.txtHgenTnkKomi.Visible = False
        '
        'txtUriTnk2_NukiRent
        '
        Me.txtUriTnk2_NukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk2_NukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk2_NukiRent.DropDown.AllowDrop = False
        Me.txtUriTnk2_NukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk2_NukiRent.HighlightText = True
        Me.txtUriTnk2_NukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk2_NukiRent.Location = New System.Drawing.Point(327, 110)
        Me.txtUriTnk2_NukiRent.Name = "txtUriTnk2_NukiRent"
        Me.txtUriTnk2_NukiRent.orgDisableArrowKeys = False
        Me.txtUriTnk2_NukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk2_NukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk2_NukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk2_NukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk2_NukiRent.Spin.AllowSpin = False
        Me.txtUriTnk2_NukiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk2_NukiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk2_NukiRent.Spin.Wrap = False
        Me.txtUriTnk2_NukiRent.TabIndex = 53
        '
        'txtMessonTnkKomi
        '
        Me.txtMessonTnkKomi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMessonTnkKomi.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMessonTnkKomi.DropDown.AllowDrop = False
        Me.txtMessonTnkKomi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMessonTnkKomi.HighlightText = True
        Me.txtMessonTnkKomi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMessonTnkKomi.Location = New System.Drawing.Point(586, 82)
        Me.txtMessonTnkKomi.Name = "txtMessonTnkKomi"
        Me.txtMessonTnkKomi.orgDisableArrowKeys = False
        Me.txtMessonTnkKomi.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtMessonTnkKomi.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtMessonTnkKomi.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMessonTnkKomi.Size = New System.Drawing.Size(100, 19)
        Me.txtMessonTnkKomi.Spin.AllowSpin = False
        Me.txtMessonTnkKomi.Spin.SpinOnKeys = False
        Me.txtMessonTnkKomi.Spin.SpinOnWheel = False
        Me.txtMessonTnkKomi.Spin.Wrap = False
        Me.txtMessonTnkKomi.TabIndex = 65
        '
        'txtUriTnk1_NukiRent
        '
        Me.txtUriTnk1_NukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriTnk1_NukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtUriTnk1_NukiRent.DropDown.AllowDrop = False
        Me.txtUriTnk1_NukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriTnk1_NukiRent.HighlightText = True
        Me.txtUriTnk1_NukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriTnk1_NukiRent.Location = New System.Drawing.Point(327, 87)
        Me.txtUriTnk1_NukiRent.Name = "txtUriTnk1_NukiRent"
        Me.txtUriTnk1_NukiRent.orgDisableArrowKeys = False
        Me.txtUriTnk1_NukiRent.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Correction
        Me.txtUriTnk1_NukiRent.orgMaxValue = New Decimal(New Integer() {C_SYUTOKU_KIN_MAX, 0, 0, 0})
        Me.txtUriTnk1_NukiRent.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtUriTnk1_NukiRent.Size = New System.Drawing.Size(100, 19)
        Me.txtUriTnk1_NukiRent.Spin.AllowSpin = False
        Me.txtUriTnk1_NukiRent.Spin.SpinOnKeys = False
        Me.txtUriTnk1_NukiRent.Spin.SpinOnWheel = False
        Me.txtUriTnk1_NukiRent.Spin.Wrap = False
        Me.txtUriTnk1_NukiRent.TabIndex = 52
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(149, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "税抜"
        '
        'txtHuriTnkNukiRent
        '
        Me.txtHuriTnkNukiRent.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHuriTnkNukiRent.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtHuriTnkNukiRent.DropDown.AllowDrop = False
        Me.txtHuriTnkNukiRent.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHuriTnkNukiRent.HighlightText = True
        Me.txtHuriTnkNukiRent.ImeMode = System.Windows.Forms.ImeMode.Disable
    End Sub

End Class
