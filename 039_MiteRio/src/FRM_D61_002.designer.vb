<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D61_002
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D61_002))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnDenpyo = New System.Windows.Forms.Button()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.btnNone = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.grpKekka = New System.Windows.Forms.GroupBox()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.grpJoken1 = New System.Windows.Forms.GroupBox()
        Me.pnlJoken1 = New System.Windows.Forms.Panel()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bgwKnsk = New System.ComponentModel.BackgroundWorker()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKekka.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpJoken1.SuspendLayout()
        Me.pnlJoken1.SuspendLayout()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 7
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnDenpyo, 0, 0)
        Me.tlpFoot.Controls.Add(Me.btnAll, 2, 0)
        Me.tlpFoot.Controls.Add(Me.btnNone, 3, 0)
        Me.tlpFoot.Controls.Add(Me.btnSelect, 5, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 6, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 339)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(784, 34)
        Me.tlpFoot.TabIndex = 2
        '
        'btnDenpyo
        '
        Me.btnDenpyo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDenpyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDenpyo.ForeColor = System.Drawing.Color.White
        Me.btnDenpyo.Location = New System.Drawing.Point(3, 3)
        Me.btnDenpyo.Name = "btnDenpyo"
        Me.btnDenpyo.Size = New System.Drawing.Size(117, 27)
        Me.btnDenpyo.TabIndex = 1
        Me.btnDenpyo.Text = "伝票表示(F10)"
        Me.btnDenpyo.UseVisualStyleBackColor = False
        '
        'btnAll
        '
        Me.btnAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAll.ForeColor = System.Drawing.Color.White
        Me.btnAll.Location = New System.Drawing.Point(151, 3)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(117, 27)
        Me.btnAll.TabIndex = 2
        Me.btnAll.Text = "全選択(Alt+A)"
        Me.btnAll.UseVisualStyleBackColor = False
        '
        'btnNone
        '
        Me.btnNone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNone.ForeColor = System.Drawing.Color.White
        Me.btnNone.Location = New System.Drawing.Point(275, 3)
        Me.btnNone.Name = "btnNone"
        Me.btnNone.Size = New System.Drawing.Size(117, 27)
        Me.btnNone.TabIndex = 3
        Me.btnNone.Text = "全解除(Alt+C)"
        Me.btnNone.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Location = New System.Drawing.Point(539, 3)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(117, 27)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = "選択(F5)"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(663, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(784, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKekka)
        Me.pnl1.Controls.Add(Me.grpJoken1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(784, 317)
        Me.pnl1.TabIndex = 1
        '
        'grpKekka
        '
        Me.grpKekka.Controls.Add(Me.spd1)
        Me.grpKekka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKekka.Location = New System.Drawing.Point(0, 52)
        Me.grpKekka.Name = "grpKekka"
        Me.grpKekka.Size = New System.Drawing.Size(784, 265)
        Me.grpKekka.TabIndex = 4
        Me.grpKekka.TabStop = False
        Me.grpKekka.Text = "検索結果"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0, XXXXQXXXX"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(3, 16)
        Me.spd1.Name = "spd1"
        Me.spd1.RetainSelectionBlock = False
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(778, 246)
        Me.spd1.TabIndex = 17
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1.SetViewportLeftColumn(0, 0, 1)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        '列数,行数,列見出数,行見出数は実行時に指定
        Me.spd1_Main.ColumnCount = 43
        Me.spd1_Main.RowCount = 50
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).Value = "XXXXQXXXX"
        Me.spd1_Main.Cells.Get(0, 1).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 6).Value = "XXXXQXXXXQXXXXQ"
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[Auto]
        Me.spd1_Main.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "修理伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "修理先名1"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "修理先名2"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "修理先住所1"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "修理先住所2"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "TEL"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "FAX"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "修理先担当者"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "修理内容"
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).CellType = TextCellType7
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(0).Label = "修理伝票No"
        Me.spd1_Main.Columns.Get(0).Locked = True
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 92.0!
        Me.spd1_Main.Columns.Get(1).CellType = TextCellType8
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(1).Label = "修理先名1"
        Me.spd1_Main.Columns.Get(1).Locked = True
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 290.0!
        Me.spd1_Main.Columns.Get(2).CellType = TextCellType9
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Columns.Get(2).Label = "修理先名2"
        Me.spd1_Main.Columns.Get(2).Locked = True
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 290.0!
        Me.spd1_Main.Columns.Get(3).Label = "修理先住所1"
        Me.spd1_Main.Columns.Get(3).Locked = True
        Me.spd1_Main.Columns.Get(3).Width = 290.0!
        Me.spd1_Main.Columns.Get(4).Label = "修理先住所2"
        Me.spd1_Main.Columns.Get(4).Locked = True
        Me.spd1_Main.Columns.Get(4).Width = 290.0!
        Me.spd1_Main.Columns.Get(6).Label = "FAX"
        Me.spd1_Main.Columns.Get(6).Width = 110.0!
        Me.spd1_Main.Columns.Get(7).Label = "修理先担当者"
        Me.spd1_Main.Columns.Get(7).Width = 146.0!
        Me.spd1_Main.Columns.Get(8).Label = "修理内容"
        Me.spd1_Main.Columns.Get(8).Width = 290.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.FrozenColumnCount = 1
        Me.spd1_Main.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spd1_Main.RowHeader.Cells.Get(2, 0).Value = "3"
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        Me.spd1_Main.Rows.Default.Height = 21.0!
        Me.spd1_Main.Rows.Default.Resizable = False
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        '
        'grpJoken1
        '
        Me.grpJoken1.BackColor = System.Drawing.Color.Transparent
        Me.grpJoken1.Controls.Add(Me.pnlJoken1)
        Me.grpJoken1.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken1.Location = New System.Drawing.Point(0, 0)
        Me.grpJoken1.Name = "grpJoken1"
        Me.grpJoken1.Size = New System.Drawing.Size(784, 52)
        Me.grpJoken1.TabIndex = 1
        Me.grpJoken1.TabStop = False
        Me.grpJoken1.Text = "検索条件"
        '
        'pnlJoken1
        '
        Me.pnlJoken1.Controls.Add(Me.btnSearch)
        Me.pnlJoken1.Controls.Add(Me.lblHinRm)
        Me.pnlJoken1.Controls.Add(Me.txtHinCd)
        Me.pnlJoken1.Controls.Add(Me.Label1)
        Me.pnlJoken1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken1.Location = New System.Drawing.Point(3, 16)
        Me.pnlJoken1.Name = "pnlJoken1"
        Me.pnlJoken1.Size = New System.Drawing.Size(778, 33)
        Me.pnlJoken1.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(640, 1)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(135, 22)
        Me.btnSearch.TabIndex = 17
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblHinRm
        '
        Me.lblHinRm.BackColor = System.Drawing.Color.Transparent
        Me.lblHinRm.ForeColor = System.Drawing.Color.Black
        Me.lblHinRm.Location = New System.Drawing.Point(211, 1)
        Me.lblHinRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(150, 19)
        Me.lblHinRm.TabIndex = 2
        Me.lblHinRm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(86, 1)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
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
        Me.txtHinCd.Size = New System.Drawing.Size(125, 19)
        Me.txtHinCd.TabIndex = 1
        Me.txtHinCd.Text = "XXXXQXXXXQXXXX"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "商品"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgwKnsk
        '
        '
        'bgwKick
        '
        '
        'GcShortcut1
        '
        '
        'FRM_D61_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(784, 373)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(730, 400)
        Me.Name = "FRM_D61_002"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "修理先検索"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKekka.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.Protect = True
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpJoken1.ResumeLayout(False)
        Me.pnlJoken1.ResumeLayout(False)
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnSelect As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents pnl1 As Panel
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpJoken1 As GroupBox
    Friend WithEvents pnlJoken1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblHinRm As Label
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnAll As Button
    Friend WithEvents btnNone As Button
    Friend WithEvents btnDenpyo As Button
    Friend WithEvents grpKekka As GroupBox
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
