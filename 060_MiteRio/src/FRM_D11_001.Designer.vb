Partial Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DateMinuteDisplayField1 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateSecondDisplayField1 As GrapeCity.Win.Editors.Fields.DateSecondDisplayField = New GrapeCity.Win.Editors.Fields.DateSecondDisplayField()
        Dim DateMinuteField1 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateLiteralField1 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateSecondField1 As GrapeCity.Win.Editors.Fields.DateSecondField = New GrapeCity.Win.Editors.Fields.DateSecondField()
        Dim DateMinuteDisplayField2 As GrapeCity.Win.Editors.Fields.DateMinuteDisplayField = New GrapeCity.Win.Editors.Fields.DateMinuteDisplayField()
        Dim DateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateSecondDisplayField2 As GrapeCity.Win.Editors.Fields.DateSecondDisplayField = New GrapeCity.Win.Editors.Fields.DateSecondDisplayField()
        Dim DateMinuteField2 As GrapeCity.Win.Editors.Fields.DateMinuteField = New GrapeCity.Win.Editors.Fields.DateMinuteField()
        Dim DateLiteralField2 As GrapeCity.Win.Editors.Fields.DateLiteralField = New GrapeCity.Win.Editors.Fields.DateLiteralField()
        Dim DateSecondField2 As GrapeCity.Win.Editors.Fields.DateSecondField = New GrapeCity.Win.Editors.Fields.DateSecondField()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType3 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D11_001))
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.txtTokskNm2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskNm1 = New Ctl_GcColorText(Me.components)
        Me.cboSimeType = New Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTaxProcFl = New Ctl_GcColorCombo(Me.components)
        Me.txtJyuNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblJyuNo_Title = New System.Windows.Forms.Label()
        Me.txtTokskCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.txtDenNo = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.txtTekiNm1 = New Ctl_GcColorText(Me.components)
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.txtTekiCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtTekiNm2 = New Ctl_GcColorText(Me.components)
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.cboMokuteki = New Ctl_GcColorCombo(Me.components)
        Me.cboSiharai = New Ctl_GcColorCombo(Me.components)
        Me.lblSiharai_Title = New System.Windows.Forms.Label()
        Me.lblTorihikiHou_Title = New System.Windows.Forms.Label()
        Me.txtTorihikiHou = New Ctl_GcColorText(Me.components)
        Me.lblMokuteki_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.txtKenmei = New Ctl_GcColorText(Me.components)
        Me.txtTikuCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.txtTokskTno = New Ctl_GcColorText(Me.components)
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.txtPostNo = New Ctl_GcColorText(Me.components)
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.txtAdr2 = New Ctl_GcColorText(Me.components)
        Me.txtAdr1 = New Ctl_GcColorText(Me.components)
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.txtNounyuNm2 = New Ctl_GcColorText(Me.components)
        Me.txtTelNo = New Ctl_GcColorText(Me.components)
        Me.txtNounyuNm1 = New Ctl_GcColorText(Me.components)
        Me.lblTelNo_Title = New System.Windows.Forms.Label()
        Me.txtNounyuCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblNounyu_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblJigyouCd = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblBukaCd = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboGotantou = New Ctl_GcColorCombo(Me.components)
        Me.txtTanCd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblGenkakeFl_Title = New System.Windows.Forms.Label()
        Me.pnlGenkakeFl = New System.Windows.Forms.Panel()
        Me.radGenkakeFl_Cash = New Ctl_ColorRadio()
        Me.radGenkakeFl_Kake = New Ctl_ColorRadio()
        Me.lblSiyoNittei_Title = New System.Windows.Forms.Label()
        Me.txtSiyoNittei = New Ctl_GcColorText(Me.components)
        Me.lblKikan_Title = New System.Windows.Forms.Label()
        Me.txtKikan = New Ctl_GcColorText(Me.components)
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.lblSyukkaKenpinFl = New System.Windows.Forms.Label()
        Me.txtKikanEndYmd = New Ctl_GcColorDate(Me.components)
        Me.lblKikanEndYmd_Title = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHaitJoken = New Ctl_GcColorText(Me.components)
        Me.lblSyuKenpinFl_Title = New System.Windows.Forms.Label()
        Me.txtHenkJoken = New Ctl_GcColorText(Me.components)
        Me.txtHenkTime = New Ctl_GcColorDate_NoFormat(Me.components)
        Me.txtHaitTime = New Ctl_GcColorDate_NoFormat(Me.components)
        Me.lblStartYmd_Title = New System.Windows.Forms.Label()
        Me.cboHenkKbn = New Ctl_GcColorCombo(Me.components)
        Me.cboHaitKbn = New Ctl_GcColorCombo(Me.components)
        Me.txtEndYmd = New Ctl_GcColorDate(Me.components)
        Me.lblEndYmd_Title = New System.Windows.Forms.Label()
        Me.txtHaitYmd = New Ctl_GcColorDate(Me.components)
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.txtStartYmd = New Ctl_GcColorDate(Me.components)
        Me.txtKaisyuYmd = New Ctl_GcColorDate(Me.components)
        Me.txtSimeYmd = New Ctl_GcColorDate(Me.components)
        Me.lblKaisyuYmd = New System.Windows.Forms.Label()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.chkKeijoFl = New Ctl_ColorCheck()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.cboEditor_Kazei = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Syukka = New Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New Ctl_GcColorText(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblJurSum_Kg = New System.Windows.Forms.Label()
        Me.lblJurSum = New System.Windows.Forms.Label()
        Me.lblJurSum_Title = New System.Windows.Forms.Label()
        Me.lblOtherSum = New System.Windows.Forms.Label()
        Me.lblOtherSum_Title = New System.Windows.Forms.Label()
        Me.lblHanbaiSum = New System.Windows.Forms.Label()
        Me.lblHanbaiSum_Title = New System.Windows.Forms.Label()
        Me.lblRentalSum = New System.Windows.Forms.Label()
        Me.lblRentalSum_Title = New System.Windows.Forms.Label()
        Me.txtZeiSum = New Ctl_GcColorNum(Me.components)
        Me.DropDownButton10 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblGokeiKin = New System.Windows.Forms.Label()
        Me.lblGokeiKin_Title = New System.Windows.Forms.Label()
        Me.lblZeiSum_Title = New System.Windows.Forms.Label()
        Me.lblInpKinSum = New System.Windows.Forms.Label()
        Me.lblInpKinSum_Title = New System.Windows.Forms.Label()
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.lblArariRitu_Title = New System.Windows.Forms.Label()
        Me.lblArariGak = New System.Windows.Forms.Label()
        Me.lblArariGak_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRowIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.pnlSokuden = New System.Windows.Forms.Panel()
        Me.chkSokuden_Nouhin = New Ctl_ColorCheck()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_7.SuspendLayout()
        CType(Me.cboMokuteki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSiharai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTorihikiHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_6.SuspendLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_5.SuspendLayout()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_4.SuspendLayout()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.cboGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        Me.pnlGenkakeFl.SuspendLayout()
        CType(Me.txtSiyoNittei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.txtKikanEndYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHenkKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Syukka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSpd.SuspendLayout()
        Me.pnlSokuden.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 537)
        Me.pnlFoot.Size = New System.Drawing.Size(1166, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblDenpyoInfo, 0)
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF11
        '
        Me.btnF11.Text = "明細拡大"
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "複写"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1166, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1166, 455)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(460, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1164, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.txtTokskNm2)
        Me.pnlKey.Controls.Add(Me.txtTokskNm1)
        Me.pnlKey.Controls.Add(Me.cboSimeType)
        Me.pnlKey.Controls.Add(Me.Label4)
        Me.pnlKey.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKey.Controls.Add(Me.txtJyuNo)
        Me.pnlKey.Controls.Add(Me.lblJyuNo_Title)
        Me.pnlKey.Controls.Add(Me.txtTokskCd)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.txtDenNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1158, 45)
        Me.pnlKey.TabIndex = 0
        '
        'txtTokskNm2
        '
        Me.txtTokskNm2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskNm2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskNm2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskNm2.HighlightText = True
        Me.txtTokskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm2.Location = New System.Drawing.Point(523, 22)
        Me.txtTokskNm2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskNm2.Name = "txtTokskNm2"
        Me.txtTokskNm2.Size = New System.Drawing.Size(261, 19)
        Me.txtTokskNm2.TabIndex = 6
        Me.txtTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTokskNm1
        '
        Me.txtTokskNm1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskNm1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskNm1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskNm1.HighlightText = True
        Me.txtTokskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm1.Location = New System.Drawing.Point(227, 22)
        Me.txtTokskNm1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskNm1.Name = "txtTokskNm1"
        Me.txtTokskNm1.Size = New System.Drawing.Size(293, 19)
        Me.txtTokskNm1.TabIndex = 5
        Me.txtTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'cboSimeType
        '
        Me.cboSimeType.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSimeType.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeType.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSimeType.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSimeType.DropDown.AllowResize = False
        Me.cboSimeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeType.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSimeType.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem1.Value = "月締"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        ListItem1.Tag = "0"
        SubItem2.Value = "都度"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        ListItem2.Tag = "2"
        Me.cboSimeType.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboSimeType.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSimeType.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSimeType.ListHeaderPane.Visible = False
        Me.cboSimeType.Location = New System.Drawing.Point(614, 1)
        Me.cboSimeType.Name = "cboSimeType"
        Me.cboSimeType.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeType.Size = New System.Drawing.Size(99, 19)
        Me.cboSimeType.Spin.Wrap = False
        Me.cboSimeType.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(523, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "締切"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(877, 1)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl.Spin.Wrap = False
        Me.cboTaxProcFl.TabIndex = 4
        '
        'txtJyuNo
        '
        Me.txtJyuNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJyuNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtJyuNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtJyuNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtJyuNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtJyuNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtJyuNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtJyuNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtJyuNo.Format = "Aa9"
        Me.txtJyuNo.HighlightText = True
        Me.txtJyuNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtJyuNo.Location = New System.Drawing.Point(340, 1)
        Me.txtJyuNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtJyuNo.MaxLength = 9
        Me.txtJyuNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtJyuNo.Name = "txtJyuNo"
        Me.txtJyuNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtJyuNo.Size = New System.Drawing.Size(99, 19)
        Me.txtJyuNo.TabIndex = 1
        Me.txtJyuNo.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblJyuNo_Title
        '
        Me.lblJyuNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyuNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Title.Location = New System.Drawing.Point(249, 1)
        Me.lblJyuNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuNo_Title.Name = "lblJyuNo_Title"
        Me.lblJyuNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJyuNo_Title.TabIndex = 2
        Me.lblJyuNo_Title.Text = "受注No"
        Me.lblJyuNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTokskCd.Size = New System.Drawing.Size(135, 19)
        Me.txtTokskCd.TabIndex = 2
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 6
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 4
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNo
        '
        Me.txtDenNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtDenNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtDenNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDenNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtDenNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenNo.Format = "9"
        Me.txtDenNo.HighlightText = True
        Me.txtDenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenNo.Location = New System.Drawing.Point(91, 1)
        Me.txtDenNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtDenNo.MaxLength = 9
        Me.txtDenNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtDenNo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenNo.TabIndex = 0
        Me.txtDenNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "伝票No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1164, 239)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.Panel1)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1158, 220)
        Me.pnlHd.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblMemo)
        Me.Panel1.Controls.Add(Me.txtTekiNm1)
        Me.Panel1.Controls.Add(Me.lblTekiyou_Title)
        Me.Panel1.Controls.Add(Me.txtTekiCd)
        Me.Panel1.Controls.Add(Me.txtTekiNm2)
        Me.Panel1.Controls.Add(Me.btnMemo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 189)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1158, 21)
        Me.Panel1.TabIndex = 8
        '
        'lblMemo
        '
        Me.lblMemo.AutoEllipsis = True
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(626, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 15
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMemo.Visible = False
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiNm1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiNm1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(214, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(149, 19)
        Me.txtTekiNm1.TabIndex = 1
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtTekiCd.Size = New System.Drawing.Size(120, 19)
        Me.txtTekiCd.TabIndex = 0
        Me.txtTekiCd.Text = "XXXXQXX"
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTekiNm2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTekiNm2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(369, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(151, 19)
        Me.txtTekiNm2.TabIndex = 2
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(523, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(100, 21)
        Me.btnMemo.TabIndex = 3
        Me.btnMemo.Text = "メモ入力"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.cboMokuteki)
        Me.pnlHdLine_7.Controls.Add(Me.cboSiharai)
        Me.pnlHdLine_7.Controls.Add(Me.lblSiharai_Title)
        Me.pnlHdLine_7.Controls.Add(Me.lblTorihikiHou_Title)
        Me.pnlHdLine_7.Controls.Add(Me.txtTorihikiHou)
        Me.pnlHdLine_7.Controls.Add(Me.lblMokuteki_Title)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 168)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_7.TabIndex = 7
        '
        'cboMokuteki
        '
        Me.cboMokuteki.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboMokuteki.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboMokuteki.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboMokuteki.DisabledForeColor = System.Drawing.Color.Black
        Me.cboMokuteki.DropDown.AllowResize = False
        Me.cboMokuteki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMokuteki.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboMokuteki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboMokuteki.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboMokuteki.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboMokuteki.ListHeaderPane.Visible = False
        Me.cboMokuteki.Location = New System.Drawing.Point(877, 1)
        Me.cboMokuteki.Name = "cboMokuteki"
        Me.cboMokuteki.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboMokuteki.Size = New System.Drawing.Size(104, 19)
        Me.cboMokuteki.Spin.Wrap = False
        Me.cboMokuteki.TabIndex = 4
        '
        'cboSiharai
        '
        Me.cboSiharai.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSiharai.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSiharai.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSiharai.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSiharai.DropDown.AllowResize = False
        Me.cboSiharai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSiharai.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSiharai.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSiharai.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSiharai.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSiharai.ListHeaderPane.Visible = False
        Me.cboSiharai.Location = New System.Drawing.Point(614, 1)
        Me.cboSiharai.Name = "cboSiharai"
        Me.cboSiharai.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSiharai.Size = New System.Drawing.Size(99, 19)
        Me.cboSiharai.Spin.Wrap = False
        Me.cboSiharai.TabIndex = 1
        '
        'lblSiharai_Title
        '
        Me.lblSiharai_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiharai_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiharai_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblSiharai_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiharai_Title.Name = "lblSiharai_Title"
        Me.lblSiharai_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSiharai_Title.TabIndex = 12
        Me.lblSiharai_Title.Text = "支払方法"
        Me.lblSiharai_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTorihikiHou_Title
        '
        Me.lblTorihikiHou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTorihikiHou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTorihikiHou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTorihikiHou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTorihikiHou_Title.Name = "lblTorihikiHou_Title"
        Me.lblTorihikiHou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTorihikiHou_Title.TabIndex = 4
        Me.lblTorihikiHou_Title.Text = "取引方法"
        Me.lblTorihikiHou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTorihikiHou
        '
        Me.txtTorihikiHou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTorihikiHou.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTorihikiHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTorihikiHou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTorihikiHou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTorihikiHou.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTorihikiHou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTorihikiHou.HighlightText = True
        Me.txtTorihikiHou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTorihikiHou.Location = New System.Drawing.Point(91, 1)
        Me.txtTorihikiHou.MaxLength = 40
        Me.txtTorihikiHou.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTorihikiHou.Name = "txtTorihikiHou"
        Me.txtTorihikiHou.Size = New System.Drawing.Size(290, 19)
        Me.txtTorihikiHou.TabIndex = 0
        Me.txtTorihikiHou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMokuteki_Title
        '
        Me.lblMokuteki_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMokuteki_Title.ForeColor = System.Drawing.Color.Black
        Me.lblMokuteki_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblMokuteki_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMokuteki_Title.Name = "lblMokuteki_Title"
        Me.lblMokuteki_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblMokuteki_Title.TabIndex = 13
        Me.lblMokuteki_Title.Text = "使用目的"
        Me.lblMokuteki_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.txtKenmei)
        Me.pnlHdLine_6.Controls.Add(Me.txtTikuCd)
        Me.pnlHdLine_6.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_6.Controls.Add(Me.txtTokskTno)
        Me.pnlHdLine_6.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTokskTno_Title)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 147)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_6.TabIndex = 6
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKenmei.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKenmei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(91, 1)
        Me.txtKenmei.MaxLength = 40
        Me.txtKenmei.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(290, 19)
        Me.txtKenmei.TabIndex = 0
        Me.txtKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTikuCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTikuCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTikuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTikuCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTikuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTikuCd.Format = "Aa9"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(877, 1)
        Me.txtTikuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 2
        Me.txtTikuCd.Text = "XXXX"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTikuNm
        '
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(932, 1)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(80, 19)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskTno.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskTno.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskTno.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskTno.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskTno.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskTno.Location = New System.Drawing.Point(614, 1)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(170, 19)
        Me.txtTokskTno.TabIndex = 1
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTokskTno_Title.TabIndex = 3
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.txtPostNo)
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtAdr2)
        Me.pnlHdLine_5.Controls.Add(Me.txtAdr1)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 126)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_5.TabIndex = 5
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtPostNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtPostNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtPostNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(91, 1)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(120, 19)
        Me.txtPostNo.TabIndex = 0
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtAdr2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtAdr2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(261, 19)
        Me.txtAdr2.TabIndex = 2
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtAdr1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtAdr1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(227, 1)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(293, 19)
        Me.txtAdr1.TabIndex = 1
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuNm2)
        Me.pnlHdLine_4.Controls.Add(Me.txtTelNo)
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuNm1)
        Me.pnlHdLine_4.Controls.Add(Me.lblTelNo_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuCd)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyu_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 105)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_4.TabIndex = 4
        '
        'txtNounyuNm2
        '
        Me.txtNounyuNm2.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNounyuNm2.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNounyuNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm2.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNounyuNm2.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNounyuNm2.HighlightText = True
        Me.txtNounyuNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm2.Location = New System.Drawing.Point(523, 1)
        Me.txtNounyuNm2.MaxLength = 40
        Me.txtNounyuNm2.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNounyuNm2.Name = "txtNounyuNm2"
        Me.txtNounyuNm2.Size = New System.Drawing.Size(260, 19)
        Me.txtNounyuNm2.TabIndex = 2
        Me.txtNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTelNo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTelNo.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTelNo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(877, 1)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(115, 19)
        Me.txtTelNo.TabIndex = 3
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtNounyuNm1
        '
        Me.txtNounyuNm1.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNounyuNm1.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNounyuNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm1.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNounyuNm1.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNounyuNm1.HighlightText = True
        Me.txtNounyuNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm1.Location = New System.Drawing.Point(227, 1)
        Me.txtNounyuNm1.MaxLength = 40
        Me.txtNounyuNm1.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNounyuNm1.Name = "txtNounyuNm1"
        Me.txtNounyuNm1.Size = New System.Drawing.Size(293, 19)
        Me.txtNounyuNm1.TabIndex = 1
        Me.txtNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblTelNo_Title
        '
        Me.lblTelNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblTelNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo_Title.Name = "lblTelNo_Title"
        Me.lblTelNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelNo_Title.TabIndex = 4
        Me.lblTelNo_Title.Text = "TEL"
        Me.lblTelNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNounyuCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtNounyuCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNounyuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNounyuCd.Format = "Aa9"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(91, 1)
        Me.txtNounyuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtNounyuCd.Size = New System.Drawing.Size(135, 19)
        Me.txtNounyuCd.TabIndex = 0
        Me.txtNounyuCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblNounyu_Title
        '
        Me.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyu_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyu_Title.Name = "lblNounyu_Title"
        Me.lblNounyu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyu_Title.TabIndex = 0
        Me.lblNounyu_Title.Text = "納入先"
        Me.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyouCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblBukaCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_3.Controls.Add(Me.cboGotantou)
        Me.pnlHdLine_3.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_3.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 84)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_3.TabIndex = 3
        '
        'lblJigyouCd
        '
        Me.lblJigyouCd.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouCd.Location = New System.Drawing.Point(968, 1)
        Me.lblJigyouCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouCd.Name = "lblJigyouCd"
        Me.lblJigyouCd.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouCd.TabIndex = 12
        Me.lblJigyouCd.Text = "JIGYOU_CD"
        Me.lblJigyouCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblJigyouCd.Visible = False
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBukaCd
        '
        Me.lblBukaCd.ForeColor = System.Drawing.Color.Black
        Me.lblBukaCd.Location = New System.Drawing.Point(888, 2)
        Me.lblBukaCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBukaCd.Name = "lblBukaCd"
        Me.lblBukaCd.Size = New System.Drawing.Size(80, 19)
        Me.lblBukaCd.TabIndex = 13
        Me.lblBukaCd.Text = "BUKA_CD"
        Me.lblBukaCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBukaCd.Visible = False
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(146, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboGotantou
        '
        Me.cboGotantou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboGotantou.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboGotantou.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboGotantou.DropDown.AllowResize = False
        Me.cboGotantou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboGotantou.HighlightText = True
        Me.cboGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        SubItem3.Value = "11111"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "222"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboGotantou.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboGotantou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGotantou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboGotantou.ListHeaderPane.Visible = False
        Me.cboGotantou.Location = New System.Drawing.Point(614, 1)
        Me.cboGotantou.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.cboGotantou.Name = "cboGotantou"
        Me.cboGotantou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGotantou.Size = New System.Drawing.Size(169, 19)
        Me.cboGotantou.Spin.Wrap = False
        Me.cboGotantou.TabIndex = 1
        Me.cboGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTanCd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTanCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTanCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 0
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(792, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 7
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(249, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 5
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(342, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.lblGenkakeFl_Title)
        Me.pnlHdLine_2.Controls.Add(Me.pnlGenkakeFl)
        Me.pnlHdLine_2.Controls.Add(Me.lblSiyoNittei_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtSiyoNittei)
        Me.pnlHdLine_2.Controls.Add(Me.lblKikan_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtKikan)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 63)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1158, 21)
        Me.pnlHdLine_2.TabIndex = 2
        '
        'lblGenkakeFl_Title
        '
        Me.lblGenkakeFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblGenkakeFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title.Name = "lblGenkakeFl_Title"
        Me.lblGenkakeFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGenkakeFl_Title.TabIndex = 4
        Me.lblGenkakeFl_Title.Text = "現掛区分"
        Me.lblGenkakeFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlGenkakeFl
        '
        Me.pnlGenkakeFl.BackColor = System.Drawing.Color.Transparent
        Me.pnlGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Cash)
        Me.pnlGenkakeFl.Controls.Add(Me.radGenkakeFl_Kake)
        Me.pnlGenkakeFl.Location = New System.Drawing.Point(877, 1)
        Me.pnlGenkakeFl.Name = "pnlGenkakeFl"
        Me.pnlGenkakeFl.Size = New System.Drawing.Size(170, 19)
        Me.pnlGenkakeFl.TabIndex = 2
        '
        'radGenkakeFl_Cash
        '
        Me.radGenkakeFl_Cash.AutoSize = True
        Me.radGenkakeFl_Cash.Location = New System.Drawing.Point(50, 0)
        Me.radGenkakeFl_Cash.Name = "radGenkakeFl_Cash"
        Me.radGenkakeFl_Cash.Size = New System.Drawing.Size(53, 17)
        Me.radGenkakeFl_Cash.TabIndex = 1
        Me.radGenkakeFl_Cash.Text = "現金"
        Me.radGenkakeFl_Cash.UseVisualStyleBackColor = True
        '
        'radGenkakeFl_Kake
        '
        Me.radGenkakeFl_Kake.AutoSize = True
        Me.radGenkakeFl_Kake.Checked = True
        Me.radGenkakeFl_Kake.Location = New System.Drawing.Point(4, 0)
        Me.radGenkakeFl_Kake.Name = "radGenkakeFl_Kake"
        Me.radGenkakeFl_Kake.Size = New System.Drawing.Size(39, 17)
        Me.radGenkakeFl_Kake.TabIndex = 0
        Me.radGenkakeFl_Kake.TabStop = True
        Me.radGenkakeFl_Kake.Text = "掛"
        Me.radGenkakeFl_Kake.UseVisualStyleBackColor = True
        '
        'lblSiyoNittei_Title
        '
        Me.lblSiyoNittei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSiyoNittei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSiyoNittei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblSiyoNittei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSiyoNittei_Title.Name = "lblSiyoNittei_Title"
        Me.lblSiyoNittei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSiyoNittei_Title.TabIndex = 8
        Me.lblSiyoNittei_Title.Text = "使用日程"
        Me.lblSiyoNittei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSiyoNittei
        '
        Me.txtSiyoNittei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSiyoNittei.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSiyoNittei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSiyoNittei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSiyoNittei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSiyoNittei.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSiyoNittei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSiyoNittei.HighlightText = True
        Me.txtSiyoNittei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSiyoNittei.Location = New System.Drawing.Point(91, 1)
        Me.txtSiyoNittei.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSiyoNittei.Name = "txtSiyoNittei"
        Me.txtSiyoNittei.Size = New System.Drawing.Size(300, 19)
        Me.txtSiyoNittei.TabIndex = 0
        Me.txtSiyoNittei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKikan_Title
        '
        Me.lblKikan_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikan_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikan_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblKikan_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikan_Title.Name = "lblKikan_Title"
        Me.lblKikan_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKikan_Title.TabIndex = 18
        Me.lblKikan_Title.Text = "期間"
        Me.lblKikan_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikan
        '
        Me.txtKikan.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikan.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKikan.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtKikan.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikan.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikan.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKikan.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikan.HighlightText = True
        Me.txtKikan.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikan.Location = New System.Drawing.Point(614, 1)
        Me.txtKikan.MaxLength = 8
        Me.txtKikan.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtKikan.Name = "txtKikan"
        Me.txtKikan.Size = New System.Drawing.Size(99, 19)
        Me.txtKikan.TabIndex = 1
        Me.txtKikan.Text = "ＫＫＫＫ"
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.lblImport)
        Me.pnlHdLine_1.Controls.Add(Me.lblSyukkaKenpinFl)
        Me.pnlHdLine_1.Controls.Add(Me.txtKikanEndYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblKikanEndYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.Label2)
        Me.pnlHdLine_1.Controls.Add(Me.Label1)
        Me.pnlHdLine_1.Controls.Add(Me.txtHaitJoken)
        Me.pnlHdLine_1.Controls.Add(Me.lblSyuKenpinFl_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtHenkJoken)
        Me.pnlHdLine_1.Controls.Add(Me.txtHenkTime)
        Me.pnlHdLine_1.Controls.Add(Me.txtHaitTime)
        Me.pnlHdLine_1.Controls.Add(Me.lblStartYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.cboHenkKbn)
        Me.pnlHdLine_1.Controls.Add(Me.cboHaitKbn)
        Me.pnlHdLine_1.Controls.Add(Me.txtEndYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblEndYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtHaitYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtStartYmd)
        Me.pnlHdLine_1.Controls.Add(Me.txtKaisyuYmd)
        Me.pnlHdLine_1.Controls.Add(Me.txtSimeYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblKaisyuYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_1.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_1.Controls.Add(Me.chkKeijoFl)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1158, 63)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'lblSyukkaKenpinFl
        '
        Me.lblSyukkaKenpinFl.BackColor = System.Drawing.Color.IndianRed
        Me.lblSyukkaKenpinFl.ForeColor = System.Drawing.Color.White
        Me.lblSyukkaKenpinFl.Location = New System.Drawing.Point(877, 1)
        Me.lblSyukkaKenpinFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyukkaKenpinFl.Name = "lblSyukkaKenpinFl"
        Me.lblSyukkaKenpinFl.Size = New System.Drawing.Size(40, 19)
        Me.lblSyukkaKenpinFl.TabIndex = 15
        Me.lblSyukkaKenpinFl.Text = "未"
        Me.lblSyukkaKenpinFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSyukkaKenpinFl.Visible = False
        '
        'txtKikanEndYmd
        '
        Me.txtKikanEndYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKikanEndYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanEndYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanEndYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanEndYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKikanEndYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKikanEndYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanEndYmd.Location = New System.Drawing.Point(91, 43)
        Me.txtKikanEndYmd.Name = "txtKikanEndYmd"
        Me.txtKikanEndYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKikanEndYmd.orgMaxValue = "9999/12/31"
        Me.txtKikanEndYmd.orgMinValue = "0001/01/01"
        Me.txtKikanEndYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanEndYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtKikanEndYmd.TabIndex = 9
        Me.txtKikanEndYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblKikanEndYmd_Title
        '
        Me.lblKikanEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKikanEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKikanEndYmd_Title.Location = New System.Drawing.Point(0, 43)
        Me.lblKikanEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikanEndYmd_Title.Name = "lblKikanEndYmd_Title"
        Me.lblKikanEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKikanEndYmd_Title.TabIndex = 32
        Me.lblKikanEndYmd_Title.Text = "終了日"
        Me.lblKikanEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(523, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "返却条件"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(523, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 19)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "配達条件"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitJoken
        '
        Me.txtHaitJoken.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHaitJoken.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHaitJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitJoken.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitJoken.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitJoken.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHaitJoken.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHaitJoken.HighlightText = True
        Me.txtHaitJoken.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHaitJoken.Location = New System.Drawing.Point(714, 22)
        Me.txtHaitJoken.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHaitJoken.Name = "txtHaitJoken"
        Me.txtHaitJoken.Size = New System.Drawing.Size(292, 19)
        Me.txtHaitJoken.TabIndex = 8
        Me.txtHaitJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblSyuKenpinFl_Title
        '
        Me.lblSyuKenpinFl_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyuKenpinFl_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSyuKenpinFl_Title.Location = New System.Drawing.Point(787, 1)
        Me.lblSyuKenpinFl_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSyuKenpinFl_Title.Name = "lblSyuKenpinFl_Title"
        Me.lblSyuKenpinFl_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSyuKenpinFl_Title.TabIndex = 0
        Me.lblSyuKenpinFl_Title.Text = "出荷検品"
        Me.lblSyuKenpinFl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHenkJoken
        '
        Me.txtHenkJoken.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHenkJoken.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHenkJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkJoken.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenkJoken.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHenkJoken.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHenkJoken.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHenkJoken.HighlightText = True
        Me.txtHenkJoken.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHenkJoken.Location = New System.Drawing.Point(714, 43)
        Me.txtHenkJoken.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtHenkJoken.Name = "txtHenkJoken"
        Me.txtHenkJoken.Size = New System.Drawing.Size(292, 19)
        Me.txtHenkJoken.TabIndex = 13
        Me.txtHenkJoken.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtHenkTime
        '
        Me.txtHenkTime.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHenkTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHenkTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHenkTime.DisabledForeColor = System.Drawing.Color.Black
        DateMinuteDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = ":"
        DateSecondDisplayField1.ShowLeadingZero = True
        Me.txtHenkTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateMinuteDisplayField1, DateLiteralDisplayField1, DateSecondDisplayField1})
        Me.txtHenkTime.DropDown.AllowDrop = False
        DateLiteralField1.Text = ":"
        Me.txtHenkTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateMinuteField1, DateLiteralField1, DateSecondField1})
        Me.txtHenkTime.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHenkTime.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtHenkTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkTime.Location = New System.Drawing.Point(461, 43)
        Me.txtHenkTime.Name = "txtHenkTime"
        Me.txtHenkTime.orgDisableArrowKeys = False
        Me.txtHenkTime.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtHenkTime.orgMaxValue = "9999/12/31"
        Me.txtHenkTime.orgMinValue = "0001/01/01"
        Me.txtHenkTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtHenkTime, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtHenkTime, Me.txtHenkTime, Me.txtHenkTime}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtHenkTime.Size = New System.Drawing.Size(50, 19)
        Me.txtHenkTime.TabIndex = 11
        Me.txtHenkTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'txtHaitTime
        '
        Me.txtHaitTime.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHaitTime.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHaitTime.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitTime.DisabledForeColor = System.Drawing.Color.Black
        DateMinuteDisplayField2.ShowLeadingZero = True
        DateLiteralDisplayField2.Text = ":"
        DateSecondDisplayField2.ShowLeadingZero = True
        Me.txtHaitTime.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateMinuteDisplayField2, DateLiteralDisplayField2, DateSecondDisplayField2})
        Me.txtHaitTime.DropDown.AllowDrop = False
        DateLiteralField2.Text = ":"
        Me.txtHaitTime.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateMinuteField2, DateLiteralField2, DateSecondField2})
        Me.txtHaitTime.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHaitTime.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtHaitTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitTime.Location = New System.Drawing.Point(461, 22)
        Me.txtHaitTime.Name = "txtHaitTime"
        Me.txtHaitTime.orgDisableArrowKeys = False
        Me.txtHaitTime.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtHaitTime.orgMaxValue = "9999/12/31"
        Me.txtHaitTime.orgMinValue = "0001/01/01"
        Me.txtHaitTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtHaitTime, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtHaitTime, Me.txtHaitTime, Me.txtHaitTime}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtHaitTime.Size = New System.Drawing.Size(50, 19)
        Me.txtHaitTime.TabIndex = 6
        Me.txtHaitTime.Value = New Date(2011, 4, 18, 22, 46, 6, 0)
        '
        'lblStartYmd_Title
        '
        Me.lblStartYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblStartYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblStartYmd_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblStartYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblStartYmd_Title.Name = "lblStartYmd_Title"
        Me.lblStartYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblStartYmd_Title.TabIndex = 10
        Me.lblStartYmd_Title.Text = "開始日"
        Me.lblStartYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboHenkKbn
        '
        Me.cboHenkKbn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboHenkKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHenkKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHenkKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboHenkKbn.DropDown.AllowResize = False
        Me.cboHenkKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHenkKbn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboHenkKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHenkKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHenkKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboHenkKbn.ListHeaderPane.Visible = False
        Me.cboHenkKbn.Location = New System.Drawing.Point(614, 43)
        Me.cboHenkKbn.Name = "cboHenkKbn"
        Me.cboHenkKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHenkKbn.Size = New System.Drawing.Size(99, 19)
        Me.cboHenkKbn.Spin.Wrap = False
        Me.cboHenkKbn.TabIndex = 12
        '
        'cboHaitKbn
        '
        Me.cboHaitKbn.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboHaitKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHaitKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHaitKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.DropDown.AllowResize = False
        Me.cboHaitKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHaitKbn.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboHaitKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboHaitKbn.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboHaitKbn.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboHaitKbn.ListHeaderPane.Visible = False
        Me.cboHaitKbn.Location = New System.Drawing.Point(614, 22)
        Me.cboHaitKbn.Name = "cboHaitKbn"
        Me.cboHaitKbn.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHaitKbn.Size = New System.Drawing.Size(99, 19)
        Me.cboHaitKbn.Spin.Wrap = False
        Me.cboHaitKbn.TabIndex = 7
        '
        'txtEndYmd
        '
        Me.txtEndYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEndYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEndYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtEndYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEndYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEndYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtEndYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndYmd.Location = New System.Drawing.Point(340, 43)
        Me.txtEndYmd.Name = "txtEndYmd"
        Me.txtEndYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEndYmd.orgMaxValue = "9999/12/31"
        Me.txtEndYmd.orgMinValue = "0001/01/01"
        Me.txtEndYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEndYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtEndYmd.TabIndex = 10
        Me.txtEndYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblEndYmd_Title
        '
        Me.lblEndYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEndYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblEndYmd_Title.Location = New System.Drawing.Point(249, 43)
        Me.lblEndYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblEndYmd_Title.Name = "lblEndYmd_Title"
        Me.lblEndYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblEndYmd_Title.TabIndex = 20
        Me.lblEndYmd_Title.Text = "返却日時"
        Me.lblEndYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHaitYmd
        '
        Me.txtHaitYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHaitYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHaitYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtHaitYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd.Location = New System.Drawing.Point(340, 22)
        Me.txtHaitYmd.Name = "txtHaitYmd"
        Me.txtHaitYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtHaitYmd.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd.orgMinValue = "0001/01/01"
        Me.txtHaitYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtHaitYmd.TabIndex = 5
        Me.txtHaitYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(249, 22)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblHaitYmd_Title.TabIndex = 12
        Me.lblHaitYmd_Title.Text = "納品日時"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStartYmd
        '
        Me.txtStartYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtStartYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtStartYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtStartYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtStartYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtStartYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmd.Location = New System.Drawing.Point(91, 22)
        Me.txtStartYmd.Name = "txtStartYmd"
        Me.txtStartYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtStartYmd.orgMaxValue = "9999/12/31"
        Me.txtStartYmd.orgMinValue = "0001/01/01"
        Me.txtStartYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtStartYmd.TabIndex = 4
        Me.txtStartYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtKaisyuYmd
        '
        Me.txtKaisyuYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKaisyuYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKaisyuYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKaisyuYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKaisyuYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtKaisyuYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuYmd.Location = New System.Drawing.Point(614, 1)
        Me.txtKaisyuYmd.Name = "txtKaisyuYmd"
        Me.txtKaisyuYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtKaisyuYmd.orgMaxValue = "9999/12/31"
        Me.txtKaisyuYmd.orgMinValue = "0001/01/01"
        Me.txtKaisyuYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKaisyuYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtKaisyuYmd.TabIndex = 3
        Me.txtKaisyuYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSimeYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(340, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(120, 19)
        Me.txtSimeYmd.TabIndex = 2
        Me.txtSimeYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblKaisyuYmd
        '
        Me.lblKaisyuYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuYmd.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuYmd.Location = New System.Drawing.Point(523, 1)
        Me.lblKaisyuYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisyuYmd.Name = "lblKaisyuYmd"
        Me.lblKaisyuYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblKaisyuYmd.TabIndex = 6
        Me.lblKaisyuYmd.Text = "回収予定日"
        Me.lblKaisyuYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(249, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 4
        Me.lblSimeYmd_Title.Text = "請求締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtDenYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmd.TabIndex = 0
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 2
        Me.lblDenYmd_Title.Text = "売上日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKeijoFl
        '
        Me.chkKeijoFl.Location = New System.Drawing.Point(193, 2)
        Me.chkKeijoFl.Name = "chkKeijoFl"
        Me.chkKeijoFl.Size = New System.Drawing.Size(55, 17)
        Me.chkKeijoFl.TabIndex = 1
        Me.chkKeijoFl.Text = "計上"
        Me.chkKeijoFl.UseVisualStyleBackColor = True
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 489)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1166, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1166, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "納品日"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 303)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1164, 150)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "明細情報"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Kazei)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Syukka)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1158, 91)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'cboEditor_Kazei
        '
        Me.cboEditor_Kazei.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Kazei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Kazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Kazei.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.DropDown.AllowResize = False
        Me.cboEditor_Kazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Kazei.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Kazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Kazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.ListHeaderPane.Visible = False
        Me.cboEditor_Kazei.Location = New System.Drawing.Point(860, 50)
        Me.cboEditor_Kazei.Name = "cboEditor_Kazei"
        Me.cboEditor_Kazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Kazei.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Kazei.Spin.AllowSpin = False
        Me.cboEditor_Kazei.Spin.SpinOnKeys = False
        Me.cboEditor_Kazei.Spin.Wrap = False
        Me.cboEditor_Kazei.TabIndex = 10
        Me.cboEditor_Kazei.Visible = False
        '
        'cboEditor_Syukka
        '
        Me.cboEditor_Syukka.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Syukka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Syukka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Syukka.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Syukka.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Syukka.DropDown.AllowResize = False
        Me.cboEditor_Syukka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Syukka.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Syukka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Syukka.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Syukka.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Syukka.ListHeaderPane.Visible = False
        Me.cboEditor_Syukka.Location = New System.Drawing.Point(660, 50)
        Me.cboEditor_Syukka.Name = "cboEditor_Syukka"
        Me.cboEditor_Syukka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Syukka.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Syukka.Spin.AllowSpin = False
        Me.cboEditor_Syukka.TabIndex = 6
        Me.cboEditor_Syukka.Visible = False
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Cd.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Cd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Cd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 50)
        Me.txtEditorStr_Cd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'cboEditor_Tani
        '
        Me.cboEditor_Tani.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(789, 50)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.TabIndex = 8
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(725, 50)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.TabIndex = 7
        Me.cboEditor_Hinsyu.Visible = False
        '
        'cboEditor_Denku
        '
        Me.cboEditor_Denku.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(587, 50)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
        Me.cboEditor_Denku.TabIndex = 5
        Me.cboEditor_Denku.Visible = False
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorYmd.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 50)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtEditorYmd.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 50)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtEditorStr_Nm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtEditorStr_Nm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(238, 50)
        Me.txtEditorStr_Nm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1158, 91)
        Me.spd1.TabIndex = 9
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1.SetViewportLeftColumn(0, 0, 4)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 53
        Me.spd1_Main.ColumnHeader.RowCount = 2
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 1).Value = "XXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 2).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Locked = True
        Me.spd1_Main.Cells.Get(0, 2).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 3).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX ▼"
        Me.spd1_Main.Cells.Get(0, 4).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 5).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).Value = "ＫＫＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 6).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "YYYY/MM/DD ▼"
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 8).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 8).Value = 9999999.9999R
        NumberCellType2.DecimalPlaces = 0
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 9).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 9).Value = 999999999
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 10).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 11).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 11).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 13).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 13).Value = "ＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 14).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(0, 15).Value = "YYYY/MM/DD"
        Me.spd1_Main.Cells.Get(1, 1).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 1).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 1).Value = "999"
        Me.spd1_Main.Cells.Get(1, 2).BackColor = System.Drawing.Color.White
        Me.spd1_Main.Cells.Get(1, 2).CellType = TextCellType10
        Me.spd1_Main.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 2).Locked = True
        Me.spd1_Main.Cells.Get(1, 2).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 3).CellType = TextCellType11
        Me.spd1_Main.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 3).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(1, 5).CellType = TextCellType12
        Me.spd1_Main.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 5).Locked = True
        Me.spd1_Main.Cells.Get(1, 5).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 6).CellType = TextCellType13
        Me.spd1_Main.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 6).Value = "ＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 7).Value = " "
        Me.spd1_Main.Cells.Get(1, 8).CellType = TextCellType14
        Me.spd1_Main.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 8).Value = "9,999,999.9999 ▼"
        NumberCellType3.DecimalPlaces = 0
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(1, 9).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 9).Value = 999999999
        Me.spd1_Main.Cells.Get(1, 10).CellType = TextCellType15
        Me.spd1_Main.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 10).Value = "ＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(1, 11).CellType = TextCellType16
        Me.spd1_Main.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 11).Value = "ＫＫＫＫＱＫＫＫＫＱ ▼"
        Me.spd1_Main.Cells.Get(1, 12).CellType = TextCellType17
        Me.spd1_Main.Cells.Get(1, 12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 12).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(1, 13).CellType = TextCellType18
        Me.spd1_Main.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(1, 13).Value = "ＫＫＫ ▼"
        Me.spd1_Main.Cells.Get(1, 14).CellType = CheckBoxCellType3
        Me.spd1_Main.Cells.Get(1, 14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(1, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.spd1_Main.Cells.Get(1, 15).CellType = TextCellType19
        Me.spd1_Main.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(1, 15).Value = "9,999,999.9999"
        Me.spd1_Main.Cells.Get(2, 9).Value = 99999999999.0R
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "受注No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "伝区"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "商品コード"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "型番・規格"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "種別"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "終了日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "売上原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "売上原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "備考１"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 12).Value = "セット"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).Value = "期間"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 14).Value = "ﾏｰｸ"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).Value = "最終返却日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).Value = "受注行No"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).Value = "品名"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).Value = "売上数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).Value = "単位"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 7).Value = " "
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).Value = "売上単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).Value = "売上金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).Value = "備考２"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).Value = "仕入先"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 12).Value = "構成数"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).Value = "税区分"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 14).Value = "検品済"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).Value = "返却済数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(1, 15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 30.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "受注行No"
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 90.0!
        Me.spd1_Main.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(2).Label = " "
        Me.spd1_Main.Columns.Get(2).Locked = False
        Me.spd1_Main.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(2).Width = 65.0!
        Me.spd1_Main.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(3).Label = "品名"
        Me.spd1_Main.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(3).Width = 140.0!
        Me.spd1_Main.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(4).Width = 150.0!
        Me.spd1_Main.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Label = "売上数量"
        Me.spd1_Main.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(5).Width = 95.0!
        Me.spd1_Main.Columns.Get(6).Label = "単位"
        Me.spd1_Main.Columns.Get(6).Width = 55.0!
        Me.spd1_Main.Columns.Get(7).Label = " "
        Me.spd1_Main.Columns.Get(7).Width = 100.0!
        Me.spd1_Main.Columns.Get(8).Label = "売上単価"
        Me.spd1_Main.Columns.Get(8).Width = 100.0!
        Me.spd1_Main.Columns.Get(9).Label = "売上金額"
        Me.spd1_Main.Columns.Get(9).Width = 110.0!
        Me.spd1_Main.Columns.Get(10).Label = "備考２"
        Me.spd1_Main.Columns.Get(10).Width = 274.0!
        Me.spd1_Main.Columns.Get(11).Label = "仕入先"
        Me.spd1_Main.Columns.Get(11).Width = 160.0!
        Me.spd1_Main.Columns.Get(12).Label = "構成数"
        Me.spd1_Main.Columns.Get(12).Width = 70.0!
        Me.spd1_Main.Columns.Get(13).Label = "税区分"
        Me.spd1_Main.Columns.Get(13).Width = 72.0!
        Me.spd1_Main.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(15).Label = "返却済数量"
        Me.spd1_Main.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(15).Width = 95.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.FrozenColumnCount = 4
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).RowSpan = 2
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Kg)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum)
        Me.pnlBd_Total.Controls.Add(Me.lblJurSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum)
        Me.pnlBd_Total.Controls.Add(Me.lblOtherSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblHanbaiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblHanbaiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum)
        Me.pnlBd_Total.Controls.Add(Me.lblRentalSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.txtZeiSum)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin)
        Me.pnlBd_Total.Controls.Add(Me.lblGokeiKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblZeiSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum)
        Me.pnlBd_Total.Controls.Add(Me.lblInpKinSum_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu)
        Me.pnlBd_Total.Controls.Add(Me.lblArariRitu_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak)
        Me.pnlBd_Total.Controls.Add(Me.lblArariGak_Title)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 107)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1158, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblJurSum_Kg
        '
        Me.lblJurSum_Kg.BackColor = System.Drawing.Color.Transparent
        Me.lblJurSum_Kg.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Kg.Location = New System.Drawing.Point(985, 20)
        Me.lblJurSum_Kg.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJurSum_Kg.Name = "lblJurSum_Kg"
        Me.lblJurSum_Kg.Size = New System.Drawing.Size(25, 19)
        Me.lblJurSum_Kg.TabIndex = 31
        Me.lblJurSum_Kg.Text = "Kg"
        Me.lblJurSum_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJurSum
        '
        Me.lblJurSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblJurSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum.Location = New System.Drawing.Point(905, 20)
        Me.lblJurSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblJurSum.Name = "lblJurSum"
        Me.lblJurSum.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum.TabIndex = 30
        Me.lblJurSum.Text = "99,999.99"
        Me.lblJurSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblJurSum_Title
        '
        Me.lblJurSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJurSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJurSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJurSum_Title.Location = New System.Drawing.Point(905, 1)
        Me.lblJurSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblJurSum_Title.Name = "lblJurSum_Title"
        Me.lblJurSum_Title.Size = New System.Drawing.Size(80, 19)
        Me.lblJurSum_Title.TabIndex = 29
        Me.lblJurSum_Title.Text = "総重量"
        Me.lblJurSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOtherSum
        '
        Me.lblOtherSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblOtherSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum.Location = New System.Drawing.Point(222, 20)
        Me.lblOtherSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblOtherSum.Name = "lblOtherSum"
        Me.lblOtherSum.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum.TabIndex = 28
        Me.lblOtherSum.Text = "999,999,999"
        Me.lblOtherSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtherSum_Title
        '
        Me.lblOtherSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblOtherSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOtherSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblOtherSum_Title.Location = New System.Drawing.Point(222, 1)
        Me.lblOtherSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblOtherSum_Title.Name = "lblOtherSum_Title"
        Me.lblOtherSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblOtherSum_Title.TabIndex = 27
        Me.lblOtherSum_Title.Text = "その他計"
        Me.lblOtherSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHanbaiSum
        '
        Me.lblHanbaiSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblHanbaiSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHanbaiSum.ForeColor = System.Drawing.Color.Black
        Me.lblHanbaiSum.Location = New System.Drawing.Point(111, 20)
        Me.lblHanbaiSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblHanbaiSum.Name = "lblHanbaiSum"
        Me.lblHanbaiSum.Size = New System.Drawing.Size(110, 19)
        Me.lblHanbaiSum.TabIndex = 26
        Me.lblHanbaiSum.Text = "999,999,999"
        Me.lblHanbaiSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHanbaiSum_Title
        '
        Me.lblHanbaiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHanbaiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHanbaiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHanbaiSum_Title.Location = New System.Drawing.Point(111, 1)
        Me.lblHanbaiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblHanbaiSum_Title.Name = "lblHanbaiSum_Title"
        Me.lblHanbaiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblHanbaiSum_Title.TabIndex = 25
        Me.lblHanbaiSum_Title.Text = "販売計"
        Me.lblHanbaiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRentalSum
        '
        Me.lblRentalSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblRentalSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum.Location = New System.Drawing.Point(0, 20)
        Me.lblRentalSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRentalSum.Name = "lblRentalSum"
        Me.lblRentalSum.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum.TabIndex = 24
        Me.lblRentalSum.Text = "999,999,999"
        Me.lblRentalSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRentalSum_Title
        '
        Me.lblRentalSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblRentalSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRentalSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblRentalSum_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblRentalSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblRentalSum_Title.Name = "lblRentalSum_Title"
        Me.lblRentalSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblRentalSum_Title.TabIndex = 23
        Me.lblRentalSum_Title.Text = "レンタル計"
        Me.lblRentalSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtZeiSum
        '
        Me.txtZeiSum.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtZeiSum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZeiSum.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZeiSum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZeiSum.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtZeiSum.HighlightText = True
        Me.txtZeiSum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZeiSum.Location = New System.Drawing.Point(664, 20)
        Me.txtZeiSum.Name = "txtZeiSum"
        Me.txtZeiSum.orgDisableArrowKeys = False
        Me.txtZeiSum.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtZeiSum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZeiSum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZeiSum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton10})
        Me.txtZeiSum.Size = New System.Drawing.Size(110, 19)
        Me.txtZeiSum.Spin.Wrap = False
        Me.txtZeiSum.TabIndex = 13
        Me.txtZeiSum.Value = New Decimal(New Integer() {99999999, 0, 0, 0})
        '
        'DropDownButton10
        '
        Me.DropDownButton10.Name = "DropDownButton10"
        '
        'lblGokeiKin
        '
        Me.lblGokeiKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGokeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin.Location = New System.Drawing.Point(775, 20)
        Me.lblGokeiKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblGokeiKin.Name = "lblGokeiKin"
        Me.lblGokeiKin.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin.TabIndex = 15
        Me.lblGokeiKin.Text = "999,999,999"
        Me.lblGokeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGokeiKin_Title
        '
        Me.lblGokeiKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGokeiKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGokeiKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGokeiKin_Title.Location = New System.Drawing.Point(775, 1)
        Me.lblGokeiKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblGokeiKin_Title.Name = "lblGokeiKin_Title"
        Me.lblGokeiKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblGokeiKin_Title.TabIndex = 14
        Me.lblGokeiKin_Title.Text = "合計金額"
        Me.lblGokeiKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiSum_Title
        '
        Me.lblZeiSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZeiSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiSum_Title.Location = New System.Drawing.Point(664, 1)
        Me.lblZeiSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblZeiSum_Title.Name = "lblZeiSum_Title"
        Me.lblZeiSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblZeiSum_Title.TabIndex = 12
        Me.lblZeiSum_Title.Text = "外税計"
        Me.lblZeiSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpKinSum
        '
        Me.lblInpKinSum.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblInpKinSum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum.Location = New System.Drawing.Point(553, 20)
        Me.lblInpKinSum.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblInpKinSum.Name = "lblInpKinSum"
        Me.lblInpKinSum.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum.TabIndex = 11
        Me.lblInpKinSum.Text = "999,999,999"
        Me.lblInpKinSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInpKinSum_Title
        '
        Me.lblInpKinSum_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInpKinSum_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInpKinSum_Title.ForeColor = System.Drawing.Color.Black
        Me.lblInpKinSum_Title.Location = New System.Drawing.Point(553, 1)
        Me.lblInpKinSum_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblInpKinSum_Title.Name = "lblInpKinSum_Title"
        Me.lblInpKinSum_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblInpKinSum_Title.TabIndex = 10
        Me.lblInpKinSum_Title.Text = "金額計"
        Me.lblInpKinSum_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariRitu
        '
        Me.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu.Location = New System.Drawing.Point(465, 20)
        Me.lblArariRitu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariRitu.Name = "lblArariRitu"
        Me.lblArariRitu.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu.TabIndex = 9
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariRitu_Title
        '
        Me.lblArariRitu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariRitu_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu_Title.Location = New System.Drawing.Point(465, 1)
        Me.lblArariRitu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariRitu_Title.Name = "lblArariRitu_Title"
        Me.lblArariRitu_Title.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu_Title.TabIndex = 8
        Me.lblArariRitu_Title.Text = "率"
        Me.lblArariRitu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariGak
        '
        Me.lblArariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariGak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak.Location = New System.Drawing.Point(355, 20)
        Me.lblArariGak.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariGak.Name = "lblArariGak"
        Me.lblArariGak.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak.TabIndex = 7
        Me.lblArariGak.Text = "999,999,999"
        Me.lblArariGak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArariGak_Title
        '
        Me.lblArariGak_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblArariGak_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariGak_Title.ForeColor = System.Drawing.Color.Black
        Me.lblArariGak_Title.Location = New System.Drawing.Point(355, 1)
        Me.lblArariGak_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblArariGak_Title.Name = "lblArariGak_Title"
        Me.lblArariGak_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblArariGak_Title.TabIndex = 6
        Me.lblArariGak_Title.Text = "粗利"
        Me.lblArariGak_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(460, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRowIns, Me.mnuRowUp, Me.mnuRowDown, Me.ToolStripSeparator1, Me.mnuHint})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(149, 98)
        '
        'mnuRowIns
        '
        Me.mnuRowIns.Name = "mnuRowIns"
        Me.mnuRowIns.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowIns.Text = "行の挿入"
        Me.mnuRowIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowUp
        '
        Me.mnuRowUp.Name = "mnuRowUp"
        Me.mnuRowUp.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowUp.Text = "行を上に移動"
        Me.mnuRowUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuRowDown
        '
        Me.mnuRowDown.Name = "mnuRowDown"
        Me.mnuRowDown.Size = New System.Drawing.Size(148, 22)
        Me.mnuRowDown.Text = "行を下に移動"
        Me.mnuRowDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'mnuHint
        '
        Me.mnuHint.Name = "mnuHint"
        Me.mnuHint.Size = New System.Drawing.Size(148, 22)
        Me.mnuHint.Text = "入力ヒント"
        Me.mnuHint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 60
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSokuden
        '
        Me.pnlSokuden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSokuden.Controls.Add(Me.chkSokuden_Nouhin)
        Me.pnlSokuden.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSokuden.Location = New System.Drawing.Point(0, 516)
        Me.pnlSokuden.Name = "pnlSokuden"
        Me.pnlSokuden.Size = New System.Drawing.Size(1166, 21)
        Me.pnlSokuden.TabIndex = 62
        '
        'chkSokuden_Nouhin
        '
        Me.chkSokuden_Nouhin.AutoSize = True
        Me.chkSokuden_Nouhin.Location = New System.Drawing.Point(10, 2)
        Me.chkSokuden_Nouhin.Name = "chkSokuden_Nouhin"
        Me.chkSokuden_Nouhin.Size = New System.Drawing.Size(68, 17)
        Me.chkSokuden_Nouhin.TabIndex = 0
        Me.chkSokuden_Nouhin.TabStop = False
        Me.chkSokuden_Nouhin.Text = "納品書"
        Me.chkSokuden_Nouhin.UseVisualStyleBackColor = True
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.ForeColor = System.Drawing.Color.Blue
        Me.lblImport.Location = New System.Drawing.Point(1023, 45)
        Me.lblImport.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(77, 13)
        Me.lblImport.TabIndex = 33
        Me.lblImport.Text = "インポート"
        Me.lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_D11_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1166, 680)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlSokuden)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "FRM_D11_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSokuden, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_7.ResumeLayout(False)
        CType(Me.cboMokuteki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSiharai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTorihikiHou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_6.ResumeLayout(False)
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_5.ResumeLayout(False)
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_4.ResumeLayout(False)
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.cboGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlGenkakeFl.ResumeLayout(False)
        Me.pnlGenkakeFl.PerformLayout()
        CType(Me.txtSiyoNittei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlHdLine_1.PerformLayout()
        CType(Me.txtKikanEndYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHenkKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Syukka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        CType(Me.txtZeiSum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSpd.ResumeLayout(False)
        Me.pnlSokuden.ResumeLayout(False)
        Me.pnlSokuden.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
    Friend WithEvents cboSimeType As Ctl_GcColorCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcColorText
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblZeiKbn_Title As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents cboMokuteki As Ctl_GcColorCombo
    Friend WithEvents cboSiharai As Ctl_GcColorCombo
    Friend WithEvents lblSiharai_Title As System.Windows.Forms.Label
    Friend WithEvents lblTorihikiHou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTorihikiHou As Ctl_GcColorText
    Friend WithEvents lblMokuteki_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_6 As System.Windows.Forms.Panel
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents txtTikuCd As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTiku_Title As System.Windows.Forms.Label
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_5 As System.Windows.Forms.Panel
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents pnlHdLine_4 As System.Windows.Forms.Panel
    Friend WithEvents txtNounyuNm2 As Ctl_GcColorText
    Friend WithEvents txtTelNo As Ctl_GcColorText
    Friend WithEvents txtNounyuNm1 As Ctl_GcColorText
    Friend WithEvents lblTelNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCd As Ctl_GcColorText
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblNounyu_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblJigyouCd As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents lblBukaCd As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents cboGotantou As Ctl_GcColorCombo
    Friend WithEvents txtTanCd As Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Title As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents lblSiyoNittei_Title As System.Windows.Forms.Label
    Friend WithEvents txtSiyoNittei As Ctl_GcColorText
    Friend WithEvents lblKikan_Title As System.Windows.Forms.Label
    Friend WithEvents txtKikan As Ctl_GcColorText
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblSyukkaKenpinFl As System.Windows.Forms.Label
    Friend WithEvents txtKikanEndYmd As Ctl_GcColorDate
    Friend WithEvents lblKikanEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHaitJoken As Ctl_GcColorText
    Friend WithEvents lblSyuKenpinFl_Title As System.Windows.Forms.Label
    Friend WithEvents txtHenkJoken As Ctl_GcColorText
    Friend WithEvents txtHenkTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents txtHaitTime As Ctl_GcColorDate_NoFormat
    Friend WithEvents lblStartYmd_Title As System.Windows.Forms.Label
    Friend WithEvents cboHenkKbn As Ctl_GcColorCombo
    Friend WithEvents cboHaitKbn As Ctl_GcColorCombo
    Friend WithEvents txtEndYmd As Ctl_GcColorDate
    Friend WithEvents lblEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtHaitYmd As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtStartYmd As Ctl_GcColorDate
    Friend WithEvents txtKaisyuYmd As Ctl_GcColorDate
    Friend WithEvents txtSimeYmd As Ctl_GcColorDate
    Friend WithEvents lblKaisyuYmd As System.Windows.Forms.Label
    Friend WithEvents lblSimeYmd_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents chkKeijoFl As Ctl_ColorCheck
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Syukka As Ctl_GcColorCombo
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblJurSum_Kg As System.Windows.Forms.Label
    Friend WithEvents lblJurSum As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Friend WithEvents txtZeiSum As Ctl_GcColorNum
    Friend WithEvents DropDownButton10 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblGokeiKin As System.Windows.Forms.Label
    Friend WithEvents lblGokeiKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblZeiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblInpKinSum As System.Windows.Forms.Label
    Friend WithEvents lblInpKinSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu As System.Windows.Forms.Label
    Friend WithEvents lblArariRitu_Title As System.Windows.Forms.Label
    Friend WithEvents lblArariGak As System.Windows.Forms.Label
    Friend WithEvents lblArariGak_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    ''' <summary>
    ''' コンテキストメニュー（セルの上で右クリック時に出現するメニュー
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' コンテキストメニュー(行の挿入）
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents mnuRowIns As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' コンテキストメニュー(行を上に移動）
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents mnuRowUp As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' コンテキストメニュー(行を下に移動）
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents mnuRowDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSokuden As System.Windows.Forms.Panel
    Friend WithEvents chkSokuden_Nouhin As Ctl_ColorCheck
    Friend WithEvents lblImport As System.Windows.Forms.Label
End Class
