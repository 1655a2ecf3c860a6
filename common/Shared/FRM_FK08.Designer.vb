<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK08
    Inherits System.Windows.Forms.Form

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
    '   変更するには、Windows フォーム デザイナーを使用してください。  
    '   コード エディターで変更することはできません。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK08))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblTnkType = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.grpSelect = New System.Windows.Forms.GroupBox()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.grpCalc = New System.Windows.Forms.GroupBox()
        Me.lblKakerit_Bai = New System.Windows.Forms.Label()
        Me.txtKakerit = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton2 = New GrapeCity.Win.Editors.SpinButton()
        Me.lblKihonTnk = New System.Windows.Forms.Label()
        Me.lblKihonTnk_Title = New System.Windows.Forms.Label()
        Me.cboKikanTnk = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblKakerit_Title = New System.Windows.Forms.Label()
        Me.lblKikanTnk_Title = New System.Windows.Forms.Label()
        Me.lblSaiyouTnk = New System.Windows.Forms.Label()
        Me.lblSaiyouTnk_Title = New System.Windows.Forms.Label()
        Me.lblTkaKakeRate_Per = New System.Windows.Forms.Label()
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton1 = New GrapeCity.Win.Editors.SpinButton()
        Me.lblTkaKakeRate_Title = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpSelect.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCalc.SuspendLayout()
        CType(Me.txtKakerit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKikanTnk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 380)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(503, 34)
        Me.tlpFoot.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(382, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(258, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.lblTnkType)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(503, 30)
        Me.pnlTitle.TabIndex = 0
        '
        'lblTnkType
        '
        Me.lblTnkType.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTnkType.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTnkType.ForeColor = System.Drawing.Color.Black
        Me.lblTnkType.Location = New System.Drawing.Point(5, 6)
        Me.lblTnkType.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTnkType.Name = "lblTnkType"
        Me.lblTnkType.Size = New System.Drawing.Size(100, 19)
        Me.lblTnkType.TabIndex = 0
        Me.lblTnkType.Text = "レンタル単価"
        Me.lblTnkType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpSelect)
        Me.pnl1.Controls.Add(Me.grpCalc)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 30)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(503, 350)
        Me.pnl1.TabIndex = 1
        '
        'grpSelect
        '
        Me.grpSelect.BackColor = System.Drawing.Color.Transparent
        Me.grpSelect.Controls.Add(Me.spd1)
        Me.grpSelect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpSelect.Location = New System.Drawing.Point(0, 0)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(503, 250)
        Me.grpSelect.TabIndex = 19
        Me.grpSelect.TabStop = False
        Me.grpSelect.Text = "単価選択"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, "
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.Transparent
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Never
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(3, 16)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(497, 231)
        Me.spd1.TabIndex = 19
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '行・列数の設定
        Me.spd1_Main.ColumnCount = 1
        Me.spd1_Main.RowCount = 10
        'スキン前処理（スキンは、Viewよりも先に指定する必要がある）
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(2, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(3, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(4, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(5, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(6, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(7, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(8, 0).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(9, 0).Value = "9,999,999.9999"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "登録税込単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType3
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "登録税込単価"
        Me.spd1_Main.Columns.Get(0).Locked = True
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 115.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = True
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).Value = "売上単価1"
        Me.spd1_Main.RowHeader.Cells.Get(1, 0).Value = "売上単価2"
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "売上単価3"
        Me.spd1_Main.RowHeader.Cells.Get(3, 0).Value = "売上単価4"
        Me.spd1_Main.RowHeader.Cells.Get(4, 0).Value = "標準原価単価"
        Me.spd1_Main.RowHeader.Cells.Get(5, 0).Value = "標準売上単価"
        Me.spd1_Main.RowHeader.Cells.Get(6, 0).Value = "得意先商品別単価"
        Me.spd1_Main.RowHeader.Cells.Get(7, 0).Value = "数量別単価(納入先無)"
        Me.spd1_Main.RowHeader.Cells.Get(8, 0).Value = "数量別単価(納入先有)"
        Me.spd1_Main.RowHeader.Cells.Get(9, 0).Value = "滅損単価"
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 160.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.Rows.Default.Height = 21.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        '
        'grpCalc
        '
        Me.grpCalc.BackColor = System.Drawing.Color.Transparent
        Me.grpCalc.Controls.Add(Me.lblKakerit_Bai)
        Me.grpCalc.Controls.Add(Me.txtKakerit)
        Me.grpCalc.Controls.Add(Me.lblKihonTnk)
        Me.grpCalc.Controls.Add(Me.lblKihonTnk_Title)
        Me.grpCalc.Controls.Add(Me.cboKikanTnk)
        Me.grpCalc.Controls.Add(Me.lblKakerit_Title)
        Me.grpCalc.Controls.Add(Me.lblKikanTnk_Title)
        Me.grpCalc.Controls.Add(Me.lblSaiyouTnk)
        Me.grpCalc.Controls.Add(Me.lblSaiyouTnk_Title)
        Me.grpCalc.Controls.Add(Me.lblTkaKakeRate_Per)
        Me.grpCalc.Controls.Add(Me.txtTkaKakeRate)
        Me.grpCalc.Controls.Add(Me.lblTkaKakeRate_Title)
        Me.grpCalc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpCalc.Location = New System.Drawing.Point(0, 250)
        Me.grpCalc.Name = "grpCalc"
        Me.grpCalc.Size = New System.Drawing.Size(503, 100)
        Me.grpCalc.TabIndex = 20
        Me.grpCalc.TabStop = False
        Me.grpCalc.Text = "単価計算"
        '
        'lblKakerit_Bai
        '
        Me.lblKakerit_Bai.BackColor = System.Drawing.Color.Transparent
        Me.lblKakerit_Bai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKakerit_Bai.ForeColor = System.Drawing.Color.Black
        Me.lblKakerit_Bai.Location = New System.Drawing.Point(189, 42)
        Me.lblKakerit_Bai.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKakerit_Bai.Name = "lblKakerit_Bai"
        Me.lblKakerit_Bai.Size = New System.Drawing.Size(20, 19)
        Me.lblKakerit_Bai.TabIndex = 4
        Me.lblKakerit_Bai.Text = "倍"
        Me.lblKakerit_Bai.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKakerit
        '
        Me.txtKakerit.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKakerit.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKakerit.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtKakerit.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKakerit.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKakerit.HighlightText = True
        Me.txtKakerit.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKakerit.Location = New System.Drawing.Point(119, 42)
        Me.txtKakerit.Name = "txtKakerit"
        Me.txtKakerit.orgDisableArrowKeys = False
        Me.txtKakerit.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RestorePreviousValue
        Me.txtKakerit.orgMaxValue = New Decimal(New Integer() {99999, 0, 0, 131072})
        Me.txtKakerit.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtKakerit.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton2})
        Me.txtKakerit.Size = New System.Drawing.Size(70, 19)
        Me.txtKakerit.Spin.Wrap = False
        Me.txtKakerit.TabIndex = 3
        Me.txtKakerit.Value = New Decimal(New Integer() {99999, 0, 0, 131072})
        '
        'SpinButton2
        '
        Me.SpinButton2.Name = "SpinButton2"
        '
        'lblKihonTnk
        '
        Me.lblKihonTnk.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKihonTnk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKihonTnk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKihonTnk.ForeColor = System.Drawing.Color.Black
        Me.lblKihonTnk.Location = New System.Drawing.Point(350, 42)
        Me.lblKihonTnk.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKihonTnk.Name = "lblKihonTnk"
        Me.lblKihonTnk.Size = New System.Drawing.Size(133, 19)
        Me.lblKihonTnk.TabIndex = 6
        Me.lblKihonTnk.Text = "9,999,999.9999"
        Me.lblKihonTnk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKihonTnk_Title
        '
        Me.lblKihonTnk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKihonTnk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKihonTnk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKihonTnk_Title.Location = New System.Drawing.Point(280, 42)
        Me.lblKihonTnk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKihonTnk_Title.Name = "lblKihonTnk_Title"
        Me.lblKihonTnk_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblKihonTnk_Title.TabIndex = 5
        Me.lblKihonTnk_Title.Text = "基本単価"
        Me.lblKihonTnk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKikanTnk
        '
        Me.cboKikanTnk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboKikanTnk.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKikanTnk.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKikanTnk.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKikanTnk.DropDown.AllowResize = False
        Me.cboKikanTnk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKikanTnk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKikanTnk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKikanTnk.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKikanTnk.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKikanTnk.ListHeaderPane.Visible = False
        Me.cboKikanTnk.Location = New System.Drawing.Point(79, 18)
        Me.cboKikanTnk.Name = "cboKikanTnk"
        Me.cboKikanTnk.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKikanTnk.Size = New System.Drawing.Size(165, 19)
        Me.cboKikanTnk.Spin.Wrap = False
        Me.cboKikanTnk.TabIndex = 1
        '
        'lblKakerit_Title
        '
        Me.lblKakerit_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKakerit_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKakerit_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKakerit_Title.Location = New System.Drawing.Point(79, 42)
        Me.lblKakerit_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKakerit_Title.Name = "lblKakerit_Title"
        Me.lblKakerit_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblKakerit_Title.TabIndex = 2
        Me.lblKakerit_Title.Text = "掛率"
        Me.lblKakerit_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKikanTnk_Title
        '
        Me.lblKikanTnk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikanTnk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKikanTnk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikanTnk_Title.Location = New System.Drawing.Point(9, 17)
        Me.lblKikanTnk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikanTnk_Title.Name = "lblKikanTnk_Title"
        Me.lblKikanTnk_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblKikanTnk_Title.TabIndex = 0
        Me.lblKikanTnk_Title.Text = "期間名"
        Me.lblKikanTnk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSaiyouTnk
        '
        Me.lblSaiyouTnk.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSaiyouTnk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSaiyouTnk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaiyouTnk.ForeColor = System.Drawing.Color.Black
        Me.lblSaiyouTnk.Location = New System.Drawing.Point(350, 70)
        Me.lblSaiyouTnk.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSaiyouTnk.Name = "lblSaiyouTnk"
        Me.lblSaiyouTnk.Size = New System.Drawing.Size(133, 19)
        Me.lblSaiyouTnk.TabIndex = 11
        Me.lblSaiyouTnk.Text = "9,999,999.9999"
        Me.lblSaiyouTnk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSaiyouTnk_Title
        '
        Me.lblSaiyouTnk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSaiyouTnk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaiyouTnk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSaiyouTnk_Title.Location = New System.Drawing.Point(280, 70)
        Me.lblSaiyouTnk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSaiyouTnk_Title.Name = "lblSaiyouTnk_Title"
        Me.lblSaiyouTnk_Title.Size = New System.Drawing.Size(70, 19)
        Me.lblSaiyouTnk_Title.TabIndex = 10
        Me.lblSaiyouTnk_Title.Text = "採用単価"
        Me.lblSaiyouTnk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTkaKakeRate_Per
        '
        Me.lblTkaKakeRate_Per.BackColor = System.Drawing.Color.Transparent
        Me.lblTkaKakeRate_Per.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTkaKakeRate_Per.ForeColor = System.Drawing.Color.Black
        Me.lblTkaKakeRate_Per.Location = New System.Drawing.Point(168, 70)
        Me.lblTkaKakeRate_Per.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTkaKakeRate_Per.Name = "lblTkaKakeRate_Per"
        Me.lblTkaKakeRate_Per.Size = New System.Drawing.Size(20, 19)
        Me.lblTkaKakeRate_Per.TabIndex = 9
        Me.lblTkaKakeRate_Per.Text = "％"
        Me.lblTkaKakeRate_Per.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTkaKakeRate
        '
        Me.txtTkaKakeRate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTkaKakeRate.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTkaKakeRate.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtTkaKakeRate.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTkaKakeRate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTkaKakeRate.HighlightText = True
        Me.txtTkaKakeRate.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(119, 70)
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.orgDisableArrowKeys = False
        Me.txtTkaKakeRate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.RestorePreviousValue
        Me.txtTkaKakeRate.orgMaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.txtTkaKakeRate.orgMinValue = New Decimal(New Integer() {255, 0, 0, -2147483648})
        Me.txtTkaKakeRate.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.SpinButton1})
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(48, 19)
        Me.txtTkaKakeRate.Spin.Wrap = False
        Me.txtTkaKakeRate.TabIndex = 8
        Me.txtTkaKakeRate.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'SpinButton1
        '
        Me.SpinButton1.Name = "SpinButton1"
        '
        'lblTkaKakeRate_Title
        '
        Me.lblTkaKakeRate_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTkaKakeRate_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTkaKakeRate_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTkaKakeRate_Title.Location = New System.Drawing.Point(9, 70)
        Me.lblTkaKakeRate_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTkaKakeRate_Title.Name = "lblTkaKakeRate_Title"
        Me.lblTkaKakeRate_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblTkaKakeRate_Title.TabIndex = 7
        Me.lblTkaKakeRate_Title.Text = "得意先単価掛率"
        Me.lblTkaKakeRate_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_FK08
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(503, 414)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK08"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上単価計算"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpSelect.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCalc.ResumeLayout(False)
        CType(Me.txtKakerit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKikanTnk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents pnl1 As Panel
    Friend WithEvents grpSelect As GroupBox
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents grpCalc As GroupBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblTnkType As Label
    Friend WithEvents lblTkaKakeRate_Title As Label
    Friend WithEvents txtTkaKakeRate As Ctl_GcColorNum
    Friend WithEvents lblTkaKakeRate_Per As Label
    Friend WithEvents lblSaiyouTnk_Title As Label
    Friend WithEvents lblSaiyouTnk As Label
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKikanTnk_Title As Label
    Friend WithEvents lblKakerit_Title As Label
    Friend WithEvents cboKikanTnk As Ctl_GcColorCombo
    Friend WithEvents lblKihonTnk As Label
    Friend WithEvents lblKihonTnk_Title As Label
    Friend WithEvents lblKakerit_Bai As Label
    Friend WithEvents txtKakerit As Ctl_GcColorNum
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
End Class
