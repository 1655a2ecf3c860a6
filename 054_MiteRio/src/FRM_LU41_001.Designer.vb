Partial Class FRM_LU41_001
    Inherits MiteRio.FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem9 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem10 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem9 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem11 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem10 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem12 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem11 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem13 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem12 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem14 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem13 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem15 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem14 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem16 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem15 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem17 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem16 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem18 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label33 = New System.Windows.Forms.Label
        Me.cboJuni_Jigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblKomoku = New System.Windows.Forms.Label
        Me.chkSaleOther = New MiteRio.Ctl_ColorCheck
        Me.chkRental = New MiteRio.Ctl_ColorCheck
        Me.lblJuniKomoku = New System.Windows.Forms.Label
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblYmdHani = New System.Windows.Forms.Label
        Me.lblBassuiHjo = New System.Windows.Forms.Label
        Me.cboSort = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSort = New System.Windows.Forms.Label
        Me.lblBunruiRm = New System.Windows.Forms.Label
        Me.txtBunrui = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.chkAra = New MiteRio.Ctl_ColorCheck
        Me.chkUri = New MiteRio.Ctl_ColorCheck
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.radSur = New MiteRio.Ctl_ColorRadio
        Me.radAra = New MiteRio.Ctl_ColorRadio
        Me.radUri = New MiteRio.Ctl_ColorRadio
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboSyukei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboTyohyo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.spdMain = New FarPoint.Win.Spread.FpSpread
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.spdMain_Sheet2 = New FarPoint.Win.Spread.SheetView
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chrtMain = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chrtShare = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.tabSuii = New System.Windows.Forms.TabControl
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.chartSuii = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.cboJuni_Jigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBunrui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSyukei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.chrtMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.chrtShare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.tabSuii.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.chartSuii, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 521)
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
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売上分析表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.tabMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 487)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.cboJuni_Jigyou)
        Me.Panel1.Controls.Add(Me.lblKomoku)
        Me.Panel1.Controls.Add(Me.chkSaleOther)
        Me.Panel1.Controls.Add(Me.chkRental)
        Me.Panel1.Controls.Add(Me.lblJuniKomoku)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.lblYmdHani)
        Me.Panel1.Controls.Add(Me.lblBassuiHjo)
        Me.Panel1.Controls.Add(Me.cboSort)
        Me.Panel1.Controls.Add(Me.lblSort)
        Me.Panel1.Controls.Add(Me.lblBunruiRm)
        Me.Panel1.Controls.Add(Me.txtBunrui)
        Me.Panel1.Controls.Add(Me.chkAra)
        Me.Panel1.Controls.Add(Me.chkUri)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.radSur)
        Me.Panel1.Controls.Add(Me.radAra)
        Me.Panel1.Controls.Add(Me.radUri)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cboSyukei)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cboTyohyo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 152)
        Me.Panel1.TabIndex = 0
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(17, 69)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(125, 19)
        Me.Label33.TabIndex = 44
        Me.Label33.Text = "伝票の事業所"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJuni_Jigyou
        '
        Me.cboJuni_Jigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboJuni_Jigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJuni_Jigyou.DropDown.AllowResize = False
        Me.cboJuni_Jigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJuni_Jigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboJuni_Jigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJuni_Jigyou.ListHeaderPane.Visible = False
        Me.cboJuni_Jigyou.Location = New System.Drawing.Point(143, 69)
        Me.cboJuni_Jigyou.Name = "cboJuni_Jigyou"
        Me.cboJuni_Jigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJuni_Jigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJuni_Jigyou.TabIndex = 7
        '
        'lblKomoku
        '
        Me.lblKomoku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKomoku.Location = New System.Drawing.Point(576, 92)
        Me.lblKomoku.Name = "lblKomoku"
        Me.lblKomoku.Size = New System.Drawing.Size(65, 19)
        Me.lblKomoku.TabIndex = 43
        Me.lblKomoku.Text = "項目"
        Me.lblKomoku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSaleOther
        '
        Me.chkSaleOther.AutoSize = True
        Me.chkSaleOther.Location = New System.Drawing.Point(460, 95)
        Me.chkSaleOther.Name = "chkSaleOther"
        Me.chkSaleOther.Size = New System.Drawing.Size(110, 17)
        Me.chkSaleOther.TabIndex = 10
        Me.chkSaleOther.Text = "販売・その他"
        Me.chkSaleOther.UseVisualStyleBackColor = True
        '
        'chkRental
        '
        Me.chkRental.AutoSize = True
        Me.chkRental.Location = New System.Drawing.Point(372, 94)
        Me.chkRental.Name = "chkRental"
        Me.chkRental.Size = New System.Drawing.Size(82, 17)
        Me.chkRental.TabIndex = 9
        Me.chkRental.Text = "レンタル"
        Me.chkRental.UseVisualStyleBackColor = True
        '
        'lblJuniKomoku
        '
        Me.lblJuniKomoku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJuniKomoku.Location = New System.Drawing.Point(121, 125)
        Me.lblJuniKomoku.Name = "lblJuniKomoku"
        Me.lblJuniKomoku.Size = New System.Drawing.Size(71, 19)
        Me.lblJuniKomoku.TabIndex = C_SUII_COLWIDTH_URIARA
        Me.lblJuniKomoku.Text = "順位項目"
        Me.lblJuniKomoku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Word
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(425, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Restore]
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 18, 1, 6, 0)
        '
        'lblYmdHani
        '
        Me.lblYmdHani.Location = New System.Drawing.Point(558, 13)
        Me.lblYmdHani.Name = "lblYmdHani"
        Me.lblYmdHani.Size = New System.Drawing.Size(177, 31)
        Me.lblYmdHani.TabIndex = 39
        Me.lblYmdHani.Text = "(指定可能範囲:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "yyyy/mm/dd～yyyy/mm/dd)"
        '
        'lblBassuiHjo
        '
        Me.lblBassuiHjo.Location = New System.Drawing.Point(17, 111)
        Me.lblBassuiHjo.Name = "lblBassuiHjo"
        Me.lblBassuiHjo.Size = New System.Drawing.Size(77, 12)
        Me.lblBassuiHjo.TabIndex = 38
        Me.lblBassuiHjo.Text = "Label9"
        Me.lblBassuiHjo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBassuiHjo.Visible = False
        '
        'cboSort
        '
        Me.cboSort.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboSort.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSort.DropDown.AllowResize = False
        Me.cboSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSort.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboSort.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem5.Value = "得意先コード順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "分類別得意先コード順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        SubItem7.Value = "主担当者別得意先コード順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "得意先カナ順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        SubItem9.Value = "分類別得意先カナ順"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem9})
        SubItem10.Value = "主担当者別得意先カナ順"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem10})
        SubItem11.Value = "地区別得意先コード順"
        ListItem9.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem11})
        Me.cboSort.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4, ListItem5, ListItem6, ListItem7, ListItem8, ListItem9})
        Me.cboSort.ListHeaderPane.Visible = False
        Me.cboSort.Location = New System.Drawing.Point(288, 47)
        Me.cboSort.Name = "cboSort"
        Me.cboSort.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSort.Size = New System.Drawing.Size(251, 19)
        Me.cboSort.TabIndex = 4
        '
        'lblSort
        '
        Me.lblSort.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSort.Location = New System.Drawing.Point(217, 47)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(71, 19)
        Me.lblSort.TabIndex = 36
        Me.lblSort.Text = "並び順"
        Me.lblSort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBunruiRm
        '
        Me.lblBunruiRm.AutoSize = True
        Me.lblBunruiRm.Location = New System.Drawing.Point(143, 95)
        Me.lblBunruiRm.Name = "lblBunruiRm"
        Me.lblBunruiRm.Size = New System.Drawing.Size(147, 13)
        Me.lblBunruiRm.TabIndex = 35
        Me.lblBunruiRm.Text = "ＫＫＫＫＫあいうえお"
        '
        'txtBunrui
        '
        Me.txtBunrui.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtBunrui.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Convert
        Me.txtBunrui.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtBunrui.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBunrui.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtBunrui.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtBunrui.Format = "Aa9#"
        Me.txtBunrui.HighlightText = True
        Me.txtBunrui.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBunrui.Location = New System.Drawing.Point(88, 92)
        Me.txtBunrui.MaxLength = 2
        Me.txtBunrui.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBunrui.Name = "txtBunrui"
        Me.txtBunrui.orgHinBnrCd1Text = Nothing
        Me.txtBunrui.orgHinBnrCd2Text = Nothing
        Me.txtBunrui.orgHinBnrCd3Text = Nothing
        Me.txtBunrui.orgInvalidCdClear = True
        Me.txtBunrui.orgLabelNm1 = Nothing
        Me.txtBunrui.orgLabelNm2 = Nothing
        Me.txtBunrui.orgLabelRm = Me.lblBunruiRm
        Me.txtBunrui.orgNeedHinKouseihinFl = -1
        Me.txtBunrui.orgNeedKeyDownSansyo = True
        Me.txtBunrui.orgNeedValidCheck = True
        Me.txtBunrui.orgNeedZaikoYou = False
        Me.txtBunrui.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBunrui.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Jigyou
        Me.txtBunrui.Size = New System.Drawing.Size(55, 19)
        Me.txtBunrui.TabIndex = 8
        Me.txtBunrui.Text = "12"
        '
        'chkAra
        '
        Me.chkAra.AutoSize = True
        Me.chkAra.Location = New System.Drawing.Point(706, 94)
        Me.chkAra.Name = "chkAra"
        Me.chkAra.Size = New System.Drawing.Size(54, 17)
        Me.chkAra.TabIndex = 12
        Me.chkAra.Text = "粗利"
        Me.chkAra.UseVisualStyleBackColor = True
        '
        'chkUri
        '
        Me.chkUri.AutoSize = True
        Me.chkUri.Location = New System.Drawing.Point(646, 94)
        Me.chkUri.Name = "chkUri"
        Me.chkUri.Size = New System.Drawing.Size(54, 17)
        Me.chkUri.TabIndex = 11
        Me.chkUri.Text = "売上"
        Me.chkUri.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(17, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 19)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "分類"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(404, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "～"
        '
        'radSur
        '
        Me.radSur.AutoSize = True
        Me.radSur.Location = New System.Drawing.Point(372, 126)
        Me.radSur.Name = "radSur"
        Me.radSur.Size = New System.Drawing.Size(81, 17)
        Me.radSur.TabIndex = 6
        Me.radSur.TabStop = True
        Me.radSur.Text = "売上数量"
        Me.radSur.UseVisualStyleBackColor = True
        '
        'radAra
        '
        Me.radAra.AutoSize = True
        Me.radAra.Location = New System.Drawing.Point(291, 126)
        Me.radAra.Name = "radAra"
        Me.radAra.Size = New System.Drawing.Size(81, 17)
        Me.radAra.TabIndex = 5
        Me.radAra.TabStop = True
        Me.radAra.Text = "粗利金額"
        Me.radAra.UseVisualStyleBackColor = True
        '
        'radUri
        '
        Me.radUri.AutoSize = True
        Me.radUri.Location = New System.Drawing.Point(204, 126)
        Me.radUri.Name = "radUri"
        Me.radUri.Size = New System.Drawing.Size(81, 17)
        Me.radUri.TabIndex = 4
        Me.radUri.TabStop = True
        Me.radUri.Text = "売上金額"
        Me.radUri.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(295, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 19)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "種別"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSyukei
        '
        Me.cboSyukei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboSyukei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSyukei.DropDown.AllowResize = False
        Me.cboSyukei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSyukei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboSyukei.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem12.Value = "得意先コード順"
        ListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem12})
        SubItem13.Value = "分類別得意先コード順"
        ListItem11.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem13})
        SubItem14.Value = "主担当者別得意先コード順"
        ListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem14})
        SubItem15.Value = "得意先カナ順"
        ListItem13.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem15})
        SubItem16.Value = "分類別得意先カナ順"
        ListItem14.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem16})
        SubItem17.Value = "主担当者別得意先カナ順"
        ListItem15.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem17})
        SubItem18.Value = "地区別得意先コード順"
        ListItem16.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem18})
        Me.cboSyukei.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem10, ListItem11, ListItem12, ListItem13, ListItem14, ListItem15, ListItem16})
        Me.cboSyukei.ListHeaderPane.Visible = False
        Me.cboSyukei.Location = New System.Drawing.Point(88, 47)
        Me.cboSyukei.MaxDropDownItems = 11
        Me.cboSyukei.Name = "cboSyukei"
        Me.cboSyukei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSyukei.Size = New System.Drawing.Size(123, 19)
        Me.cboSyukei.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(17, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "集計単位"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Word
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(288, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Restore]
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(112, 19)
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 18, 1, 8, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 117)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 14
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 117)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(556, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "税抜金額で出力します"
        '
        'cboTyohyo
        '
        Me.cboTyohyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Enable
        Me.cboTyohyo.BackColor = System.Drawing.Color.White
        Me.cboTyohyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTyohyo.DropDown.AllowResize = False
        Me.cboTyohyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyohyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Office2007
        Me.cboTyohyo.ForeColor = System.Drawing.Color.Black
        Me.cboTyohyo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTyohyo.ListHeaderPane.Visible = False
        Me.cboTyohyo.Location = New System.Drawing.Point(88, 25)
        Me.cboTyohyo.Name = "cboTyohyo"
        Me.cboTyohyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTyohyo.Size = New System.Drawing.Size(123, 19)
        Me.cboTyohyo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(17, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "帳票種別"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(217, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet2, Row 0, Column 8, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(3, 3)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1, Me.spdMain_Sheet2})
        Me.spdMain.Size = New System.Drawing.Size(774, 298)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 4)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        Me.spdMain.SetViewportLeftColumn(1, 0, 9)
        Me.spdMain.SetActiveViewport(1, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 10
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 0).Value = "XXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 5).ParseFormatString = "P"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = 0.9990000000000001
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "P"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 0.9990000000000001
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "P"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99.999
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "順位"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "得意先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番名称"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "売上金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "構成比"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "累計比"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "伸率"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "前年"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "粗利金額"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(0).Label = "順位"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 45.0!
        Me.spdMain_Sheet1.Columns.Get(1).Label = "得意先コード"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 110.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "得意先略名"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "規格・型番名称"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 155.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "売上金額"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 101.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "構成比"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 52.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "累計比"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 52.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "伸率"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 52.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "前年"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 101.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "粗利金額"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 101.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 4
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatThin, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatThin, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spdMain_Sheet2
        '
        Me.spdMain_Sheet2.Reset()
        Me.spdMain_Sheet2.SheetName = "Sheet2"
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet2.ColumnCount = 9
        Me.spdMain_Sheet2.RowCount = 1
        Me.spdMain_Sheet2.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet2.Cells.Get(0, 2).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet2.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet2.Cells.Get(0, 5).Value = "ＫＫ"
        Me.spdMain_Sheet2.Cells.Get(0, 7).Value = "前年実績"
        Me.spdMain_Sheet2.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet2.Cells.Get(0, 8).Value = 99999999999L
        Me.spdMain_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdMain_Sheet2.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "数値0フラグ"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "分類コード"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "得意先コード"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "略名"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "売上/粗利フラグ"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "　"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "項目コード"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "項目"
        Me.spdMain_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "9999年99月"
        Me.spdMain_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet2.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Columns.Get(0).Label = "数値0フラグ"
        Me.spdMain_Sheet2.Columns.Get(0).Width = 44.0!
        Me.spdMain_Sheet2.Columns.Get(1).Label = "分類コード"
        Me.spdMain_Sheet2.Columns.Get(1).Width = 46.0!
        Me.spdMain_Sheet2.Columns.Get(2).Label = "得意先コード"
        Me.spdMain_Sheet2.Columns.Get(2).Width = 110.0!
        Me.spdMain_Sheet2.Columns.Get(3).Label = "略名"
        Me.spdMain_Sheet2.Columns.Get(3).Width = 160.0!
        Me.spdMain_Sheet2.Columns.Get(4).Label = "売上/粗利フラグ"
        Me.spdMain_Sheet2.Columns.Get(4).Width = 48.0!
        Me.spdMain_Sheet2.Columns.Get(5).Label = "　"
        Me.spdMain_Sheet2.Columns.Get(5).Width = 40.0!
        Me.spdMain_Sheet2.Columns.Get(6).Label = "項目コード"
        Me.spdMain_Sheet2.Columns.Get(6).Width = 35.0!
        Me.spdMain_Sheet2.Columns.Get(7).Label = "項目"
        Me.spdMain_Sheet2.Columns.Get(7).Width = 70.0!
        Me.spdMain_Sheet2.Columns.Get(8).Label = "9999年99月"
        Me.spdMain_Sheet2.Columns.Get(8).Width = 117.0!
        Me.spdMain_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.FrozenColumnCount = 9
        Me.spdMain_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet2.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatThin, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Protect = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.Resizable = True
        Me.spdMain_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet2.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet2.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet2.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet2.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatSolid, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.FlatThin, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet2.Visible = False
        Me.spdMain_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.TabPage1)
        Me.tabMain.Controls.Add(Me.TabPage2)
        Me.tabMain.Controls.Add(Me.TabPage3)
        Me.tabMain.Controls.Add(Me.TabPage4)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 152)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(788, 331)
        Me.tabMain.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.spdMain)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(780, 304)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "表"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chrtMain)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(780, 307)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "グラフ"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chrtMain
        '
        ChartArea1.Name = "ChartArea1"
        Me.chrtMain.ChartAreas.Add(ChartArea1)
        Me.chrtMain.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.Name = "Legend1"
        Me.chrtMain.Legends.Add(Legend1)
        Me.chrtMain.Location = New System.Drawing.Point(3, 3)
        Me.chrtMain.Name = "chrtMain"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.chrtMain.Series.Add(Series1)
        Me.chrtMain.Size = New System.Drawing.Size(774, 301)
        Me.chrtMain.TabIndex = 0
        Me.chrtMain.Text = "Chart1"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chrtShare)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(780, 307)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "シェア"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chrtShare
        '
        ChartArea2.Name = "ChartArea1"
        Me.chrtShare.ChartAreas.Add(ChartArea2)
        Me.chrtShare.Dock = System.Windows.Forms.DockStyle.Fill
        Legend2.Name = "Legend1"
        Me.chrtShare.Legends.Add(Legend2)
        Me.chrtShare.Location = New System.Drawing.Point(0, 0)
        Me.chrtShare.Name = "chrtShare"
        Series2.ChartArea = "ChartArea1"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.chrtShare.Series.Add(Series2)
        Me.chrtShare.Size = New System.Drawing.Size(780, 307)
        Me.chrtShare.TabIndex = 0
        Me.chrtShare.Text = "Chart2"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.tabSuii)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(780, 307)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "推移"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'tabSuii
        '
        Me.tabSuii.Controls.Add(Me.TabPage5)
        Me.tabSuii.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSuii.Location = New System.Drawing.Point(0, 0)
        Me.tabSuii.Name = "tabSuii"
        Me.tabSuii.SelectedIndex = 0
        Me.tabSuii.Size = New System.Drawing.Size(780, 307)
        Me.tabSuii.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.chartSuii)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(772, 280)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "××"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'chartSuii
        '
        ChartArea3.Name = "ChartArea1"
        Me.chartSuii.ChartAreas.Add(ChartArea3)
        Me.chartSuii.Dock = System.Windows.Forms.DockStyle.Fill
        Legend3.Name = "Legend1"
        Me.chartSuii.Legends.Add(Legend3)
        Me.chartSuii.Location = New System.Drawing.Point(3, 3)
        Me.chartSuii.Name = "chartSuii"
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        Me.chartSuii.Series.Add(Series3)
        Me.chartSuii.Size = New System.Drawing.Size(766, 274)
        Me.chartSuii.TabIndex = 0
        Me.chartSuii.Text = "Chart3"
        '
        'FRM_LU41_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 563)
        Me.Name = "FRM_LU41_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboJuni_Jigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBunrui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSyukei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTyohyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.chrtMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.chrtShare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.tabSuii.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        CType(Me.chartSuii, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
