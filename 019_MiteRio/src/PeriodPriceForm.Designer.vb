<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PeriodPriceForm
    Inherits MiteRio.FRM_COM01_001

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
        Me.components = New System.ComponentModel.Container
        Dim c As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev
        Me.grpHead = New System.Windows.Forms.GroupBox
        Me.btnKakutei = New System.Windows.Forms.Button
        Me.lblHinNm2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblHinNm = New System.Windows.Forms.Label
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlKbn = New System.Windows.Forms.Panel
        Me.radKikanFl_Rit = New MiteRio.Ctl_ColorRadio
        Me.radKikanFl_Tnk = New MiteRio.Ctl_ColorRadio
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpMeisai = New System.Windows.Forms.GroupBox
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMeisai = New FarPoint.Win.Spread.FpSpread
        Me.spdMeisai_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.txtDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranTnk = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnDelRow = New System.Windows.Forms.Button
        Me.btnAddRow = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSetumei = New System.Windows.Forms.Label
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpHead.SuspendLayout()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKbn.SuspendLayout()
        Me.grpMeisai.SuspendLayout()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTnk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "商品別期間単価登録"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpMeisai)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.grpHead)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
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
        'grpHead
        '
        Me.grpHead.Controls.Add(Me.btnKakutei)
        Me.grpHead.Controls.Add(Me.lblHinNm2)
        Me.grpHead.Controls.Add(Me.Label8)
        Me.grpHead.Controls.Add(Me.lblHinNm)
        Me.grpHead.Controls.Add(Me.txtHinCd)
        Me.grpHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHead.Location = New System.Drawing.Point(0, 0)
        Me.grpHead.Name = "grpHead"
        Me.grpHead.Size = New System.Drawing.Size(788, 67)
        Me.grpHead.TabIndex = 0
        Me.grpHead.TabStop = False
        Me.grpHead.Text = "商品指定"
        '
        'btnKakutei
        '
        Me.btnKakutei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKakutei.ForeColor = System.Drawing.Color.White
        Me.btnKakutei.Location = New System.Drawing.Point(667, 36)
        Me.btnKakutei.Name = "btnKakutei"
        Me.btnKakutei.Size = New System.Drawing.Size(111, 24)
        Me.btnKakutei.TabIndex = 1
        Me.btnKakutei.Text = "入力へ進む"
        Me.btnKakutei.UseVisualStyleBackColor = False
        '
        'lblHinNm2
        '
        Me.lblHinNm2.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm2.Location = New System.Drawing.Point(515, 16)
        Me.lblHinNm2.Name = "lblHinNm2"
        Me.lblHinNm2.Size = New System.Drawing.Size(157, 19)
        Me.lblHinNm2.TabIndex = 32
        Me.lblHinNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(12, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 19)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "商品"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinNm
        '
        Me.lblHinNm.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm.Location = New System.Drawing.Point(218, 16)
        Me.lblHinNm.Name = "lblHinNm"
        Me.lblHinNm.Size = New System.Drawing.Size(296, 19)
        Me.lblHinNm.TabIndex = 27
        Me.lblHinNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.txtHinCd.Location = New System.Drawing.Point(87, 16)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Me.lblHinNm
        Me.txtHinCd.orgLabelNm2 = Me.lblHinNm2
        Me.txtHinCd.orgLabelRm = Nothing
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(128, 19)
        Me.txtHinCd.TabIndex = 0
        Me.txtHinCd.Text = "12345678901234"
        '
        'pnlKbn
        '
        Me.pnlKbn.Controls.Add(Me.radKikanFl_Rit)
        Me.pnlKbn.Controls.Add(Me.radKikanFl_Tnk)
        Me.pnlKbn.Location = New System.Drawing.Point(84, 6)
        Me.pnlKbn.Name = "pnlKbn"
        Me.pnlKbn.Size = New System.Drawing.Size(200, 20)
        Me.pnlKbn.TabIndex = 0
        '
        'radKikanFl_Rit
        '
        Me.radKikanFl_Rit.AutoSize = True
        Me.radKikanFl_Rit.Location = New System.Drawing.Point(5, 2)
        Me.radKikanFl_Rit.Name = "radKikanFl_Rit"
        Me.radKikanFl_Rit.Size = New System.Drawing.Size(81, 17)
        Me.radKikanFl_Rit.TabIndex = 0
        Me.radKikanFl_Rit.Text = "期間掛率"
        Me.radKikanFl_Rit.UseVisualStyleBackColor = True
        '
        'radKikanFl_Tnk
        '
        Me.radKikanFl_Tnk.AutoSize = True
        Me.radKikanFl_Tnk.Location = New System.Drawing.Point(98, 2)
        Me.radKikanFl_Tnk.Name = "radKikanFl_Tnk"
        Me.radKikanFl_Tnk.Size = New System.Drawing.Size(81, 17)
        Me.radKikanFl_Tnk.TabIndex = 1
        Me.radKikanFl_Tnk.Text = "期間単価"
        Me.radKikanFl_Tnk.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 19)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "登録区分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpMeisai
        '
        Me.grpMeisai.Controls.Add(Me.txtItiranStr)
        Me.grpMeisai.Controls.Add(Me.spdMeisai)
        Me.grpMeisai.Controls.Add(Me.txtDummy)
        Me.grpMeisai.Controls.Add(Me.txtItiranTnk)
        Me.grpMeisai.Controls.Add(Me.txtItiranNum)
        Me.grpMeisai.Controls.Add(Me.Panel2)
        Me.grpMeisai.Controls.Add(Me.Panel3)
        Me.grpMeisai.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMeisai.Location = New System.Drawing.Point(0, 67)
        Me.grpMeisai.Name = "grpMeisai"
        Me.grpMeisai.Size = New System.Drawing.Size(788, 389)
        Me.grpMeisai.TabIndex = 1
        Me.grpMeisai.TabStop = False
        Me.grpMeisai.Text = "期間単価情報"
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(369, 116)
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranStr, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtItiranStr}, New String() {"ShortcutClear"}))
        Me.txtItiranStr.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranStr.TabIndex = 6
        Me.txtItiranStr.Text = "KKK"
        Me.txtItiranStr.Visible = False
        '
        'spdMeisai
        '
        Me.spdMeisai.AccessibleDescription = "spdMeisai, Sheet1, Row 0, Column 0, "
        Me.spdMeisai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spdMeisai.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdMeisai.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMeisai.Location = New System.Drawing.Point(42, 155)
        Me.spdMeisai.Name = "spdMeisai"
        Me.spdMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMeisai.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMeisai_Sheet1})
        Me.spdMeisai.Size = New System.Drawing.Size(743, 233)
        Me.spdMeisai.TabIndex = 3
        '
        'spdMeisai_Sheet1
        '
        Me.spdMeisai_Sheet1.Reset()
        Me.spdMeisai_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMeisai_Sheet1.ColumnCount = 9
        Me.spdMeisai_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMeisai_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(c.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMeisai_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMeisai_Sheet1.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spdMeisai_Sheet1.Cells.Get(0, 1).Value = 999
        Me.spdMeisai_Sheet1.Cells.Get(0, 2).Value = "か月"
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).ParseFormatInfo = CType(c.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMeisai_Sheet1.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spdMeisai_Sheet1.Cells.Get(0, 3).Value = 999
        Me.spdMeisai_Sheet1.Cells.Get(0, 4).Value = "日まで"
        Me.spdMeisai_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫ"
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).ParseFormatInfo = CType(c.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).ParseFormatString = "N"
        Me.spdMeisai_Sheet1.Cells.Get(0, 6).Value = 1.05
        Me.spdMeisai_Sheet1.Cells.Get(0, 7).Value = "9,999,999.0000▼"
        Me.spdMeisai_Sheet1.Cells.Get(0, 8).Value = "9,999,999.0000▼"
        Me.spdMeisai_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).ColumnSpan = 4
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "期間"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "名称"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "掛率"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "単価(税抜)"
        Me.spdMeisai_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "単価(税込)"
        Me.spdMeisai_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMeisai_Sheet1.Columns.Get(0).Label = "削除"
        Me.spdMeisai_Sheet1.Columns.Get(0).Width = 52.0!
        Me.spdMeisai_Sheet1.Columns.Get(1).Label = "期間"
        Me.spdMeisai_Sheet1.Columns.Get(1).Width = 50.0!
        Me.spdMeisai_Sheet1.Columns.Get(2).Width = 36.0!
        Me.spdMeisai_Sheet1.Columns.Get(3).Width = 50.0!
        Me.spdMeisai_Sheet1.Columns.Get(4).Width = 53.0!
        Me.spdMeisai_Sheet1.Columns.Get(5).Label = "名称"
        Me.spdMeisai_Sheet1.Columns.Get(5).Width = 65.0!
        Me.spdMeisai_Sheet1.Columns.Get(6).Label = "掛率"
        Me.spdMeisai_Sheet1.Columns.Get(6).Width = 64.0!
        Me.spdMeisai_Sheet1.Columns.Get(7).Label = "単価(税抜)"
        Me.spdMeisai_Sheet1.Columns.Get(7).Width = 125.0!
        Me.spdMeisai_Sheet1.Columns.Get(8).Label = "単価(税込)"
        Me.spdMeisai_Sheet1.Columns.Get(8).Width = 125.0!
        Me.spdMeisai_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMeisai_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMeisai_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMeisai_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMeisai_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMeisai_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMeisai_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMeisai_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        '  Return to A1 reference style
        Me.spdMeisai_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'txtDummy
        '
        Me.txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDummy.HighlightText = True
        Me.txtDummy.Location = New System.Drawing.Point(138, 60)
        Me.txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(120, 20)
        Me.txtDummy.TabIndex = 0
        Me.txtDummy.Text = "ダミー"
        '
        'txtItiranTnk
        '
        Me.txtItiranTnk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranTnk.AllowDeleteToNull = True
        Me.txtItiranTnk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTnk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranTnk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranTnk.HighlightText = True
        Me.txtItiranTnk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTnk.Location = New System.Drawing.Point(405, 60)
        Me.txtItiranTnk.Name = "txtItiranTnk"
        Me.txtItiranTnk.orgDisableArrowKeys = True
        Me.txtItiranTnk.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtItiranTnk.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranTnk.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranTnk.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranTnk.Spin.AllowSpin = False
        Me.txtItiranTnk.Spin.SpinOnKeys = False
        Me.txtItiranTnk.TabIndex = 2
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.AllowDeleteToNull = True
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(273, 60)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = True
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clear
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.GcShortcut1.SetShortcuts(Me.txtItiranNum, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Delete, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranNum, Me.txtItiranNum}, New String() {"SetZero", "SwitchDropDown"}))
        Me.txtItiranNum.Size = New System.Drawing.Size(120, 20)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinMode = GrapeCity.Win.Editors.NumberSpinMode.Increment
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.Spin.Wrap = False
        Me.txtItiranNum.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnDown)
        Me.Panel2.Controls.Add(Me.btnUp)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(3, 49)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(39, 337)
        Me.Panel2.TabIndex = 5
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDown.ForeColor = System.Drawing.Color.White
        Me.btnDown.Location = New System.Drawing.Point(7, 109)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(25, 40)
        Me.btnDown.TabIndex = 0
        Me.btnDown.TabStop = False
        Me.btnDown.Text = "▼"
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUp.ForeColor = System.Drawing.Color.White
        Me.btnUp.Location = New System.Drawing.Point(7, 65)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(25, 40)
        Me.btnUp.TabIndex = 0
        Me.btnUp.TabStop = False
        Me.btnUp.Text = "▲"
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlKbn)
        Me.Panel3.Controls.Add(Me.btnDelRow)
        Me.Panel3.Controls.Add(Me.btnAddRow)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(782, 33)
        Me.Panel3.TabIndex = 0
        '
        'btnDelRow
        '
        Me.btnDelRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelRow.ForeColor = System.Drawing.Color.White
        Me.btnDelRow.Location = New System.Drawing.Point(451, 3)
        Me.btnDelRow.Name = "btnDelRow"
        Me.btnDelRow.Size = New System.Drawing.Size(82, 24)
        Me.btnDelRow.TabIndex = 2
        Me.btnDelRow.TabStop = False
        Me.btnDelRow.Text = "行削除(&D)"
        Me.btnDelRow.UseVisualStyleBackColor = False
        '
        'btnAddRow
        '
        Me.btnAddRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAddRow.ForeColor = System.Drawing.Color.White
        Me.btnAddRow.Location = New System.Drawing.Point(363, 3)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(82, 24)
        Me.btnAddRow.TabIndex = 1
        Me.btnAddRow.TabStop = False
        Me.btnAddRow.Text = "行追加(&A)"
        Me.btnAddRow.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblSetumei)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 456)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 30)
        Me.Panel1.TabIndex = 4
        '
        'lblSetumei
        '
        Me.lblSetumei.Location = New System.Drawing.Point(0, 3)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSetumei.Size = New System.Drawing.Size(77, 13)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        '
        'PeriodPriceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_M61_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpHead.ResumeLayout(False)
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKbn.ResumeLayout(False)
        Me.pnlKbn.PerformLayout()
        Me.grpMeisai.ResumeLayout(False)
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMeisai_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMeisai_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.DefaultStyle.Locked = False
        Me.spdMeisai_Sheet1.Protect = True
        CType(Me.spdMeisai_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDummy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTnk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpHead As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpMeisai As System.Windows.Forms.GroupBox
    Friend WithEvents spdMeisai As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMeisai_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnKakutei As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHinNm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents lblHinNm2 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents radKikanFl_Tnk As MiteRio.Ctl_ColorRadio
    Friend WithEvents radKikanFl_Rit As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtItiranTnk As MiteRio.Ctl_GcColorNum
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDelRow As System.Windows.Forms.Button
    Friend WithEvents pnlKbn As System.Windows.Forms.Panel
    Friend WithEvents txtItiranStr As MiteRio.Ctl_GcColorText
End Class
