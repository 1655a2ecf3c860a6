Partial Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType10 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType11 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType15 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType16 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType17 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType18 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType19 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType21 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType23 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType24 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType25 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType26 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType27 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType28 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType29 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType30 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType31 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType32 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType33 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType34 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType35 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType36 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType37 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType38 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType39 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType40 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType41 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType42 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType43 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType44 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType45 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType46 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType47 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType48 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType49 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType50 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType51 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType52 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType53 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType54 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType55 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType56 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType57 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType58 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType59 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType60 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType61 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType62 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType63 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F34_002))
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKenpinSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKenpinYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKenpinYmd_Tana = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKenpinSur_Tana = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHinCd_Tana = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.spd_Syukka = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Syukka_Sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblDeleteMeg_Syukka = New System.Windows.Forms.Label()
        Me.btnDelete_Syukka = New System.Windows.Forms.Button()
        Me.btnKenpinOn = New System.Windows.Forms.Button()
        Me.btnRefresh_Syukka = New System.Windows.Forms.Button()
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.spd_Henk = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Henk_sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblKenpinMsg_Henk = New System.Windows.Forms.Label()
        Me.lblDeleteMeg_Henk = New System.Windows.Forms.Label()
        Me.btnDelete_Henk = New System.Windows.Forms.Button()
        Me.btnKenpinOn_Henk = New System.Windows.Forms.Button()
        Me.btnRefresh_Henk = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.spd_Nyuka = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Nyuka_sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlInput_Nyuka = New System.Windows.Forms.Panel()
        Me.txtKaisyaCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtInpman = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHdataNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblInputInfo = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnDelete_Nyuka = New System.Windows.Forms.Button()
        Me.btnKenpinOn_Nyuka = New System.Windows.Forms.Button()
        Me.btnRefresh_Nyuka = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.spd_Tana = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Tana_sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pnlInput_Tana = New System.Windows.Forms.Panel()
        Me.txtKaisyaCd_Tana = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblInputInfo_Tana = New System.Windows.Forms.Label()
        Me.txtSoukoCd_Tana = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtInpman_Tana = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnDelete_Tana = New System.Windows.Forms.Button()
        Me.btnKenpinOn_Tana = New System.Windows.Forms.Button()
        Me.btnRefresh_Tana = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.spd_Hattyu = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Hattyu_sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblLastCopy_Hattyu = New System.Windows.Forms.Label()
        Me.btnDelete_Hattyu = New System.Windows.Forms.Button()
        Me.btnRefresh_Hattyu = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.spd_Tuiseki = New FarPoint.Win.Spread.FpSpread()
        Me.spd_Tuiseki_sheet = New FarPoint.Win.Spread.SheetView()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.btnDelete_Tuiseki = New System.Windows.Forms.Button()
        Me.btnRefresh_Tuiseki = New System.Windows.Forms.Button()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenpinSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenpinYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenpinYmd_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenpinSur_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Syukka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Syukka_Sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.spd_Henk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Henk_sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.spd_Nyuka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Nyuka_sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlInput_Nyuka.SuspendLayout()
        CType(Me.txtKaisyaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHdataNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.spd_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Tana_sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.pnlInput_Tana.SuspendLayout()
        CType(Me.txtKaisyaCd_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman_Tana, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.spd_Hattyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Hattyu_sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.spd_Tuiseki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd_Tuiseki_sheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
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
        Me.txtHinCd.Location = New System.Drawing.Point(498, 6)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Nothing
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = True
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.GcShortcut1.SetShortcuts(Me.txtHinCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtHinCd}, New String() {"ShortcutClear"}))
        Me.txtHinCd.Size = New System.Drawing.Size(91, 19)
        Me.txtHinCd.TabIndex = 8
        '
        'txtSirskCd
        '
        Me.txtSirskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd.Format = "Aa9#"
        Me.txtSirskCd.HighlightText = True
        Me.txtSirskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd.Location = New System.Drawing.Point(295, 6)
        Me.txtSirskCd.MaxLength = 14
        Me.txtSirskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSirskCd.Name = "txtSirskCd"
        Me.txtSirskCd.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd.orgInvalidCdClear = True
        Me.txtSirskCd.orgLabelNm1 = Nothing
        Me.txtSirskCd.orgLabelNm2 = Nothing
        Me.txtSirskCd.orgLabelRm = Nothing
        Me.txtSirskCd.orgNeedHinKouseihinFl = -1
        Me.txtSirskCd.orgNeedKeyDownSansyo = True
        Me.txtSirskCd.orgNeedValidCheck = True
        Me.txtSirskCd.orgNeedZaikoYou = False
        Me.txtSirskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.GcShortcut1.SetShortcuts(Me.txtSirskCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtSirskCd}, New String() {"ShortcutClear"}))
        Me.txtSirskCd.Size = New System.Drawing.Size(93, 19)
        Me.txtSirskCd.TabIndex = 6
        '
        'txtKenpinSur
        '
        Me.txtKenpinSur.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenpinSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKenpinSur.Fields.IntegerPart.MinDigits = 1
        Me.txtKenpinSur.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenpinSur.HighlightText = True
        Me.txtKenpinSur.Location = New System.Drawing.Point(595, 6)
        Me.txtKenpinSur.Name = "txtKenpinSur"
        Me.txtKenpinSur.orgDisableArrowKeys = False
        Me.txtKenpinSur.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtKenpinSur.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKenpinSur.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtKenpinSur, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtKenpinSur, Me.txtKenpinSur, Me.txtKenpinSur, Me.txtKenpinSur}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtKenpinSur.Size = New System.Drawing.Size(73, 19)
        Me.txtKenpinSur.Spin.AllowSpin = False
        Me.txtKenpinSur.Spin.SpinOnKeys = False
        Me.txtKenpinSur.Spin.SpinOnWheel = False
        Me.txtKenpinSur.Spin.Wrap = False
        Me.txtKenpinSur.TabIndex = 9
        '
        'txtKenpinYmd
        '
        Me.txtKenpinYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenpinYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenpinYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenpinYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKenpinYmd.Location = New System.Drawing.Point(394, 6)
        Me.txtKenpinYmd.Name = "txtKenpinYmd"
        Me.txtKenpinYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtKenpinYmd.orgMaxValue = "9999/12/31"
        Me.txtKenpinYmd.orgMinValue = "0001/01/01"
        Me.txtKenpinYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtKenpinYmd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtKenpinYmd, Me.txtKenpinYmd, Me.txtKenpinYmd}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtKenpinYmd.Size = New System.Drawing.Size(98, 19)
        Me.txtKenpinYmd.TabIndex = 7
        Me.txtKenpinYmd.Value = New Date(2018, 1, 17, 17, 54, 59, 0)
        '
        'txtKenpinYmd_Tana
        '
        Me.txtKenpinYmd_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenpinYmd_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenpinYmd_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenpinYmd_Tana.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKenpinYmd_Tana.Location = New System.Drawing.Point(221, 8)
        Me.txtKenpinYmd_Tana.Name = "txtKenpinYmd_Tana"
        Me.txtKenpinYmd_Tana.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtKenpinYmd_Tana.orgMaxValue = "9999/12/31"
        Me.txtKenpinYmd_Tana.orgMinValue = "0001/01/01"
        Me.txtKenpinYmd_Tana.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtKenpinYmd_Tana, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtKenpinYmd_Tana, Me.txtKenpinYmd_Tana, Me.txtKenpinYmd_Tana}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtKenpinYmd_Tana.Size = New System.Drawing.Size(98, 19)
        Me.txtKenpinYmd_Tana.TabIndex = 5
        Me.txtKenpinYmd_Tana.Value = New Date(2018, 1, 17, 17, 54, 59, 0)
        '
        'txtKenpinSur_Tana
        '
        Me.txtKenpinSur_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKenpinSur_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKenpinSur_Tana.Fields.IntegerPart.MinDigits = 1
        Me.txtKenpinSur_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenpinSur_Tana.HighlightText = True
        Me.txtKenpinSur_Tana.Location = New System.Drawing.Point(421, 8)
        Me.txtKenpinSur_Tana.Name = "txtKenpinSur_Tana"
        Me.txtKenpinSur_Tana.orgDisableArrowKeys = False
        Me.txtKenpinSur_Tana.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Ignore
        Me.txtKenpinSur_Tana.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKenpinSur_Tana.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.GcShortcut1.SetShortcuts(Me.txtKenpinSur_Tana, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.OemMinus, System.Windows.Forms.Keys.LButton Or System.Windows.Forms.Keys.MButton Or System.Windows.Forms.Keys.Back Or System.Windows.Forms.Keys.Control}, New Object() {Me.txtKenpinSur_Tana, Me.txtKenpinSur_Tana, Me.txtKenpinSur_Tana, Me.txtKenpinSur_Tana}, New String() {"SetZero", "SwitchSign", "SwitchSign", "ApplyRecommendedValue"}))
        Me.txtKenpinSur_Tana.Size = New System.Drawing.Size(73, 19)
        Me.txtKenpinSur_Tana.Spin.AllowSpin = False
        Me.txtKenpinSur_Tana.Spin.SpinOnKeys = False
        Me.txtKenpinSur_Tana.Spin.SpinOnWheel = False
        Me.txtKenpinSur_Tana.Spin.Wrap = False
        Me.txtKenpinSur_Tana.TabIndex = 7
        '
        'txtHinCd_Tana
        '
        Me.txtHinCd_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd_Tana.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd_Tana.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd_Tana.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd_Tana.Format = "Aa9#"
        Me.txtHinCd_Tana.HighlightText = True
        Me.txtHinCd_Tana.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd_Tana.Location = New System.Drawing.Point(324, 8)
        Me.txtHinCd_Tana.MaxLength = 14
        Me.txtHinCd_Tana.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd_Tana.Name = "txtHinCd_Tana"
        Me.txtHinCd_Tana.orgHinBnrCd1Text = Nothing
        Me.txtHinCd_Tana.orgHinBnrCd2Text = Nothing
        Me.txtHinCd_Tana.orgHinBnrCd3Text = Nothing
        Me.txtHinCd_Tana.orgInvalidCdClear = True
        Me.txtHinCd_Tana.orgLabelNm1 = Nothing
        Me.txtHinCd_Tana.orgLabelNm2 = Nothing
        Me.txtHinCd_Tana.orgLabelRm = Nothing
        Me.txtHinCd_Tana.orgNeedHinKouseihinFl = -1
        Me.txtHinCd_Tana.orgNeedKeyDownSansyo = True
        Me.txtHinCd_Tana.orgNeedValidCheck = True
        Me.txtHinCd_Tana.orgNeedZaikoYou = True
        Me.txtHinCd_Tana.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd_Tana.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.GcShortcut1.SetShortcuts(Me.txtHinCd_Tana, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtHinCd_Tana}, New String() {"ShortcutClear"}))
        Me.txtHinCd_Tana.Size = New System.Drawing.Size(91, 19)
        Me.txtHinCd_Tana.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1000, 7)
        Me.Label5.TabIndex = 8
        '
        'spd_Syukka
        '
        Me.spd_Syukka.AccessibleDescription = "spd_Syukka, sheet, Row 0, Column 0, "
        Me.spd_Syukka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Syukka.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Syukka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Syukka.Location = New System.Drawing.Point(3, 81)
        Me.spd_Syukka.Name = "spd_Syukka"
        Me.spd_Syukka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Syukka.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Syukka_Sheet})
        Me.spd_Syukka.Size = New System.Drawing.Size(986, 254)
        Me.spd_Syukka.TabIndex = 4
        '
        'spd_Syukka_Sheet
        '
        Me.spd_Syukka_Sheet.Reset()
        Me.spd_Syukka_Sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Syukka_Sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Syukka_Sheet.ColumnCount = 17
        Me.spd_Syukka_Sheet.RowCount = 1
        Me.spd_Syukka_Sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Syukka_Sheet.Cells.Get(0, 1).Value = "9999/99/99"
        Me.spd_Syukka_Sheet.Cells.Get(0, 2).Value = "SSSSSSSSS"
        Me.spd_Syukka_Sheet.Cells.Get(0, 3).Value = "XXXXXXXXXQXXXX"
        Me.spd_Syukka_Sheet.Cells.Get(0, 4).Value = "aa"
        Me.spd_Syukka_Sheet.Cells.Get(0, 7).Value = "XXXXXXXXXQXXXX"
        Me.spd_Syukka_Sheet.Cells.Get(0, 12).Value = "SSSSSSSSS"
        Me.spd_Syukka_Sheet.Cells.Get(0, 13).Value = "9999/99/99"
        CType(Me.spd_Syukka_Sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Syukka_Sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Syukka_Sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Syukka_Sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 0).Value = "検品済みﾌﾗｸﾞ"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 1).Value = "配達日"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 2).Value = "伝票番号"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 4).Value = "得意先名１"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 5).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 5).Value = "得意先名２"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 6).Value = "行No"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 7).Value = "商品ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 8).Value = "品名"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 9).Value = "規格"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 10).Value = "売上数量"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 11).Value = "倉庫略名"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 12).Value = "データNo"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 13).Value = "伝票日付"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 14).Value = "追跡番号使用ﾌﾗｸﾞ"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 15).Value = "会社ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.ColumnHeader.Cells.Get(0, 16).Value = "明細SEQ　非表示"
        CType(Me.spd_Syukka_Sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Syukka_Sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Syukka_Sheet.Columns.Get(0).CellType = TextCellType1
        Me.spd_Syukka_Sheet.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(0).Label = "検品済みﾌﾗｸﾞ"
        Me.spd_Syukka_Sheet.Columns.Get(0).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(1).CellType = TextCellType2
        Me.spd_Syukka_Sheet.Columns.Get(1).Label = "配達日"
        Me.spd_Syukka_Sheet.Columns.Get(1).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(1).Width = 80.0!
        Me.spd_Syukka_Sheet.Columns.Get(2).CellType = TextCellType3
        Me.spd_Syukka_Sheet.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Syukka_Sheet.Columns.Get(2).Label = "伝票番号"
        Me.spd_Syukka_Sheet.Columns.Get(2).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(2).Width = 74.0!
        Me.spd_Syukka_Sheet.Columns.Get(3).CellType = TextCellType4
        Me.spd_Syukka_Sheet.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.Columns.Get(3).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(3).Width = 109.0!
        Me.spd_Syukka_Sheet.Columns.Get(4).CellType = TextCellType5
        Me.spd_Syukka_Sheet.Columns.Get(4).Label = "得意先名１"
        Me.spd_Syukka_Sheet.Columns.Get(4).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(4).Width = 149.0!
        Me.spd_Syukka_Sheet.Columns.Get(5).CellType = TextCellType6
        Me.spd_Syukka_Sheet.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd_Syukka_Sheet.Columns.Get(5).Label = "得意先名２"
        Me.spd_Syukka_Sheet.Columns.Get(5).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(5).Width = 107.0!
        Me.spd_Syukka_Sheet.Columns.Get(6).CellType = TextCellType7
        Me.spd_Syukka_Sheet.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(6).Label = "行No"
        Me.spd_Syukka_Sheet.Columns.Get(6).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(6).Width = 43.0!
        Me.spd_Syukka_Sheet.Columns.Get(7).CellType = TextCellType8
        Me.spd_Syukka_Sheet.Columns.Get(7).Label = "商品ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.Columns.Get(7).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(7).Width = 114.0!
        Me.spd_Syukka_Sheet.Columns.Get(8).CellType = TextCellType9
        Me.spd_Syukka_Sheet.Columns.Get(8).Label = "品名"
        Me.spd_Syukka_Sheet.Columns.Get(8).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(8).Width = 159.0!
        Me.spd_Syukka_Sheet.Columns.Get(9).CellType = TextCellType10
        Me.spd_Syukka_Sheet.Columns.Get(9).Label = "規格"
        Me.spd_Syukka_Sheet.Columns.Get(9).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(9).Width = 144.0!
        Me.spd_Syukka_Sheet.Columns.Get(10).CellType = TextCellType11
        Me.spd_Syukka_Sheet.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Syukka_Sheet.Columns.Get(10).Label = "売上数量"
        Me.spd_Syukka_Sheet.Columns.Get(10).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(10).Width = 39.0!
        Me.spd_Syukka_Sheet.Columns.Get(11).CellType = TextCellType12
        Me.spd_Syukka_Sheet.Columns.Get(11).Label = "倉庫略名"
        Me.spd_Syukka_Sheet.Columns.Get(11).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(11).Width = 84.0!
        Me.spd_Syukka_Sheet.Columns.Get(12).CellType = TextCellType13
        Me.spd_Syukka_Sheet.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Syukka_Sheet.Columns.Get(12).Label = "データNo"
        Me.spd_Syukka_Sheet.Columns.Get(12).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(12).Width = 76.0!
        Me.spd_Syukka_Sheet.Columns.Get(13).CellType = TextCellType14
        Me.spd_Syukka_Sheet.Columns.Get(13).Label = "伝票日付"
        Me.spd_Syukka_Sheet.Columns.Get(13).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(13).Width = 79.0!
        Me.spd_Syukka_Sheet.Columns.Get(14).CellType = TextCellType15
        Me.spd_Syukka_Sheet.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(14).Label = "追跡番号使用ﾌﾗｸﾞ"
        Me.spd_Syukka_Sheet.Columns.Get(14).Locked = True
        Me.spd_Syukka_Sheet.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(15).CellType = TextCellType16
        Me.spd_Syukka_Sheet.Columns.Get(15).Label = "会社ｺｰﾄﾞ"
        Me.spd_Syukka_Sheet.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Syukka_Sheet.Columns.Get(15).Width = 67.0!
        Me.spd_Syukka_Sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Syukka_Sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Syukka_Sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Syukka_Sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Syukka_Sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Syukka_Sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Syukka_Sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Syukka_Sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Syukka_Sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.RowHeader.Visible = False
        CType(Me.spd_Syukka_Sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Syukka_Sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Syukka_Sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Syukka_Sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Syukka_Sheet.SheetCornerStyle.Locked = False
        Me.spd_Syukka_Sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Syukka_Sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Syukka_Sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Syukka_Sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblDeleteMeg_Syukka)
        Me.Panel2.Controls.Add(Me.btnDelete_Syukka)
        Me.Panel2.Controls.Add(Me.btnKenpinOn)
        Me.Panel2.Controls.Add(Me.btnRefresh_Syukka)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(986, 78)
        Me.Panel2.TabIndex = 10
        '
        'lblDeleteMeg_Syukka
        '
        Me.lblDeleteMeg_Syukka.AutoSize = True
        Me.lblDeleteMeg_Syukka.Location = New System.Drawing.Point(364, 45)
        Me.lblDeleteMeg_Syukka.Name = "lblDeleteMeg_Syukka"
        Me.lblDeleteMeg_Syukka.Size = New System.Drawing.Size(175, 13)
        Me.lblDeleteMeg_Syukka.TabIndex = 1
        Me.lblDeleteMeg_Syukka.Text = "検品済行は削除できません"
        '
        'btnDelete_Syukka
        '
        Me.btnDelete_Syukka.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Syukka.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Syukka.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Syukka.Name = "btnDelete_Syukka"
        Me.btnDelete_Syukka.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Syukka.TabIndex = 0
        Me.btnDelete_Syukka.Text = "選択行削除(&D)"
        Me.btnDelete_Syukka.UseVisualStyleBackColor = False
        '
        'btnKenpinOn
        '
        Me.btnKenpinOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKenpinOn.ForeColor = System.Drawing.Color.White
        Me.btnKenpinOn.Location = New System.Drawing.Point(191, 12)
        Me.btnKenpinOn.Name = "btnKenpinOn"
        Me.btnKenpinOn.Size = New System.Drawing.Size(156, 30)
        Me.btnKenpinOn.TabIndex = 0
        Me.btnKenpinOn.Text = "選択行を検品済に更新"
        Me.btnKenpinOn.UseVisualStyleBackColor = False
        '
        'btnRefresh_Syukka
        '
        Me.btnRefresh_Syukka.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Syukka.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Syukka.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Syukka.Name = "btnRefresh_Syukka"
        Me.btnRefresh_Syukka.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Syukka.TabIndex = 0
        Me.btnRefresh_Syukka.Text = "最新の情報に更新"
        Me.btnRefresh_Syukka.UseVisualStyleBackColor = False
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab1.Location = New System.Drawing.Point(0, 7)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(1000, 365)
        Me.tab1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.spd_Syukka)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(992, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "出荷検品"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.spd_Henk)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(992, 338)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "返却検品"
        '
        'spd_Henk
        '
        Me.spd_Henk.AccessibleDescription = "spd_Henk, sheet, Row 0, Column 0, "
        Me.spd_Henk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Henk.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Henk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Henk.Location = New System.Drawing.Point(3, 81)
        Me.spd_Henk.Name = "spd_Henk"
        Me.spd_Henk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Henk.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Henk_sheet})
        Me.spd_Henk.Size = New System.Drawing.Size(986, 254)
        Me.spd_Henk.TabIndex = 11
        '
        'spd_Henk_sheet
        '
        Me.spd_Henk_sheet.Reset()
        Me.spd_Henk_sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Henk_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Henk_sheet.ColumnCount = 19
        Me.spd_Henk_sheet.RowCount = 1
        Me.spd_Henk_sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Henk_sheet.Cells.Get(0, 1).Value = "9999/99/99"
        Me.spd_Henk_sheet.Cells.Get(0, 2).Value = "1"
        Me.spd_Henk_sheet.Cells.Get(0, 3).Value = "a"
        Me.spd_Henk_sheet.Cells.Get(0, 4).Value = "9999/99/99"
        Me.spd_Henk_sheet.Cells.Get(0, 5).Value = "SSSSSSSSS"
        Me.spd_Henk_sheet.Cells.Get(0, 6).Value = "XXXXXXXXXQXXXX"
        Me.spd_Henk_sheet.Cells.Get(0, 7).Value = "a"
        Me.spd_Henk_sheet.Cells.Get(0, 10).Value = "XXXXXXXXXQXXXX"
        Me.spd_Henk_sheet.Cells.Get(0, 14).Value = "SSSSSSSSS"
        Me.spd_Henk_sheet.Cells.Get(0, 15).Value = "9999/99/99"
        CType(Me.spd_Henk_sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Henk_sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Henk_sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Henk_sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 0).Value = "今回返却数"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 1).Value = "今回返却日"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 2).Value = "返却残数"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 3).Value = "出荷時追跡番号"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 4).Value = "配達日"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 5).Value = "伝票番号"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 6).Value = "得意先ｺｰﾄﾞ"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 7).Value = "得意先名１"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 8).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 8).Value = "得意先名２"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 9).Value = "行No"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 10).Value = "商品ｺｰﾄﾞ"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 11).Value = "品名"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 12).Value = "規格"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 13).Value = "倉庫略名"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 14).Value = "データNo"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 15).Value = "伝票日付"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 16).Value = "追跡番号使用ﾌﾗｸﾞ"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 17).Value = "会社ｺｰﾄﾞ"
        Me.spd_Henk_sheet.ColumnHeader.Cells.Get(0, 18).Value = "明細SEQ　非表示"
        CType(Me.spd_Henk_sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Henk_sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Henk_sheet.Columns.Get(0).CellType = TextCellType17
        Me.spd_Henk_sheet.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(0).Label = "今回返却数"
        Me.spd_Henk_sheet.Columns.Get(0).Locked = True
        Me.spd_Henk_sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(0).Width = 47.0!
        Me.spd_Henk_sheet.Columns.Get(1).CellType = TextCellType18
        Me.spd_Henk_sheet.Columns.Get(1).Label = "今回返却日"
        Me.spd_Henk_sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(1).Width = 80.0!
        Me.spd_Henk_sheet.Columns.Get(2).CellType = TextCellType19
        Me.spd_Henk_sheet.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(2).Label = "返却残数"
        Me.spd_Henk_sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(2).Width = 39.0!
        Me.spd_Henk_sheet.Columns.Get(3).CellType = TextCellType20
        Me.spd_Henk_sheet.Columns.Get(3).Label = "出荷時追跡番号"
        Me.spd_Henk_sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(3).Width = 82.0!
        Me.spd_Henk_sheet.Columns.Get(4).CellType = TextCellType21
        Me.spd_Henk_sheet.Columns.Get(4).Label = "配達日"
        Me.spd_Henk_sheet.Columns.Get(4).Locked = True
        Me.spd_Henk_sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(4).Width = 80.0!
        Me.spd_Henk_sheet.Columns.Get(5).CellType = TextCellType22
        Me.spd_Henk_sheet.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Henk_sheet.Columns.Get(5).Label = "伝票番号"
        Me.spd_Henk_sheet.Columns.Get(5).Locked = True
        Me.spd_Henk_sheet.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(5).Width = 74.0!
        Me.spd_Henk_sheet.Columns.Get(6).CellType = TextCellType23
        Me.spd_Henk_sheet.Columns.Get(6).Label = "得意先ｺｰﾄﾞ"
        Me.spd_Henk_sheet.Columns.Get(6).Locked = True
        Me.spd_Henk_sheet.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(6).Width = 77.0!
        Me.spd_Henk_sheet.Columns.Get(7).CellType = TextCellType24
        Me.spd_Henk_sheet.Columns.Get(7).Label = "得意先名１"
        Me.spd_Henk_sheet.Columns.Get(7).Locked = True
        Me.spd_Henk_sheet.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(7).Width = 149.0!
        Me.spd_Henk_sheet.Columns.Get(8).CellType = TextCellType25
        Me.spd_Henk_sheet.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd_Henk_sheet.Columns.Get(8).Label = "得意先名２"
        Me.spd_Henk_sheet.Columns.Get(8).Locked = True
        Me.spd_Henk_sheet.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(8).Width = 107.0!
        Me.spd_Henk_sheet.Columns.Get(9).CellType = TextCellType26
        Me.spd_Henk_sheet.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(9).Label = "行No"
        Me.spd_Henk_sheet.Columns.Get(9).Locked = True
        Me.spd_Henk_sheet.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(9).Width = 43.0!
        Me.spd_Henk_sheet.Columns.Get(10).CellType = TextCellType27
        Me.spd_Henk_sheet.Columns.Get(10).Label = "商品ｺｰﾄﾞ"
        Me.spd_Henk_sheet.Columns.Get(10).Locked = True
        Me.spd_Henk_sheet.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(10).Width = 114.0!
        Me.spd_Henk_sheet.Columns.Get(11).CellType = TextCellType28
        Me.spd_Henk_sheet.Columns.Get(11).Label = "品名"
        Me.spd_Henk_sheet.Columns.Get(11).Locked = True
        Me.spd_Henk_sheet.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(11).Width = 178.0!
        Me.spd_Henk_sheet.Columns.Get(12).CellType = TextCellType29
        Me.spd_Henk_sheet.Columns.Get(12).Label = "規格"
        Me.spd_Henk_sheet.Columns.Get(12).Locked = True
        Me.spd_Henk_sheet.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(12).Width = 144.0!
        Me.spd_Henk_sheet.Columns.Get(13).CellType = TextCellType30
        Me.spd_Henk_sheet.Columns.Get(13).Label = "倉庫略名"
        Me.spd_Henk_sheet.Columns.Get(13).Locked = True
        Me.spd_Henk_sheet.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(13).Width = 84.0!
        Me.spd_Henk_sheet.Columns.Get(14).CellType = TextCellType31
        Me.spd_Henk_sheet.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Henk_sheet.Columns.Get(14).Label = "データNo"
        Me.spd_Henk_sheet.Columns.Get(14).Locked = True
        Me.spd_Henk_sheet.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(14).Width = 76.0!
        Me.spd_Henk_sheet.Columns.Get(15).CellType = TextCellType32
        Me.spd_Henk_sheet.Columns.Get(15).Label = "伝票日付"
        Me.spd_Henk_sheet.Columns.Get(15).Locked = True
        Me.spd_Henk_sheet.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(15).Width = 79.0!
        Me.spd_Henk_sheet.Columns.Get(16).CellType = TextCellType33
        Me.spd_Henk_sheet.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(16).Label = "追跡番号使用ﾌﾗｸﾞ"
        Me.spd_Henk_sheet.Columns.Get(16).Locked = True
        Me.spd_Henk_sheet.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(17).CellType = TextCellType34
        Me.spd_Henk_sheet.Columns.Get(17).Label = "会社ｺｰﾄﾞ"
        Me.spd_Henk_sheet.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Henk_sheet.Columns.Get(17).Width = 67.0!
        Me.spd_Henk_sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Henk_sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Henk_sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Henk_sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Henk_sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Henk_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Henk_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Henk_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Henk_sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.RowHeader.Visible = False
        CType(Me.spd_Henk_sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Henk_sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Henk_sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Henk_sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Henk_sheet.SheetCornerStyle.Locked = False
        Me.spd_Henk_sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Henk_sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Henk_sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Henk_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblKenpinMsg_Henk)
        Me.Panel1.Controls.Add(Me.lblDeleteMeg_Henk)
        Me.Panel1.Controls.Add(Me.btnDelete_Henk)
        Me.Panel1.Controls.Add(Me.btnKenpinOn_Henk)
        Me.Panel1.Controls.Add(Me.btnRefresh_Henk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(986, 78)
        Me.Panel1.TabIndex = 12
        '
        'lblKenpinMsg_Henk
        '
        Me.lblKenpinMsg_Henk.Location = New System.Drawing.Point(183, 45)
        Me.lblKenpinMsg_Henk.Name = "lblKenpinMsg_Henk"
        Me.lblKenpinMsg_Henk.Size = New System.Drawing.Size(175, 33)
        Me.lblKenpinMsg_Henk.TabIndex = 1
        Me.lblKenpinMsg_Henk.Text = "更新されるのは先頭１行のみです"
        '
        'lblDeleteMeg_Henk
        '
        Me.lblDeleteMeg_Henk.AutoSize = True
        Me.lblDeleteMeg_Henk.Location = New System.Drawing.Point(364, 45)
        Me.lblDeleteMeg_Henk.Name = "lblDeleteMeg_Henk"
        Me.lblDeleteMeg_Henk.Size = New System.Drawing.Size(175, 13)
        Me.lblDeleteMeg_Henk.TabIndex = 1
        Me.lblDeleteMeg_Henk.Text = "検品済行は削除できません"
        '
        'btnDelete_Henk
        '
        Me.btnDelete_Henk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Henk.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Henk.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Henk.Name = "btnDelete_Henk"
        Me.btnDelete_Henk.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Henk.TabIndex = 0
        Me.btnDelete_Henk.Text = "選択行削除(&D)"
        Me.btnDelete_Henk.UseVisualStyleBackColor = False
        '
        'btnKenpinOn_Henk
        '
        Me.btnKenpinOn_Henk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKenpinOn_Henk.ForeColor = System.Drawing.Color.White
        Me.btnKenpinOn_Henk.Location = New System.Drawing.Point(191, 12)
        Me.btnKenpinOn_Henk.Name = "btnKenpinOn_Henk"
        Me.btnKenpinOn_Henk.Size = New System.Drawing.Size(156, 30)
        Me.btnKenpinOn_Henk.TabIndex = 0
        Me.btnKenpinOn_Henk.Text = "選択行を検品済に更新"
        Me.btnKenpinOn_Henk.UseVisualStyleBackColor = False
        '
        'btnRefresh_Henk
        '
        Me.btnRefresh_Henk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Henk.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Henk.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Henk.Name = "btnRefresh_Henk"
        Me.btnRefresh_Henk.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Henk.TabIndex = 0
        Me.btnRefresh_Henk.Text = "最新の情報に更新"
        Me.btnRefresh_Henk.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.spd_Nyuka)
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(992, 338)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "入荷検品"
        '
        'spd_Nyuka
        '
        Me.spd_Nyuka.AccessibleDescription = "spd_Nyuka, sheet, Row 0, Column 0, "
        Me.spd_Nyuka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Nyuka.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Nyuka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Nyuka.Location = New System.Drawing.Point(3, 108)
        Me.spd_Nyuka.Name = "spd_Nyuka"
        Me.spd_Nyuka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Nyuka.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Nyuka_sheet})
        Me.spd_Nyuka.Size = New System.Drawing.Size(986, 227)
        Me.spd_Nyuka.TabIndex = 0
        '
        'spd_Nyuka_sheet
        '
        Me.spd_Nyuka_sheet.Reset()
        Me.spd_Nyuka_sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Nyuka_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Nyuka_sheet.ColumnCount = 10
        Me.spd_Nyuka_sheet.RowCount = 1
        Me.spd_Nyuka_sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Nyuka_sheet.Cells.Get(0, 2).Value = "XXXXXXXXXQXXXX"
        Me.spd_Nyuka_sheet.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX"
        Me.spd_Nyuka_sheet.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spd_Nyuka_sheet.Cells.Get(0, 6).Value = "XXXXXXXXXQXXXX"
        Me.spd_Nyuka_sheet.Cells.Get(0, 8).Value = "XXXXXXXXXQXXXX"
        Me.spd_Nyuka_sheet.Cells.Get(0, 9).Value = "9999/99/99"
        CType(Me.spd_Nyuka_sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Nyuka_sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Nyuka_sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Nyuka_sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 0).Value = "自動データNo"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 1).Value = "会社ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 2).Value = "倉庫ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 3).Value = "発注ﾃﾞｰﾀNo"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 4).Value = "仕入先ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 5).Value = "今回入荷日"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 6).Value = "商品ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 7).Value = "今回入荷数"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 8).Value = "検品担当者ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.ColumnHeader.Cells.Get(0, 9).Value = "登録日時"
        CType(Me.spd_Nyuka_sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Nyuka_sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Nyuka_sheet.Columns.Get(0).CellType = TextCellType35
        Me.spd_Nyuka_sheet.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(0).Label = "自動データNo"
        Me.spd_Nyuka_sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(0).Width = 72.0!
        Me.spd_Nyuka_sheet.Columns.Get(1).CellType = TextCellType36
        Me.spd_Nyuka_sheet.Columns.Get(1).Label = "会社ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(1).Width = 67.0!
        Me.spd_Nyuka_sheet.Columns.Get(2).CellType = TextCellType37
        Me.spd_Nyuka_sheet.Columns.Get(2).Label = "倉庫ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(2).Width = 71.0!
        Me.spd_Nyuka_sheet.Columns.Get(3).CellType = TextCellType38
        Me.spd_Nyuka_sheet.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(3).Label = "発注ﾃﾞｰﾀNo"
        Me.spd_Nyuka_sheet.Columns.Get(3).Locked = True
        Me.spd_Nyuka_sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(3).Width = 72.0!
        Me.spd_Nyuka_sheet.Columns.Get(4).CellType = TextCellType39
        Me.spd_Nyuka_sheet.Columns.Get(4).Label = "仕入先ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(4).Width = 109.0!
        Me.spd_Nyuka_sheet.Columns.Get(5).CellType = TextCellType40
        Me.spd_Nyuka_sheet.Columns.Get(5).Label = "今回入荷日"
        Me.spd_Nyuka_sheet.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(5).Width = 80.0!
        Me.spd_Nyuka_sheet.Columns.Get(6).CellType = TextCellType41
        Me.spd_Nyuka_sheet.Columns.Get(6).Label = "商品ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.Columns.Get(6).Locked = True
        Me.spd_Nyuka_sheet.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(6).Width = 114.0!
        Me.spd_Nyuka_sheet.Columns.Get(7).CellType = TextCellType42
        Me.spd_Nyuka_sheet.Columns.Get(7).Label = "今回入荷数"
        Me.spd_Nyuka_sheet.Columns.Get(7).Locked = True
        Me.spd_Nyuka_sheet.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(7).Width = 84.0!
        Me.spd_Nyuka_sheet.Columns.Get(8).CellType = TextCellType43
        Me.spd_Nyuka_sheet.Columns.Get(8).Label = "検品担当者ｺｰﾄﾞ"
        Me.spd_Nyuka_sheet.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(8).Width = 83.0!
        Me.spd_Nyuka_sheet.Columns.Get(9).CellType = TextCellType44
        Me.spd_Nyuka_sheet.Columns.Get(9).Label = "登録日時"
        Me.spd_Nyuka_sheet.Columns.Get(9).Locked = True
        Me.spd_Nyuka_sheet.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Nyuka_sheet.Columns.Get(9).Width = 154.0!
        Me.spd_Nyuka_sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Nyuka_sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Nyuka_sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Nyuka_sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Nyuka_sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Nyuka_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Nyuka_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Nyuka_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Nyuka_sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.RowHeader.Visible = False
        CType(Me.spd_Nyuka_sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Nyuka_sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Nyuka_sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Nyuka_sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Nyuka_sheet.SheetCornerStyle.Locked = False
        Me.spd_Nyuka_sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Nyuka_sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Nyuka_sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Nyuka_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlInput_Nyuka)
        Me.Panel3.Controls.Add(Me.btnDelete_Nyuka)
        Me.Panel3.Controls.Add(Me.btnKenpinOn_Nyuka)
        Me.Panel3.Controls.Add(Me.btnRefresh_Nyuka)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(986, 105)
        Me.Panel3.TabIndex = 0
        '
        'pnlInput_Nyuka
        '
        Me.pnlInput_Nyuka.Controls.Add(Me.txtKaisyaCd)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtInpman)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtHdataNo)
        Me.pnlInput_Nyuka.Controls.Add(Me.lblInputInfo)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtHinCd)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtKenpinYmd)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtSirskCd)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtKenpinSur)
        Me.pnlInput_Nyuka.Controls.Add(Me.txtSoukoCd)
        Me.pnlInput_Nyuka.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInput_Nyuka.Location = New System.Drawing.Point(0, 75)
        Me.pnlInput_Nyuka.Name = "pnlInput_Nyuka"
        Me.pnlInput_Nyuka.Size = New System.Drawing.Size(986, 30)
        Me.pnlInput_Nyuka.TabIndex = 11
        '
        'txtKaisyaCd
        '
        Me.txtKaisyaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyaCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyaCd.DropDown.AllowDrop = False
        Me.txtKaisyaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKaisyaCd.Format = "9"
        Me.txtKaisyaCd.HighlightText = True
        Me.txtKaisyaCd.Location = New System.Drawing.Point(79, 6)
        Me.txtKaisyaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyaCd.Name = "txtKaisyaCd"
        Me.txtKaisyaCd.Size = New System.Drawing.Size(66, 19)
        Me.txtKaisyaCd.TabIndex = 3
        '
        'txtInpman
        '
        Me.txtInpman.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtInpman.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpman.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtInpman.Format = "Aa9#"
        Me.txtInpman.HighlightText = True
        Me.txtInpman.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman.Location = New System.Drawing.Point(674, 6)
        Me.txtInpman.MaxLength = 4
        Me.txtInpman.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman.Name = "txtInpman"
        Me.txtInpman.orgHinBnrCd1Text = Nothing
        Me.txtInpman.orgHinBnrCd2Text = Nothing
        Me.txtInpman.orgHinBnrCd3Text = Nothing
        Me.txtInpman.orgInvalidCdClear = True
        Me.txtInpman.orgLabelNm1 = Nothing
        Me.txtInpman.orgLabelNm2 = Nothing
        Me.txtInpman.orgLabelRm = Nothing
        Me.txtInpman.orgNeedHinKouseihinFl = -1
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.txtInpman.orgNeedZaikoYou = False
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtInpman.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.Size = New System.Drawing.Size(79, 19)
        Me.txtInpman.TabIndex = 10
        '
        'txtHdataNo
        '
        Me.txtHdataNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHdataNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHdataNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHdataNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHdataNo.DropDown.AllowDrop = False
        Me.txtHdataNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHdataNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHdataNo.Format = "9"
        Me.txtHdataNo.HighlightText = True
        Me.txtHdataNo.Location = New System.Drawing.Point(223, 6)
        Me.txtHdataNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHdataNo.Name = "txtHdataNo"
        Me.txtHdataNo.Size = New System.Drawing.Size(66, 19)
        Me.txtHdataNo.TabIndex = 5
        '
        'lblInputInfo
        '
        Me.lblInputInfo.AutoSize = True
        Me.lblInputInfo.Location = New System.Drawing.Point(770, 9)
        Me.lblInputInfo.Name = "lblInputInfo"
        Me.lblInputInfo.Size = New System.Drawing.Size(35, 13)
        Me.lblInputInfo.TabIndex = 10
        Me.lblInputInfo.Text = "説明"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(151, 6)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Nothing
        Me.txtSoukoCd.orgNeedHinKouseihinFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(66, 19)
        Me.txtSoukoCd.TabIndex = 4
        '
        'btnDelete_Nyuka
        '
        Me.btnDelete_Nyuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Nyuka.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Nyuka.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Nyuka.Name = "btnDelete_Nyuka"
        Me.btnDelete_Nyuka.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Nyuka.TabIndex = 2
        Me.btnDelete_Nyuka.Text = "選択行削除(&D)"
        Me.btnDelete_Nyuka.UseVisualStyleBackColor = False
        '
        'btnKenpinOn_Nyuka
        '
        Me.btnKenpinOn_Nyuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKenpinOn_Nyuka.ForeColor = System.Drawing.Color.White
        Me.btnKenpinOn_Nyuka.Location = New System.Drawing.Point(191, 12)
        Me.btnKenpinOn_Nyuka.Name = "btnKenpinOn_Nyuka"
        Me.btnKenpinOn_Nyuka.Size = New System.Drawing.Size(156, 30)
        Me.btnKenpinOn_Nyuka.TabIndex = 1
        Me.btnKenpinOn_Nyuka.Text = "入力内容を追加(&A)"
        Me.btnKenpinOn_Nyuka.UseVisualStyleBackColor = False
        '
        'btnRefresh_Nyuka
        '
        Me.btnRefresh_Nyuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Nyuka.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Nyuka.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Nyuka.Name = "btnRefresh_Nyuka"
        Me.btnRefresh_Nyuka.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Nyuka.TabIndex = 0
        Me.btnRefresh_Nyuka.Text = "最新の情報に更新"
        Me.btnRefresh_Nyuka.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.spd_Tana)
        Me.TabPage4.Controls.Add(Me.Panel4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(992, 338)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "棚卸"
        '
        'spd_Tana
        '
        Me.spd_Tana.AccessibleDescription = "spd_Tana, sheet, Row 0, Column 0, "
        Me.spd_Tana.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Tana.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Tana.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Tana.Location = New System.Drawing.Point(3, 108)
        Me.spd_Tana.Name = "spd_Tana"
        Me.spd_Tana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Tana.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Tana_sheet})
        Me.spd_Tana.Size = New System.Drawing.Size(986, 227)
        Me.spd_Tana.TabIndex = 0
        '
        'spd_Tana_sheet
        '
        Me.spd_Tana_sheet.Reset()
        Me.spd_Tana_sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Tana_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Tana_sheet.ColumnCount = 8
        Me.spd_Tana_sheet.RowCount = 1
        Me.spd_Tana_sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Tana_sheet.Cells.Get(0, 2).Value = "XXXXXXXXXQXXXX"
        Me.spd_Tana_sheet.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spd_Tana_sheet.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX"
        Me.spd_Tana_sheet.Cells.Get(0, 6).Value = "XXXXXXXXXQXXXX"
        Me.spd_Tana_sheet.Cells.Get(0, 7).Value = "9999/99/99"
        CType(Me.spd_Tana_sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Tana_sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Tana_sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Tana_sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 0).Value = "自動データNo"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 1).Value = "会社ｺｰﾄﾞ"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 2).Value = "倉庫ｺｰﾄﾞ"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 3).Value = "棚卸日"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 4).Value = "商品ｺｰﾄﾞ"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 5).Value = "棚卸数"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 6).Value = "検品担当者ｺｰﾄﾞ"
        Me.spd_Tana_sheet.ColumnHeader.Cells.Get(0, 7).Value = "登録日時"
        CType(Me.spd_Tana_sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Tana_sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Tana_sheet.Columns.Get(0).CellType = TextCellType45
        Me.spd_Tana_sheet.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(0).Label = "自動データNo"
        Me.spd_Tana_sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(0).Width = 72.0!
        Me.spd_Tana_sheet.Columns.Get(1).CellType = TextCellType46
        Me.spd_Tana_sheet.Columns.Get(1).Label = "会社ｺｰﾄﾞ"
        Me.spd_Tana_sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(1).Width = 67.0!
        Me.spd_Tana_sheet.Columns.Get(2).CellType = TextCellType47
        Me.spd_Tana_sheet.Columns.Get(2).Label = "倉庫ｺｰﾄﾞ"
        Me.spd_Tana_sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(2).Width = 71.0!
        Me.spd_Tana_sheet.Columns.Get(3).CellType = TextCellType48
        Me.spd_Tana_sheet.Columns.Get(3).Label = "棚卸日"
        Me.spd_Tana_sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(3).Width = 80.0!
        Me.spd_Tana_sheet.Columns.Get(4).CellType = TextCellType49
        Me.spd_Tana_sheet.Columns.Get(4).Label = "商品ｺｰﾄﾞ"
        Me.spd_Tana_sheet.Columns.Get(4).Locked = True
        Me.spd_Tana_sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(4).Width = 114.0!
        Me.spd_Tana_sheet.Columns.Get(5).CellType = TextCellType50
        Me.spd_Tana_sheet.Columns.Get(5).Label = "棚卸数"
        Me.spd_Tana_sheet.Columns.Get(5).Locked = True
        Me.spd_Tana_sheet.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(5).Width = 84.0!
        Me.spd_Tana_sheet.Columns.Get(6).CellType = TextCellType51
        Me.spd_Tana_sheet.Columns.Get(6).Label = "検品担当者ｺｰﾄﾞ"
        Me.spd_Tana_sheet.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(6).Width = 83.0!
        Me.spd_Tana_sheet.Columns.Get(7).CellType = TextCellType52
        Me.spd_Tana_sheet.Columns.Get(7).Label = "登録日時"
        Me.spd_Tana_sheet.Columns.Get(7).Locked = True
        Me.spd_Tana_sheet.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tana_sheet.Columns.Get(7).Width = 154.0!
        Me.spd_Tana_sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Tana_sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tana_sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Tana_sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Tana_sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Tana_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Tana_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Tana_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Tana_sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.RowHeader.Visible = False
        CType(Me.spd_Tana_sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Tana_sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tana_sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Tana_sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tana_sheet.SheetCornerStyle.Locked = False
        Me.spd_Tana_sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tana_sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Tana_sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tana_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.pnlInput_Tana)
        Me.Panel4.Controls.Add(Me.btnDelete_Tana)
        Me.Panel4.Controls.Add(Me.btnKenpinOn_Tana)
        Me.Panel4.Controls.Add(Me.btnRefresh_Tana)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(986, 105)
        Me.Panel4.TabIndex = 14
        '
        'pnlInput_Tana
        '
        Me.pnlInput_Tana.Controls.Add(Me.txtKaisyaCd_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.lblInputInfo_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.txtHinCd_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.txtKenpinYmd_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.txtSoukoCd_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.txtKenpinSur_Tana)
        Me.pnlInput_Tana.Controls.Add(Me.txtInpman_Tana)
        Me.pnlInput_Tana.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInput_Tana.Location = New System.Drawing.Point(0, 75)
        Me.pnlInput_Tana.Name = "pnlInput_Tana"
        Me.pnlInput_Tana.Size = New System.Drawing.Size(986, 30)
        Me.pnlInput_Tana.TabIndex = 18
        '
        'txtKaisyaCd_Tana
        '
        Me.txtKaisyaCd_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyaCd_Tana.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyaCd_Tana.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyaCd_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyaCd_Tana.DropDown.AllowDrop = False
        Me.txtKaisyaCd_Tana.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyaCd_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKaisyaCd_Tana.Format = "9"
        Me.txtKaisyaCd_Tana.HighlightText = True
        Me.txtKaisyaCd_Tana.Location = New System.Drawing.Point(77, 8)
        Me.txtKaisyaCd_Tana.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKaisyaCd_Tana.Name = "txtKaisyaCd_Tana"
        Me.txtKaisyaCd_Tana.Size = New System.Drawing.Size(66, 19)
        Me.txtKaisyaCd_Tana.TabIndex = 3
        '
        'lblInputInfo_Tana
        '
        Me.lblInputInfo_Tana.AutoSize = True
        Me.lblInputInfo_Tana.Location = New System.Drawing.Point(583, 11)
        Me.lblInputInfo_Tana.Name = "lblInputInfo_Tana"
        Me.lblInputInfo_Tana.Size = New System.Drawing.Size(35, 13)
        Me.lblInputInfo_Tana.TabIndex = 17
        Me.lblInputInfo_Tana.Text = "説明"
        '
        'txtSoukoCd_Tana
        '
        Me.txtSoukoCd_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd_Tana.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd_Tana.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd_Tana.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSoukoCd_Tana.Format = "Aa9#"
        Me.txtSoukoCd_Tana.HighlightText = True
        Me.txtSoukoCd_Tana.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd_Tana.Location = New System.Drawing.Point(149, 8)
        Me.txtSoukoCd_Tana.MaxLength = 4
        Me.txtSoukoCd_Tana.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd_Tana.Name = "txtSoukoCd_Tana"
        Me.txtSoukoCd_Tana.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd_Tana.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd_Tana.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd_Tana.orgInvalidCdClear = True
        Me.txtSoukoCd_Tana.orgLabelNm1 = Nothing
        Me.txtSoukoCd_Tana.orgLabelNm2 = Nothing
        Me.txtSoukoCd_Tana.orgLabelRm = Nothing
        Me.txtSoukoCd_Tana.orgNeedHinKouseihinFl = -1
        Me.txtSoukoCd_Tana.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd_Tana.orgNeedValidCheck = True
        Me.txtSoukoCd_Tana.orgNeedZaikoYou = False
        Me.txtSoukoCd_Tana.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd_Tana.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd_Tana.Size = New System.Drawing.Size(66, 19)
        Me.txtSoukoCd_Tana.TabIndex = 4
        '
        'txtInpman_Tana
        '
        Me.txtInpman_Tana.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtInpman_Tana.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtInpman_Tana.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtInpman_Tana.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInpman_Tana.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtInpman_Tana.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtInpman_Tana.Format = "Aa9#"
        Me.txtInpman_Tana.HighlightText = True
        Me.txtInpman_Tana.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInpman_Tana.Location = New System.Drawing.Point(500, 8)
        Me.txtInpman_Tana.MaxLength = 4
        Me.txtInpman_Tana.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtInpman_Tana.Name = "txtInpman_Tana"
        Me.txtInpman_Tana.orgHinBnrCd1Text = Nothing
        Me.txtInpman_Tana.orgHinBnrCd2Text = Nothing
        Me.txtInpman_Tana.orgHinBnrCd3Text = Nothing
        Me.txtInpman_Tana.orgInvalidCdClear = True
        Me.txtInpman_Tana.orgLabelNm1 = Nothing
        Me.txtInpman_Tana.orgLabelNm2 = Nothing
        Me.txtInpman_Tana.orgLabelRm = Nothing
        Me.txtInpman_Tana.orgNeedHinKouseihinFl = -1
        Me.txtInpman_Tana.orgNeedKeyDownSansyo = True
        Me.txtInpman_Tana.orgNeedValidCheck = True
        Me.txtInpman_Tana.orgNeedZaikoYou = False
        Me.txtInpman_Tana.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtInpman_Tana.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman_Tana.Size = New System.Drawing.Size(66, 19)
        Me.txtInpman_Tana.TabIndex = 8
        '
        'btnDelete_Tana
        '
        Me.btnDelete_Tana.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Tana.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Tana.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Tana.Name = "btnDelete_Tana"
        Me.btnDelete_Tana.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Tana.TabIndex = 2
        Me.btnDelete_Tana.Text = "選択行削除(&D)"
        Me.btnDelete_Tana.UseVisualStyleBackColor = False
        '
        'btnKenpinOn_Tana
        '
        Me.btnKenpinOn_Tana.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKenpinOn_Tana.ForeColor = System.Drawing.Color.White
        Me.btnKenpinOn_Tana.Location = New System.Drawing.Point(191, 12)
        Me.btnKenpinOn_Tana.Name = "btnKenpinOn_Tana"
        Me.btnKenpinOn_Tana.Size = New System.Drawing.Size(156, 30)
        Me.btnKenpinOn_Tana.TabIndex = 1
        Me.btnKenpinOn_Tana.Text = "入力内容を追加(&A)"
        Me.btnKenpinOn_Tana.UseVisualStyleBackColor = False
        '
        'btnRefresh_Tana
        '
        Me.btnRefresh_Tana.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Tana.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Tana.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Tana.Name = "btnRefresh_Tana"
        Me.btnRefresh_Tana.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Tana.TabIndex = 0
        Me.btnRefresh_Tana.Text = "最新の情報に更新"
        Me.btnRefresh_Tana.UseVisualStyleBackColor = False
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.spd_Hattyu)
        Me.TabPage5.Controls.Add(Me.Panel5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(992, 338)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "発注ﾃﾞｰﾀ"
        '
        'spd_Hattyu
        '
        Me.spd_Hattyu.AccessibleDescription = "spd_Hattyu, sheet, Row 0, Column 0, XXXX"
        Me.spd_Hattyu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Hattyu.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Hattyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Hattyu.Location = New System.Drawing.Point(3, 81)
        Me.spd_Hattyu.Name = "spd_Hattyu"
        Me.spd_Hattyu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Hattyu.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Hattyu_sheet})
        Me.spd_Hattyu.Size = New System.Drawing.Size(986, 254)
        Me.spd_Hattyu.TabIndex = 11
        '
        'spd_Hattyu_sheet
        '
        Me.spd_Hattyu_sheet.Reset()
        Me.spd_Hattyu_sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Hattyu_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Hattyu_sheet.ColumnCount = 5
        Me.spd_Hattyu_sheet.RowCount = 1
        Me.spd_Hattyu_sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Hattyu_sheet.Cells.Get(0, 0).Value = "XXXX"
        Me.spd_Hattyu_sheet.Cells.Get(0, 1).Value = "SSSSSSSSS"
        Me.spd_Hattyu_sheet.Cells.Get(0, 2).Value = "aa"
        Me.spd_Hattyu_sheet.Cells.Get(0, 3).Value = "XXXXXXXXXQXXXX"
        Me.spd_Hattyu_sheet.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX"
        CType(Me.spd_Hattyu_sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Hattyu_sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Hattyu_sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Hattyu_sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Hattyu_sheet.ColumnHeader.Cells.Get(0, 0).Value = "会社ｺｰﾄﾞ"
        Me.spd_Hattyu_sheet.ColumnHeader.Cells.Get(0, 1).Value = "発注ﾃﾞｰﾀNo"
        Me.spd_Hattyu_sheet.ColumnHeader.Cells.Get(0, 2).Value = "発注No"
        Me.spd_Hattyu_sheet.ColumnHeader.Cells.Get(0, 3).Value = "仕入先ｺｰﾄﾞ"
        Me.spd_Hattyu_sheet.ColumnHeader.Cells.Get(0, 4).Value = "登録日時"
        CType(Me.spd_Hattyu_sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Hattyu_sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Hattyu_sheet.Columns.Get(0).CellType = TextCellType53
        Me.spd_Hattyu_sheet.Columns.Get(0).Label = "会社ｺｰﾄﾞ"
        Me.spd_Hattyu_sheet.Columns.Get(0).Locked = True
        Me.spd_Hattyu_sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Hattyu_sheet.Columns.Get(0).Width = 61.0!
        Me.spd_Hattyu_sheet.Columns.Get(1).CellType = TextCellType54
        Me.spd_Hattyu_sheet.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Hattyu_sheet.Columns.Get(1).Label = "発注ﾃﾞｰﾀNo"
        Me.spd_Hattyu_sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Hattyu_sheet.Columns.Get(1).Width = 76.0!
        Me.spd_Hattyu_sheet.Columns.Get(2).CellType = TextCellType55
        Me.spd_Hattyu_sheet.Columns.Get(2).Label = "発注No"
        Me.spd_Hattyu_sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Hattyu_sheet.Columns.Get(2).Width = 86.0!
        Me.spd_Hattyu_sheet.Columns.Get(3).CellType = TextCellType56
        Me.spd_Hattyu_sheet.Columns.Get(3).Label = "仕入先ｺｰﾄﾞ"
        Me.spd_Hattyu_sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Hattyu_sheet.Columns.Get(3).Width = 114.0!
        Me.spd_Hattyu_sheet.Columns.Get(4).CellType = TextCellType57
        Me.spd_Hattyu_sheet.Columns.Get(4).Label = "登録日時"
        Me.spd_Hattyu_sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Hattyu_sheet.Columns.Get(4).Width = 232.0!
        Me.spd_Hattyu_sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Hattyu_sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Hattyu_sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Hattyu_sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Hattyu_sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Hattyu_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Hattyu_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Hattyu_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Hattyu_sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.RowHeader.Visible = False
        CType(Me.spd_Hattyu_sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Hattyu_sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Hattyu_sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Hattyu_sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Hattyu_sheet.SheetCornerStyle.Locked = False
        Me.spd_Hattyu_sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Hattyu_sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Hattyu_sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Hattyu_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblLastCopy_Hattyu)
        Me.Panel5.Controls.Add(Me.btnDelete_Hattyu)
        Me.Panel5.Controls.Add(Me.btnRefresh_Hattyu)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(986, 78)
        Me.Panel5.TabIndex = 12
        '
        'lblLastCopy_Hattyu
        '
        Me.lblLastCopy_Hattyu.AutoSize = True
        Me.lblLastCopy_Hattyu.Location = New System.Drawing.Point(13, 46)
        Me.lblLastCopy_Hattyu.Name = "lblLastCopy_Hattyu"
        Me.lblLastCopy_Hattyu.Size = New System.Drawing.Size(147, 26)
        Me.lblLastCopy_Hattyu.TabIndex = 1
        Me.lblLastCopy_Hattyu.Text = "最終更新：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9999/99/99　99:99:99"
        '
        'btnDelete_Hattyu
        '
        Me.btnDelete_Hattyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Hattyu.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Hattyu.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Hattyu.Name = "btnDelete_Hattyu"
        Me.btnDelete_Hattyu.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Hattyu.TabIndex = 0
        Me.btnDelete_Hattyu.Text = "選択行削除(&D)"
        Me.btnDelete_Hattyu.UseVisualStyleBackColor = False
        '
        'btnRefresh_Hattyu
        '
        Me.btnRefresh_Hattyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Hattyu.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Hattyu.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Hattyu.Name = "btnRefresh_Hattyu"
        Me.btnRefresh_Hattyu.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Hattyu.TabIndex = 0
        Me.btnRefresh_Hattyu.Text = "最新の情報に更新"
        Me.btnRefresh_Hattyu.UseVisualStyleBackColor = False
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.spd_Tuiseki)
        Me.TabPage6.Controls.Add(Me.Panel6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(992, 338)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "追跡ﾃﾞｰﾀ"
        '
        'spd_Tuiseki
        '
        Me.spd_Tuiseki.AccessibleDescription = "spd_Tuiseki, sheet, Row 0, Column 0, XXXX"
        Me.spd_Tuiseki.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd_Tuiseki.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd_Tuiseki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd_Tuiseki.Location = New System.Drawing.Point(3, 81)
        Me.spd_Tuiseki.Name = "spd_Tuiseki"
        Me.spd_Tuiseki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd_Tuiseki.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd_Tuiseki_sheet})
        Me.spd_Tuiseki.Size = New System.Drawing.Size(986, 254)
        Me.spd_Tuiseki.TabIndex = 11
        '
        'spd_Tuiseki_sheet
        '
        Me.spd_Tuiseki_sheet.Reset()
        Me.spd_Tuiseki_sheet.SheetName = "sheet"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd_Tuiseki_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd_Tuiseki_sheet.ColumnCount = 6
        Me.spd_Tuiseki_sheet.RowCount = 1
        Me.spd_Tuiseki_sheet.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), New System.Nullable(Of Boolean)(False), New System.Nullable(Of Boolean)(True), "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd_Tuiseki_sheet.Cells.Get(0, 0).Value = "XXXX"
        Me.spd_Tuiseki_sheet.Cells.Get(0, 1).Value = "SSSSSSSSS"
        Me.spd_Tuiseki_sheet.Cells.Get(0, 4).Value = "XXXXXXXXXQXXXX" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spd_Tuiseki_sheet.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        CType(Me.spd_Tuiseki_sheet.ColumnFooter.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Tuiseki_sheet.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        CType(Me.spd_Tuiseki_sheet.ColumnFooter.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd_Tuiseki_sheet.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 0).Value = "会社ｺｰﾄﾞ"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 1).Value = "売上データNo"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 2).Value = "処理ﾌﾗｸﾞ"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 3).Value = "明細SEQ"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 4).Value = "追跡番号"
        Me.spd_Tuiseki_sheet.ColumnHeader.Cells.Get(0, 5).Value = "登録日時"
        CType(Me.spd_Tuiseki_sheet.ColumnHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Tuiseki_sheet.ColumnHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.ColumnHeader.Rows.Get(0).Height = 39.0!
        Me.spd_Tuiseki_sheet.Columns.Get(0).CellType = TextCellType58
        Me.spd_Tuiseki_sheet.Columns.Get(0).Label = "会社ｺｰﾄﾞ"
        Me.spd_Tuiseki_sheet.Columns.Get(0).Locked = True
        Me.spd_Tuiseki_sheet.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(0).Width = 63.0!
        Me.spd_Tuiseki_sheet.Columns.Get(1).CellType = TextCellType59
        Me.spd_Tuiseki_sheet.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd_Tuiseki_sheet.Columns.Get(1).Label = "売上データNo"
        Me.spd_Tuiseki_sheet.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(1).Width = 76.0!
        Me.spd_Tuiseki_sheet.Columns.Get(2).CellType = TextCellType60
        Me.spd_Tuiseki_sheet.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(2).Label = "処理ﾌﾗｸﾞ"
        Me.spd_Tuiseki_sheet.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(2).Width = 76.0!
        Me.spd_Tuiseki_sheet.Columns.Get(3).CellType = TextCellType61
        Me.spd_Tuiseki_sheet.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(3).Label = "明細SEQ"
        Me.spd_Tuiseki_sheet.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(3).Width = 43.0!
        Me.spd_Tuiseki_sheet.Columns.Get(4).CellType = TextCellType62
        Me.spd_Tuiseki_sheet.Columns.Get(4).Label = "追跡番号"
        Me.spd_Tuiseki_sheet.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(4).Width = 115.0!
        Me.spd_Tuiseki_sheet.Columns.Get(5).CellType = TextCellType63
        Me.spd_Tuiseki_sheet.Columns.Get(5).Label = "登録日時"
        Me.spd_Tuiseki_sheet.Columns.Get(5).Locked = True
        Me.spd_Tuiseki_sheet.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd_Tuiseki_sheet.Columns.Get(5).Width = 149.0!
        Me.spd_Tuiseki_sheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd_Tuiseki_sheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tuiseki_sheet.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd_Tuiseki_sheet.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd_Tuiseki_sheet.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd_Tuiseki_sheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        CType(Me.spd_Tuiseki_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).Resizable = False
        CType(Me.spd_Tuiseki_sheet.RowHeader.Columns.Default, FarPoint.Win.Spread.Column).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        CType(Me.spd_Tuiseki_sheet.RowHeader.Rows.Default, FarPoint.Win.Spread.Row).VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.RowHeader.Visible = False
        CType(Me.spd_Tuiseki_sheet.Rows.Default, FarPoint.Win.Spread.Row).Height = 16.0!
        Me.spd_Tuiseki_sheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd_Tuiseki_sheet.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd_Tuiseki_sheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd_Tuiseki_sheet.SheetCornerStyle.Locked = False
        Me.spd_Tuiseki_sheet.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd_Tuiseki_sheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd_Tuiseki_sheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.VisualStyles = FarPoint.Win.VisualStyles.[On]
        Me.spd_Tuiseki_sheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.btnDelete_Tuiseki)
        Me.Panel6.Controls.Add(Me.btnRefresh_Tuiseki)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(3, 3)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(986, 78)
        Me.Panel6.TabIndex = 12
        '
        'btnDelete_Tuiseki
        '
        Me.btnDelete_Tuiseki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDelete_Tuiseki.ForeColor = System.Drawing.Color.White
        Me.btnDelete_Tuiseki.Location = New System.Drawing.Point(369, 12)
        Me.btnDelete_Tuiseki.Name = "btnDelete_Tuiseki"
        Me.btnDelete_Tuiseki.Size = New System.Drawing.Size(156, 30)
        Me.btnDelete_Tuiseki.TabIndex = 0
        Me.btnDelete_Tuiseki.Text = "選択行削除(&D)"
        Me.btnDelete_Tuiseki.UseVisualStyleBackColor = False
        '
        'btnRefresh_Tuiseki
        '
        Me.btnRefresh_Tuiseki.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRefresh_Tuiseki.ForeColor = System.Drawing.Color.White
        Me.btnRefresh_Tuiseki.Location = New System.Drawing.Point(5, 12)
        Me.btnRefresh_Tuiseki.Name = "btnRefresh_Tuiseki"
        Me.btnRefresh_Tuiseki.Size = New System.Drawing.Size(156, 30)
        Me.btnRefresh_Tuiseki.TabIndex = 0
        Me.btnRefresh_Tuiseki.Text = "最新の情報に更新"
        Me.btnRefresh_Tuiseki.UseVisualStyleBackColor = False
        '
        'FRM_F34_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 372)
        Me.Controls.Add(Me.tab1)
        Me.Controls.Add(Me.Label5)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_F34_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ハンディ連携処理　詳細設定"
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenpinSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenpinYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenpinYmd_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenpinSur_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd_Syukka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Syukka_Sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Syukka_Sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Syukka_Sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Syukka_Sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Syukka_Sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Syukka_Sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Syukka_Sheet.DefaultStyle.Locked = False
        Me.spd_Syukka_Sheet.Protect = True
        CType(Me.spd_Syukka_Sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.spd_Henk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Henk_sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Henk_sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Henk_sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Henk_sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Henk_sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Henk_sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Henk_sheet.DefaultStyle.Locked = False
        Me.spd_Henk_sheet.Protect = True
        CType(Me.spd_Henk_sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.spd_Nyuka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Nyuka_sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Nyuka_sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Nyuka_sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Nyuka_sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Nyuka_sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Nyuka_sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Nyuka_sheet.DefaultStyle.Locked = False
        Me.spd_Nyuka_sheet.Protect = True
        CType(Me.spd_Nyuka_sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.pnlInput_Nyuka.ResumeLayout(False)
        Me.pnlInput_Nyuka.PerformLayout()
        CType(Me.txtKaisyaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHdataNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.spd_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Tana_sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Tana_sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Tana_sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Tana_sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Tana_sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Tana_sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Tana_sheet.DefaultStyle.Locked = False
        Me.spd_Tana_sheet.Protect = True
        CType(Me.spd_Tana_sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.pnlInput_Tana.ResumeLayout(False)
        Me.pnlInput_Tana.PerformLayout()
        CType(Me.txtKaisyaCd_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman_Tana, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.spd_Hattyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Hattyu_sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Hattyu_sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Hattyu_sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Hattyu_sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Hattyu_sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Hattyu_sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Hattyu_sheet.DefaultStyle.Locked = False
        Me.spd_Hattyu_sheet.Protect = True
        CType(Me.spd_Hattyu_sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        CType(Me.spd_Tuiseki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spd_Tuiseki_sheet.FilterBarHeaderStyle.Locked = False
        Me.spd_Tuiseki_sheet.FilterBar.DefaultStyle.Locked = False
        Me.spd_Tuiseki_sheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd_Tuiseki_sheet.ColumnFooter.DefaultStyle.Locked = False
        Me.spd_Tuiseki_sheet.RowHeader.DefaultStyle.Locked = False
        Me.spd_Tuiseki_sheet.ColumnHeader.DefaultStyle.Locked = False
        Me.spd_Tuiseki_sheet.DefaultStyle.Locked = False
        Me.spd_Tuiseki_sheet.Protect = True
        CType(Me.spd_Tuiseki_sheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents spd_Syukka As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Syukka_Sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh_Syukka As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn As System.Windows.Forms.Button
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnDelete_Syukka As System.Windows.Forms.Button
    Friend WithEvents lblDeleteMeg_Syukka As System.Windows.Forms.Label
    Friend WithEvents spd_Henk As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Henk_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDeleteMeg_Henk As System.Windows.Forms.Label
    Friend WithEvents btnDelete_Henk As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Henk As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Henk As System.Windows.Forms.Button
    Friend WithEvents lblKenpinMsg_Henk As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents spd_Nyuka As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Nyuka_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Nyuka As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Nyuka As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Nyuka As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Tana As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Tana As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Tana As System.Windows.Forms.Button
    Friend WithEvents spd_Tana As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Tana_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblInputInfo As System.Windows.Forms.Label
    Friend WithEvents lblInputInfo_Tana As System.Windows.Forms.Label
    Friend WithEvents pnlInput_Nyuka As Panel
End Class
