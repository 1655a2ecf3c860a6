Partial Class BarcodePrintForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim NumberSignDisplayField14 As GrapeCity.Win.Editors.Fields.NumberSignDisplayField = New GrapeCity.Win.Editors.Fields.NumberSignDisplayField
        Dim NumberIntegerPartDisplayField11 As GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberIntegerPartDisplayField
        Dim NumberDecimalSeparatorDisplayField4 As GrapeCity.Win.Editors.Fields.NumberDecimalSeparatorDisplayField = New GrapeCity.Win.Editors.Fields.NumberDecimalSeparatorDisplayField
        Dim NumberDecimalPartDisplayField4 As GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField = New GrapeCity.Win.Editors.Fields.NumberDecimalPartDisplayField
        Dim ListItem11 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem11 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem12 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem12 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem13 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem13 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim ListItem14 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem
        Dim SubItem14 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BarcodePrintForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpNini = New System.Windows.Forms.GroupBox
        Me.pnlNini_Sitei = New System.Windows.Forms.Panel
        Me.txtNini_Cd6 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_Cd3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_Cd5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_Cd2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_Cd4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_Cd1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.radNini_Renban = New MiteRio.Ctl_ColorRadio
        Me.Label44 = New System.Windows.Forms.Label
        Me.radNini_NotRenban = New MiteRio.Ctl_ColorRadio
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtNini_RenbanCdFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNini_RenbanCdTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.pnlNini_Houhou = New System.Windows.Forms.Panel
        Me.radNini_Houhou_Sitei = New MiteRio.Ctl_ColorRadio
        Me.radNini_Houhou_File = New MiteRio.Ctl_ColorRadio
        Me.txtNini_FilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.btnNini_Sansyo = New System.Windows.Forms.Button
        Me.grpHin = New System.Windows.Forms.GroupBox
        Me.chkSiyoOn = New MiteRio.Ctl_ColorCheck
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblShohin = New System.Windows.Forms.Label
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskRm = New System.Windows.Forms.Label
        Me.txtTrkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.chkZaikoYou = New MiteRio.Ctl_ColorCheck
        Me.txtTrkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHinCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinRmTo = New System.Windows.Forms.Label
        Me.txtHinCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ProductRemarkLabel = New System.Windows.Forms.Label
        Me.txHinNm_Like = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.lblEstDate = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ProductBrandName3 = New System.Windows.Forms.Label
        Me.ProductBrandName2 = New System.Windows.Forms.Label
        Me.ProductBrandName1 = New System.Windows.Forms.Label
        Me.ProductTypeName5 = New System.Windows.Forms.Label
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.ProductTypeName4 = New System.Windows.Forms.Label
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.ProductTypeName3 = New System.Windows.Forms.Label
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label41 = New System.Windows.Forms.Label
        Me.ProductTypeName2 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.ProductTypeName1 = New System.Windows.Forms.Label
        Me.grpSirsk = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtSir_SirskNmLike = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtSir_TrkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.chkSir_SiyoOn = New MiteRio.Ctl_ColorCheck
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtSir_TrkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtSir_SirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSir_SirskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSir_SirskRmTo = New System.Windows.Forms.Label
        Me.txtSir_SirskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSir_SirskRmFr = New System.Windows.Forms.Label
        Me.txtSir_SirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblSir_SirskKbnNm5 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtSir_SirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSir_SirskKbnNm4 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSir_SirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSir_SirskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblSir_SirskKbnNm3 = New System.Windows.Forms.Label
        Me.txtSir_SirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label36 = New System.Windows.Forms.Label
        Me.lblSir_SirskKbnNm2 = New System.Windows.Forms.Label
        Me.lblSir_SirskKbnNm1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.grpToksk = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.chkTok_SiyoOn = New MiteRio.Ctl_ColorCheck
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTok_TokskNmLike = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTok_TrkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtTok_TrkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtTok_TokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTok_TokskCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTok_TokskRmTo = New System.Windows.Forms.Label
        Me.txtTok_TokskCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTok_TokskRmFr = New System.Windows.Forms.Label
        Me.txtTok_TokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label20 = New System.Windows.Forms.Label
        Me.lblTok_TokskKbnNm5 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtTok_TokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTok_TokskKbnNm4 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtTok_TokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTok_TokskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTok_ToskBnrRm = New System.Windows.Forms.Label
        Me.lblTok_TokskKbnNm3 = New System.Windows.Forms.Label
        Me.txtTok_TokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblTok_TokskKbnNm2 = New System.Windows.Forms.Label
        Me.lblTok_TokskKbnNm1 = New System.Windows.Forms.Label
        Me.pnlKensaku = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.radYousi_Bar = New MiteRio.Ctl_ColorRadio
        Me.radYousi_QR = New MiteRio.Ctl_ColorRadio
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtYohaku_Left = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtYohaku_Top = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.chkPrintMeisyo = New MiteRio.Ctl_ColorCheck
        Me.chkPreview = New MiteRio.Ctl_ColorCheck
        Me.btnSearch = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboRow = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboCol = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnlTaisyo = New System.Windows.Forms.Panel
        Me.IssueTypeLabel = New System.Windows.Forms.Label
        Me.IssueTypePanel = New System.Windows.Forms.Panel
        Me.radTaisyo_Hin = New MiteRio.Ctl_ColorRadio
        Me.radTaisyo_Toksk = New MiteRio.Ctl_ColorRadio
        Me.radTaisyo_Nini = New MiteRio.Ctl_ColorRadio
        Me.radTaisyo_Sirsk = New MiteRio.Ctl_ColorRadio
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblDataCnt = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnAllChoose = New System.Windows.Forms.Button
        Me.btnAllCancel = New System.Windows.Forms.Button
        Me.spdBody = New FarPoint.Win.Spread.FpSpread
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpNini.SuspendLayout()
        Me.pnlNini_Sitei.SuspendLayout()
        CType(Me.txtNini_Cd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_Cd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_Cd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_Cd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_Cd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_Cd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_RenbanCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNini_RenbanCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNini_Houhou.SuspendLayout()
        CType(Me.txtNini_FilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHin.SuspendLayout()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrkYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrkYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txHinNm_Like, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSirsk.SuspendLayout()
        CType(Me.txtSir_SirskNmLike, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_TrkYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_TrkYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSir_SirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpToksk.SuspendLayout()
        CType(Me.txtTok_TokskNmLike, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TrkYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TrkYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTok_TokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKensaku.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.txtYohaku_Left, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYohaku_Top, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaisyo.SuspendLayout()
        Me.IssueTypePanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 560)
        Me.pnlFoot.Size = New System.Drawing.Size(891, 42)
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
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(891, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "バーコード印刷"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.Panel2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(891, 526)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpNini)
        Me.Panel1.Controls.Add(Me.grpHin)
        Me.Panel1.Controls.Add(Me.grpToksk)
        Me.Panel1.Controls.Add(Me.grpSirsk)
        Me.Panel1.Controls.Add(Me.pnlKensaku)
        Me.Panel1.Controls.Add(Me.pnlTaisyo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(887, 340)
        Me.Panel1.TabIndex = 0
        '
        'grpNini
        '
        Me.grpNini.Controls.Add(Me.pnlNini_Sitei)
        Me.grpNini.Controls.Add(Me.pnlNini_Houhou)
        Me.grpNini.Controls.Add(Me.txtNini_FilePath)
        Me.grpNini.Controls.Add(Me.Label13)
        Me.grpNini.Controls.Add(Me.Label18)
        Me.grpNini.Controls.Add(Me.Label29)
        Me.grpNini.Controls.Add(Me.btnNini_Sansyo)
        Me.grpNini.Location = New System.Drawing.Point(256, 46)
        Me.grpNini.Name = "grpNini"
        Me.grpNini.Size = New System.Drawing.Size(796, 203)
        Me.grpNini.TabIndex = 2
        Me.grpNini.TabStop = False
        Me.grpNini.Text = "任意コード（追跡番号など）"
        '
        'pnlNini_Sitei
        '
        Me.pnlNini_Sitei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd6)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd3)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd5)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd2)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd4)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_Cd1)
        Me.pnlNini_Sitei.Controls.Add(Me.radNini_Renban)
        Me.pnlNini_Sitei.Controls.Add(Me.Label44)
        Me.pnlNini_Sitei.Controls.Add(Me.radNini_NotRenban)
        Me.pnlNini_Sitei.Controls.Add(Me.Label27)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_RenbanCdFr)
        Me.pnlNini_Sitei.Controls.Add(Me.txtNini_RenbanCdTo)
        Me.pnlNini_Sitei.Controls.Add(Me.Label11)
        Me.pnlNini_Sitei.Location = New System.Drawing.Point(111, 50)
        Me.pnlNini_Sitei.Name = "pnlNini_Sitei"
        Me.pnlNini_Sitei.Size = New System.Drawing.Size(614, 106)
        Me.pnlNini_Sitei.TabIndex = 1
        '
        'txtNini_Cd6
        '
        Me.txtNini_Cd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd6.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd6.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd6.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd6.Format = "H"
        Me.txtNini_Cd6.HighlightText = True
        Me.txtNini_Cd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd6.Location = New System.Drawing.Point(339, 82)
        Me.txtNini_Cd6.MaxLength = 14
        Me.txtNini_Cd6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd6.Name = "txtNini_Cd6"
        Me.txtNini_Cd6.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd6.TabIndex = 9
        Me.txtNini_Cd6.Text = "12345678901234"
        '
        'txtNini_Cd3
        '
        Me.txtNini_Cd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd3.Format = "H"
        Me.txtNini_Cd3.HighlightText = True
        Me.txtNini_Cd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd3.Location = New System.Drawing.Point(339, 64)
        Me.txtNini_Cd3.MaxLength = 14
        Me.txtNini_Cd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd3.Name = "txtNini_Cd3"
        Me.txtNini_Cd3.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd3.TabIndex = 6
        Me.txtNini_Cd3.Text = "12345678901234"
        '
        'txtNini_Cd5
        '
        Me.txtNini_Cd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd5.Format = "H"
        Me.txtNini_Cd5.HighlightText = True
        Me.txtNini_Cd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd5.Location = New System.Drawing.Point(227, 82)
        Me.txtNini_Cd5.MaxLength = 14
        Me.txtNini_Cd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd5.Name = "txtNini_Cd5"
        Me.txtNini_Cd5.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd5.TabIndex = 8
        Me.txtNini_Cd5.Text = "12345678901234"
        '
        'txtNini_Cd2
        '
        Me.txtNini_Cd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd2.Format = "H"
        Me.txtNini_Cd2.HighlightText = True
        Me.txtNini_Cd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd2.Location = New System.Drawing.Point(227, 64)
        Me.txtNini_Cd2.MaxLength = 14
        Me.txtNini_Cd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd2.Name = "txtNini_Cd2"
        Me.txtNini_Cd2.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd2.TabIndex = 5
        Me.txtNini_Cd2.Text = "12345678901234"
        '
        'txtNini_Cd4
        '
        Me.txtNini_Cd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd4.Format = "H"
        Me.txtNini_Cd4.HighlightText = True
        Me.txtNini_Cd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd4.Location = New System.Drawing.Point(115, 82)
        Me.txtNini_Cd4.MaxLength = 14
        Me.txtNini_Cd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd4.Name = "txtNini_Cd4"
        Me.txtNini_Cd4.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd4.TabIndex = 7
        Me.txtNini_Cd4.Text = "12345678901234"
        '
        'txtNini_Cd1
        '
        Me.txtNini_Cd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_Cd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_Cd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_Cd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_Cd1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_Cd1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_Cd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_Cd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_Cd1.Format = "H"
        Me.txtNini_Cd1.HighlightText = True
        Me.txtNini_Cd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_Cd1.Location = New System.Drawing.Point(115, 64)
        Me.txtNini_Cd1.MaxLength = 14
        Me.txtNini_Cd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_Cd1.Name = "txtNini_Cd1"
        Me.txtNini_Cd1.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_Cd1.TabIndex = 4
        Me.txtNini_Cd1.Text = "12345678901234"
        '
        'radNini_Renban
        '
        Me.radNini_Renban.Checked = True
        Me.radNini_Renban.Location = New System.Drawing.Point(3, 0)
        Me.radNini_Renban.Name = "radNini_Renban"
        Me.radNini_Renban.Size = New System.Drawing.Size(53, 17)
        Me.radNini_Renban.TabIndex = 0
        Me.radNini_Renban.TabStop = True
        Me.radNini_Renban.Text = "連番を出力する"
        Me.radNini_Renban.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(119, 42)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(609, 13)
        Me.Label44.TabIndex = 182
        Me.Label44.Text = "「連番を出力する」場合、下のコードは数字を指定してください。　例）　AAA001　～　AAA010"
        '
        'radNini_NotRenban
        '
        Me.radNini_NotRenban.Location = New System.Drawing.Point(3, 64)
        Me.radNini_NotRenban.Name = "radNini_NotRenban"
        Me.radNini_NotRenban.Size = New System.Drawing.Size(150, 17)
        Me.radNini_NotRenban.TabIndex = 1
        Me.radNini_NotRenban.Text = "指定文字"
        Me.radNini_NotRenban.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(119, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(273, 13)
        Me.Label27.TabIndex = 182
        Me.Label27.Text = "14桁以内の英数字記号を入力してください"
        '
        'txtNini_RenbanCdFr
        '
        Me.txtNini_RenbanCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_RenbanCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_RenbanCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_RenbanCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_RenbanCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_RenbanCdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_RenbanCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_RenbanCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_RenbanCdFr.Format = "H"
        Me.txtNini_RenbanCdFr.HighlightText = True
        Me.txtNini_RenbanCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_RenbanCdFr.Location = New System.Drawing.Point(115, 3)
        Me.txtNini_RenbanCdFr.MaxLength = 14
        Me.txtNini_RenbanCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_RenbanCdFr.Name = "txtNini_RenbanCdFr"
        Me.txtNini_RenbanCdFr.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_RenbanCdFr.TabIndex = 2
        '
        'txtNini_RenbanCdTo
        '
        Me.txtNini_RenbanCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_RenbanCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_RenbanCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNini_RenbanCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_RenbanCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_RenbanCdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_RenbanCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_RenbanCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_RenbanCdTo.Format = "H"
        Me.txtNini_RenbanCdTo.HighlightText = True
        Me.txtNini_RenbanCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNini_RenbanCdTo.Location = New System.Drawing.Point(261, 4)
        Me.txtNini_RenbanCdTo.MaxLength = 14
        Me.txtNini_RenbanCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_RenbanCdTo.Name = "txtNini_RenbanCdTo"
        Me.txtNini_RenbanCdTo.Size = New System.Drawing.Size(108, 19)
        Me.txtNini_RenbanCdTo.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(229, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 179
        Me.Label11.Text = "～"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlNini_Houhou
        '
        Me.pnlNini_Houhou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNini_Houhou.Controls.Add(Me.radNini_Houhou_Sitei)
        Me.pnlNini_Houhou.Controls.Add(Me.radNini_Houhou_File)
        Me.pnlNini_Houhou.Location = New System.Drawing.Point(111, 26)
        Me.pnlNini_Houhou.Name = "pnlNini_Houhou"
        Me.pnlNini_Houhou.Size = New System.Drawing.Size(247, 19)
        Me.pnlNini_Houhou.TabIndex = 0
        '
        'radNini_Houhou_Sitei
        '
        Me.radNini_Houhou_Sitei.Checked = True
        Me.radNini_Houhou_Sitei.Location = New System.Drawing.Point(3, 0)
        Me.radNini_Houhou_Sitei.Name = "radNini_Houhou_Sitei"
        Me.radNini_Houhou_Sitei.Size = New System.Drawing.Size(53, 17)
        Me.radNini_Houhou_Sitei.TabIndex = 0
        Me.radNini_Houhou_Sitei.TabStop = True
        Me.radNini_Houhou_Sitei.Text = "指定"
        Me.radNini_Houhou_Sitei.UseVisualStyleBackColor = True
        '
        'radNini_Houhou_File
        '
        Me.radNini_Houhou_File.Location = New System.Drawing.Point(78, 0)
        Me.radNini_Houhou_File.Name = "radNini_Houhou_File"
        Me.radNini_Houhou_File.Size = New System.Drawing.Size(150, 17)
        Me.radNini_Houhou_File.TabIndex = 1
        Me.radNini_Houhou_File.Text = "ファイルから読み込み"
        Me.radNini_Houhou_File.UseVisualStyleBackColor = True
        '
        'txtNini_FilePath
        '
        Me.txtNini_FilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtNini_FilePath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtNini_FilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNini_FilePath.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNini_FilePath.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNini_FilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtNini_FilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNini_FilePath.HighlightText = True
        Me.txtNini_FilePath.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNini_FilePath.Location = New System.Drawing.Point(111, 175)
        Me.txtNini_FilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtNini_FilePath.Name = "txtNini_FilePath"
        Me.txtNini_FilePath.Size = New System.Drawing.Size(394, 19)
        Me.txtNini_FilePath.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(21, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(89, 19)
        Me.Label13.TabIndex = 158
        Me.Label13.Text = "コード指定"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(21, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(89, 19)
        Me.Label18.TabIndex = 158
        Me.Label18.Text = "方法"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(21, 175)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(89, 19)
        Me.Label29.TabIndex = 176
        Me.Label29.Text = "ファイル名"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNini_Sansyo
        '
        Me.btnNini_Sansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNini_Sansyo.ForeColor = System.Drawing.Color.White
        Me.btnNini_Sansyo.Location = New System.Drawing.Point(507, 173)
        Me.btnNini_Sansyo.Name = "btnNini_Sansyo"
        Me.btnNini_Sansyo.Size = New System.Drawing.Size(86, 23)
        Me.btnNini_Sansyo.TabIndex = 3
        Me.btnNini_Sansyo.Text = "参照(&S)"
        Me.btnNini_Sansyo.UseVisualStyleBackColor = False
        '
        'grpHin
        '
        Me.grpHin.Controls.Add(Me.chkSiyoOn)
        Me.grpHin.Controls.Add(Me.Label34)
        Me.grpHin.Controls.Add(Me.lblShohin)
        Me.grpHin.Controls.Add(Me.txtSirskCd)
        Me.grpHin.Controls.Add(Me.txtTrkYmdTo)
        Me.grpHin.Controls.Add(Me.chkZaikoYou)
        Me.grpHin.Controls.Add(Me.txtTrkYmdFr)
        Me.grpHin.Controls.Add(Me.lblSirskRm)
        Me.grpHin.Controls.Add(Me.txtHinCdTo)
        Me.grpHin.Controls.Add(Me.txtHinCdFr)
        Me.grpHin.Controls.Add(Me.txHinNm_Like)
        Me.grpHin.Controls.Add(Me.Label3)
        Me.grpHin.Controls.Add(Me.Label56)
        Me.grpHin.Controls.Add(Me.lblEstDate)
        Me.grpHin.Controls.Add(Me.lblHinRmTo)
        Me.grpHin.Controls.Add(Me.Label25)
        Me.grpHin.Controls.Add(Me.Label12)
        Me.grpHin.Controls.Add(Me.ProductRemarkLabel)
        Me.grpHin.Controls.Add(Me.txtHinKbn1)
        Me.grpHin.Controls.Add(Me.Label42)
        Me.grpHin.Controls.Add(Me.txtHinKbn2)
        Me.grpHin.Controls.Add(Me.txtHinBnrCd1)
        Me.grpHin.Controls.Add(Me.ProductTypeName5)
        Me.grpHin.Controls.Add(Me.ProductBrandName1)
        Me.grpHin.Controls.Add(Me.txtHinKbn3)
        Me.grpHin.Controls.Add(Me.txtHinBnrCd2)
        Me.grpHin.Controls.Add(Me.ProductTypeName4)
        Me.grpHin.Controls.Add(Me.ProductBrandName2)
        Me.grpHin.Controls.Add(Me.txtHinKbn4)
        Me.grpHin.Controls.Add(Me.txtHinBnrCd3)
        Me.grpHin.Controls.Add(Me.ProductTypeName3)
        Me.grpHin.Controls.Add(Me.ProductBrandName3)
        Me.grpHin.Controls.Add(Me.txtHinKbn5)
        Me.grpHin.Controls.Add(Me.Label41)
        Me.grpHin.Controls.Add(Me.ProductTypeName2)
        Me.grpHin.Controls.Add(Me.Label21)
        Me.grpHin.Controls.Add(Me.ProductTypeName1)
        Me.grpHin.Location = New System.Drawing.Point(26, 81)
        Me.grpHin.Name = "grpHin"
        Me.grpHin.Size = New System.Drawing.Size(837, 168)
        Me.grpHin.TabIndex = 1
        Me.grpHin.TabStop = False
        Me.grpHin.Text = "商品"
        '
        'chkSiyoOn
        '
        Me.chkSiyoOn.AutoSize = True
        Me.chkSiyoOn.Location = New System.Drawing.Point(301, 138)
        Me.chkSiyoOn.Name = "chkSiyoOn"
        Me.chkSiyoOn.Size = New System.Drawing.Size(138, 17)
        Me.chkSiyoOn.TabIndex = 15
        Me.chkSiyoOn.Text = "使用する商品のみ"
        Me.chkSiyoOn.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(421, 48)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(89, 19)
        Me.Label34.TabIndex = 153
        Me.Label34.Text = "仕入先"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShohin
        '
        Me.lblShohin.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblShohin.ForeColor = System.Drawing.Color.Black
        Me.lblShohin.Location = New System.Drawing.Point(21, 26)
        Me.lblShohin.Name = "lblShohin"
        Me.lblShohin.Size = New System.Drawing.Size(89, 19)
        Me.lblShohin.TabIndex = 42
        Me.lblShohin.Text = "商品"
        Me.lblShohin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSirskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(511, 48)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Me.lblSirskRm
        Me.txtSirskCd.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd.Size = New System.Drawing.Size(129, 19)
        Me.txtSirskCd.TabIndex = 3
        Me.txtSirskCd.Text = "1234567"
        '
        'lblSirskRm
        '
        Me.lblSirskRm.AutoSize = True
        Me.lblSirskRm.Location = New System.Drawing.Point(646, 51)
        Me.lblSirskRm.Name = "lblSirskRm"
        Me.lblSirskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSirskRm.TabIndex = 149
        Me.lblSirskRm.Text = "仕入先略名"
        '
        'txtTrkYmdTo
        '
        Me.txtTrkYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTrkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTrkYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTrkYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTrkYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTrkYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTrkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTrkYmdTo.Location = New System.Drawing.Point(232, 114)
        Me.txtTrkYmdTo.Name = "txtTrkYmdTo"
        Me.txtTrkYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtTrkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtTrkYmdTo.orgMinValue = "0001/01/01"
        Me.txtTrkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTrkYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtTrkYmdTo.Spin.AllowSpin = False
        Me.txtTrkYmdTo.TabIndex = 13
        Me.txtTrkYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'chkZaikoYou
        '
        Me.chkZaikoYou.AutoSize = True
        Me.chkZaikoYou.Location = New System.Drawing.Point(115, 138)
        Me.chkZaikoYou.Name = "chkZaikoYou"
        Me.chkZaikoYou.Size = New System.Drawing.Size(180, 17)
        Me.chkZaikoYou.TabIndex = 14
        Me.chkZaikoYou.Text = "在庫管理要否＝必要のみ"
        Me.chkZaikoYou.UseVisualStyleBackColor = True
        '
        'txtTrkYmdFr
        '
        Me.txtTrkYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTrkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTrkYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTrkYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTrkYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTrkYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTrkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTrkYmdFr.Location = New System.Drawing.Point(111, 114)
        Me.txtTrkYmdFr.Name = "txtTrkYmdFr"
        Me.txtTrkYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtTrkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtTrkYmdFr.orgMinValue = "0001/01/01"
        Me.txtTrkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTrkYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtTrkYmdFr.Spin.AllowSpin = False
        Me.txtTrkYmdFr.TabIndex = 12
        Me.txtTrkYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'txtHinCdTo
        '
        Me.txtHinCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdTo.Format = "Aa9#"
        Me.txtHinCdTo.HighlightText = True
        Me.txtHinCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdTo.Location = New System.Drawing.Point(424, 26)
        Me.txtHinCdTo.MaxLength = 14
        Me.txtHinCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinCdTo.Name = "txtHinCdTo"
        Me.txtHinCdTo.orgHinBnrCd1Text = Nothing
        Me.txtHinCdTo.orgHinBnrCd2Text = Nothing
        Me.txtHinCdTo.orgHinBnrCd3Text = Nothing
        Me.txtHinCdTo.orgInvalidCdClear = False
        Me.txtHinCdTo.orgLabelNm1 = Nothing
        Me.txtHinCdTo.orgLabelNm2 = Nothing
        Me.txtHinCdTo.orgLabelRm = Me.lblHinRmTo
        Me.txtHinCdTo.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtHinCdTo.orgNeedKeyDownSansyo = True
        Me.txtHinCdTo.orgNeedValidCheck = True
        Me.txtHinCdTo.orgNeedZaikoYou = False
        Me.txtHinCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdTo.Size = New System.Drawing.Size(127, 19)
        Me.txtHinCdTo.TabIndex = 1
        Me.txtHinCdTo.Text = "XXXXXXXXXXXXXQ"
        '
        'lblHinRmTo
        '
        Me.lblHinRmTo.Location = New System.Drawing.Point(551, 26)
        Me.lblHinRmTo.Name = "lblHinRmTo"
        Me.lblHinRmTo.Size = New System.Drawing.Size(147, 19)
        Me.lblHinRmTo.TabIndex = 41
        Me.lblHinRmTo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinRmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinCdFr
        '
        Me.txtHinCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCdFr.Format = "Aa9#"
        Me.txtHinCdFr.HighlightText = True
        Me.txtHinCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCdFr.Location = New System.Drawing.Point(111, 26)
        Me.txtHinCdFr.MaxLength = 14
        Me.txtHinCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinCdFr.Name = "txtHinCdFr"
        Me.txtHinCdFr.orgHinBnrCd1Text = Nothing
        Me.txtHinCdFr.orgHinBnrCd2Text = Nothing
        Me.txtHinCdFr.orgHinBnrCd3Text = Nothing
        Me.txtHinCdFr.orgInvalidCdClear = False
        Me.txtHinCdFr.orgLabelNm1 = Nothing
        Me.txtHinCdFr.orgLabelNm2 = Nothing
        Me.txtHinCdFr.orgLabelRm = Me.ProductRemarkLabel
        Me.txtHinCdFr.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtHinCdFr.orgNeedKeyDownSansyo = True
        Me.txtHinCdFr.orgNeedValidCheck = True
        Me.txtHinCdFr.orgNeedZaikoYou = False
        Me.txtHinCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCdFr.Size = New System.Drawing.Size(127, 19)
        Me.txtHinCdFr.TabIndex = 0
        Me.txtHinCdFr.Text = "XXXXXXXXXXXXXQ"
        '
        'ProductRemarkLabel
        '
        Me.ProductRemarkLabel.Location = New System.Drawing.Point(238, 26)
        Me.ProductRemarkLabel.Name = "lblHinRmFr"
        Me.ProductRemarkLabel.Size = New System.Drawing.Size(147, 19)
        Me.ProductRemarkLabel.TabIndex = 41
        Me.ProductRemarkLabel.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductRemarkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txHinNm_Like
        '
        Me.txHinNm_Like.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txHinNm_Like.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txHinNm_Like.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txHinNm_Like.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txHinNm_Like.DisabledForeColor = System.Drawing.Color.Black
        Me.txHinNm_Like.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txHinNm_Like.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txHinNm_Like.HighlightText = True
        Me.txHinNm_Like.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txHinNm_Like.Location = New System.Drawing.Point(111, 48)
        Me.txHinNm_Like.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txHinNm_Like.Name = "txHinNm_Like"
        Me.txHinNm_Like.Size = New System.Drawing.Size(150, 19)
        Me.txHinNm_Like.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(208, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "～"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(265, 51)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(49, 13)
        Me.Label56.TabIndex = 147
        Me.Label56.Text = "を含む"
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(21, 114)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(89, 19)
        Me.lblEstDate.TabIndex = 40
        Me.lblEstDate.Text = "登録日"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(21, 48)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(89, 19)
        Me.Label25.TabIndex = 152
        Me.Label25.Text = "商品名"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(400, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "～"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinKbn1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(192, 92)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 7
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(21, 70)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(89, 19)
        Me.Label42.TabIndex = 150
        Me.Label42.Text = "商品分類"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinKbn2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(308, 92)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 9
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinBnrCd1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(111, 70)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.ProductBrandName1
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 4
        Me.txtHinBnrCd1.Text = "1234"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinBnrCd2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(325, 70)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.ProductBrandName2
        Me.txtHinBnrCd2.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 5
        Me.txtHinBnrCd2.Text = "1234"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinBnrCd3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(542, 70)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.ProductBrandName3
        Me.txtHinBnrCd3.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 6
        Me.txtHinBnrCd3.Text = "1234"
        '
        'ProductBrandName3
        '
        Me.ProductBrandName3.AutoSize = True
        Me.ProductBrandName3.Location = New System.Drawing.Point(602, 73)
        Me.ProductBrandName3.Name = "lblHinBnrNm3"
        Me.ProductBrandName3.Size = New System.Drawing.Size(147, 13)
        Me.ProductBrandName3.TabIndex = 135
        Me.ProductBrandName3.Text = "商品分類名１２３４５"
        '
        'ProductBrandName2
        '
        Me.ProductBrandName2.AutoSize = True
        Me.ProductBrandName2.Location = New System.Drawing.Point(384, 73)
        Me.ProductBrandName2.Name = "lblHinBnrNm2"
        Me.ProductBrandName2.Size = New System.Drawing.Size(147, 13)
        Me.ProductBrandName2.TabIndex = 134
        Me.ProductBrandName2.Text = "商品分類名１２３４５"
        '
        'ProductBrandName1
        '
        Me.ProductBrandName1.AutoSize = True
        Me.ProductBrandName1.Location = New System.Drawing.Point(170, 73)
        Me.ProductBrandName1.Name = "lblHinBnrNm1"
        Me.ProductBrandName1.Size = New System.Drawing.Size(147, 13)
        Me.ProductBrandName1.TabIndex = 133
        Me.ProductBrandName1.Text = "商品分類名１２３４５"
        '
        'ProductTypeName5
        '
        Me.ProductTypeName5.Location = New System.Drawing.Point(574, 95)
        Me.ProductTypeName5.Name = "lblHinKbnNm5"
        Me.ProductTypeName5.Size = New System.Drawing.Size(77, 13)
        Me.ProductTypeName5.TabIndex = 145
        Me.ProductTypeName5.Text = "ＫＫＫＫＱ"
        Me.ProductTypeName5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinKbn3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(424, 92)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 9
        '
        'ProductTypeName4
        '
        Me.ProductTypeName4.Location = New System.Drawing.Point(459, 95)
        Me.ProductTypeName4.Name = "lblHinKbnNm4"
        Me.ProductTypeName4.Size = New System.Drawing.Size(77, 13)
        Me.ProductTypeName4.TabIndex = 144
        Me.ProductTypeName4.Text = "ＫＫＫＫＱ"
        Me.ProductTypeName4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinKbn4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(540, 92)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 10
        '
        'ProductTypeName3
        '
        Me.ProductTypeName3.Location = New System.Drawing.Point(344, 95)
        Me.ProductTypeName3.Name = "lblHinKbnNm3"
        Me.ProductTypeName3.Size = New System.Drawing.Size(77, 13)
        Me.ProductTypeName3.TabIndex = 143
        Me.ProductTypeName3.Text = "ＫＫＫＫＱ"
        Me.ProductTypeName3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinKbn5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(656, 92)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 11
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(21, 92)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(89, 19)
        Me.Label41.TabIndex = 151
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductTypeName2
        '
        Me.ProductTypeName2.Location = New System.Drawing.Point(229, 95)
        Me.ProductTypeName2.Name = "lblHinKbnNm2"
        Me.ProductTypeName2.Size = New System.Drawing.Size(77, 13)
        Me.ProductTypeName2.TabIndex = 142
        Me.ProductTypeName2.Text = "ＫＫＫＫＱ"
        Me.ProductTypeName2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(21, 136)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(89, 19)
        Me.Label21.TabIndex = 151
        Me.Label21.Text = "他"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProductTypeName1
        '
        Me.ProductTypeName1.Location = New System.Drawing.Point(114, 95)
        Me.ProductTypeName1.Name = "lblHinKbnNm1"
        Me.ProductTypeName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProductTypeName1.Size = New System.Drawing.Size(77, 13)
        Me.ProductTypeName1.TabIndex = 141
        Me.ProductTypeName1.Text = "ＫＫＫＫＱ"
        Me.ProductTypeName1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpSirsk
        '
        Me.grpSirsk.Controls.Add(Me.Label15)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskNmLike)
        Me.grpSirsk.Controls.Add(Me.Label23)
        Me.grpSirsk.Controls.Add(Me.Label24)
        Me.grpSirsk.Controls.Add(Me.txtSir_TrkYmdTo)
        Me.grpSirsk.Controls.Add(Me.chkSir_SiyoOn)
        Me.grpSirsk.Controls.Add(Me.Label26)
        Me.grpSirsk.Controls.Add(Me.txtSir_TrkYmdFr)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskKbn1)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskCdTo)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskCdFr)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskKbn2)
        Me.grpSirsk.Controls.Add(Me.Label28)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskKbnNm5)
        Me.grpSirsk.Controls.Add(Me.Label30)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskRmTo)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskKbn3)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskRmFr)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskKbnNm4)
        Me.grpSirsk.Controls.Add(Me.Label32)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskKbn4)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskBnrCd)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskKbnNm3)
        Me.grpSirsk.Controls.Add(Me.Label33)
        Me.grpSirsk.Controls.Add(Me.txtSir_SirskKbn5)
        Me.grpSirsk.Controls.Add(Me.Label36)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskKbnNm2)
        Me.grpSirsk.Controls.Add(Me.lblSir_SirskKbnNm1)
        Me.grpSirsk.Controls.Add(Me.Label9)
        Me.grpSirsk.Location = New System.Drawing.Point(70, 65)
        Me.grpSirsk.Name = "grpSirsk"
        Me.grpSirsk.Size = New System.Drawing.Size(819, 149)
        Me.grpSirsk.TabIndex = 3
        Me.grpSirsk.TabStop = False
        Me.grpSirsk.Text = "仕入先"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(402, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(21, 13)
        Me.Label15.TabIndex = 177
        Me.Label15.Text = "～"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSir_SirskNmLike
        '
        Me.txtSir_SirskNmLike.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskNmLike.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskNmLike.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_SirskNmLike.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskNmLike.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskNmLike.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskNmLike.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskNmLike.HighlightText = True
        Me.txtSir_SirskNmLike.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSir_SirskNmLike.Location = New System.Drawing.Point(111, 48)
        Me.txtSir_SirskNmLike.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskNmLike.Name = "txtSir_SirskNmLike"
        Me.txtSir_SirskNmLike.Size = New System.Drawing.Size(150, 19)
        Me.txtSir_SirskNmLike.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(21, 26)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(89, 19)
        Me.Label23.TabIndex = 158
        Me.Label23.Text = "仕入先"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(265, 51)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(49, 13)
        Me.Label24.TabIndex = 173
        Me.Label24.Text = "を含む"
        '
        'txtSir_TrkYmdTo
        '
        Me.txtSir_TrkYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_TrkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_TrkYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_TrkYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_TrkYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_TrkYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSir_TrkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSir_TrkYmdTo.Location = New System.Drawing.Point(232, 92)
        Me.txtSir_TrkYmdTo.Name = "txtSir_TrkYmdTo"
        Me.txtSir_TrkYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtSir_TrkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSir_TrkYmdTo.orgMinValue = "0001/01/01"
        Me.txtSir_TrkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSir_TrkYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtSir_TrkYmdTo.Spin.AllowSpin = False
        Me.txtSir_TrkYmdTo.TabIndex = 10
        Me.txtSir_TrkYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'chkSir_SiyoOn
        '
        Me.chkSir_SiyoOn.AutoSize = True
        Me.chkSir_SiyoOn.Location = New System.Drawing.Point(113, 116)
        Me.chkSir_SiyoOn.Name = "chkSir_SiyoOn"
        Me.chkSir_SiyoOn.Size = New System.Drawing.Size(152, 17)
        Me.chkSir_SiyoOn.TabIndex = 11
        Me.chkSir_SiyoOn.Text = "使用する仕入先のみ"
        Me.chkSir_SiyoOn.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(21, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(89, 19)
        Me.Label26.TabIndex = 176
        Me.Label26.Text = "仕入先名"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSir_TrkYmdFr
        '
        Me.txtSir_TrkYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_TrkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_TrkYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_TrkYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_TrkYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_TrkYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSir_TrkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSir_TrkYmdFr.Location = New System.Drawing.Point(111, 92)
        Me.txtSir_TrkYmdFr.Name = "txtSir_TrkYmdFr"
        Me.txtSir_TrkYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtSir_TrkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSir_TrkYmdFr.orgMinValue = "0001/01/01"
        Me.txtSir_TrkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSir_TrkYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtSir_TrkYmdFr.Spin.AllowSpin = False
        Me.txtSir_TrkYmdFr.TabIndex = 9
        Me.txtSir_TrkYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'txtSir_SirskKbn1
        '
        Me.txtSir_SirskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskKbn1.BackColor = System.Drawing.Color.White
        Me.txtSir_SirskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSir_SirskKbn1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskKbn1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn1.Format = "H"
        Me.txtSir_SirskKbn1.HighlightText = True
        Me.txtSir_SirskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSir_SirskKbn1.Location = New System.Drawing.Point(192, 70)
        Me.txtSir_SirskKbn1.MaxLength = 1
        Me.txtSir_SirskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskKbn1.Name = "txtSir_SirskKbn1"
        Me.txtSir_SirskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtSir_SirskKbn1.TabIndex = 4
        '
        'txtSir_SirskCdTo
        '
        Me.txtSir_SirskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSir_SirskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_SirskCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskCdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskCdTo.Format = "Aa9#"
        Me.txtSir_SirskCdTo.HighlightText = True
        Me.txtSir_SirskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSir_SirskCdTo.Location = New System.Drawing.Point(426, 25)
        Me.txtSir_SirskCdTo.MaxLength = 14
        Me.txtSir_SirskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskCdTo.Name = "txtSir_SirskCdTo"
        Me.txtSir_SirskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtSir_SirskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtSir_SirskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtSir_SirskCdTo.orgInvalidCdClear = False
        Me.txtSir_SirskCdTo.orgLabelNm1 = Nothing
        Me.txtSir_SirskCdTo.orgLabelNm2 = Nothing
        Me.txtSir_SirskCdTo.orgLabelRm = Me.lblSir_SirskRmTo
        Me.txtSir_SirskCdTo.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtSir_SirskCdTo.orgNeedKeyDownSansyo = True
        Me.txtSir_SirskCdTo.orgNeedValidCheck = True
        Me.txtSir_SirskCdTo.orgNeedZaikoYou = False
        Me.txtSir_SirskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSir_SirskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSir_SirskCdTo.Size = New System.Drawing.Size(127, 19)
        Me.txtSir_SirskCdTo.TabIndex = 1
        Me.txtSir_SirskCdTo.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSir_SirskRmTo
        '
        Me.lblSir_SirskRmTo.Location = New System.Drawing.Point(560, 26)
        Me.lblSir_SirskRmTo.Name = "lblSir_SirskRmTo"
        Me.lblSir_SirskRmTo.Size = New System.Drawing.Size(147, 19)
        Me.lblSir_SirskRmTo.TabIndex = 157
        Me.lblSir_SirskRmTo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSir_SirskRmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSir_SirskCdFr
        '
        Me.txtSir_SirskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSir_SirskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_SirskCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskCdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskCdFr.Format = "Aa9#"
        Me.txtSir_SirskCdFr.HighlightText = True
        Me.txtSir_SirskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSir_SirskCdFr.Location = New System.Drawing.Point(111, 26)
        Me.txtSir_SirskCdFr.MaxLength = 14
        Me.txtSir_SirskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskCdFr.Name = "txtSir_SirskCdFr"
        Me.txtSir_SirskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtSir_SirskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtSir_SirskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtSir_SirskCdFr.orgInvalidCdClear = False
        Me.txtSir_SirskCdFr.orgLabelNm1 = Nothing
        Me.txtSir_SirskCdFr.orgLabelNm2 = Nothing
        Me.txtSir_SirskCdFr.orgLabelRm = Me.lblSir_SirskRmFr
        Me.txtSir_SirskCdFr.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtSir_SirskCdFr.orgNeedKeyDownSansyo = True
        Me.txtSir_SirskCdFr.orgNeedValidCheck = True
        Me.txtSir_SirskCdFr.orgNeedZaikoYou = False
        Me.txtSir_SirskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSir_SirskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSir_SirskCdFr.Size = New System.Drawing.Size(127, 19)
        Me.txtSir_SirskCdFr.TabIndex = 0
        Me.txtSir_SirskCdFr.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSir_SirskRmFr
        '
        Me.lblSir_SirskRmFr.Location = New System.Drawing.Point(238, 26)
        Me.lblSir_SirskRmFr.Name = "lblSir_SirskRmFr"
        Me.lblSir_SirskRmFr.Size = New System.Drawing.Size(147, 19)
        Me.lblSir_SirskRmFr.TabIndex = 157
        Me.lblSir_SirskRmFr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSir_SirskRmFr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSir_SirskKbn2
        '
        Me.txtSir_SirskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSir_SirskKbn2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskKbn2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskKbn2.Format = "H"
        Me.txtSir_SirskKbn2.HighlightText = True
        Me.txtSir_SirskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSir_SirskKbn2.Location = New System.Drawing.Point(308, 70)
        Me.txtSir_SirskKbn2.MaxLength = 1
        Me.txtSir_SirskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskKbn2.Name = "txtSir_SirskKbn2"
        Me.txtSir_SirskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtSir_SirskKbn2.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(208, 96)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(21, 13)
        Me.Label28.TabIndex = 155
        Me.Label28.Text = "～"
        '
        'lblSir_SirskKbnNm5
        '
        Me.lblSir_SirskKbnNm5.Location = New System.Drawing.Point(574, 73)
        Me.lblSir_SirskKbnNm5.Name = "lblSir_SirskKbnNm5"
        Me.lblSir_SirskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblSir_SirskKbnNm5.TabIndex = 171
        Me.lblSir_SirskKbnNm5.Text = "ＫＫＫＫＱ"
        Me.lblSir_SirskKbnNm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(21, 92)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(89, 19)
        Me.Label30.TabIndex = 156
        Me.Label30.Text = "登録日"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSir_SirskKbn3
        '
        Me.txtSir_SirskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSir_SirskKbn3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskKbn3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskKbn3.Format = "H"
        Me.txtSir_SirskKbn3.HighlightText = True
        Me.txtSir_SirskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSir_SirskKbn3.Location = New System.Drawing.Point(424, 70)
        Me.txtSir_SirskKbn3.MaxLength = 1
        Me.txtSir_SirskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskKbn3.Name = "txtSir_SirskKbn3"
        Me.txtSir_SirskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtSir_SirskKbn3.TabIndex = 6
        '
        'lblSir_SirskKbnNm4
        '
        Me.lblSir_SirskKbnNm4.Location = New System.Drawing.Point(459, 73)
        Me.lblSir_SirskKbnNm4.Name = "lblSir_SirskKbnNm4"
        Me.lblSir_SirskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblSir_SirskKbnNm4.TabIndex = 170
        Me.lblSir_SirskKbnNm4.Text = "ＫＫＫＫＱ"
        Me.lblSir_SirskKbnNm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(423, 48)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(89, 19)
        Me.Label32.TabIndex = 174
        Me.Label32.Text = "仕入先分類"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSir_SirskKbn4
        '
        Me.txtSir_SirskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSir_SirskKbn4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskKbn4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskKbn4.Format = "H"
        Me.txtSir_SirskKbn4.HighlightText = True
        Me.txtSir_SirskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSir_SirskKbn4.Location = New System.Drawing.Point(540, 70)
        Me.txtSir_SirskKbn4.MaxLength = 1
        Me.txtSir_SirskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskKbn4.Name = "txtSir_SirskKbn4"
        Me.txtSir_SirskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtSir_SirskKbn4.TabIndex = 7
        '
        'txtSir_SirskBnrCd
        '
        Me.txtSir_SirskBnrCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskBnrCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskBnrCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSir_SirskBnrCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSir_SirskBnrCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskBnrCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskBnrCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskBnrCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskBnrCd.Format = "Aa9#"
        Me.txtSir_SirskBnrCd.HighlightText = True
        Me.txtSir_SirskBnrCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSir_SirskBnrCd.Location = New System.Drawing.Point(513, 48)
        Me.txtSir_SirskBnrCd.MaxLength = 4
        Me.txtSir_SirskBnrCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskBnrCd.Name = "txtSir_SirskBnrCd"
        Me.txtSir_SirskBnrCd.orgHinBnrCd1Text = Nothing
        Me.txtSir_SirskBnrCd.orgHinBnrCd2Text = Nothing
        Me.txtSir_SirskBnrCd.orgHinBnrCd3Text = Nothing
        Me.txtSir_SirskBnrCd.orgInvalidCdClear = True
        Me.txtSir_SirskBnrCd.orgLabelNm1 = Nothing
        Me.txtSir_SirskBnrCd.orgLabelNm2 = Nothing
        Me.txtSir_SirskBnrCd.orgLabelRm = Me.Label33
        Me.txtSir_SirskBnrCd.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtSir_SirskBnrCd.orgNeedKeyDownSansyo = True
        Me.txtSir_SirskBnrCd.orgNeedValidCheck = True
        Me.txtSir_SirskBnrCd.orgNeedZaikoYou = False
        Me.txtSir_SirskBnrCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtSir_SirskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr
        Me.txtSir_SirskBnrCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSir_SirskBnrCd.TabIndex = 3
        Me.txtSir_SirskBnrCd.Text = "1234"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(573, 51)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(147, 13)
        Me.Label33.TabIndex = 161
        Me.Label33.Text = "仕入先分類名１２３４"
        '
        'lblSir_SirskKbnNm3
        '
        Me.lblSir_SirskKbnNm3.Location = New System.Drawing.Point(344, 73)
        Me.lblSir_SirskKbnNm3.Name = "lblSir_SirskKbnNm3"
        Me.lblSir_SirskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblSir_SirskKbnNm3.TabIndex = 169
        Me.lblSir_SirskKbnNm3.Text = "ＫＫＫＫＱ"
        Me.lblSir_SirskKbnNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSir_SirskKbn5
        '
        Me.txtSir_SirskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtSir_SirskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtSir_SirskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtSir_SirskKbn5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSir_SirskKbn5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSir_SirskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtSir_SirskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSir_SirskKbn5.Format = "H"
        Me.txtSir_SirskKbn5.HighlightText = True
        Me.txtSir_SirskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSir_SirskKbn5.Location = New System.Drawing.Point(656, 70)
        Me.txtSir_SirskKbn5.MaxLength = 1
        Me.txtSir_SirskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtSir_SirskKbn5.Name = "txtSir_SirskKbn5"
        Me.txtSir_SirskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtSir_SirskKbn5.TabIndex = 8
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(21, 70)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(89, 19)
        Me.Label36.TabIndex = 175
        Me.Label36.Text = "仕入先区分"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSir_SirskKbnNm2
        '
        Me.lblSir_SirskKbnNm2.Location = New System.Drawing.Point(229, 73)
        Me.lblSir_SirskKbnNm2.Name = "lblSir_SirskKbnNm2"
        Me.lblSir_SirskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSir_SirskKbnNm2.TabIndex = 168
        Me.lblSir_SirskKbnNm2.Text = "ＫＫＫＫＱ"
        Me.lblSir_SirskKbnNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSir_SirskKbnNm1
        '
        Me.lblSir_SirskKbnNm1.Location = New System.Drawing.Point(114, 73)
        Me.lblSir_SirskKbnNm1.Name = "lblSir_SirskKbnNm1"
        Me.lblSir_SirskKbnNm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSir_SirskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSir_SirskKbnNm1.TabIndex = 167
        Me.lblSir_SirskKbnNm1.Text = "ＫＫＫＫＱ"
        Me.lblSir_SirskKbnNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(21, 114)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 19)
        Me.Label9.TabIndex = 151
        Me.Label9.Text = "他"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpToksk
        '
        Me.grpToksk.Controls.Add(Me.Label31)
        Me.grpToksk.Controls.Add(Me.chkTok_SiyoOn)
        Me.grpToksk.Controls.Add(Me.Label10)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskNmLike)
        Me.grpToksk.Controls.Add(Me.Label17)
        Me.grpToksk.Controls.Add(Me.Label7)
        Me.grpToksk.Controls.Add(Me.txtTok_TrkYmdTo)
        Me.grpToksk.Controls.Add(Me.Label8)
        Me.grpToksk.Controls.Add(Me.txtTok_TrkYmdFr)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskKbn1)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskCdTo)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskCdFr)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskKbn2)
        Me.grpToksk.Controls.Add(Me.Label20)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskKbnNm5)
        Me.grpToksk.Controls.Add(Me.Label19)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskRmTo)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskKbn3)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskRmFr)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskKbnNm4)
        Me.grpToksk.Controls.Add(Me.Label16)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskKbn4)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskBnrCd)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskKbnNm3)
        Me.grpToksk.Controls.Add(Me.lblTok_ToskBnrRm)
        Me.grpToksk.Controls.Add(Me.txtTok_TokskKbn5)
        Me.grpToksk.Controls.Add(Me.Label14)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskKbnNm2)
        Me.grpToksk.Controls.Add(Me.lblTok_TokskKbnNm1)
        Me.grpToksk.Location = New System.Drawing.Point(58, 69)
        Me.grpToksk.Name = "grpToksk"
        Me.grpToksk.Size = New System.Drawing.Size(819, 149)
        Me.grpToksk.TabIndex = 2
        Me.grpToksk.TabStop = False
        Me.grpToksk.Text = "得意先"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(402, 29)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(21, 13)
        Me.Label31.TabIndex = 179
        Me.Label31.Text = "～"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTok_SiyoOn
        '
        Me.chkTok_SiyoOn.AutoSize = True
        Me.chkTok_SiyoOn.Location = New System.Drawing.Point(113, 116)
        Me.chkTok_SiyoOn.Name = "chkTok_SiyoOn"
        Me.chkTok_SiyoOn.Size = New System.Drawing.Size(152, 17)
        Me.chkTok_SiyoOn.TabIndex = 11
        Me.chkTok_SiyoOn.Text = "使用する得意先のみ"
        Me.chkTok_SiyoOn.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(21, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 19)
        Me.Label10.TabIndex = 178
        Me.Label10.Text = "他"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTok_TokskNmLike
        '
        Me.txtTok_TokskNmLike.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskNmLike.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskNmLike.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TokskNmLike.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskNmLike.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskNmLike.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskNmLike.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskNmLike.HighlightText = True
        Me.txtTok_TokskNmLike.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTok_TokskNmLike.Location = New System.Drawing.Point(111, 48)
        Me.txtTok_TokskNmLike.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskNmLike.Name = "txtTok_TokskNmLike"
        Me.txtTok_TokskNmLike.Size = New System.Drawing.Size(150, 19)
        Me.txtTok_TokskNmLike.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(21, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(89, 19)
        Me.Label17.TabIndex = 158
        Me.Label17.Text = "得意先"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(265, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 173
        Me.Label7.Text = "を含む"
        '
        'txtTok_TrkYmdTo
        '
        Me.txtTok_TrkYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TrkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TrkYmdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TrkYmdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TrkYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TrkYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTok_TrkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTok_TrkYmdTo.Location = New System.Drawing.Point(232, 92)
        Me.txtTok_TrkYmdTo.Name = "txtTok_TrkYmdTo"
        Me.txtTok_TrkYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtTok_TrkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtTok_TrkYmdTo.orgMinValue = "0001/01/01"
        Me.txtTok_TrkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTok_TrkYmdTo.Size = New System.Drawing.Size(95, 19)
        Me.txtTok_TrkYmdTo.Spin.AllowSpin = False
        Me.txtTok_TrkYmdTo.TabIndex = 10
        Me.txtTok_TrkYmdTo.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 19)
        Me.Label8.TabIndex = 176
        Me.Label8.Text = "得意先名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTok_TrkYmdFr
        '
        Me.txtTok_TrkYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TrkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TrkYmdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TrkYmdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TrkYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TrkYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtTok_TrkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTok_TrkYmdFr.Location = New System.Drawing.Point(111, 92)
        Me.txtTok_TrkYmdFr.Name = "txtTok_TrkYmdFr"
        Me.txtTok_TrkYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtTok_TrkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtTok_TrkYmdFr.orgMinValue = "0001/01/01"
        Me.txtTok_TrkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTok_TrkYmdFr.Size = New System.Drawing.Size(95, 19)
        Me.txtTok_TrkYmdFr.Spin.AllowSpin = False
        Me.txtTok_TrkYmdFr.TabIndex = 9
        Me.txtTok_TrkYmdFr.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'txtTok_TokskKbn1
        '
        Me.txtTok_TokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTok_TokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTok_TokskKbn1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskKbn1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn1.Format = "H"
        Me.txtTok_TokskKbn1.HighlightText = True
        Me.txtTok_TokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTok_TokskKbn1.Location = New System.Drawing.Point(192, 70)
        Me.txtTok_TokskKbn1.MaxLength = 1
        Me.txtTok_TokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskKbn1.Name = "txtTok_TokskKbn1"
        Me.txtTok_TokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTok_TokskKbn1.TabIndex = 4
        '
        'txtTok_TokskCdTo
        '
        Me.txtTok_TokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTok_TokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TokskCdTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskCdTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskCdTo.Format = "Aa9#"
        Me.txtTok_TokskCdTo.HighlightText = True
        Me.txtTok_TokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTok_TokskCdTo.Location = New System.Drawing.Point(426, 25)
        Me.txtTok_TokskCdTo.MaxLength = 14
        Me.txtTok_TokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskCdTo.Name = "txtTok_TokskCdTo"
        Me.txtTok_TokskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTok_TokskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTok_TokskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTok_TokskCdTo.orgInvalidCdClear = False
        Me.txtTok_TokskCdTo.orgLabelNm1 = Nothing
        Me.txtTok_TokskCdTo.orgLabelNm2 = Nothing
        Me.txtTok_TokskCdTo.orgLabelRm = Me.lblTok_TokskRmTo
        Me.txtTok_TokskCdTo.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTok_TokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTok_TokskCdTo.orgNeedValidCheck = True
        Me.txtTok_TokskCdTo.orgNeedZaikoYou = False
        Me.txtTok_TokskCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTok_TokskCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTok_TokskCdTo.Size = New System.Drawing.Size(127, 19)
        Me.txtTok_TokskCdTo.TabIndex = 1
        Me.txtTok_TokskCdTo.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTok_TokskRmTo
        '
        Me.lblTok_TokskRmTo.Location = New System.Drawing.Point(559, 26)
        Me.lblTok_TokskRmTo.Name = "lblTok_TokskRmTo"
        Me.lblTok_TokskRmTo.Size = New System.Drawing.Size(147, 19)
        Me.lblTok_TokskRmTo.TabIndex = 157
        Me.lblTok_TokskRmTo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTok_TokskRmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTok_TokskCdFr
        '
        Me.txtTok_TokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTok_TokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TokskCdFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskCdFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskCdFr.Format = "Aa9#"
        Me.txtTok_TokskCdFr.HighlightText = True
        Me.txtTok_TokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTok_TokskCdFr.Location = New System.Drawing.Point(111, 26)
        Me.txtTok_TokskCdFr.MaxLength = 14
        Me.txtTok_TokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskCdFr.Name = "txtTok_TokskCdFr"
        Me.txtTok_TokskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTok_TokskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTok_TokskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTok_TokskCdFr.orgInvalidCdClear = False
        Me.txtTok_TokskCdFr.orgLabelNm1 = Nothing
        Me.txtTok_TokskCdFr.orgLabelNm2 = Nothing
        Me.txtTok_TokskCdFr.orgLabelRm = Me.lblTok_TokskRmFr
        Me.txtTok_TokskCdFr.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTok_TokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTok_TokskCdFr.orgNeedValidCheck = True
        Me.txtTok_TokskCdFr.orgNeedZaikoYou = False
        Me.txtTok_TokskCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTok_TokskCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTok_TokskCdFr.Size = New System.Drawing.Size(127, 19)
        Me.txtTok_TokskCdFr.TabIndex = 0
        Me.txtTok_TokskCdFr.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTok_TokskRmFr
        '
        Me.lblTok_TokskRmFr.Location = New System.Drawing.Point(238, 26)
        Me.lblTok_TokskRmFr.Name = "lblTok_TokskRmFr"
        Me.lblTok_TokskRmFr.Size = New System.Drawing.Size(147, 19)
        Me.lblTok_TokskRmFr.TabIndex = 157
        Me.lblTok_TokskRmFr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTok_TokskRmFr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTok_TokskKbn2
        '
        Me.txtTok_TokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTok_TokskKbn2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskKbn2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskKbn2.Format = "H"
        Me.txtTok_TokskKbn2.HighlightText = True
        Me.txtTok_TokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTok_TokskKbn2.Location = New System.Drawing.Point(308, 70)
        Me.txtTok_TokskKbn2.MaxLength = 1
        Me.txtTok_TokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskKbn2.Name = "txtTok_TokskKbn2"
        Me.txtTok_TokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTok_TokskKbn2.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(208, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(21, 13)
        Me.Label20.TabIndex = 155
        Me.Label20.Text = "～"
        '
        'lblTok_TokskKbnNm5
        '
        Me.lblTok_TokskKbnNm5.Location = New System.Drawing.Point(574, 73)
        Me.lblTok_TokskKbnNm5.Name = "lblTok_TokskKbnNm5"
        Me.lblTok_TokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTok_TokskKbnNm5.TabIndex = 171
        Me.lblTok_TokskKbnNm5.Text = "ＫＫＫＫＱ"
        Me.lblTok_TokskKbnNm5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(21, 92)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(89, 19)
        Me.Label19.TabIndex = 156
        Me.Label19.Text = "登録日"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTok_TokskKbn3
        '
        Me.txtTok_TokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTok_TokskKbn3.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskKbn3.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskKbn3.Format = "H"
        Me.txtTok_TokskKbn3.HighlightText = True
        Me.txtTok_TokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTok_TokskKbn3.Location = New System.Drawing.Point(424, 70)
        Me.txtTok_TokskKbn3.MaxLength = 1
        Me.txtTok_TokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskKbn3.Name = "txtTok_TokskKbn3"
        Me.txtTok_TokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTok_TokskKbn3.TabIndex = 6
        '
        'lblTok_TokskKbnNm4
        '
        Me.lblTok_TokskKbnNm4.Location = New System.Drawing.Point(459, 73)
        Me.lblTok_TokskKbnNm4.Name = "lblTok_TokskKbnNm4"
        Me.lblTok_TokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTok_TokskKbnNm4.TabIndex = 170
        Me.lblTok_TokskKbnNm4.Text = "ＫＫＫＫＱ"
        Me.lblTok_TokskKbnNm4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(423, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 19)
        Me.Label16.TabIndex = 174
        Me.Label16.Text = "得意先分類"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTok_TokskKbn4
        '
        Me.txtTok_TokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTok_TokskKbn4.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskKbn4.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskKbn4.Format = "H"
        Me.txtTok_TokskKbn4.HighlightText = True
        Me.txtTok_TokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTok_TokskKbn4.Location = New System.Drawing.Point(540, 70)
        Me.txtTok_TokskKbn4.MaxLength = 1
        Me.txtTok_TokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskKbn4.Name = "txtTok_TokskKbn4"
        Me.txtTok_TokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTok_TokskKbn4.TabIndex = 7
        '
        'txtTok_TokskBnrCd
        '
        Me.txtTok_TokskBnrCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskBnrCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskBnrCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTok_TokskBnrCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTok_TokskBnrCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskBnrCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskBnrCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskBnrCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskBnrCd.Format = "Aa9#"
        Me.txtTok_TokskBnrCd.HighlightText = True
        Me.txtTok_TokskBnrCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTok_TokskBnrCd.Location = New System.Drawing.Point(513, 48)
        Me.txtTok_TokskBnrCd.MaxLength = 4
        Me.txtTok_TokskBnrCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskBnrCd.Name = "txtTok_TokskBnrCd"
        Me.txtTok_TokskBnrCd.orgHinBnrCd1Text = Nothing
        Me.txtTok_TokskBnrCd.orgHinBnrCd2Text = Nothing
        Me.txtTok_TokskBnrCd.orgHinBnrCd3Text = Nothing
        Me.txtTok_TokskBnrCd.orgInvalidCdClear = True
        Me.txtTok_TokskBnrCd.orgLabelNm1 = Nothing
        Me.txtTok_TokskBnrCd.orgLabelNm2 = Nothing
        Me.txtTok_TokskBnrCd.orgLabelRm = Me.lblTok_ToskBnrRm
        Me.txtTok_TokskBnrCd.orgNeedHinKouseihinFl = CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTok_TokskBnrCd.orgNeedKeyDownSansyo = True
        Me.txtTok_TokskBnrCd.orgNeedValidCheck = True
        Me.txtTok_TokskBnrCd.orgNeedZaikoYou = False
        Me.txtTok_TokskBnrCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTok_TokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTok_TokskBnrCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTok_TokskBnrCd.TabIndex = 3
        Me.txtTok_TokskBnrCd.Text = "1234"
        '
        'lblTok_ToskBnrRm
        '
        Me.lblTok_ToskBnrRm.AutoSize = True
        Me.lblTok_ToskBnrRm.Location = New System.Drawing.Point(574, 51)
        Me.lblTok_ToskBnrRm.Name = "lblTok_ToskBnrRm"
        Me.lblTok_ToskBnrRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTok_ToskBnrRm.TabIndex = 161
        Me.lblTok_ToskBnrRm.Text = "商品分類名１２３４５"
        '
        'lblTok_TokskKbnNm3
        '
        Me.lblTok_TokskKbnNm3.Location = New System.Drawing.Point(344, 73)
        Me.lblTok_TokskKbnNm3.Name = "lblTok_TokskKbnNm3"
        Me.lblTok_TokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTok_TokskKbnNm3.TabIndex = 169
        Me.lblTok_TokskKbnNm3.Text = "ＫＫＫＫＱ"
        Me.lblTok_TokskKbnNm3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTok_TokskKbn5
        '
        Me.txtTok_TokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtTok_TokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.[False]
        Me.txtTok_TokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTok_TokskKbn5.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTok_TokskKbn5.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTok_TokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OnlyMouse
        Me.txtTok_TokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTok_TokskKbn5.Format = "H"
        Me.txtTok_TokskKbn5.HighlightText = True
        Me.txtTok_TokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTok_TokskKbn5.Location = New System.Drawing.Point(656, 70)
        Me.txtTok_TokskKbn5.MaxLength = 1
        Me.txtTok_TokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtTok_TokskKbn5.Name = "txtTok_TokskKbn5"
        Me.txtTok_TokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTok_TokskKbn5.TabIndex = 8
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(21, 70)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 19)
        Me.Label14.TabIndex = 175
        Me.Label14.Text = "得意先区分"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTok_TokskKbnNm2
        '
        Me.lblTok_TokskKbnNm2.Location = New System.Drawing.Point(229, 73)
        Me.lblTok_TokskKbnNm2.Name = "lblTok_TokskKbnNm2"
        Me.lblTok_TokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTok_TokskKbnNm2.TabIndex = 168
        Me.lblTok_TokskKbnNm2.Text = "ＫＫＫＫＱ"
        Me.lblTok_TokskKbnNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTok_TokskKbnNm1
        '
        Me.lblTok_TokskKbnNm1.Location = New System.Drawing.Point(114, 73)
        Me.lblTok_TokskKbnNm1.Name = "lblTok_TokskKbnNm1"
        Me.lblTok_TokskKbnNm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTok_TokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTok_TokskKbnNm1.TabIndex = 167
        Me.lblTok_TokskKbnNm1.Text = "ＫＫＫＫＱ"
        Me.lblTok_TokskKbnNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKensaku
        '
        Me.pnlKensaku.Controls.Add(Me.Panel3)
        Me.pnlKensaku.Controls.Add(Me.txtYohaku_Left)
        Me.pnlKensaku.Controls.Add(Me.txtYohaku_Top)
        Me.pnlKensaku.Controls.Add(Me.Label39)
        Me.pnlKensaku.Controls.Add(Me.Label40)
        Me.pnlKensaku.Controls.Add(Me.Label38)
        Me.pnlKensaku.Controls.Add(Me.Label37)
        Me.pnlKensaku.Controls.Add(Me.Label35)
        Me.pnlKensaku.Controls.Add(Me.chkPrintMeisyo)
        Me.pnlKensaku.Controls.Add(Me.chkPreview)
        Me.pnlKensaku.Controls.Add(Me.btnSearch)
        Me.pnlKensaku.Controls.Add(Me.Label5)
        Me.pnlKensaku.Controls.Add(Me.cboPrinter)
        Me.pnlKensaku.Controls.Add(Me.cboRow)
        Me.pnlKensaku.Controls.Add(Me.Label2)
        Me.pnlKensaku.Controls.Add(Me.Label1)
        Me.pnlKensaku.Controls.Add(Me.cboCol)
        Me.pnlKensaku.Controls.Add(Me.Label4)
        Me.pnlKensaku.Controls.Add(Me.Label6)
        Me.pnlKensaku.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlKensaku.Location = New System.Drawing.Point(0, 244)
        Me.pnlKensaku.Name = "pnlKensaku"
        Me.pnlKensaku.Size = New System.Drawing.Size(887, 96)
        Me.pnlKensaku.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radYousi_Bar)
        Me.Panel3.Controls.Add(Me.radYousi_QR)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Location = New System.Drawing.Point(117, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(305, 40)
        Me.Panel3.TabIndex = 0
        '
        'radYousi_Bar
        '
        Me.radYousi_Bar.Location = New System.Drawing.Point(3, 0)
        Me.radYousi_Bar.Name = "radYousi_Bar"
        Me.radYousi_Bar.Size = New System.Drawing.Size(80, 17)
        Me.radYousi_Bar.TabIndex = 0
        Me.radYousi_Bar.Text = "ﾊﾞｰｺｰﾄﾞ"
        Me.radYousi_Bar.UseVisualStyleBackColor = True
        '
        'radYousi_QR
        '
        Me.radYousi_QR.Checked = True
        Me.radYousi_QR.Location = New System.Drawing.Point(3, 20)
        Me.radYousi_QR.Name = "radYousi_QR"
        Me.radYousi_QR.Size = New System.Drawing.Size(67, 17)
        Me.radYousi_QR.TabIndex = 1
        Me.radYousi_QR.TabStop = True
        Me.radYousi_QR.Text = "QRｺｰﾄﾞ"
        Me.radYousi_QR.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(86, 22)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(133, 13)
        Me.Label43.TabIndex = 167
        Me.Label43.Text = "３列×７行（21面）"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(86, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(147, 13)
        Me.Label22.TabIndex = 167
        Me.Label22.Text = "４列×１１行（44面）"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtYohaku_Left
        '
        Me.txtYohaku_Left.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtYohaku_Left.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtYohaku_Left.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYohaku_Left.DisabledForeColor = System.Drawing.Color.Black
        Me.txtYohaku_Left.Fields.IntegerPart.MinDigits = 1
        Me.txtYohaku_Left.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYohaku_Left.HighlightText = True
        Me.txtYohaku_Left.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYohaku_Left.Location = New System.Drawing.Point(527, 75)
        Me.txtYohaku_Left.MaxValue = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.txtYohaku_Left.MinValue = New Decimal(New Integer() {999, 0, 0, -2147418112})
        Me.txtYohaku_Left.Name = "txtYohaku_Left"
        Me.txtYohaku_Left.orgDisableArrowKeys = False
        Me.txtYohaku_Left.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtYohaku_Left.orgMaxValue = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.txtYohaku_Left.orgMinValue = New Decimal(New Integer() {999, 0, 0, -2147418112})
        Me.txtYohaku_Left.Size = New System.Drawing.Size(37, 19)
        Me.txtYohaku_Left.Spin.AllowSpin = False
        Me.txtYohaku_Left.TabIndex = 7
        '
        'txtYohaku_Top
        '
        Me.txtYohaku_Top.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.txtYohaku_Top.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtYohaku_Top.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtYohaku_Top.DisabledForeColor = System.Drawing.Color.Black
        NumberIntegerPartDisplayField11.GroupSizes = New Integer() {3}
        Me.txtYohaku_Top.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.NumberDisplayField() {NumberSignDisplayField14, NumberIntegerPartDisplayField11, NumberDecimalSeparatorDisplayField4, NumberDecimalPartDisplayField4})
        Me.txtYohaku_Top.EditMode = GrapeCity.Win.Editors.EditMode.Overtype
        Me.txtYohaku_Top.Fields.IntegerPart.MinDigits = 1
        Me.txtYohaku_Top.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtYohaku_Top.HighlightText = True
        Me.txtYohaku_Top.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYohaku_Top.Location = New System.Drawing.Point(441, 75)
        Me.txtYohaku_Top.MaxValue = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.txtYohaku_Top.MinValue = New Decimal(New Integer() {999, 0, 0, -2147418112})
        Me.txtYohaku_Top.Name = "txtYohaku_Top"
        Me.txtYohaku_Top.orgDisableArrowKeys = False
        Me.txtYohaku_Top.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Block
        Me.txtYohaku_Top.orgMaxValue = New Decimal(New Integer() {999, 0, 0, 65536})
        Me.txtYohaku_Top.orgMinValue = New Decimal(New Integer() {999, 0, 0, -2147418112})
        Me.GcShortcut1.SetShortcuts(Me.txtYohaku_Top, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtYohaku_Top, Me.txtYohaku_Top, Me.txtYohaku_Top, Me.txtYohaku_Top}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtYohaku_Top.Size = New System.Drawing.Size(37, 19)
        Me.txtYohaku_Top.Spin.AllowSpin = False
        Me.txtYohaku_Top.TabIndex = 6
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(564, 78)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(21, 13)
        Me.Label39.TabIndex = 173
        Me.Label39.Text = "mm"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(504, 78)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(21, 13)
        Me.Label40.TabIndex = 172
        Me.Label40.Text = "左"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(474, 78)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(21, 13)
        Me.Label38.TabIndex = 170
        Me.Label38.Text = "mm"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(414, 78)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 13)
        Me.Label37.TabIndex = 170
        Me.Label37.Text = "上"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(347, 75)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(63, 19)
        Me.Label35.TabIndex = 169
        Me.Label35.Text = "余白"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkPrintMeisyo
        '
        Me.chkPrintMeisyo.AutoSize = True
        Me.chkPrintMeisyo.Location = New System.Drawing.Point(207, 77)
        Me.chkPrintMeisyo.Name = "chkPrintMeisyo"
        Me.chkPrintMeisyo.Size = New System.Drawing.Size(124, 17)
        Me.chkPrintMeisyo.TabIndex = 5
        Me.chkPrintMeisyo.Text = "名称を印刷する"
        Me.chkPrintMeisyo.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(26, 77)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 4
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(672, 66)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(23, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 19)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "用紙選択"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboPrinter.DisabledForeColor = System.Drawing.Color.Black
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboPrinter.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(119, 48)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(426, 19)
        Me.cboPrinter.TabIndex = 3
        '
        'cboRow
        '
        Me.cboRow.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.cboRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboRow.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboRow.DisabledForeColor = System.Drawing.Color.Black
        Me.cboRow.DropDown.AllowResize = False
        Me.cboRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboRow.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem11.Value = "1"
        ListItem11.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem11})
        SubItem12.Value = "2"
        ListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem12})
        Me.cboRow.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem11, ListItem12})
        Me.cboRow.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboRow.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboRow.ListHeaderPane.Visible = False
        Me.cboRow.Location = New System.Drawing.Point(626, 5)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboRow.Size = New System.Drawing.Size(50, 19)
        Me.cboRow.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(443, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "印刷開始位置"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(23, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 19)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "プリンタ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboCol
        '
        Me.cboCol.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[False]
        Me.cboCol.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboCol.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboCol.DisabledForeColor = System.Drawing.Color.Black
        Me.cboCol.DropDown.AllowResize = False
        Me.cboCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCol.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboCol.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem13.Value = "1"
        ListItem13.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem13})
        SubItem14.Value = "2"
        ListItem14.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem14})
        Me.cboCol.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem13, ListItem14})
        Me.cboCol.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboCol.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboCol.ListHeaderPane.Visible = False
        Me.cboCol.Location = New System.Drawing.Point(540, 5)
        Me.cboCol.Name = "cboCol"
        Me.cboCol.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboCol.Size = New System.Drawing.Size(50, 19)
        Me.cboCol.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(589, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "列目"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(678, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "行目"
        '
        'pnlTaisyo
        '
        Me.pnlTaisyo.Controls.Add(Me.IssueTypeLabel)
        Me.pnlTaisyo.Controls.Add(Me.IssueTypePanel)
        Me.pnlTaisyo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTaisyo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTaisyo.Name = "pnlTaisyo"
        Me.pnlTaisyo.Size = New System.Drawing.Size(887, 41)
        Me.pnlTaisyo.TabIndex = 0
        '
        'IssueTypeLabel
        '
        Me.IssueTypeLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.IssueTypeLabel.ForeColor = System.Drawing.Color.Black
        Me.IssueTypeLabel.Location = New System.Drawing.Point(23, 17)
        Me.IssueTypeLabel.Name = "lblHakkoKbn"
        Me.IssueTypeLabel.Size = New System.Drawing.Size(89, 19)
        Me.IssueTypeLabel.TabIndex = 33
        Me.IssueTypeLabel.Text = "対象"
        Me.IssueTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IssueTypePanel
        '
        Me.IssueTypePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IssueTypePanel.Controls.Add(Me.radTaisyo_Hin)
        Me.IssueTypePanel.Controls.Add(Me.radTaisyo_Toksk)
        Me.IssueTypePanel.Controls.Add(Me.radTaisyo_Nini)
        Me.IssueTypePanel.Controls.Add(Me.radTaisyo_Sirsk)
        Me.IssueTypePanel.Location = New System.Drawing.Point(113, 17)
        Me.IssueTypePanel.Name = "pnlHakkoKbn"
        Me.IssueTypePanel.Size = New System.Drawing.Size(501, 19)
        Me.IssueTypePanel.TabIndex = 0
        '
        'radTaisyo_Hin
        '
        Me.radTaisyo_Hin.Location = New System.Drawing.Point(3, 0)
        Me.radTaisyo_Hin.Name = "radTaisyo_Hin"
        Me.radTaisyo_Hin.Size = New System.Drawing.Size(53, 17)
        Me.radTaisyo_Hin.TabIndex = 0
        Me.radTaisyo_Hin.Text = "商品"
        Me.radTaisyo_Hin.UseVisualStyleBackColor = True
        '
        'radTaisyo_Toksk
        '
        Me.radTaisyo_Toksk.Checked = True
        Me.radTaisyo_Toksk.Location = New System.Drawing.Point(78, 0)
        Me.radTaisyo_Toksk.Name = "radTaisyo_Toksk"
        Me.radTaisyo_Toksk.Size = New System.Drawing.Size(67, 17)
        Me.radTaisyo_Toksk.TabIndex = 1
        Me.radTaisyo_Toksk.TabStop = True
        Me.radTaisyo_Toksk.Text = "得意先"
        Me.radTaisyo_Toksk.UseVisualStyleBackColor = True
        '
        'radTaisyo_Nini
        '
        Me.radTaisyo_Nini.Location = New System.Drawing.Point(255, 0)
        Me.radTaisyo_Nini.Name = "radTaisyo_Nini"
        Me.radTaisyo_Nini.Size = New System.Drawing.Size(230, 17)
        Me.radTaisyo_Nini.TabIndex = 3
        Me.radTaisyo_Nini.Text = "任意コード（追跡番号など）"
        Me.radTaisyo_Nini.UseVisualStyleBackColor = True
        '
        'radTaisyo_Sirsk
        '
        Me.radTaisyo_Sirsk.Location = New System.Drawing.Point(166, 0)
        Me.radTaisyo_Sirsk.Name = "radTaisyo_Sirsk"
        Me.radTaisyo_Sirsk.Size = New System.Drawing.Size(67, 17)
        Me.radTaisyo_Sirsk.TabIndex = 2
        Me.radTaisyo_Sirsk.Text = "仕入先"
        Me.radTaisyo_Sirsk.UseVisualStyleBackColor = True
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'lblDataCnt
        '
        Me.lblDataCnt.AutoSize = True
        Me.lblDataCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(27, 9)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(168, 16)
        Me.lblDataCnt.TabIndex = 35
        Me.lblDataCnt.Text = "999,999,999 行を選択"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblDataCnt)
        Me.Panel2.Controls.Add(Me.btnAllChoose)
        Me.Panel2.Controls.Add(Me.btnAllCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 340)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(887, 32)
        Me.Panel2.TabIndex = 1
        '
        'btnAllChoose
        '
        Me.btnAllChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllChoose.ForeColor = System.Drawing.Color.White
        Me.btnAllChoose.Location = New System.Drawing.Point(573, 1)
        Me.btnAllChoose.Name = "btnAllChoose"
        Me.btnAllChoose.Size = New System.Drawing.Size(100, 27)
        Me.btnAllChoose.TabIndex = 0
        Me.btnAllChoose.Text = "全て選択(&A)"
        Me.btnAllChoose.UseVisualStyleBackColor = False
        '
        'btnAllCancel
        '
        Me.btnAllCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAllCancel.ForeColor = System.Drawing.Color.White
        Me.btnAllCancel.Location = New System.Drawing.Point(679, 1)
        Me.btnAllCancel.Name = "btnAllCancel"
        Me.btnAllCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnAllCancel.TabIndex = 1
        Me.btnAllCancel.Text = "全て解除(&C)"
        Me.btnAllCancel.UseVisualStyleBackColor = False
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Bnr, Row 0, Column 0, XXXXXXXXXQXXXX"
        Me.spdBody.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdBody.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdBody.Location = New System.Drawing.Point(0, 372)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(887, 150)
        Me.spdBody.TabIndex = 2
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset()
        Me.spdBody_Sheet1.SheetName = "Bnr"
        ' Formulas and custom names must be loaded with R1C1 reference style
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 4
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdBody_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdBody_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdBody_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdBody_Sheet1.Protect = True
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.Locked = False
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'BarcodePrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(891, 602)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_LG81_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.grpNini.ResumeLayout(False)
        Me.pnlNini_Sitei.ResumeLayout(False)
        Me.pnlNini_Sitei.PerformLayout()
        CType(Me.txtNini_Cd6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_Cd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_Cd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_Cd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_Cd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_Cd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_RenbanCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNini_RenbanCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNini_Houhou.ResumeLayout(False)
        CType(Me.txtNini_FilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHin.ResumeLayout(False)
        Me.grpHin.PerformLayout()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrkYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrkYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txHinNm_Like, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSirsk.ResumeLayout(False)
        Me.grpSirsk.PerformLayout()
        CType(Me.txtSir_SirskNmLike, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_TrkYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_TrkYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSir_SirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpToksk.ResumeLayout(False)
        Me.grpToksk.PerformLayout()
        CType(Me.txtTok_TokskNmLike, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TrkYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TrkYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTok_TokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKensaku.ResumeLayout(False)
        Me.pnlKensaku.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtYohaku_Left, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYohaku_Top, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaisyo.ResumeLayout(False)
        Me.IssueTypePanel.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.spdBody, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdBody_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents Panel1 As Panel
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents IssueTypePanel As Panel
    Friend WithEvents radTaisyo_Hin As Ctl_ColorRadio
    Friend WithEvents radTaisyo_Toksk As Ctl_ColorRadio
    Friend WithEvents radTaisyo_Sirsk As Ctl_ColorRadio
    Friend WithEvents IssueTypeLabel As Label
    Friend WithEvents lblDataCnt As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnAllChoose As Button
    Friend WithEvents btnAllCancel As Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblEstDate As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtTrkYmdTo As Ctl_GcColorDate
    Friend WithEvents txtTrkYmdFr As Ctl_GcColorDate
    Friend WithEvents pnlKensaku As Panel
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents lblShohin As Label
    Friend WithEvents ProductRemarkLabel As Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents pnlTaisyo As Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents cboRow As Ctl_GcColorCombo
    Friend WithEvents cboCol As Ctl_GcColorCombo
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSirskRm As Label
    Friend WithEvents txHinNm_Like As Ctl_GcColorText
    Friend WithEvents Label56 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents ProductTypeName5 As Label
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents ProductTypeName4 As Label
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents ProductTypeName3 As Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents ProductTypeName2 As Label
    Friend WithEvents ProductTypeName1 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents ProductBrandName3 As Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents ProductBrandName2 As Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents ProductBrandName1 As Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents Label42 As Label
    Friend WithEvents txtTok_TokskNmLike As Ctl_GcColorText
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtTok_TokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtTok_TokskKbn2 As Ctl_GcColorText
    Friend WithEvents lblTok_TokskKbnNm5 As Label
    Friend WithEvents txtTok_TokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblTok_TokskKbnNm4 As Label
    Friend WithEvents txtTok_TokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblTok_TokskKbnNm3 As Label


    Friend WithEvents txtTok_TokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblTok_TokskKbnNm2 As Label
    Friend WithEvents lblTok_TokskKbnNm1 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblTok_ToskBnrRm As Label
    Friend WithEvents txtTok_TokskBnrCd As Ctl_GcCdBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lblTok_TokskRmFr As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtTok_TokskCdFr As Ctl_GcCdBox
    Friend WithEvents txtTok_TrkYmdFr As Ctl_GcColorDate
    Friend WithEvents txtTok_TrkYmdTo As Ctl_GcColorDate
    Friend WithEvents chkZaikoYou As Ctl_ColorCheck
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents grpSirsk As GroupBox
    Friend WithEvents txtSir_SirskNmLike As Ctl_GcColorText
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents txtSir_TrkYmdTo As Ctl_GcColorDate
    Friend WithEvents Label26 As Label
    Friend WithEvents txtSir_TrkYmdFr As Ctl_GcColorDate
    Friend WithEvents txtSir_SirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSir_SirskCdFr As Ctl_GcCdBox
    Friend WithEvents lblSir_SirskRmFr As Label
    Friend WithEvents txtSir_SirskKbn2 As Ctl_GcColorText
    Friend WithEvents Label28 As Label
    Friend WithEvents lblSir_SirskKbnNm5 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents txtSir_SirskKbn3 As Ctl_GcColorText
    Friend WithEvents lblSir_SirskKbnNm4 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtSir_SirskKbn4 As Ctl_GcColorText
    Friend WithEvents txtSir_SirskBnrCd As Ctl_GcCdBox
    Friend WithEvents Label33 As Label
    Friend WithEvents lblSir_SirskKbnNm3 As Label
    Friend WithEvents txtSir_SirskKbn5 As Ctl_GcColorText
    Friend WithEvents Label36 As Label
    Friend WithEvents lblSir_SirskKbnNm2 As Label
    Friend WithEvents lblSir_SirskKbnNm1 As Label
    Friend WithEvents grpToksk As GroupBox
    Friend WithEvents grpHin As GroupBox
    Friend WithEvents chkPrintMeisyo As Ctl_ColorCheck
    Friend WithEvents chkSir_SiyoOn As Ctl_ColorCheck
    Friend WithEvents Label9 As Label
    Friend WithEvents chkTok_SiyoOn As Ctl_ColorCheck
    Friend WithEvents Label10 As Label
    Friend WithEvents chkSiyoOn As Ctl_ColorCheck
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents lblHinRmTo As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtSir_SirskCdTo As Ctl_GcCdBox
    Friend WithEvents lblSir_SirskRmTo As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents txtTok_TokskCdTo As Ctl_GcCdBox
    Friend WithEvents lblTok_TokskRmTo As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents txtYohaku_Top As Ctl_GcColorNum
    Friend WithEvents txtYohaku_Left As Ctl_GcColorNum
    Friend WithEvents Panel3 As Panel
    Friend WithEvents radYousi_Bar As Ctl_ColorRadio
    Friend WithEvents radYousi_QR As Ctl_ColorRadio
    Friend WithEvents Label43 As Label
    Friend WithEvents grpNini As GroupBox
End Class
