<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU83_001
    Inherits FRM_COM01_001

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
        Me.components = New System.ComponentModel.Container()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSortKana = New MiteRio.Ctl_ColorRadio()
        Me.radSortCd = New MiteRio.Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkZanNasi = New MiteRio.Ctl_ColorCheck()
        Me.chkZanAri = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTokskRmTo = New System.Windows.Forms.Label()
        Me.lblTokskRmFr = New System.Windows.Forms.Label()
        Me.txtTokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtTokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSimeYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtSimeYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnF11.Text = "エクセル"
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
        Me.lblFrmTitle.Text = "未収売上確認表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.Panel2)
        Me.pnl2.Controls.Add(Me.Label4)
        Me.pnl2.Controls.Add(Me.chkZanNasi)
        Me.pnl2.Controls.Add(Me.chkZanAri)
        Me.pnl2.Controls.Add(Me.Label2)
        Me.pnl2.Controls.Add(Me.Label7)
        Me.pnl2.Controls.Add(Me.cboJigyou)
        Me.pnl2.Controls.Add(Me.Label12)
        Me.pnl2.Controls.Add(Me.Label9)
        Me.pnl2.Controls.Add(Me.lblTokskRmTo)
        Me.pnl2.Controls.Add(Me.lblTokskRmFr)
        Me.pnl2.Controls.Add(Me.txtTokskCdTo)
        Me.pnl2.Controls.Add(Me.txtTokskCdFr)
        Me.pnl2.Controls.Add(Me.txtSimeYmdTo)
        Me.pnl2.Controls.Add(Me.txtSimeYmdFr)
        Me.pnl2.Controls.Add(Me.btnSyosai)
        Me.pnl2.Controls.Add(Me.btnSearch)
        Me.pnl2.Controls.Add(Me.chkPreview)
        Me.pnl2.Controls.Add(Me.Label3)
        Me.pnl2.Controls.Add(Me.Label8)
        Me.pnl2.Controls.Add(Me.Label1)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl2.Location = New System.Drawing.Point(0, 0)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(788, 131)
        Me.pnl2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radSortKana)
        Me.Panel2.Controls.Add(Me.radSortCd)
        Me.Panel2.Location = New System.Drawing.Point(355, 70)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(423, 20)
        Me.Panel2.TabIndex = 7
        '
        'radSortKana
        '
        Me.radSortKana.AutoSize = True
        Me.radSortKana.Location = New System.Drawing.Point(216, 1)
        Me.radSortKana.Name = "radSortKana"
        Me.radSortKana.Size = New System.Drawing.Size(193, 17)
        Me.radSortKana.TabIndex = 9
        Me.radSortKana.TabStop = True
        Me.radSortKana.Text = "得意先ｶﾅ+売上日+伝票No順"
        Me.radSortKana.UseVisualStyleBackColor = True
        '
        'radSortCd
        '
        Me.radSortCd.AutoSize = True
        Me.radSortCd.Checked = True
        Me.radSortCd.Location = New System.Drawing.Point(3, 1)
        Me.radSortCd.Name = "radSortCd"
        Me.radSortCd.Size = New System.Drawing.Size(207, 17)
        Me.radSortCd.TabIndex = 8
        Me.radSortCd.TabStop = True
        Me.radSortCd.Text = "得意先ｺｰﾄﾞ+売上日+伝票No順"
        Me.radSortCd.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(278, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "並び替え"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkZanNasi
        '
        Me.chkZanNasi.AutoSize = True
        Me.chkZanNasi.Location = New System.Drawing.Point(593, 25)
        Me.chkZanNasi.Name = "chkZanNasi"
        Me.chkZanNasi.Size = New System.Drawing.Size(54, 17)
        Me.chkZanNasi.TabIndex = 3
        Me.chkZanNasi.Text = "なし"
        Me.chkZanNasi.UseVisualStyleBackColor = True
        '
        'chkZanAri
        '
        Me.chkZanAri.AutoSize = True
        Me.chkZanAri.Location = New System.Drawing.Point(531, 25)
        Me.chkZanAri.Name = "chkZanAri"
        Me.chkZanAri.Size = New System.Drawing.Size(54, 17)
        Me.chkZanAri.TabIndex = 2
        Me.chkZanAri.Text = "あり"
        Me.chkZanAri.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(448, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "差引残高"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(37, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(99, 19)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "得意先事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        '
        '
        '
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        '
        '
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(136, 72)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(421, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "～"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(238, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "～"
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(581, 51)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.TabIndex = 18
        Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(269, 51)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 18
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtTokskCdTo
        '
        Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        '
        '
        '
        Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCdTo.Format = "Aa9#"
        Me.txtTokskCdTo.HighlightText = True
        Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdTo.Location = New System.Drawing.Point(448, 48)
        Me.txtTokskCdTo.MaxLength = 14
        Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdTo.orgInvalidCdClear = True
        Me.txtTokskCdTo.orgLabelNm1 = Nothing
        Me.txtTokskCdTo.orgLabelNm2 = Nothing
        Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtTokskCdTo.orgNeedHinKouseihinFl = -1
        Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokskCdTo.orgNeedValidCheck = True
        Me.txtTokskCdTo.orgNeedZaikoYou = False
        Me.txtTokskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtTokskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdTo.TabIndex = 5
        Me.txtTokskCdTo.Text = "12345678901234"
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        '
        '
        '
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(136, 48)
        Me.txtTokskCdFr.MaxLength = 14
        Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdFr.Name = "txtTokskCdFr"
        Me.txtTokskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdFr.orgInvalidCdClear = True
        Me.txtTokskCdFr.orgLabelNm1 = Nothing
        Me.txtTokskCdFr.orgLabelNm2 = Nothing
        Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
        Me.txtTokskCdFr.orgNeedHinKouseihinFl = -1
        Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokskCdFr.orgNeedValidCheck = True
        Me.txtTokskCdFr.orgNeedZaikoYou = False
        Me.txtTokskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtTokskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdFr.TabIndex = 4
        Me.txtTokskCdFr.Text = "12345678901234"
        '
        'txtSimeYmdTo
        '
        Me.txtSimeYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        '
        '
        '
        Me.txtSimeYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmdTo.Location = New System.Drawing.Point(266, 23)
        Me.txtSimeYmdTo.Name = "txtSimeYmdTo"
        Me.txtSimeYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ChangeNearestValue
        Me.txtSimeYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSimeYmdTo.orgMinValue = "0001/01/01"
        Me.txtSimeYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmdTo.TabIndex = 1
        Me.txtSimeYmdTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtSimeYmdFr
        '
        Me.txtSimeYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        '
        '
        '
        Me.txtSimeYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmdFr.Location = New System.Drawing.Point(136, 23)
        Me.txtSimeYmdFr.Name = "txtSimeYmdFr"
        Me.txtSimeYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ChangeNearestValue
        Me.txtSimeYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSimeYmdFr.orgMinValue = "0001/01/01"
        Me.txtSimeYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmdFr.TabIndex = 0
        Me.txtSimeYmdFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 96)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 11
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 96)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 102)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(37, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "請求締日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 131)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 355)
        Me.spdMain.TabIndex = 0
        Me.spdMain.TabStripRatio = 0.332R
        Me.spdMain.SetViewportLeftColumn(0, 0, 3)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 14
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "99999999X"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 12).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.Cells.Get(0, 13).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = CType(99999999999, Long)
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "得意先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先名１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "担当者名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "売上日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "締切"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "請求締日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "回収予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "回収条件"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "請求金額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "最終入金日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "入金合計"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "差引残高"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(1).Label = "得意先コード"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 92.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "得意先名１"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 277.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 77.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "担当者名"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 98.0!
        Me.spdMain_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(5).Label = "売上日"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(6).Label = "締切"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 48.0!
        Me.spdMain_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(7).Label = "請求締日"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(8).Label = "回収予定日"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "回収条件"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 97.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "請求金額"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdMain_Sheet1.Columns.Get(11).Label = "最終入金日"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 82.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "入金合計"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 95.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "差引残高"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 95.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 3
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Raised, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_LU83_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LU83_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblTokskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdFr As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtSimeYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdTo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSortKana As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortCd As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkZanNasi As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkZanAri As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
