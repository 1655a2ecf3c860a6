Partial Class DeliveryListForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ButtonCellType1 As FarPoint.Win.Spread.CellType.ButtonCellType = New FarPoint.Win.Spread.CellType.ButtonCellType()
        Dim DateMinuteDisplayField1 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateSecondDisplayField1 As GrapeCity.Win.Editors.Fields.DateSecondDisplayField = New GrapeCity.Win.Editors.Fields.DateSecondDisplayField()
        Dim DateMinuteField1 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateSecondField1 As GrapeCity.Win.Editors.Fields.DateSecondField = New GrapeCity.Win.Editors.Fields.DateSecondField()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.rdoHaiTanBetu = New MiteRio.Ctl_ColorRadio()
        Me.rdoHaiNoBetu = New MiteRio.Ctl_ColorRadio()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkNoHaiYmdPri = New MiteRio.Ctl_ColorCheck()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.txtHaisoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboJigyoCd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblUnsoTanRm = New System.Windows.Forms.Label()
        Me.txtHaisoTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnTizu = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkGetHaisoOnly = New MiteRio.Ctl_ColorCheck()
        Me.chkGetIn = New MiteRio.Ctl_ColorCheck()
        Me.chkGetOut = New MiteRio.Ctl_ColorCheck()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ResultSpread = New FarPoint.Win.Spread.FpSpread()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_ShowTizu = New System.Windows.Forms.ToolStripMenuItem()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.cboItiranHaisoTanto = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranHaisoYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranTime = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtItiranDummy = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtItiranHaisoJyun = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranHaisoNo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranMemo2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnMeisai = New System.Windows.Forms.Button()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.txtItiranMemo1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.txtHaisoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaisoTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranHaisoTanto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHaisoYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtItiranHaisoJyun, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHaisoNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMemo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMemo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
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
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "入出荷予定表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkNoHaiYmdPri)
        Me.Panel1.Controls.Add(Me.lblGotantouHukumu)
        Me.Panel1.Controls.Add(Me.txtHaisoNm)
        Me.Panel1.Controls.Add(Me.cboJigyoCd)
        Me.Panel1.Controls.Add(Me.lblGotantouTitle)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblUnsoTanRm)
        Me.Panel1.Controls.Add(Me.txtHaisoTanCd)
        Me.Panel1.Controls.Add(Me.txtKikanTo)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnTizu)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkGetHaisoOnly)
        Me.Panel1.Controls.Add(Me.chkGetIn)
        Me.Panel1.Controls.Add(Me.chkGetOut)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 147)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.rdoHaiTanBetu)
        Me.Panel5.Controls.Add(Me.rdoHaiNoBetu)
        Me.Panel5.Location = New System.Drawing.Point(294, 122)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(281, 22)
        Me.Panel5.TabIndex = 100
        '
        'rdoHaiTanBetu
        '
        Me.rdoHaiTanBetu.AutoSize = True
        Me.rdoHaiTanBetu.Location = New System.Drawing.Point(95, 1)
        Me.rdoHaiTanBetu.Name = "rdoHaiTanBetu"
        Me.rdoHaiTanBetu.Size = New System.Drawing.Size(158, 17)
        Me.rdoHaiTanBetu.TabIndex = 1
        Me.rdoHaiTanBetu.Text = "配送No+配送担当者別"
        Me.rdoHaiTanBetu.UseVisualStyleBackColor = True
        '
        'rdoHaiNoBetu
        '
        Me.rdoHaiNoBetu.AutoSize = True
        Me.rdoHaiNoBetu.Checked = True
        Me.rdoHaiNoBetu.Location = New System.Drawing.Point(3, 1)
        Me.rdoHaiNoBetu.Name = "rdoHaiNoBetu"
        Me.rdoHaiNoBetu.Size = New System.Drawing.Size(81, 17)
        Me.rdoHaiNoBetu.TabIndex = 0
        Me.rdoHaiNoBetu.TabStop = True
        Me.rdoHaiNoBetu.Text = "配送No別"
        Me.rdoHaiNoBetu.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(203, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 19)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "改ページ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 80
        Me.Label5.Text = "出力条件"
        '
        'chkNoHaiYmdPri
        '
        Me.chkNoHaiYmdPri.AutoSize = True
        Me.chkNoHaiYmdPri.Location = New System.Drawing.Point(421, 71)
        Me.chkNoHaiYmdPri.Name = "chkNoHaiYmdPri"
        Me.chkNoHaiYmdPri.Size = New System.Drawing.Size(138, 17)
        Me.chkNoHaiYmdPri.TabIndex = 8
        Me.chkNoHaiYmdPri.Text = "配送日なしも表示"
        Me.chkNoHaiYmdPri.UseVisualStyleBackColor = True
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(644, 51)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 79
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'txtHaisoNm
        '
        Me.txtHaisoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaisoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHaisoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaisoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHaisoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaisoNm.HighlightText = True
        Me.txtHaisoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHaisoNm.Location = New System.Drawing.Point(488, 48)
        Me.txtHaisoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHaisoNm.Name = "txtHaisoNm"
        Me.txtHaisoNm.Size = New System.Drawing.Size(150, 19)
        Me.txtHaisoNm.TabIndex = 4
        Me.txtHaisoNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'cboJigyoCd
        '
        Me.cboJigyoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyoCd.DropDown.AllowResize = False
        Me.cboJigyoCd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyoCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyoCd.ListHeaderPane.Visible = False
        Me.cboJigyoCd.Location = New System.Drawing.Point(488, 26)
        Me.cboJigyoCd.Name = "cboJigyoCd"
        Me.cboJigyoCd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyoCd.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyoCd.TabIndex = 2
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(386, 48)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(104, 19)
        Me.lblGotantouTitle.TabIndex = 78
        Me.lblGotantouTitle.Text = "配送/引取先名"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(386, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 19)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "伝票事業所"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(227, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "～"
        '
        'lblUnsoTanRm
        '
        Me.lblUnsoTanRm.AutoSize = True
        Me.lblUnsoTanRm.Location = New System.Drawing.Point(185, 53)
        Me.lblUnsoTanRm.Name = "lblUnsoTanRm"
        Me.lblUnsoTanRm.Size = New System.Drawing.Size(77, 13)
        Me.lblUnsoTanRm.TabIndex = 18
        Me.lblUnsoTanRm.Text = "担当者略名"
        '
        'txtHaisoTanCd
        '
        Me.txtHaisoTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaisoTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHaisoTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHaisoTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaisoTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHaisoTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaisoTanCd.Format = "Aa9#"
        Me.txtHaisoTanCd.HighlightText = True
        Me.txtHaisoTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaisoTanCd.Location = New System.Drawing.Point(122, 47)
        Me.txtHaisoTanCd.MaxLength = 4
        Me.txtHaisoTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHaisoTanCd.Name = "txtHaisoTanCd"
        Me.txtHaisoTanCd.orgHinBnrCd1Text = Nothing
        Me.txtHaisoTanCd.orgHinBnrCd2Text = Nothing
        Me.txtHaisoTanCd.orgHinBnrCd3Text = Nothing
        Me.txtHaisoTanCd.orgInvalidCdClear = True
        Me.txtHaisoTanCd.orgLabelNm1 = Nothing
        Me.txtHaisoTanCd.orgLabelNm2 = Nothing
        Me.txtHaisoTanCd.orgLabelRm = Me.lblUnsoTanRm
        Me.txtHaisoTanCd.orgNeedHinKouseihinFl = -1
        Me.txtHaisoTanCd.orgNeedKeyDownSansyo = True
        Me.txtHaisoTanCd.orgNeedValidCheck = True
        Me.txtHaisoTanCd.orgNeedZaikoYou = False
        Me.txtHaisoTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHaisoTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtHaisoTanCd.Size = New System.Drawing.Size(58, 19)
        Me.txtHaisoTanCd.TabIndex = 3
        Me.txtHaisoTanCd.Text = "1234"
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(254, 25)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 1
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(122, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(685, 114)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 12
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnTizu
        '
        Me.btnTizu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnTizu.ForeColor = System.Drawing.Color.White
        Me.btnTizu.Location = New System.Drawing.Point(685, 86)
        Me.btnTizu.Name = "btnTizu"
        Me.btnTizu.Size = New System.Drawing.Size(100, 27)
        Me.btnTizu.TabIndex = 10
        Me.btnTizu.Text = "地図表示"
        Me.btnTizu.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(584, 114)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "表示(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkGetHaisoOnly
        '
        Me.chkGetHaisoOnly.AutoSize = True
        Me.chkGetHaisoOnly.Location = New System.Drawing.Point(291, 71)
        Me.chkGetHaisoOnly.Name = "chkGetHaisoOnly"
        Me.chkGetHaisoOnly.Size = New System.Drawing.Size(124, 17)
        Me.chkGetHaisoOnly.TabIndex = 7
        Me.chkGetHaisoOnly.Text = "配送、引取のみ"
        Me.chkGetHaisoOnly.UseVisualStyleBackColor = True
        '
        'chkGetIn
        '
        Me.chkGetIn.AutoSize = True
        Me.chkGetIn.Location = New System.Drawing.Point(206, 71)
        Me.chkGetIn.Name = "chkGetIn"
        Me.chkGetIn.Size = New System.Drawing.Size(68, 17)
        Me.chkGetIn.TabIndex = 6
        Me.chkGetIn.Text = "入・引"
        Me.chkGetIn.UseVisualStyleBackColor = True
        '
        'chkGetOut
        '
        Me.chkGetOut.AutoSize = True
        Me.chkGetOut.Location = New System.Drawing.Point(127, 71)
        Me.chkGetOut.Name = "chkGetOut"
        Me.chkGetOut.Size = New System.Drawing.Size(68, 17)
        Me.chkGetOut.TabIndex = 5
        Me.chkGetOut.Text = "出・返"
        Me.chkGetOut.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(28, 124)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(21, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "取得"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(21, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "配当担当者"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索条件"
        '
        'ResultSpread
        '
        Me.ResultSpread.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0, "
        Me.ResultSpread.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ResultSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultSpread.Location = New System.Drawing.Point(9, 5)
        Me.ResultSpread.Name = "spd1"
        Me.ResultSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.ResultSpread.Size = New System.Drawing.Size(597, 240)
        Me.ResultSpread.TabIndex = 0
        Me.ResultSpread.SetViewportLeftColumn(0, 0, 25)
        Me.ResultSpread.SetActiveViewport(0, 0, -1)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_ShowTizu})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(132, 26)
        '
        'ToolStripMenuItem_ShowTizu
        '
        Me.ToolStripMenuItem_ShowTizu.Name = "ToolStripMenuItem_ShowTizu"
        Me.ToolStripMenuItem_ShowTizu.Size = New System.Drawing.Size(131, 22)
        Me.ToolStripMenuItem_ShowTizu.Text = "地図を表示"
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 27
        Me.spd1_Sheet1.RowCount = 1
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = "Ｋ"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = "XXXXXXXXX"
        Me.spd1_Sheet1.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = "Ｋ"
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = "Ｋ"
        Me.spd1_Sheet1.Cells.Get(0, 14).Value = "99:99"
        Me.spd1_Sheet1.Cells.Get(0, 15).Value = "非表示列"
        Me.spd1_Sheet1.Cells.Get(0, 16).Value = "ＫＫＫＫＫ▼"
        Me.spd1_Sheet1.Cells.Get(0, 17).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 18).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        ButtonCellType1.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        ButtonCellType1.ButtonColor2 = System.Drawing.SystemColors.ButtonFace
        ButtonCellType1.Text = "表示"
        ButtonCellType1.TextColor = System.Drawing.Color.White
        Me.spd1_Sheet1.Cells.Get(0, 19).CellType = ButtonCellType1
        Me.spd1_Sheet1.Cells.Get(0, 20).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 21).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 22).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 23).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 24).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 25).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 26).Value = "ＫＫＫＫＫ"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.Resizable = False
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更フラグ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "HAI_HIKI_KBN"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "NEW_KBN"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "DATA_NO"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "OUT_IN_KBN"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "DEN_BNR_CD"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "日付"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "出入"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "区分"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "伝票"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "伝票No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "配送日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "配No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "配順"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "時刻"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "運送担当者コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "配送担当者"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "配送メモ１"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "配送メモ２"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "情報"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "納品日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "返却予定日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "配送/引取先名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "配送/引取先住所"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "得意先/仕入先名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 25).Value = "件名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 26).Value = "営業担当者"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Sheet1.Columns.Default.Resizable = False
        Me.spd1_Sheet1.Columns.Get(0).Label = "変更フラグ"
        Me.spd1_Sheet1.Columns.Get(0).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "DATA_NO"
        Me.spd1_Sheet1.Columns.Get(3).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "OUT_IN_KBN"
        Me.spd1_Sheet1.Columns.Get(4).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(6).Label = "日付"
        Me.spd1_Sheet1.Columns.Get(6).Locked = True
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Label = "出入"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 35.0!
        Me.spd1_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(8).Label = "区分"
        Me.spd1_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(8).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(9).Label = "伝票"
        Me.spd1_Sheet1.Columns.Get(9).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.Columns.Get(10).Label = "伝票No"
        Me.spd1_Sheet1.Columns.Get(10).Width = 70.0!
        Me.spd1_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Label = "配送日"
        Me.spd1_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Width = 85.0!
        Me.spd1_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(12).Label = "配No"
        Me.spd1_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(12).Width = 35.0!
        Me.spd1_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Label = "配順"
        Me.spd1_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Width = 35.0!
        Me.spd1_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(14).Label = "時刻"
        Me.spd1_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(14).Width = 44.0!
        Me.spd1_Sheet1.Columns.Get(15).Label = "運送担当者コード"
        Me.spd1_Sheet1.Columns.Get(15).Locked = False
        Me.spd1_Sheet1.Columns.Get(15).Width = 80.0!
        Me.spd1_Sheet1.Columns.Get(16).Label = "配送担当者"
        Me.spd1_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(16).Width = 98.0!
        Me.spd1_Sheet1.Columns.Get(17).Label = "配送メモ１"
        Me.spd1_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(17).Width = 145.0!
        Me.spd1_Sheet1.Columns.Get(18).Label = "配送メモ２"
        Me.spd1_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(18).Width = 145.0!
        Me.spd1_Sheet1.Columns.Get(19).Label = "情報"
        Me.spd1_Sheet1.Columns.Get(19).Width = 40.0!
        Me.spd1_Sheet1.Columns.Get(20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(20).Label = "納品日"
        Me.spd1_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(20).Width = 85.0!
        Me.spd1_Sheet1.Columns.Get(21).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(21).Label = "返却予定日"
        Me.spd1_Sheet1.Columns.Get(21).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(21).Width = 85.0!
        Me.spd1_Sheet1.Columns.Get(22).Label = "配送/引取先名"
        Me.spd1_Sheet1.Columns.Get(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(22).Width = 250.0!
        Me.spd1_Sheet1.Columns.Get(23).Label = "配送/引取先住所"
        Me.spd1_Sheet1.Columns.Get(23).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(23).Width = 250.0!
        Me.spd1_Sheet1.Columns.Get(24).Label = "得意先/仕入先名"
        Me.spd1_Sheet1.Columns.Get(24).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(24).Width = 200.0!
        Me.spd1_Sheet1.Columns.Get(25).Label = "件名"
        Me.spd1_Sheet1.Columns.Get(25).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(25).Width = 180.0!
        Me.spd1_Sheet1.Columns.Get(26).Label = "営業担当者"
        Me.spd1_Sheet1.Columns.Get(26).Locked = True
        Me.spd1_Sheet1.Columns.Get(26).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(26).Width = 80.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FrozenColumnCount = 25
        Me.spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ReadOnly
        Me.spd1_Sheet1.Protect = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.Rows.Default.Resizable = False
        Me.spd1_Sheet1.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'cboItiranHaisoTanto
        '
        Me.cboItiranHaisoTanto.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranHaisoTanto.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranHaisoTanto.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranHaisoTanto.DropDown.AllowResize = False
        Me.cboItiranHaisoTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranHaisoTanto.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranHaisoTanto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranHaisoTanto.ListHeaderPane.Visible = False
        Me.cboItiranHaisoTanto.Location = New System.Drawing.Point(444, 87)
        Me.cboItiranHaisoTanto.Name = "cboItiranHaisoTanto"
        Me.cboItiranHaisoTanto.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranHaisoTanto, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranHaisoTanto}, New String() {"SwitchDropDown"}))
        Me.cboItiranHaisoTanto.Size = New System.Drawing.Size(130, 19)
        Me.cboItiranHaisoTanto.Spin.AllowSpin = False
        Me.cboItiranHaisoTanto.Spin.SpinOnKeys = False
        Me.cboItiranHaisoTanto.Spin.Wrap = False
        Me.cboItiranHaisoTanto.TabIndex = 25
        Me.cboItiranHaisoTanto.Visible = False
        '
        'txtItiranHaisoYmd
        '
        Me.txtItiranHaisoYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHaisoYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHaisoYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHaisoYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHaisoYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranHaisoYmd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranHaisoYmd.Location = New System.Drawing.Point(444, 185)
        Me.txtItiranHaisoYmd.Name = "txtItiranHaisoYmd"
        Me.txtItiranHaisoYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranHaisoYmd.orgMaxValue = "9999/12/31"
        Me.txtItiranHaisoYmd.orgMinValue = "0001/01/01"
        Me.txtItiranHaisoYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranHaisoYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranHaisoYmd, Me.txtItiranHaisoYmd}, New String() {"SetNow", "SwitchDropDown"}))
        Me.txtItiranHaisoYmd.Size = New System.Drawing.Size(97, 21)
        Me.txtItiranHaisoYmd.Spin.SpinOnKeys = False
        Me.txtItiranHaisoYmd.Spin.Wrap = False
        Me.txtItiranHaisoYmd.TabIndex = 99
        Me.txtItiranHaisoYmd.Value = New Date(2010, 6, 29, 11, 3, 24, 0)
        Me.txtItiranHaisoYmd.Visible = False
        '
        'txtItiranTime
        '
        Me.txtItiranTime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateMinuteDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateSecondDisplayField1.ShowLeadingZero = True
        Me.txtItiranTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateMinuteDisplayField1, DateLiteralDisplayField1, DateSecondDisplayField1})
        Me.txtItiranTime.DropDown.AllowDrop = False
        DateLiteralField1.Text = ":"
        Me.txtItiranTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateMinuteField1, DateLiteralField1, DateSecondField1})
        Me.txtItiranTime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranTime.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranTime.Location = New System.Drawing.Point(444, 147)
        Me.txtItiranTime.Name = "txtItiranTime"
        Me.txtItiranTime.orgDisableArrowKeys = True
        Me.txtItiranTime.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranTime.orgMaxValue = "9999/12/31"
        Me.txtItiranTime.orgMinValue = "0001/01/01"
        Me.txtItiranTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtItiranTime.Size = New System.Drawing.Size(120, 19)
        Me.txtItiranTime.Spin.AllowSpin = False
        Me.txtItiranTime.Spin.SpinOnKeys = False
        Me.txtItiranTime.Spin.Wrap = False
        Me.txtItiranTime.TabIndex = 24
        Me.txtItiranTime.Value = New Date(2011, 4, 25, 2, 28, 4, 0)
        '
        'txtItiranDummy
        '
        Me.txtItiranDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranDummy.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranDummy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDummy.DropDown.AllowDrop = False
        Me.txtItiranDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranDummy.Format = "H"
        Me.txtItiranDummy.HighlightText = True
        Me.txtItiranDummy.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDummy.Location = New System.Drawing.Point(444, 122)
        Me.txtItiranDummy.MaxLength = 5
        Me.txtItiranDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDummy.Name = "txtItiranDummy"
        Me.txtItiranDummy.Size = New System.Drawing.Size(53, 19)
        Me.txtItiranDummy.TabIndex = 22
        Me.txtItiranDummy.Text = "Dummy"
        Me.txtItiranDummy.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtItiranHaisoYmd)
        Me.Panel2.Controls.Add(Me.txtItiranHaisoJyun)
        Me.Panel2.Controls.Add(Me.txtItiranHaisoNo)
        Me.Panel2.Controls.Add(Me.txtItiranMemo2)
        Me.Panel2.Controls.Add(Me.btnMeisai)
        Me.Panel2.Controls.Add(Me.btnCheck)
        Me.Panel2.Controls.Add(Me.txtItiranMemo1)
        Me.Panel2.Controls.Add(Me.txtItiranTime)
        Me.Panel2.Controls.Add(Me.txtItiranDummy)
        Me.Panel2.Controls.Add(Me.cboItiranHaisoTanto)
        Me.Panel2.Controls.Add(Me.ResultSpread)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 147)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(788, 339)
        Me.Panel2.TabIndex = 25
        '
        'txtItiranHaisoJyun
        '
        Me.txtItiranHaisoJyun.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHaisoJyun.BackColor = System.Drawing.Color.White
        Me.txtItiranHaisoJyun.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHaisoJyun.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranHaisoJyun.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHaisoJyun.HighlightText = True
        Me.txtItiranHaisoJyun.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHaisoJyun.Location = New System.Drawing.Point(356, 209)
        Me.txtItiranHaisoJyun.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtItiranHaisoJyun.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtItiranHaisoJyun.Name = "txtItiranHaisoJyun"
        Me.txtItiranHaisoJyun.orgDisableArrowKeys = False
        Me.txtItiranHaisoJyun.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranHaisoJyun.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranHaisoJyun.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranHaisoJyun.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranHaisoJyun.Spin.AllowSpin = False
        Me.txtItiranHaisoJyun.Spin.SpinOnKeys = False
        Me.txtItiranHaisoJyun.TabIndex = 98
        Me.txtItiranHaisoJyun.Visible = False
        '
        'txtItiranHaisoNo
        '
        Me.txtItiranHaisoNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHaisoNo.BackColor = System.Drawing.Color.White
        Me.txtItiranHaisoNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHaisoNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranHaisoNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHaisoNo.HighlightText = True
        Me.txtItiranHaisoNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHaisoNo.Location = New System.Drawing.Point(356, 188)
        Me.txtItiranHaisoNo.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtItiranHaisoNo.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtItiranHaisoNo.Name = "txtItiranHaisoNo"
        Me.txtItiranHaisoNo.orgDisableArrowKeys = False
        Me.txtItiranHaisoNo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtItiranHaisoNo.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranHaisoNo.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranHaisoNo.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranHaisoNo.Spin.AllowSpin = False
        Me.txtItiranHaisoNo.Spin.SpinOnKeys = False
        Me.txtItiranHaisoNo.TabIndex = 97
        Me.txtItiranHaisoNo.Visible = False
        '
        'txtItiranMemo2
        '
        Me.txtItiranMemo2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMemo2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranMemo2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMemo2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMemo2.DropDown.AllowDrop = False
        Me.txtItiranMemo2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMemo2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranMemo2.HighlightText = True
        Me.txtItiranMemo2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranMemo2.Location = New System.Drawing.Point(356, 161)
        Me.txtItiranMemo2.MaxLength = 25
        Me.txtItiranMemo2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMemo2.Name = "txtItiranMemo2"
        Me.txtItiranMemo2.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranMemo2.TabIndex = 96
        Me.txtItiranMemo2.Text = "メモ２"
        Me.txtItiranMemo2.Visible = False
        '
        'btnMeisai
        '
        Me.btnMeisai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMeisai.ForeColor = System.Drawing.Color.White
        Me.btnMeisai.Location = New System.Drawing.Point(647, 171)
        Me.btnMeisai.Name = "btnMeisai"
        Me.btnMeisai.Size = New System.Drawing.Size(67, 21)
        Me.btnMeisai.TabIndex = 94
        Me.btnMeisai.Text = "明細"
        Me.btnMeisai.UseVisualStyleBackColor = False
        Me.btnMeisai.Visible = False
        '
        'btnCheck
        '
        Me.btnCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCheck.ForeColor = System.Drawing.Color.White
        Me.btnCheck.Location = New System.Drawing.Point(647, 198)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(66, 21)
        Me.btnCheck.TabIndex = 65
        Me.btnCheck.Text = "確認"
        Me.btnCheck.UseVisualStyleBackColor = False
        Me.btnCheck.Visible = False
        '
        'txtItiranMemo1
        '
        Me.txtItiranMemo1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMemo1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranMemo1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMemo1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMemo1.DropDown.AllowDrop = False
        Me.txtItiranMemo1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMemo1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranMemo1.HighlightText = True
        Me.txtItiranMemo1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranMemo1.Location = New System.Drawing.Point(356, 140)
        Me.txtItiranMemo1.MaxLength = 25
        Me.txtItiranMemo1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMemo1.Name = "txtItiranMemo1"
        Me.txtItiranMemo1.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranMemo1.TabIndex = 25
        Me.txtItiranMemo1.Text = "メモ１"
        Me.txtItiranMemo1.Visible = False
        '
        'DeliveryListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LG02_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.txtHaisoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaisoTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranHaisoTanto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHaisoYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDummy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.txtItiranHaisoJyun, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranHaisoNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMemo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMemo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
