Partial Class AuxClassificationForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle9 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType5 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle10 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim CheckBoxCellType6 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType7 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuxClassificationForm))
        Dim DateTimeCellType8 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim CheckBoxCellType7 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim DateTimeCellType9 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Dim DateTimeCellType10 As FarPoint.Win.Spread.CellType.DateTimeCellType = New FarPoint.Win.Spread.CellType.DateTimeCellType()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.spdMaster_SheetView1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranNm = New Ctl_GcColorText(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ButtonPanel = New System.Windows.Forms.Panel()
        Me.DisplayButton = New System.Windows.Forms.Button()
        Me.ItemBanner2Panel = New System.Windows.Forms.Panel()
        Me.lblHinBnr2Title = New System.Windows.Forms.Label()
        Me.ItemBanner2NameLabel = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.ItemBanner1NameLabel = New System.Windows.Forms.Label()
        Me.ItemBanner1Panel = New System.Windows.Forms.Panel()
        Me.lblHinBnr1Title = New System.Windows.Forms.Label()
        Me.ItemBannerRadio3 = New System.Windows.Forms.RadioButton()
        Me.ItemBannerRadio2 = New System.Windows.Forms.RadioButton()
        Me.ReturnSirRadio = New System.Windows.Forms.RadioButton()
        Me.radKeisyo = New System.Windows.Forms.RadioButton()
        Me.radHaitatuSir = New System.Windows.Forms.RadioButton()
        Me.radTani = New System.Windows.Forms.RadioButton()
        Me.ReturnRadio = New System.Windows.Forms.RadioButton()
        Me.DeliveryRadio = New System.Windows.Forms.RadioButton()
        Me.radHaitatu = New System.Windows.Forms.RadioButton()
        Me.BannerRadioSo = New System.Windows.Forms.RadioButton()
        Me.ItemBannerRadio1 = New System.Windows.Forms.RadioButton()
        Me.BannerRadioSk = New System.Windows.Forms.RadioButton()
        Me.BannerRadioTk = New System.Windows.Forms.RadioButton()
        Me.txtItiranCd = New Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.txtDummy = New Ctl_GcColorText(Me.components)
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.txtItiranTanCd = New Ctl_GcCdBox(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.radSiharai = New System.Windows.Forms.RadioButton()
        Me.radMokuteki = New System.Windows.Forms.RadioButton()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_SheetView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.ItemBanner2Panel.SuspendLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ItemBanner1Panel.SuspendLayout()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Size = New System.Drawing.Size(94, 24)
        '
        'btnF6
        '
        Me.btnF6.Size = New System.Drawing.Size(94, 24)
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
        Me.btnF12.Size = New System.Drawing.Size(94, 24)
        '
        'btnF7
        '
        Me.btnF7.Size = New System.Drawing.Size(94, 24)
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Size = New System.Drawing.Size(94, 24)
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Location = New System.Drawing.Point(292, 3)
        Me.btnF8.Size = New System.Drawing.Size(94, 24)
        Me.btnF8.Text = "対象変更"
        '
        'btnF10
        '
        Me.btnF10.Size = New System.Drawing.Size(94, 24)
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Size = New System.Drawing.Size(94, 24)
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Location = New System.Drawing.Point(9, 25)
        '
        'lblF12
        '
        Me.lblF12.Location = New System.Drawing.Point(685, 25)
        '
        'lblF8
        '
        Me.lblF8.Location = New System.Drawing.Point(292, 25)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "補助分類登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.spdMaster)
        Me.pnl1.Controls.Add(Me.txtItiranTanCd)
        Me.pnl1.Controls.Add(Me.txtDummy)
        Me.pnl1.Controls.Add(Me.txtItiranCd)
        Me.pnl1.Controls.Add(Me.txtItiranNm)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 463)
        Me.pnl1.TabIndex = 0
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Tiku, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMaster.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(-1, 173)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle9.CellType = CheckBoxCellType5
        NamedStyle9.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle9.Locked = False
        NamedStyle9.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle9.Renderer = CheckBoxCellType5
        NamedStyle10.CellType = TextCellType1
        NamedStyle10.Locked = True
        NamedStyle10.NoteIndicatorColor = System.Drawing.Color.Red
        NamedStyle10.Renderer = TextCellType1
        NamedStyle10.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle9, NamedStyle10})
        Me.spdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1, Me.spdMaster_SheetView1})
        Me.spdMaster.Size = New System.Drawing.Size(891, 272)
        Me.spdMaster.TabIndex = 3
        Me.spdMaster.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spdMaster_Sheet1
        '
        Me.spdMaster_Sheet1.Reset()
        Me.spdMaster_Sheet1.SheetName = "Bnr"
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_Sheet1.ColumnCount = 10
        Me.spdMaster_Sheet1.RowCount = 10
        Me.spdMaster_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_Sheet1.Cells.Get(0, 1).CellType = CheckBoxCellType6
        Me.spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_Sheet1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        DateTimeCellType7.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType7.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType7.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType7.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateLongTime
        DateTimeCellType7.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType7.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 4).CellType = DateTimeCellType7
        Me.spdMaster_Sheet1.Cells.Get(0, 4).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType8.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType8.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType8.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType8.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateLongTime
        DateTimeCellType8.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType8.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 5).CellType = DateTimeCellType8
        Me.spdMaster_Sheet1.Cells.Get(0, 5).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "更新日時"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "入力担当者"
        Me.spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "更新回数"
        Me.spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_Sheet1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_Sheet1.Columns.Get(1).Label = "削除"
        Me.spdMaster_Sheet1.Columns.Get(1).Width = 41.0!
        Me.spdMaster_Sheet1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_Sheet1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_Sheet1.Columns.Get(3).Label = "名称"
        Me.spdMaster_Sheet1.Columns.Get(3).Width = 88.0!
        Me.spdMaster_Sheet1.Columns.Get(4).Label = "登録日時"
        Me.spdMaster_Sheet1.Columns.Get(4).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(5).Label = "更新日時"
        Me.spdMaster_Sheet1.Columns.Get(5).Width = 140.0!
        Me.spdMaster_Sheet1.Columns.Get(6).Label = "入力担当者"
        Me.spdMaster_Sheet1.Columns.Get(6).Width = 95.0!
        Me.spdMaster_Sheet1.Columns.Get(7).Label = "更新回数"
        Me.spdMaster_Sheet1.Columns.Get(7).Width = 70.0!
        Me.spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMaster_SheetView1
        '
        Me.spdMaster_SheetView1.Reset()
        Me.spdMaster_SheetView1.SheetName = "Tiku"
        Me.spdMaster_SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMaster_SheetView1.ColumnCount = 12
        Me.spdMaster_SheetView1.RowCount = 10
        Me.spdMaster_SheetView1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMaster_SheetView1.Cells.Get(0, 1).CellType = CheckBoxCellType7
        Me.spdMaster_SheetView1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMaster_SheetView1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMaster_SheetView1.Cells.Get(0, 2).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMaster_SheetView1.Cells.Get(0, 2).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_SheetView1.Cells.Get(0, 2).ParseFormatString = "n"
        Me.spdMaster_SheetView1.Cells.Get(0, 2).Value = 1234
        Me.spdMaster_SheetView1.Cells.Get(0, 3).Value = "ＫＫＫＫＱ"
        Me.spdMaster_SheetView1.Cells.Get(0, 4).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMaster_SheetView1.Cells.Get(0, 4).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMaster_SheetView1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMaster_SheetView1.Cells.Get(0, 4).Value = 1234
        Me.spdMaster_SheetView1.Cells.Get(0, 5).Value = "ＫＫＫＫＱ"
        DateTimeCellType9.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType9.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType9.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType9.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateLongTime
        DateTimeCellType9.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType9.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 6).CellType = DateTimeCellType9
        Me.spdMaster_SheetView1.Cells.Get(0, 6).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        DateTimeCellType10.Calendar = New System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized)
        DateTimeCellType10.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText
        DateTimeCellType10.DateDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        DateTimeCellType10.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDateLongTime
        DateTimeCellType10.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999")
        DateTimeCellType10.TimeDefault = New Date(2007, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 7).CellType = DateTimeCellType10
        Me.spdMaster_SheetView1.Cells.Get(0, 7).Value = New Date(70, 7, 11, 0, 22, 0, 0)
        Me.spdMaster_SheetView1.Cells.Get(0, 8).Value = "ＫＫＫＫＱ"
        Me.spdMaster_SheetView1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 1).Value = "削除"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 2).Value = "ｺｰﾄﾞ"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 3).Value = "名称"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 4).Value = "担当者ｺｰﾄﾞ"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 5).Value = "担当者略名"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 6).Value = "登録日時"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 7).Value = "更新日時"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 8).Value = "入力担当者"
        Me.spdMaster_SheetView1.ColumnHeader.Cells.Get(0, 9).Value = "更新回数"
        Me.spdMaster_SheetView1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMaster_SheetView1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"
        Me.spdMaster_SheetView1.Columns.Get(0).Width = 37.0!
        Me.spdMaster_SheetView1.Columns.Get(1).Label = "削除"
        Me.spdMaster_SheetView1.Columns.Get(1).Width = 41.0!
        Me.spdMaster_SheetView1.Columns.Get(2).Label = "ｺｰﾄﾞ"
        Me.spdMaster_SheetView1.Columns.Get(2).Width = 53.0!
        Me.spdMaster_SheetView1.Columns.Get(3).Label = "名称"
        Me.spdMaster_SheetView1.Columns.Get(3).Width = 88.0!
        Me.spdMaster_SheetView1.Columns.Get(4).Label = "担当者ｺｰﾄﾞ"
        Me.spdMaster_SheetView1.Columns.Get(4).Width = 90.0!
        Me.spdMaster_SheetView1.Columns.Get(5).Label = "担当者略名"
        Me.spdMaster_SheetView1.Columns.Get(5).Width = 88.0!
        Me.spdMaster_SheetView1.Columns.Get(6).Label = "登録日時"
        Me.spdMaster_SheetView1.Columns.Get(6).Width = 140.0!
        Me.spdMaster_SheetView1.Columns.Get(7).Label = "更新日時"
        Me.spdMaster_SheetView1.Columns.Get(7).Width = 140.0!
        Me.spdMaster_SheetView1.Columns.Get(8).Label = "入力担当者"
        Me.spdMaster_SheetView1.Columns.Get(8).Width = 95.0!
        Me.spdMaster_SheetView1.Columns.Get(9).Label = "更新回数"
        Me.spdMaster_SheetView1.Columns.Get(9).Width = 70.0!
        Me.spdMaster_SheetView1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMaster_SheetView1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.RowHeader.Columns.Default.Resizable = False
        Me.spdMaster_SheetView1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMaster_SheetView1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMaster_SheetView1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMaster_SheetView1.SheetCornerStyle.Parent = "CornerDefault"
        Me.spdMaster_SheetView1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMaster_SheetView1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtItiranNm
        '
        Me.txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtItiranNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranNm.DropDown.AllowDrop = False
        Me.txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranNm.HighlightText = True
        Me.txtItiranNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranNm.Location = New System.Drawing.Point(569, 140)
        Me.txtItiranNm.MaxLength = 20
        Me.txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranNm.Name = "txtItiranNm"
        Me.txtItiranNm.Size = New System.Drawing.Size(75, 18)
        Me.txtItiranNm.TabIndex = 2
        Me.txtItiranNm.Text = "分類名_"
        Me.txtItiranNm.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radMokuteki)
        Me.Panel2.Controls.Add(Me.radSiharai)
        Me.Panel2.Controls.Add(Me.ButtonPanel)
        Me.Panel2.Controls.Add(Me.ItemBanner2Panel)
        Me.Panel2.Controls.Add(Me.ItemBanner1Panel)
        Me.Panel2.Controls.Add(Me.ItemBannerRadio3)
        Me.Panel2.Controls.Add(Me.ItemBannerRadio2)
        Me.Panel2.Controls.Add(Me.ReturnSirRadio)
        Me.Panel2.Controls.Add(Me.radKeisyo)
        Me.Panel2.Controls.Add(Me.radHaitatuSir)
        Me.Panel2.Controls.Add(Me.radTani)
        Me.Panel2.Controls.Add(Me.ReturnRadio)
        Me.Panel2.Controls.Add(Me.DeliveryRadio)
        Me.Panel2.Controls.Add(Me.radHaitatu)
        Me.Panel2.Controls.Add(Me.BannerRadioSo)
        Me.Panel2.Controls.Add(Me.ItemBannerRadio1)
        Me.Panel2.Controls.Add(Me.BannerRadioSk)
        Me.Panel2.Controls.Add(Me.BannerRadioTk)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(790, C_HEIGHT_PNL_HYOJI)
        Me.Panel2.TabIndex = 0
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.DisplayButton)
        Me.ButtonPanel.Location = New System.Drawing.Point(594, 89)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(111, 38)
        Me.ButtonPanel.TabIndex = 15
        '
        'DisplayButton
        '
        Me.DisplayButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.DisplayButton.ForeColor = System.Drawing.Color.White
        Me.DisplayButton.Location = New System.Drawing.Point(3, 6)
        Me.DisplayButton.Name = "DisplayButton"
        Me.DisplayButton.Size = New System.Drawing.Size(100, 25)
        Me.DisplayButton.TabIndex = 15
        Me.DisplayButton.Text = "表示"
        Me.DisplayButton.UseVisualStyleBackColor = False
        '
        'ItemBanner2Panel
        '
        Me.ItemBanner2Panel.Controls.Add(Me.lblHinBnr2Title)
        Me.ItemBanner2Panel.Controls.Add(Me.ItemBanner2NameLabel)
        Me.ItemBanner2Panel.Controls.Add(Me.txtHinBnrCd2)
        Me.ItemBanner2Panel.Location = New System.Drawing.Point(303, 89)
        Me.ItemBanner2Panel.Name = "ItemBanner2Panel"
        Me.ItemBanner2Panel.Size = New System.Drawing.Size(289, 38)
        Me.ItemBanner2Panel.TabIndex = 14
        '
        'lblHinBnr2Title
        '
        Me.lblHinBnr2Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr2Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr2Title.Location = New System.Drawing.Point(3, 8)
        Me.lblHinBnr2Title.Name = "lblHinBnr2Title"
        Me.lblHinBnr2Title.Size = New System.Drawing.Size(79, 19)
        Me.lblHinBnr2Title.TabIndex = 160
        Me.lblHinBnr2Title.Text = "商品分類２"
        Me.lblHinBnr2Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ItemBanner2NameLabel
        '
        Me.ItemBanner2NameLabel.AutoSize = True
        Me.ItemBanner2NameLabel.Location = New System.Drawing.Point(137, 12)
        Me.ItemBanner2NameLabel.Name = "ItemBanner2NameLabel"
        Me.ItemBanner2NameLabel.Size = New System.Drawing.Size(147, 13)
        Me.ItemBanner2NameLabel.TabIndex = 159
        Me.ItemBanner2NameLabel.Text = "商品分類名あいうえお"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Remove
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(82, 8)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.ItemBanner2NameLabel
        Me.txtHinBnrCd2.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 14
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Remove
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(82, 9)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.ItemBanner1NameLabel
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = -1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 13
        Me.txtHinBnrCd1.Text = "1234"
        '
        'ItemBanner1NameLabel
        '
        Me.ItemBanner1NameLabel.AutoSize = True
        Me.ItemBanner1NameLabel.Location = New System.Drawing.Point(135, 13)
        Me.ItemBanner1NameLabel.Name = "ItemBanner1NameLabel"
        Me.ItemBanner1NameLabel.Size = New System.Drawing.Size(147, 13)
        Me.ItemBanner1NameLabel.TabIndex = 157
        Me.ItemBanner1NameLabel.Text = "商品分類名あいうえお"
        '
        'ItemBanner1Panel
        '
        Me.ItemBanner1Panel.Controls.Add(Me.lblHinBnr1Title)
        Me.ItemBanner1Panel.Controls.Add(Me.ItemBanner1NameLabel)
        Me.ItemBanner1Panel.Controls.Add(Me.txtHinBnrCd1)
        Me.ItemBanner1Panel.Location = New System.Drawing.Point(13, 89)
        Me.ItemBanner1Panel.Name = "ItemBanner1Panel"
        Me.ItemBanner1Panel.Size = New System.Drawing.Size(289, 38)
        Me.ItemBanner1Panel.TabIndex = 13
        '
        'lblHinBnr1Title
        '
        Me.lblHinBnr1Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr1Title.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr1Title.Location = New System.Drawing.Point(3, 9)
        Me.lblHinBnr1Title.Name = "lblHinBnr1Title"
        Me.lblHinBnr1Title.Size = New System.Drawing.Size(79, 19)
        Me.lblHinBnr1Title.TabIndex = 158
        Me.lblHinBnr1Title.Text = "商品分類１"
        Me.lblHinBnr1Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ItemBannerRadio3
        '
        Me.ItemBannerRadio3.Appearance = System.Windows.Forms.Appearance.Button
        Me.ItemBannerRadio3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ItemBannerRadio3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemBannerRadio3.ForeColor = System.Drawing.Color.White
        Me.ItemBannerRadio3.Location = New System.Drawing.Point(417, 6)
        Me.ItemBannerRadio3.Name = "ItemBannerRadio3"
        Me.ItemBannerRadio3.Size = New System.Drawing.Size(100, 25)
        Me.ItemBannerRadio3.TabIndex = 4
        Me.ItemBannerRadio3.Tag = "3"
        Me.ItemBannerRadio3.Text = "商品分類３"
        Me.ItemBannerRadio3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ItemBannerRadio3.UseVisualStyleBackColor = False
        '
        'ItemBannerRadio2
        '
        Me.ItemBannerRadio2.Appearance = System.Windows.Forms.Appearance.Button
        Me.ItemBannerRadio2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ItemBannerRadio2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemBannerRadio2.ForeColor = System.Drawing.Color.White
        Me.ItemBannerRadio2.Location = New System.Drawing.Point(316, 6)
        Me.ItemBannerRadio2.Name = "ItemBannerRadio2"
        Me.ItemBannerRadio2.Size = New System.Drawing.Size(100, 25)
        Me.ItemBannerRadio2.TabIndex = 3
        Me.ItemBannerRadio2.Tag = "3"
        Me.ItemBannerRadio2.Text = "商品分類２"
        Me.ItemBannerRadio2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ItemBannerRadio2.UseVisualStyleBackColor = False
        '
        'ReturnSirRadio
        '
        Me.ReturnSirRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ReturnSirRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ReturnSirRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReturnSirRadio.ForeColor = System.Drawing.Color.White
        Me.ReturnSirRadio.Location = New System.Drawing.Point(316, 34)
        Me.ReturnSirRadio.Name = "ReturnSirRadio"
        Me.ReturnSirRadio.Size = New System.Drawing.Size(100, 25)
        Me.ReturnSirRadio.TabIndex = 8
        Me.ReturnSirRadio.Tag = "3"
        Me.ReturnSirRadio.Text = "仕入返却区分"
        Me.ReturnSirRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ReturnSirRadio.UseVisualStyleBackColor = False
        '
        'radKeisyo
        '
        Me.radKeisyo.Appearance = System.Windows.Forms.Appearance.Button
        Me.radKeisyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radKeisyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radKeisyo.ForeColor = System.Drawing.Color.White
        Me.radKeisyo.Location = New System.Drawing.Point(316, 62)
        Me.radKeisyo.Name = "radKeisyo"
        Me.radKeisyo.Size = New System.Drawing.Size(100, 25)
        Me.radKeisyo.TabIndex = 13
        Me.radKeisyo.Tag = "3"
        Me.radKeisyo.Text = "敬称"
        Me.radKeisyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radKeisyo.UseVisualStyleBackColor = False
        '
        'radHaitatuSir
        '
        Me.radHaitatuSir.Appearance = System.Windows.Forms.Appearance.Button
        Me.radHaitatuSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radHaitatuSir.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radHaitatuSir.ForeColor = System.Drawing.Color.White
        Me.radHaitatuSir.Location = New System.Drawing.Point(215, 34)
        Me.radHaitatuSir.Name = "radHaitatuSir"
        Me.radHaitatuSir.Size = New System.Drawing.Size(100, 25)
        Me.radHaitatuSir.TabIndex = 7
        Me.radHaitatuSir.Tag = "3"
        Me.radHaitatuSir.Text = "仕入配達区分"
        Me.radHaitatuSir.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radHaitatuSir.UseVisualStyleBackColor = False
        '
        'radTani
        '
        Me.radTani.Appearance = System.Windows.Forms.Appearance.Button
        Me.radTani.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radTani.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radTani.ForeColor = System.Drawing.Color.White
        Me.radTani.Location = New System.Drawing.Point(215, 62)
        Me.radTani.Name = "radTani"
        Me.radTani.Size = New System.Drawing.Size(100, 25)
        Me.radTani.TabIndex = 12
        Me.radTani.Tag = "3"
        Me.radTani.Text = "単位"
        Me.radTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radTani.UseVisualStyleBackColor = False
        '
        'ReturnRadio
        '
        Me.ReturnRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.ReturnRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ReturnRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ReturnRadio.ForeColor = System.Drawing.Color.White
        Me.ReturnRadio.Location = New System.Drawing.Point(114, 34)
        Me.ReturnRadio.Name = "ReturnRadio"
        Me.ReturnRadio.Size = New System.Drawing.Size(100, 25)
        Me.ReturnRadio.TabIndex = 6
        Me.ReturnRadio.Tag = "3"
        Me.ReturnRadio.Text = "返却区分"
        Me.ReturnRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ReturnRadio.UseVisualStyleBackColor = False
        '
        'DeliveryRadio
        '
        Me.DeliveryRadio.Appearance = System.Windows.Forms.Appearance.Button
        Me.DeliveryRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.DeliveryRadio.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeliveryRadio.ForeColor = System.Drawing.Color.White
        Me.DeliveryRadio.Location = New System.Drawing.Point(114, 62)
        Me.DeliveryRadio.Name = "DeliveryRadio"
        Me.DeliveryRadio.Size = New System.Drawing.Size(100, 25)
        Me.DeliveryRadio.TabIndex = 11
        Me.DeliveryRadio.Tag = "3"
        Me.DeliveryRadio.Text = "地区"
        Me.DeliveryRadio.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DeliveryRadio.UseVisualStyleBackColor = False
        '
        'radHaitatu
        '
        Me.radHaitatu.Appearance = System.Windows.Forms.Appearance.Button
        Me.radHaitatu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radHaitatu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radHaitatu.ForeColor = System.Drawing.Color.White
        Me.radHaitatu.Location = New System.Drawing.Point(13, 34)
        Me.radHaitatu.Name = "radHaitatu"
        Me.radHaitatu.Size = New System.Drawing.Size(100, 25)
        Me.radHaitatu.TabIndex = 5
        Me.radHaitatu.Tag = "3"
        Me.radHaitatu.Text = "配達区分"
        Me.radHaitatu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radHaitatu.UseVisualStyleBackColor = False
        '
        'BannerRadioSo
        '
        Me.BannerRadioSo.Appearance = System.Windows.Forms.Appearance.Button
        Me.BannerRadioSo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.BannerRadioSo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BannerRadioSo.ForeColor = System.Drawing.Color.White
        Me.BannerRadioSo.Location = New System.Drawing.Point(13, 62)
        Me.BannerRadioSo.Name = "BannerRadioSo"
        Me.BannerRadioSo.Size = New System.Drawing.Size(100, 25)
        Me.BannerRadioSo.TabIndex = 10
        Me.BannerRadioSo.Tag = "3"
        Me.BannerRadioSo.Text = "倉庫分類"
        Me.BannerRadioSo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BannerRadioSo.UseVisualStyleBackColor = False
        '
        'ItemBannerRadio1
        '
        Me.ItemBannerRadio1.Appearance = System.Windows.Forms.Appearance.Button
        Me.ItemBannerRadio1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.ItemBannerRadio1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ItemBannerRadio1.ForeColor = System.Drawing.Color.White
        Me.ItemBannerRadio1.Location = New System.Drawing.Point(215, 6)
        Me.ItemBannerRadio1.Name = "ItemBannerRadio1"
        Me.ItemBannerRadio1.Size = New System.Drawing.Size(100, 25)
        Me.ItemBannerRadio1.TabIndex = 2
        Me.ItemBannerRadio1.Tag = "3"
        Me.ItemBannerRadio1.Text = "商品分類１"
        Me.ItemBannerRadio1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ItemBannerRadio1.UseVisualStyleBackColor = False
        '
        'BannerRadioSk
        '
        Me.BannerRadioSk.Appearance = System.Windows.Forms.Appearance.Button
        Me.BannerRadioSk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.BannerRadioSk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BannerRadioSk.ForeColor = System.Drawing.Color.White
        Me.BannerRadioSk.Location = New System.Drawing.Point(114, 6)
        Me.BannerRadioSk.Name = "BannerRadioSk"
        Me.BannerRadioSk.Size = New System.Drawing.Size(100, 25)
        Me.BannerRadioSk.TabIndex = 1
        Me.BannerRadioSk.Tag = "2"
        Me.BannerRadioSk.Text = "仕入先分類"
        Me.BannerRadioSk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BannerRadioSk.UseVisualStyleBackColor = False
        '
        'BannerRadioTk
        '
        Me.BannerRadioTk.Appearance = System.Windows.Forms.Appearance.Button
        Me.BannerRadioTk.BackColor = System.Drawing.Color.DarkSlateBlue
        Me.BannerRadioTk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BannerRadioTk.ForeColor = System.Drawing.Color.White
        Me.BannerRadioTk.Location = New System.Drawing.Point(13, 6)
        Me.BannerRadioTk.Name = "BannerRadioTk"
        Me.BannerRadioTk.Size = New System.Drawing.Size(100, 25)
        Me.BannerRadioTk.TabIndex = 0
        Me.BannerRadioTk.Tag = "1"
        Me.BannerRadioTk.Text = "得意先分類"
        Me.BannerRadioTk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BannerRadioTk.UseVisualStyleBackColor = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Remove
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(488, 140)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 1
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 497)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(792, 27)
        Me.pnlSetumei.TabIndex = 1
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 7)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'bgWorkerKousin
        '
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(362, 136)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 0
        Me.txtDummy.Text = "ダミー"
        Me.txtDummy.Visible = False
        '
        'bgWorkerHyoji
        '
        '
        'txtItiranTanCd
        '
        Me.txtItiranTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtItiranTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtItiranTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Remove
        Me.txtItiranTanCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Auto
        Me.txtItiranTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranTanCd.Format = "Aa9#"
        Me.txtItiranTanCd.HighlightText = True
        Me.txtItiranTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTanCd.Location = New System.Drawing.Point(659, 137)
        Me.txtItiranTanCd.MaxLength = 4
        Me.txtItiranTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranTanCd.Name = "txtItiranTanCd"
        Me.txtItiranTanCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranTanCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranTanCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranTanCd.orgInvalidCdClear = True
        Me.txtItiranTanCd.orgLabelNm1 = Nothing
        Me.txtItiranTanCd.orgLabelNm2 = Nothing
        Me.txtItiranTanCd.orgLabelRm = Nothing
        Me.txtItiranTanCd.orgNeedHinKouseihinFl = -1
        Me.txtItiranTanCd.orgNeedKeyDownSansyo = True
        Me.txtItiranTanCd.orgNeedValidCheck = True
        Me.txtItiranTanCd.orgNeedZaikoYou = False
        Me.txtItiranTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.GcShortcut1.SetShortcuts(Me.txtItiranTanCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtItiranTanCd}, New String() {"ShortcutClear"}))
        Me.txtItiranTanCd.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranTanCd.TabIndex = 4
        Me.txtItiranTanCd.Visible = False
        '
        'radSiharai
        '
        Me.radSiharai.Appearance = System.Windows.Forms.Appearance.Button
        Me.radSiharai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radSiharai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radSiharai.ForeColor = System.Drawing.Color.White
        Me.radSiharai.Location = New System.Drawing.Point(417, 34)
        Me.radSiharai.Name = "radSiharai"
        Me.radSiharai.Size = New System.Drawing.Size(100, 25)
        Me.radSiharai.TabIndex = 9
        Me.radSiharai.Tag = "3"
        Me.radSiharai.Text = "支払方法"
        Me.radSiharai.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radSiharai.UseVisualStyleBackColor = False
        '
        'radMokuteki
        '
        Me.radMokuteki.Appearance = System.Windows.Forms.Appearance.Button
        Me.radMokuteki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radMokuteki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radMokuteki.ForeColor = System.Drawing.Color.White
        Me.radMokuteki.Location = New System.Drawing.Point(417, 62)
        Me.radMokuteki.Name = "radMokuteki"
        Me.radMokuteki.Size = New System.Drawing.Size(100, 25)
        Me.radMokuteki.TabIndex = 17
        Me.radMokuteki.Tag = "14"
        Me.radMokuteki.Text = "使用目的"
        Me.radMokuteki.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radMokuteki.UseVisualStyleBackColor = False
        '
        'AuxClassificationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Name = "AuxClassificationForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMaster_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.DefaultStyle.Locked = False
        Me.spdMaster_Sheet1.Protect = True
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMaster_SheetView1.FilterBarHeaderStyle.Locked = False
        Me.spdMaster_SheetView1.FilterBar.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMaster_SheetView1.SheetCornerStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.RowHeader.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.DefaultStyle.Locked = False
        Me.spdMaster_SheetView1.Protect = True
        CType(Me.spdMaster_SheetView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ButtonPanel.ResumeLayout(False)
        Me.ItemBanner2Panel.ResumeLayout(False)
        Me.ItemBanner2Panel.PerformLayout()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ItemBanner1Panel.ResumeLayout(False)
        Me.ItemBanner1Panel.PerformLayout()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.pnlSetumei.PerformLayout()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub



    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ItemBannerRadio1 As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioSk As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioTk As System.Windows.Forms.RadioButton
    Friend WithEvents radTani As System.Windows.Forms.RadioButton
    Friend WithEvents DeliveryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioSo As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents radKeisyo As System.Windows.Forms.RadioButton
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents ItemBannerRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents ItemBannerRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents ReturnSirRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radHaitatuSir As System.Windows.Forms.RadioButton
    Friend WithEvents ReturnRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radHaitatu As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents spdMaster_SheetView1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents ItemBanner1NameLabel As System.Windows.Forms.Label
    Friend WithEvents ItemBanner2NameLabel As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents ItemBanner2Panel As System.Windows.Forms.Panel
    Friend WithEvents ItemBanner1Panel As System.Windows.Forms.Panel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents DisplayButton As System.Windows.Forms.Button
    Friend WithEvents radMokuteki As System.Windows.Forms.RadioButton
    Friend WithEvents radSiharai As System.Windows.Forms.RadioButton

End Class
