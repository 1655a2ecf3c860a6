
Partial Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboItiranKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.txtJoken = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.chkFindSimeTuki = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSimeTudo = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcSoto = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcUti = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcIkkatu = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTaxProcNasi = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFindSimebi = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFindAdr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFindEigTntCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFindSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFindSirskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.lblShaSim = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboKeisyoNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtTelno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtFaxno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMail = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnMail = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtUrl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnUrl = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtSirskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskBnrNm = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboSirskSyubetu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboSiyoKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkOyaFl = New MiteRio.Ctl_ColorCheck()
        Me.lblSirskKbn1 = New System.Windows.Forms.Label()
        Me.txtSirskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbn2 = New System.Windows.Forms.Label()
        Me.txtSirskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbn3 = New System.Windows.Forms.Label()
        Me.txtSirskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbn4 = New System.Windows.Forms.Label()
        Me.txtSirskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblSirskKbn5 = New System.Windows.Forms.Label()
        Me.txtSirskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtEigTntCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTikuRm = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtSihskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSihskRm = New System.Windows.Forms.Label()
        Me.btnYoteiKakunin = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.pnlSime = New System.Windows.Forms.Panel()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.lblKaisyuTudo = New System.Windows.Forms.Label()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cboGenkakeFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cboTaxHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label70 = New System.Windows.Forms.Label()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cboTkaSyurui = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cboTkaSyuruiRent = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRateRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label80 = New System.Windows.Forms.Label()
        Me.cboChuPrnFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtTegataSite = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtSousaiTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSousaiTokskRm = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtKozaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.lblYayoiHjo = New System.Windows.Forms.Label()
        Me.txtYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblDaijinHjo = New System.Windows.Forms.Label()
        Me.txtDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBugyoTorisk = New System.Windows.Forms.Label()
        Me.txtBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboTesuuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSirskSyubetu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSirskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSousaiTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.chkFindTaxProcGyoSoto = New MiteRio.Ctl_ColorCheck()
        Me.txtItiranBugyoHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlKaikei = New System.Windows.Forms.Panel()
        Me.pnlFB = New System.Windows.Forms.Panel()
        Me.lblFbfl = New System.Windows.Forms.Label()
        Me.chkFbFl = New MiteRio.Ctl_ColorCheck()
        Me.lblFbBankCd = New System.Windows.Forms.Label()
        Me.txtFbBankCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbBankNm = New System.Windows.Forms.Label()
        Me.txtFbBankNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbBankkn = New System.Windows.Forms.Label()
        Me.txtFbBankkn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbSitenCd = New System.Windows.Forms.Label()
        Me.txtFbSitenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbSitenNm = New System.Windows.Forms.Label()
        Me.txtFbSitenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbSitenKn = New System.Windows.Forms.Label()
        Me.txtFbSitenKn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbKozaSyu = New System.Windows.Forms.Label()
        Me.cboFbKozaSyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblFbKozaNo = New System.Windows.Forms.Label()
        Me.txtFbKozaNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblFbKozaKn = New System.Windows.Forms.Label()
        Me.txtFbKozaKn = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cboFbTakoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblFbTesuryoFl = New System.Windows.Forms.Label()
        Me.cboFbTesuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblFbTesuryo = New System.Windows.Forms.Label()
        Me.txtFbTesuryo = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblFbFuriHouFl = New System.Windows.Forms.Label()
        Me.cboFbFuriHouFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label38 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtItiranCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranCd.TabIndex = 1
        Me.txtItiranCd.Visible = False
        Me.txtItiranStr.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranStr.TabIndex = 2
        Me.txtItiranStr.Visible = False
        Me.txtItiranMstCd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranMstCd.TabIndex = 3
        Me.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtItiranMstCd.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranCombo.TabIndex = 4
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.Visible = False
        Me.txtItiranDate.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranDate.TabIndex = 5
        Me.txtItiranDate.Visible = False
        Me.txtItiranKm.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranKm.TabIndex = 6
        Me.txtItiranKm.Visible = False
        Me.txtItiranNum.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranNum.TabIndex = 7
        Me.txtItiranNum.Visible = False
        Me.cboItiranKeisyoNm.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranKeisyoNm.Name = "cboItiranKeisyoNm"
        Me.cboItiranKeisyoNm.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranKeisyoNm.TabIndex = 8
        Me.cboItiranKeisyoNm.Visible = False
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranYayoiHjo.TabIndex = 10
        Me.txtItiranYayoiHjo.Visible = False
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranDaijinHjo.TabIndex = 11
        Me.txtItiranDaijinHjo.Visible = False
        Me.txtItiranBugyoTorisk.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranBugyoTorisk.Name = "txtItiranBugyoTorisk"
        Me.txtItiranBugyoTorisk.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranBugyoTorisk.TabIndex = 12
        Me.txtItiranBugyoTorisk.Visible = False
        Me.txtItiranCd.MaxLength = 10
        Me.spdMaster.Name = "spdMaster"
        Me.spdMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster_Sheet1.SheetName = "仕入先"
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Size = New System.Drawing.Size(1000, 160)
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Size = New System.Drawing.Size(1000, 160)
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "事業所"
        Me.Label1.AutoSize = True
        Me.cboItiranJigyou.Location = New System.Drawing.Point(70, 8)
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Size = New System.Drawing.Size(170, 20)
        Me.cboItiranJigyou.TabIndex = 2
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.radSearchCd.Location = New System.Drawing.Point(260, 8)
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Size = New System.Drawing.Size(70, 20)
        Me.radSearchCd.TabIndex = 3
        Me.radSearchCd.Text = "コード"
        Me.radSearchNm.Location = New System.Drawing.Point(330, 8)
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Size = New System.Drawing.Size(70, 20)
        Me.radSearchNm.TabIndex = 4
        Me.radSearchNm.Text = "名称"
        Me.radSearchKm.Location = New System.Drawing.Point(400, 8)
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Size = New System.Drawing.Size(70, 20)
        Me.radSearchKm.TabIndex = 5
        Me.radSearchKm.Text = "カナ"
        Me.txtJoken.Location = New System.Drawing.Point(475, 8)
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Size = New System.Drawing.Size(250, 20)
        Me.txtJoken.TabIndex = 6
        Me.btnHyoji.Location = New System.Drawing.Point(735, 3)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(80, 30)
        Me.btnHyoji.TabIndex = 7
        Me.btnHyoji.Text = "表示"
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.UseVisualStyleBackColor = False
        Me.btnJokenSyosai.Location = New System.Drawing.Point(825, 3)
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.btnJokenSyosai.Size = New System.Drawing.Size(100, 30)
        Me.btnJokenSyosai.TabIndex = 8
        Me.btnJokenSyosai.Text = "詳細条件▲"
        Me.btnJokenSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnJokenSyosai.ForeColor = System.Drawing.Color.White
        Me.btnJokenSyosai.UseVisualStyleBackColor = False
        Me.lblCurrentName.Location = New System.Drawing.Point(8, 36)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(600, 22)
        Me.lblCurrentName.TabIndex = 9
        Me.lblCurrentName.Text = ""
        Me.grpJokenSyosai.Location = New System.Drawing.Point(8, 58)
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.grpJokenSyosai.Size = New System.Drawing.Size(920, 95)
        Me.grpJokenSyosai.TabIndex = 10
        Me.grpJokenSyosai.Text = "詳細条件"
        Me.chkFindSimeTuki.Location = New System.Drawing.Point(10, 20)
        Me.chkFindSimeTuki.Name = "chkFindSimeTuki"
        Me.chkFindSimeTuki.Size = New System.Drawing.Size(80, 20)
        Me.chkFindSimeTuki.TabIndex = 1
        Me.chkFindSimeTuki.Text = "月締"
        Me.chkFindSimeTudo.Location = New System.Drawing.Point(90, 20)
        Me.chkFindSimeTudo.Name = "chkFindSimeTudo"
        Me.chkFindSimeTudo.Size = New System.Drawing.Size(80, 20)
        Me.chkFindSimeTudo.TabIndex = 2
        Me.chkFindSimeTudo.Text = "都度"
        Me.chkFindTaxProcSoto.Location = New System.Drawing.Point(180, 20)
        Me.chkFindTaxProcSoto.Name = "chkFindTaxProcSoto"
        Me.chkFindTaxProcSoto.Size = New System.Drawing.Size(80, 20)
        Me.chkFindTaxProcSoto.TabIndex = 3
        Me.chkFindTaxProcSoto.Text = "伝票外税"
        Me.chkFindTaxProcUti.Location = New System.Drawing.Point(260, 20)
        Me.chkFindTaxProcUti.Name = "chkFindTaxProcUti"
        Me.chkFindTaxProcUti.Size = New System.Drawing.Size(80, 20)
        Me.chkFindTaxProcUti.TabIndex = 4
        Me.chkFindTaxProcUti.Text = "伝票内税"
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(340, 20)
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(110, 20)
        Me.chkFindTaxProcIkkatu.TabIndex = 5
        Me.chkFindTaxProcIkkatu.Text = "支払時外税"
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(660, 20)
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(80, 20)
        Me.chkFindTaxProcNasi.TabIndex = 6
        Me.chkFindTaxProcNasi.Text = "税計算なし"
        Me.Label2.Location = New System.Drawing.Point(10, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "締日"
        Me.Label2.AutoSize = True
        Me.txtFindSimebi.Location = New System.Drawing.Point(50, 44)
        Me.txtFindSimebi.Name = "txtFindSimebi"
        Me.txtFindSimebi.Size = New System.Drawing.Size(60, 20)
        Me.txtFindSimebi.TabIndex = 8
        Me.Label3.Location = New System.Drawing.Point(120, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "住所"
        Me.Label3.AutoSize = True
        Me.txtFindAdr.Location = New System.Drawing.Point(160, 44)
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.txtFindAdr.Size = New System.Drawing.Size(200, 20)
        Me.txtFindAdr.TabIndex = 10
        Me.Label4.Location = New System.Drawing.Point(370, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "営業担当"
        Me.Label4.AutoSize = True
        Me.txtFindEigTntCd.Location = New System.Drawing.Point(430, 44)
        Me.txtFindEigTntCd.Name = "txtFindEigTntCd"
        Me.txtFindEigTntCd.Size = New System.Drawing.Size(90, 20)
        Me.txtFindEigTntCd.TabIndex = 12
        Me.txtFindEigTntCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.Label5.Location = New System.Drawing.Point(530, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "支払先"
        Me.Label5.AutoSize = True
        Me.txtFindSihskCd.Location = New System.Drawing.Point(580, 44)
        Me.txtFindSihskCd.Name = "txtFindSihskCd"
        Me.txtFindSihskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtFindSihskCd.TabIndex = 14
        Me.txtFindSihskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.Label6.Location = New System.Drawing.Point(690, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "仕入先分類"
        Me.Label6.AutoSize = True
        Me.txtFindSirskBnrCd.Location = New System.Drawing.Point(760, 44)
        Me.txtFindSirskBnrCd.Name = "txtFindSirskBnrCd"
        Me.txtFindSirskBnrCd.Size = New System.Drawing.Size(80, 20)
        Me.txtFindSirskBnrCd.TabIndex = 16
        Me.txtFindSirskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.pnlKobetu.Location = New System.Drawing.Point(0, 40)
        Me.pnlKobetu.Size = New System.Drawing.Size(1000, 500)
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Size = New System.Drawing.Size(1000, 38)
        Me.lblMode.Location = New System.Drawing.Point(8, 7)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(60, 20)
        Me.lblMode.TabIndex = 1
        Me.lblMode.Text = "新規"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label7.Location = New System.Drawing.Point(80, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "仕入先ｺｰﾄﾞ"
        Me.Label7.AutoSize = True
        Me.txtCd.Location = New System.Drawing.Point(160, 7)
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Size = New System.Drawing.Size(110, 20)
        Me.txtCd.TabIndex = 3
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtCd.MaxLength = 10
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgInvalidCdClear = False
        Me.txtCd.orgNeedKeyDownSansyo = False
        Me.Label8.Location = New System.Drawing.Point(290, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "保守日付"
        Me.Label8.AutoSize = True
        Me.lblMntYmd.Location = New System.Drawing.Point(350, 7)
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Size = New System.Drawing.Size(90, 22)
        Me.lblMntYmd.TabIndex = 5
        Me.lblMntYmd.Text = ""
        Me.Label9.Location = New System.Drawing.Point(450, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "入力者"
        Me.Label9.AutoSize = True
        Me.lblInpman.Location = New System.Drawing.Point(500, 7)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(120, 22)
        Me.lblInpman.TabIndex = 7
        Me.lblInpman.Text = ""
        Me.Label10.Location = New System.Drawing.Point(630, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 16)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "更新回数"
        Me.Label10.AutoSize = True
        Me.lblCnter.Location = New System.Drawing.Point(690, 7)
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Size = New System.Drawing.Size(50, 22)
        Me.lblCnter.TabIndex = 9
        Me.lblCnter.Text = "0回"
        Me.lblShaSim.Location = New System.Drawing.Point(750, 0)
        Me.lblShaSim.Name = "lblShaSim"
        Me.lblShaSim.Size = New System.Drawing.Size(330, 18)
        Me.lblShaSim.TabIndex = 10
        Me.lblShaSim.Text = ""
        Me.Label11.Location = New System.Drawing.Point(8, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "名称１"
        Me.Label11.AutoSize = True
        Me.txtNm1.Location = New System.Drawing.Point(128, 8)
        Me.txtNm1.Name = "txtNm1"
        Me.txtNm1.Size = New System.Drawing.Size(250, 20)
        Me.txtNm1.TabIndex = 2
        Me.Label12.Location = New System.Drawing.Point(470, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 16)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "名称２"
        Me.Label12.AutoSize = True
        Me.txtNm2.Location = New System.Drawing.Point(590, 8)
        Me.txtNm2.Name = "txtNm2"
        Me.txtNm2.Size = New System.Drawing.Size(250, 20)
        Me.txtNm2.TabIndex = 4
        Me.Label13.Location = New System.Drawing.Point(8, 41)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 16)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "略称"
        Me.Label13.AutoSize = True
        Me.txtRm.Location = New System.Drawing.Point(128, 38)
        Me.txtRm.Name = "txtRm"
        Me.txtRm.Size = New System.Drawing.Size(250, 20)
        Me.txtRm.TabIndex = 6
        Me.Label14.Location = New System.Drawing.Point(470, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 16)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "カナ（検索キー）"
        Me.Label14.AutoSize = True
        Me.txtKm.Location = New System.Drawing.Point(590, 38)
        Me.txtKm.Name = "txtKm"
        Me.txtKm.Size = New System.Drawing.Size(250, 20)
        Me.txtKm.TabIndex = 8
        Me.Label15.Location = New System.Drawing.Point(8, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(110, 16)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "敬称"
        Me.Label15.AutoSize = True
        Me.cboKeisyoNm.Location = New System.Drawing.Point(128, 68)
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboKeisyoNm.Size = New System.Drawing.Size(170, 20)
        Me.cboKeisyoNm.TabIndex = 10
        Me.Label16.Location = New System.Drawing.Point(470, 71)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 16)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "郵便番号"
        Me.Label16.AutoSize = True
        Me.txtPostNo.Location = New System.Drawing.Point(590, 68)
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(250, 20)
        Me.txtPostNo.TabIndex = 12
        Me.Label17.Location = New System.Drawing.Point(8, 101)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(110, 16)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "住所１"
        Me.Label17.AutoSize = True
        Me.txtAdr1.Location = New System.Drawing.Point(128, 98)
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(250, 20)
        Me.txtAdr1.TabIndex = 14
        Me.Label18.Location = New System.Drawing.Point(470, 101)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 16)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "住所２"
        Me.Label18.AutoSize = True
        Me.txtAdr2.Location = New System.Drawing.Point(590, 98)
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(250, 20)
        Me.txtAdr2.TabIndex = 16
        Me.Label19.Location = New System.Drawing.Point(8, 131)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 16)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "TEL"
        Me.Label19.AutoSize = True
        Me.txtTelno.Location = New System.Drawing.Point(128, 128)
        Me.txtTelno.Name = "txtTelno"
        Me.txtTelno.Size = New System.Drawing.Size(250, 20)
        Me.txtTelno.TabIndex = 18
        Me.Label20.Location = New System.Drawing.Point(470, 131)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 16)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "FAX"
        Me.Label20.AutoSize = True
        Me.txtFaxno.Location = New System.Drawing.Point(590, 128)
        Me.txtFaxno.Name = "txtFaxno"
        Me.txtFaxno.Size = New System.Drawing.Size(250, 20)
        Me.txtFaxno.TabIndex = 20
        Me.Label21.Location = New System.Drawing.Point(8, 161)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 16)
        Me.Label21.TabIndex = 21
        Me.Label21.Text = "E-MAIL"
        Me.Label21.AutoSize = True
        Me.txtMail.Location = New System.Drawing.Point(128, 158)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(250, 20)
        Me.txtMail.TabIndex = 22
        Me.btnMail.Location = New System.Drawing.Point(383, 154)
        Me.btnMail.Name = "btnMail"
        Me.btnMail.Size = New System.Drawing.Size(70, 30)
        Me.btnMail.TabIndex = 23
        Me.btnMail.Text = "メール"
        Me.btnMail.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMail.ForeColor = System.Drawing.Color.White
        Me.btnMail.UseVisualStyleBackColor = False
        Me.Label22.Location = New System.Drawing.Point(470, 161)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 16)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "URL"
        Me.Label22.AutoSize = True
        Me.txtUrl.Location = New System.Drawing.Point(590, 158)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(250, 20)
        Me.txtUrl.TabIndex = 25
        Me.btnUrl.Location = New System.Drawing.Point(845, 154)
        Me.btnUrl.Name = "btnUrl"
        Me.btnUrl.Size = New System.Drawing.Size(70, 30)
        Me.btnUrl.TabIndex = 26
        Me.btnUrl.Text = "開く"
        Me.btnUrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUrl.ForeColor = System.Drawing.Color.White
        Me.btnUrl.UseVisualStyleBackColor = False
        Me.Label28.Location = New System.Drawing.Point(470, 251)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(110, 16)
        Me.Label28.TabIndex = 37
        Me.Label28.Text = "備考１"
        Me.Label28.AutoSize = True
        Me.txtBikou.Location = New System.Drawing.Point(590, 248)
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(250, 20)
        Me.txtBikou.TabIndex = 38
        Me.Label29.Location = New System.Drawing.Point(8, 281)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 16)
        Me.Label29.TabIndex = 39
        Me.Label29.Text = "備考２"
        Me.Label29.AutoSize = True
        Me.txtBikou2.Location = New System.Drawing.Point(128, 278)
        Me.txtBikou2.Name = "txtBikou2"
        Me.txtBikou2.Size = New System.Drawing.Size(250, 20)
        Me.txtBikou2.TabIndex = 40
        Me.Label30.Location = New System.Drawing.Point(470, 281)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 16)
        Me.Label30.TabIndex = 41
        Me.Label30.Text = "備考３"
        Me.Label30.AutoSize = True
        Me.txtBikou3.Location = New System.Drawing.Point(590, 278)
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou3.Size = New System.Drawing.Size(250, 20)
        Me.txtBikou3.TabIndex = 42
        Me.Label31.Location = New System.Drawing.Point(8, 311)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 16)
        Me.Label31.TabIndex = 43
        Me.Label31.Text = "仕入先分類"
        Me.Label31.AutoSize = True
        Me.txtSirskBnrCd.Location = New System.Drawing.Point(128, 308)
        Me.txtSirskBnrCd.Name = "txtSirskBnrCd"
        Me.txtSirskBnrCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSirskBnrCd.TabIndex = 44
        Me.txtSirskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.SirskBnr
        Me.txtSirskBnrCd.orgLabelRm = Me.lblSirskBnrNm
        Me.lblSirskBnrNm.Location = New System.Drawing.Point(233, 308)
        Me.lblSirskBnrNm.Name = "lblSirskBnrNm"
        Me.lblSirskBnrNm.Size = New System.Drawing.Size(200, 22)
        Me.lblSirskBnrNm.TabIndex = 45
        Me.lblSirskBnrNm.Text = ""
        Me.Label32.Location = New System.Drawing.Point(470, 311)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 16)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = "仕入先種別"
        Me.Label32.AutoSize = True
        Me.cboSirskSyubetu.Location = New System.Drawing.Point(590, 308)
        Me.cboSirskSyubetu.Name = "cboSirskSyubetu"
        Me.cboSirskSyubetu.Size = New System.Drawing.Size(170, 20)
        Me.cboSirskSyubetu.TabIndex = 47
        Me.cboSirskSyubetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label33.Location = New System.Drawing.Point(8, 341)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(110, 16)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "使用区分"
        Me.Label33.AutoSize = True
        Me.cboSiyoKbn.Location = New System.Drawing.Point(128, 338)
        Me.cboSiyoKbn.Name = "cboSiyoKbn"
        Me.cboSiyoKbn.Size = New System.Drawing.Size(170, 20)
        Me.cboSiyoKbn.TabIndex = 49
        Me.cboSiyoKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chkOyaFl.Location = New System.Drawing.Point(590, 338)
        Me.chkOyaFl.Name = "chkOyaFl"
        Me.chkOyaFl.Size = New System.Drawing.Size(200, 20)
        Me.chkOyaFl.TabIndex = 50
        Me.chkOyaFl.Text = "親仕入先（支払先）"
        Me.lblSirskKbn1.Location = New System.Drawing.Point(8, 371)
        Me.lblSirskKbn1.Name = "lblSirskKbn1"
        Me.lblSirskKbn1.Size = New System.Drawing.Size(110, 16)
        Me.lblSirskKbn1.TabIndex = 51
        Me.lblSirskKbn1.Text = "仕入先区分１"
        Me.lblSirskKbn1.AutoSize = True
        Me.txtSirskKbn1.Location = New System.Drawing.Point(128, 368)
        Me.txtSirskKbn1.Name = "txtSirskKbn1"
        Me.txtSirskKbn1.Size = New System.Drawing.Size(250, 20)
        Me.txtSirskKbn1.TabIndex = 52
        Me.lblSirskKbn2.Location = New System.Drawing.Point(470, 371)
        Me.lblSirskKbn2.Name = "lblSirskKbn2"
        Me.lblSirskKbn2.Size = New System.Drawing.Size(110, 16)
        Me.lblSirskKbn2.TabIndex = 53
        Me.lblSirskKbn2.Text = "仕入先区分２"
        Me.lblSirskKbn2.AutoSize = True
        Me.txtSirskKbn2.Location = New System.Drawing.Point(590, 368)
        Me.txtSirskKbn2.Name = "txtSirskKbn2"
        Me.txtSirskKbn2.Size = New System.Drawing.Size(250, 20)
        Me.txtSirskKbn2.TabIndex = 54
        Me.lblSirskKbn3.Location = New System.Drawing.Point(8, 401)
        Me.lblSirskKbn3.Name = "lblSirskKbn3"
        Me.lblSirskKbn3.Size = New System.Drawing.Size(110, 16)
        Me.lblSirskKbn3.TabIndex = 55
        Me.lblSirskKbn3.Text = "仕入先区分３"
        Me.lblSirskKbn3.AutoSize = True
        Me.txtSirskKbn3.Location = New System.Drawing.Point(128, 398)
        Me.txtSirskKbn3.Name = "txtSirskKbn3"
        Me.txtSirskKbn3.Size = New System.Drawing.Size(250, 20)
        Me.txtSirskKbn3.TabIndex = 56
        Me.lblSirskKbn4.Location = New System.Drawing.Point(470, 401)
        Me.lblSirskKbn4.Name = "lblSirskKbn4"
        Me.lblSirskKbn4.Size = New System.Drawing.Size(110, 16)
        Me.lblSirskKbn4.TabIndex = 57
        Me.lblSirskKbn4.Text = "仕入先区分４"
        Me.lblSirskKbn4.AutoSize = True
        Me.txtSirskKbn4.Location = New System.Drawing.Point(590, 398)
        Me.txtSirskKbn4.Name = "txtSirskKbn4"
        Me.txtSirskKbn4.Size = New System.Drawing.Size(250, 20)
        Me.txtSirskKbn4.TabIndex = 58
        Me.lblSirskKbn5.Location = New System.Drawing.Point(8, 431)
        Me.lblSirskKbn5.Name = "lblSirskKbn5"
        Me.lblSirskKbn5.Size = New System.Drawing.Size(110, 16)
        Me.lblSirskKbn5.TabIndex = 59
        Me.lblSirskKbn5.Text = "仕入先区分５"
        Me.lblSirskKbn5.AutoSize = True
        Me.txtSirskKbn5.Location = New System.Drawing.Point(128, 428)
        Me.txtSirskKbn5.Name = "txtSirskKbn5"
        Me.txtSirskKbn5.Size = New System.Drawing.Size(250, 20)
        Me.txtSirskKbn5.TabIndex = 60
        Me.Label34.Location = New System.Drawing.Point(470, 431)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 16)
        Me.Label34.TabIndex = 61
        Me.Label34.Text = "事業所"
        Me.Label34.AutoSize = True
        Me.cboJigyou.Location = New System.Drawing.Point(590, 428)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Size = New System.Drawing.Size(170, 20)
        Me.cboJigyou.TabIndex = 62
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label35.Location = New System.Drawing.Point(8, 461)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 16)
        Me.Label35.TabIndex = 63
        Me.Label35.Text = "営業担当者"
        Me.Label35.AutoSize = True
        Me.txtEigTntCd.Location = New System.Drawing.Point(128, 458)
        Me.txtEigTntCd.Name = "txtEigTntCd"
        Me.txtEigTntCd.Size = New System.Drawing.Size(100, 20)
        Me.txtEigTntCd.TabIndex = 64
        Me.txtEigTntCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtEigTntCd.orgLabelRm = Me.lblTanRm
        Me.lblTanRm.Location = New System.Drawing.Point(233, 458)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(200, 22)
        Me.lblTanRm.TabIndex = 65
        Me.lblTanRm.Text = ""
        Me.Label36.Location = New System.Drawing.Point(470, 461)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 16)
        Me.Label36.TabIndex = 66
        Me.Label36.Text = "地区"
        Me.Label36.AutoSize = True
        Me.txtTikuCd.Location = New System.Drawing.Point(590, 458)
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtTikuCd.TabIndex = 67
        Me.txtTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.orgLabelRm = Me.lblTikuRm
        Me.lblTikuRm.Location = New System.Drawing.Point(695, 458)
        Me.lblTikuRm.Name = "lblTikuRm"
        Me.lblTikuRm.Size = New System.Drawing.Size(200, 22)
        Me.lblTikuRm.TabIndex = 68
        Me.lblTikuRm.Text = ""
        Me.Label37.Location = New System.Drawing.Point(8, 491)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 16)
        Me.Label37.TabIndex = 69
        Me.Label37.Text = "支払先"
        Me.Label37.AutoSize = True
        Me.txtSihskCd.Location = New System.Drawing.Point(128, 488)
        Me.txtSihskCd.Name = "txtSihskCd"
        Me.txtSihskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSihskCd.TabIndex = 70
        Me.txtSihskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sihsk
        Me.txtSihskCd.orgLabelRm = Me.lblSihskRm
        Me.lblSihskRm.Location = New System.Drawing.Point(233, 488)
        Me.lblSihskRm.Name = "lblSihskRm"
        Me.lblSihskRm.Size = New System.Drawing.Size(200, 22)
        Me.lblSihskRm.TabIndex = 71
        Me.lblSihskRm.Text = ""
        Me.btnYoteiKakunin.Location = New System.Drawing.Point(590, 484)
        Me.btnYoteiKakunin.Name = "btnYoteiKakunin"
        Me.btnYoteiKakunin.Size = New System.Drawing.Size(130, 30)
        Me.btnYoteiKakunin.TabIndex = 72
        Me.btnYoteiKakunin.Text = "支払予定確認"
        Me.btnYoteiKakunin.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYoteiKakunin.ForeColor = System.Drawing.Color.White
        Me.btnYoteiKakunin.UseVisualStyleBackColor = False
        Me.Label39.Location = New System.Drawing.Point(470, 521)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 16)
        Me.Label39.TabIndex = 75
        Me.Label39.Text = "締切"
        Me.Label39.AutoSize = True
        Me.pnlSime.Location = New System.Drawing.Point(590, 518)
        Me.pnlSime.Name = "pnlSime"
        Me.pnlSime.Size = New System.Drawing.Size(250, 22)
        Me.pnlSime.TabIndex = 76
        Me.radSimeTuki.Location = New System.Drawing.Point(2, 1)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(90, 20)
        Me.radSimeTuki.TabIndex = 1
        Me.radSimeTuki.Text = "月締"
        Me.radSimeTudo.Location = New System.Drawing.Point(100, 1)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(90, 20)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.Text = "都度"
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(8, 551)
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(110, 16)
        Me.lblKaisyuTudo.TabIndex = 77
        Me.lblKaisyuTudo.Text = "都度支払方法"
        Me.lblKaisyuTudo.AutoSize = True
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(128, 548)
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(100, 20)
        Me.txtKaisyuCdTudo.TabIndex = 78
        Me.txtKaisyuCdTudo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label41.Location = New System.Drawing.Point(470, 551)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(110, 16)
        Me.Label41.TabIndex = 79
        Me.Label41.Text = "締日"
        Me.Label41.AutoSize = True
        Me.cboSimeYmd1.Location = New System.Drawing.Point(590, 548)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Size = New System.Drawing.Size(170, 20)
        Me.cboSimeYmd1.TabIndex = 80
        Me.Label42.Location = New System.Drawing.Point(8, 581)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(110, 16)
        Me.Label42.TabIndex = 81
        Me.Label42.Text = "支払方法"
        Me.Label42.AutoSize = True
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(128, 578)
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(100, 20)
        Me.txtKaisyuCd1.TabIndex = 82
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label67.Location = New System.Drawing.Point(470, 731)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(110, 16)
        Me.Label67.TabIndex = 103
        Me.Label67.Text = "消費税処理"
        Me.Label67.AutoSize = True
        Me.cboTaxProcFl.Location = New System.Drawing.Point(590, 728)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Size = New System.Drawing.Size(170, 20)
        Me.cboTaxProcFl.TabIndex = 104
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label68.Location = New System.Drawing.Point(8, 761)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(110, 16)
        Me.Label68.TabIndex = 105
        Me.Label68.Text = "現掛区分"
        Me.Label68.AutoSize = True
        Me.cboGenkakeFl.Location = New System.Drawing.Point(128, 758)
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboGenkakeFl.Size = New System.Drawing.Size(170, 20)
        Me.cboGenkakeFl.TabIndex = 106
        Me.cboGenkakeFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label69.Location = New System.Drawing.Point(470, 761)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(110, 16)
        Me.Label69.TabIndex = 107
        Me.Label69.Text = "税端数処理"
        Me.Label69.AutoSize = True
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(590, 758)
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(170, 20)
        Me.cboTaxHsuFl.TabIndex = 108
        Me.cboTaxHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label70.Location = New System.Drawing.Point(8, 791)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(110, 16)
        Me.Label70.TabIndex = 109
        Me.Label70.Text = "金額端数処理"
        Me.Label70.AutoSize = True
        Me.cboKngHsuFl.Location = New System.Drawing.Point(128, 788)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Size = New System.Drawing.Size(170, 20)
        Me.cboKngHsuFl.TabIndex = 110
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label71.Location = New System.Drawing.Point(470, 791)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(110, 16)
        Me.Label71.TabIndex = 111
        Me.Label71.Text = "単価種類"
        Me.Label71.AutoSize = True
        Me.cboTkaSyurui.Location = New System.Drawing.Point(590, 788)
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.cboTkaSyurui.Size = New System.Drawing.Size(170, 20)
        Me.cboTkaSyurui.TabIndex = 112
        Me.cboTkaSyurui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label72.Location = New System.Drawing.Point(8, 821)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(110, 16)
        Me.Label72.TabIndex = 113
        Me.Label72.Text = "掛率"
        Me.Label72.AutoSize = True
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(128, 818)
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(100, 20)
        Me.txtTkaKakeRate.TabIndex = 114
        Me.Label73.Location = New System.Drawing.Point(470, 821)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(110, 16)
        Me.Label73.TabIndex = 115
        Me.Label73.Text = "単価種類(レンタル)"
        Me.Label73.AutoSize = True
        Me.cboTkaSyuruiRent.Location = New System.Drawing.Point(590, 818)
        Me.cboTkaSyuruiRent.Name = "cboTkaSyuruiRent"
        Me.cboTkaSyuruiRent.Size = New System.Drawing.Size(170, 20)
        Me.cboTkaSyuruiRent.TabIndex = 116
        Me.cboTkaSyuruiRent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label77.Location = New System.Drawing.Point(8, 851)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(110, 16)
        Me.Label77.TabIndex = 117
        Me.Label77.Text = "掛率(レンタル)"
        Me.Label77.AutoSize = True
        Me.txtTkaKakeRateRent.Location = New System.Drawing.Point(128, 848)
        Me.txtTkaKakeRateRent.Name = "txtTkaKakeRateRent"
        Me.txtTkaKakeRateRent.Size = New System.Drawing.Size(100, 20)
        Me.txtTkaKakeRateRent.TabIndex = 118
        Me.Label80.Location = New System.Drawing.Point(470, 851)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(110, 16)
        Me.Label80.TabIndex = 119
        Me.Label80.Text = "注文書印字"
        Me.Label80.AutoSize = True
        Me.cboChuPrnFl.Location = New System.Drawing.Point(590, 848)
        Me.cboChuPrnFl.Name = "cboChuPrnFl"
        Me.cboChuPrnFl.Size = New System.Drawing.Size(170, 20)
        Me.cboChuPrnFl.TabIndex = 120
        Me.cboChuPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label62.Location = New System.Drawing.Point(470, 911)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(110, 16)
        Me.Label62.TabIndex = 129
        Me.Label62.Text = "手形サイト"
        Me.Label62.AutoSize = True
        Me.txtTegataSite.Location = New System.Drawing.Point(590, 908)
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.txtTegataSite.Size = New System.Drawing.Size(100, 20)
        Me.txtTegataSite.TabIndex = 130
        Me.Label40.Location = New System.Drawing.Point(8, 941)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 16)
        Me.Label40.TabIndex = 131
        Me.Label40.Text = "相殺得意先"
        Me.Label40.AutoSize = True
        Me.txtSousaiTokskCd.Location = New System.Drawing.Point(128, 938)
        Me.txtSousaiTokskCd.Name = "txtSousaiTokskCd"
        Me.txtSousaiTokskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSousaiTokskCd.TabIndex = 132
        Me.txtSousaiTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtSousaiTokskCd.orgLabelRm = Me.lblSousaiTokskRm
        Me.lblSousaiTokskRm.Location = New System.Drawing.Point(233, 938)
        Me.lblSousaiTokskRm.Name = "lblSousaiTokskRm"
        Me.lblSousaiTokskRm.Size = New System.Drawing.Size(200, 22)
        Me.lblSousaiTokskRm.TabIndex = 133
        Me.lblSousaiTokskRm.Text = ""
        Me.Label65.Location = New System.Drawing.Point(470, 941)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(110, 16)
        Me.Label65.TabIndex = 134
        Me.Label65.Text = "支払口座"
        Me.Label65.AutoSize = True
        Me.txtKozaCd.Location = New System.Drawing.Point(590, 938)
        Me.txtKozaCd.Name = "txtKozaCd"
        Me.txtKozaCd.Size = New System.Drawing.Size(100, 20)
        Me.txtKozaCd.TabIndex = 135
        Me.txtKozaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtKozaCd.orgLabelRm = Me.lblKozaNm
        Me.lblKozaNm.Location = New System.Drawing.Point(695, 938)
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Size = New System.Drawing.Size(200, 22)
        Me.lblKozaNm.TabIndex = 136
        Me.lblKozaNm.Text = ""
        Me.lblYayoiHjo.Location = New System.Drawing.Point(8, 6)
        Me.lblYayoiHjo.Name = "lblYayoiHjo"
        Me.lblYayoiHjo.Size = New System.Drawing.Size(110, 16)
        Me.lblYayoiHjo.TabIndex = 137
        Me.lblYayoiHjo.Text = "弥生補助"
        Me.lblYayoiHjo.AutoSize = True
        Me.txtYayoiHjo.Location = New System.Drawing.Point(128, 3)
        Me.txtYayoiHjo.Name = "txtYayoiHjo"
        Me.txtYayoiHjo.Size = New System.Drawing.Size(250, 20)
        Me.txtYayoiHjo.TabIndex = 138
        Me.lblDaijinHjo.Location = New System.Drawing.Point(470, 6)
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Size = New System.Drawing.Size(110, 16)
        Me.lblDaijinHjo.TabIndex = 139
        Me.lblDaijinHjo.Text = "大臣補助"
        Me.lblDaijinHjo.AutoSize = True
        Me.txtDaijinHjo.Location = New System.Drawing.Point(590, 3)
        Me.txtDaijinHjo.Name = "txtDaijinHjo"
        Me.txtDaijinHjo.Size = New System.Drawing.Size(250, 20)
        Me.txtDaijinHjo.TabIndex = 140
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(8, 36)
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(110, 16)
        Me.lblBugyoTorisk.TabIndex = 141
        Me.lblBugyoTorisk.Text = "奉行取引先"
        Me.lblBugyoTorisk.AutoSize = True
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(128, 33)
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(250, 20)
        Me.txtBugyoTorisk.TabIndex = 142
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(128, 518)
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(150, 20)
        Me.cboTesuuryoFl.TabIndex = 3
        Me.cboTesuuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtKeisyoNm.Location = New System.Drawing.Point(0, 0)
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.txtKeisyoNm.Size = New System.Drawing.Size(100, 20)
        Me.txtKeisyoNm.TabIndex = 147
        Me.txtKeisyoNm.Visible = False
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Size = New System.Drawing.Size(1000, 28)
        Me.lblSetumei.Location = New System.Drawing.Point(4, 4)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(900, 22)
        Me.lblSetumei.TabIndex = 1
        Me.lblSetumei.Text = ""
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(910, 2)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(24, 24)
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.chkFindTaxProcGyoSoto.Location = New System.Drawing.Point(560, 20)
        Me.chkFindTaxProcGyoSoto.Name = "chkFindTaxProcGyoSoto"
        Me.chkFindTaxProcGyoSoto.Size = New System.Drawing.Size(100, 20)
        Me.chkFindTaxProcGyoSoto.Text = "明細外税"
        Me.txtItiranBugyoHjo.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranBugyoHjo.Name = "txtItiranBugyoHjo"
        Me.txtItiranBugyoHjo.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranBugyoHjo.Visible = False
        Me.pnlKaikei.Location = New System.Drawing.Point(0, 965)
        Me.pnlKaikei.Name = "pnlKaikei"
        Me.pnlKaikei.Size = New System.Drawing.Size(950, 60)
        Me.pnlFB.Location = New System.Drawing.Point(0, 1028)
        Me.pnlFB.Name = "pnlFB"
        Me.pnlFB.Size = New System.Drawing.Size(950, 245)
        Me.lblFbfl.Location = New System.Drawing.Point(8, 6)
        Me.lblFbfl.Name = "lblFbfl"
        Me.lblFbfl.Size = New System.Drawing.Size(110, 16)
        Me.lblFbfl.Text = "FB振込"
        Me.lblFbfl.AutoSize = True
        Me.chkFbFl.Location = New System.Drawing.Point(128, 3)
        Me.chkFbFl.Name = "chkFbFl"
        Me.chkFbFl.Size = New System.Drawing.Size(250, 20)
        Me.chkFbFl.Text = "振込データを作成する"
        Me.lblFbBankCd.Location = New System.Drawing.Point(8, 36)
        Me.lblFbBankCd.Name = "lblFbBankCd"
        Me.lblFbBankCd.Size = New System.Drawing.Size(110, 16)
        Me.lblFbBankCd.Text = "銀行コード"
        Me.lblFbBankCd.AutoSize = True
        Me.txtFbBankCd.Location = New System.Drawing.Point(128, 33)
        Me.txtFbBankCd.Name = "txtFbBankCd"
        Me.txtFbBankCd.Size = New System.Drawing.Size(60, 20)
        Me.lblFbBankNm.Location = New System.Drawing.Point(470, 36)
        Me.lblFbBankNm.Name = "lblFbBankNm"
        Me.lblFbBankNm.Size = New System.Drawing.Size(110, 16)
        Me.lblFbBankNm.Text = "銀行名"
        Me.lblFbBankNm.AutoSize = True
        Me.txtFbBankNm.Location = New System.Drawing.Point(590, 33)
        Me.txtFbBankNm.Name = "txtFbBankNm"
        Me.txtFbBankNm.Size = New System.Drawing.Size(250, 20)
        Me.lblFbBankkn.Location = New System.Drawing.Point(8, 66)
        Me.lblFbBankkn.Name = "lblFbBankkn"
        Me.lblFbBankkn.Size = New System.Drawing.Size(110, 16)
        Me.lblFbBankkn.Text = "銀行名ｶﾅ"
        Me.lblFbBankkn.AutoSize = True
        Me.txtFbBankkn.Location = New System.Drawing.Point(128, 63)
        Me.txtFbBankkn.Name = "txtFbBankkn"
        Me.txtFbBankkn.Size = New System.Drawing.Size(250, 20)
        Me.lblFbSitenCd.Location = New System.Drawing.Point(470, 66)
        Me.lblFbSitenCd.Name = "lblFbSitenCd"
        Me.lblFbSitenCd.Size = New System.Drawing.Size(110, 16)
        Me.lblFbSitenCd.Text = "支店コード"
        Me.lblFbSitenCd.AutoSize = True
        Me.txtFbSitenCd.Location = New System.Drawing.Point(590, 63)
        Me.txtFbSitenCd.Name = "txtFbSitenCd"
        Me.txtFbSitenCd.Size = New System.Drawing.Size(50, 20)
        Me.lblFbSitenNm.Location = New System.Drawing.Point(8, 96)
        Me.lblFbSitenNm.Name = "lblFbSitenNm"
        Me.lblFbSitenNm.Size = New System.Drawing.Size(110, 16)
        Me.lblFbSitenNm.Text = "支店名"
        Me.lblFbSitenNm.AutoSize = True
        Me.txtFbSitenNm.Location = New System.Drawing.Point(128, 93)
        Me.txtFbSitenNm.Name = "txtFbSitenNm"
        Me.txtFbSitenNm.Size = New System.Drawing.Size(250, 20)
        Me.lblFbSitenKn.Location = New System.Drawing.Point(470, 96)
        Me.lblFbSitenKn.Name = "lblFbSitenKn"
        Me.lblFbSitenKn.Size = New System.Drawing.Size(110, 16)
        Me.lblFbSitenKn.Text = "支店名ｶﾅ"
        Me.lblFbSitenKn.AutoSize = True
        Me.txtFbSitenKn.Location = New System.Drawing.Point(590, 93)
        Me.txtFbSitenKn.Name = "txtFbSitenKn"
        Me.txtFbSitenKn.Size = New System.Drawing.Size(250, 20)
        Me.lblFbKozaSyu.Location = New System.Drawing.Point(8, 126)
        Me.lblFbKozaSyu.Name = "lblFbKozaSyu"
        Me.lblFbKozaSyu.Size = New System.Drawing.Size(110, 16)
        Me.lblFbKozaSyu.Text = "口座種別"
        Me.lblFbKozaSyu.AutoSize = True
        Me.cboFbKozaSyu.Location = New System.Drawing.Point(128, 123)
        Me.cboFbKozaSyu.Name = "cboFbKozaSyu"
        Me.cboFbKozaSyu.Size = New System.Drawing.Size(120, 20)
        Me.cboFbKozaSyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblFbKozaNo.Location = New System.Drawing.Point(470, 126)
        Me.lblFbKozaNo.Name = "lblFbKozaNo"
        Me.lblFbKozaNo.Size = New System.Drawing.Size(110, 16)
        Me.lblFbKozaNo.Text = "口座番号"
        Me.lblFbKozaNo.AutoSize = True
        Me.txtFbKozaNo.Location = New System.Drawing.Point(590, 123)
        Me.txtFbKozaNo.Name = "txtFbKozaNo"
        Me.txtFbKozaNo.Size = New System.Drawing.Size(100, 20)
        Me.lblFbKozaKn.Location = New System.Drawing.Point(8, 156)
        Me.lblFbKozaKn.Name = "lblFbKozaKn"
        Me.lblFbKozaKn.Size = New System.Drawing.Size(110, 16)
        Me.lblFbKozaKn.Text = "口座名義ｶﾅ"
        Me.lblFbKozaKn.AutoSize = True
        Me.txtFbKozaKn.Location = New System.Drawing.Point(128, 153)
        Me.txtFbKozaKn.Name = "txtFbKozaKn"
        Me.txtFbKozaKn.Size = New System.Drawing.Size(250, 20)
        Me.Label43.Location = New System.Drawing.Point(470, 156)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(110, 16)
        Me.Label43.Text = "振込先"
        Me.Label43.AutoSize = True
        Me.cboFbTakoFl.Location = New System.Drawing.Point(590, 153)
        Me.cboFbTakoFl.Name = "cboFbTakoFl"
        Me.cboFbTakoFl.Size = New System.Drawing.Size(120, 20)
        Me.cboFbTakoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblFbTesuryoFl.Location = New System.Drawing.Point(8, 186)
        Me.lblFbTesuryoFl.Name = "lblFbTesuryoFl"
        Me.lblFbTesuryoFl.Size = New System.Drawing.Size(110, 16)
        Me.lblFbTesuryoFl.Text = "手数料計算"
        Me.lblFbTesuryoFl.AutoSize = True
        Me.cboFbTesuryoFl.Location = New System.Drawing.Point(128, 183)
        Me.cboFbTesuryoFl.Name = "cboFbTesuryoFl"
        Me.cboFbTesuryoFl.Size = New System.Drawing.Size(120, 20)
        Me.cboFbTesuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblFbTesuryo.Location = New System.Drawing.Point(470, 186)
        Me.lblFbTesuryo.Name = "lblFbTesuryo"
        Me.lblFbTesuryo.Size = New System.Drawing.Size(110, 16)
        Me.lblFbTesuryo.Text = "FB手数料"
        Me.lblFbTesuryo.AutoSize = True
        Me.txtFbTesuryo.Location = New System.Drawing.Point(590, 183)
        Me.txtFbTesuryo.Name = "txtFbTesuryo"
        Me.txtFbTesuryo.Size = New System.Drawing.Size(100, 20)
        Me.lblFbFuriHouFl.Location = New System.Drawing.Point(8, 216)
        Me.lblFbFuriHouFl.Name = "lblFbFuriHouFl"
        Me.lblFbFuriHouFl.Size = New System.Drawing.Size(110, 16)
        Me.lblFbFuriHouFl.Text = "振込方法"
        Me.lblFbFuriHouFl.AutoSize = True
        Me.cboFbFuriHouFl.Location = New System.Drawing.Point(128, 213)
        Me.cboFbFuriHouFl.Name = "cboFbFuriHouFl"
        Me.cboFbFuriHouFl.Size = New System.Drawing.Size(120, 20)
        Me.cboFbFuriHouFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label38.Location = New System.Drawing.Point(8, 521)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 16)
        Me.Label38.Text = "振込手数料"
        Me.Label38.AutoSize = True
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Controls.Add(Me.pnlItiranHead)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranJoken.Controls.Add(Me.Label1)
        Me.pnlItiranJoken.Controls.Add(Me.cboItiranJigyou)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranJoken.Controls.Add(Me.lblCurrentName)
        Me.pnlItiranJoken.Controls.Add(Me.grpJokenSyosai)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindSimeTuki)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindSimeTudo)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcSoto)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcUti)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcIkkatu)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcNasi)
        Me.grpJokenSyosai.Controls.Add(Me.Label2)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSimebi)
        Me.grpJokenSyosai.Controls.Add(Me.Label3)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.Label4)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindEigTntCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label5)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSihskCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label6)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSirskBnrCd)
        Me.Controls.Add(Me.pnlKobetu)
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetu.Controls.Add(Me.Panel2)
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.lblMntYmd)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.lblInpman)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.lblCnter)
        Me.Panel2.Controls.Add(Me.lblShaSim)
        Me.pnlKobetuBody.Controls.Add(Me.Label11)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm1)
        Me.pnlKobetuBody.Controls.Add(Me.Label12)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm2)
        Me.pnlKobetuBody.Controls.Add(Me.Label13)
        Me.pnlKobetuBody.Controls.Add(Me.txtRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label14)
        Me.pnlKobetuBody.Controls.Add(Me.txtKm)
        Me.pnlKobetuBody.Controls.Add(Me.Label15)
        Me.pnlKobetuBody.Controls.Add(Me.cboKeisyoNm)
        Me.pnlKobetuBody.Controls.Add(Me.Label16)
        Me.pnlKobetuBody.Controls.Add(Me.txtPostNo)
        Me.pnlKobetuBody.Controls.Add(Me.Label17)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr1)
        Me.pnlKobetuBody.Controls.Add(Me.Label18)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr2)
        Me.pnlKobetuBody.Controls.Add(Me.Label19)
        Me.pnlKobetuBody.Controls.Add(Me.txtTelno)
        Me.pnlKobetuBody.Controls.Add(Me.Label20)
        Me.pnlKobetuBody.Controls.Add(Me.txtFaxno)
        Me.pnlKobetuBody.Controls.Add(Me.Label21)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail)
        Me.pnlKobetuBody.Controls.Add(Me.btnMail)
        Me.pnlKobetuBody.Controls.Add(Me.Label22)
        Me.pnlKobetuBody.Controls.Add(Me.txtUrl)
        Me.pnlKobetuBody.Controls.Add(Me.btnUrl)
        Me.pnlKobetuBody.Controls.Add(Me.Label28)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou)
        Me.pnlKobetuBody.Controls.Add(Me.Label29)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou2)
        Me.pnlKobetuBody.Controls.Add(Me.Label30)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou3)
        Me.pnlKobetuBody.Controls.Add(Me.Label31)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskBnrCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskBnrNm)
        Me.pnlKobetuBody.Controls.Add(Me.Label32)
        Me.pnlKobetuBody.Controls.Add(Me.cboSirskSyubetu)
        Me.pnlKobetuBody.Controls.Add(Me.Label33)
        Me.pnlKobetuBody.Controls.Add(Me.cboSiyoKbn)
        Me.pnlKobetuBody.Controls.Add(Me.chkOyaFl)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.lblSirskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.txtSirskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.Label34)
        Me.pnlKobetuBody.Controls.Add(Me.cboJigyou)
        Me.pnlKobetuBody.Controls.Add(Me.Label35)
        Me.pnlKobetuBody.Controls.Add(Me.txtEigTntCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTanRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label36)
        Me.pnlKobetuBody.Controls.Add(Me.txtTikuCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTikuRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label37)
        Me.pnlKobetuBody.Controls.Add(Me.txtSihskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSihskRm)
        Me.pnlKobetuBody.Controls.Add(Me.btnYoteiKakunin)
        Me.pnlKobetuBody.Controls.Add(Me.Label39)
        Me.pnlKobetuBody.Controls.Add(Me.pnlSime)
        Me.pnlSime.Controls.Add(Me.radSimeTuki)
        Me.pnlSime.Controls.Add(Me.radSimeTudo)
        Me.pnlKobetuBody.Controls.Add(Me.lblKaisyuTudo)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCdTudo)
        Me.pnlKobetuBody.Controls.Add(Me.Label41)
        Me.pnlKobetuBody.Controls.Add(Me.cboSimeYmd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label42)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label67)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label68)
        Me.pnlKobetuBody.Controls.Add(Me.cboGenkakeFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label69)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label70)
        Me.pnlKobetuBody.Controls.Add(Me.cboKngHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label71)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyurui)
        Me.pnlKobetuBody.Controls.Add(Me.Label72)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRate)
        Me.pnlKobetuBody.Controls.Add(Me.Label73)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyuruiRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label77)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRateRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label80)
        Me.pnlKobetuBody.Controls.Add(Me.cboChuPrnFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label62)
        Me.pnlKobetuBody.Controls.Add(Me.txtTegataSite)
        Me.pnlKobetuBody.Controls.Add(Me.Label40)
        Me.pnlKobetuBody.Controls.Add(Me.txtSousaiTokskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSousaiTokskRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label65)
        Me.pnlKobetuBody.Controls.Add(Me.txtKozaCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblKozaNm)
        Me.pnlKaikei.Controls.Add(Me.lblYayoiHjo)
        Me.pnlKaikei.Controls.Add(Me.txtYayoiHjo)
        Me.pnlKaikei.Controls.Add(Me.lblDaijinHjo)
        Me.pnlKaikei.Controls.Add(Me.txtDaijinHjo)
        Me.pnlKaikei.Controls.Add(Me.lblBugyoTorisk)
        Me.pnlKaikei.Controls.Add(Me.txtBugyoTorisk)
        Me.pnlKobetuBody.Controls.Add(Me.txtKeisyoNm)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcGyoSoto)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoHjo)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKaikei)
        Me.pnlKobetuBody.Controls.Add(Me.pnlFB)
        Me.pnlFB.Controls.Add(Me.lblFbfl)
        Me.pnlFB.Controls.Add(Me.chkFbFl)
        Me.pnlFB.Controls.Add(Me.lblFbBankCd)
        Me.pnlFB.Controls.Add(Me.txtFbBankCd)
        Me.pnlFB.Controls.Add(Me.lblFbBankNm)
        Me.pnlFB.Controls.Add(Me.txtFbBankNm)
        Me.pnlFB.Controls.Add(Me.lblFbBankkn)
        Me.pnlFB.Controls.Add(Me.txtFbBankkn)
        Me.pnlFB.Controls.Add(Me.lblFbSitenCd)
        Me.pnlFB.Controls.Add(Me.txtFbSitenCd)
        Me.pnlFB.Controls.Add(Me.lblFbSitenNm)
        Me.pnlFB.Controls.Add(Me.txtFbSitenNm)
        Me.pnlFB.Controls.Add(Me.lblFbSitenKn)
        Me.pnlFB.Controls.Add(Me.txtFbSitenKn)
        Me.pnlFB.Controls.Add(Me.lblFbKozaSyu)
        Me.pnlFB.Controls.Add(Me.cboFbKozaSyu)
        Me.pnlFB.Controls.Add(Me.lblFbKozaNo)
        Me.pnlFB.Controls.Add(Me.txtFbKozaNo)
        Me.pnlFB.Controls.Add(Me.lblFbKozaKn)
        Me.pnlFB.Controls.Add(Me.txtFbKozaKn)
        Me.pnlFB.Controls.Add(Me.Label43)
        Me.pnlFB.Controls.Add(Me.cboFbTakoFl)
        Me.pnlFB.Controls.Add(Me.lblFbTesuryoFl)
        Me.pnlFB.Controls.Add(Me.cboFbTesuryoFl)
        Me.pnlFB.Controls.Add(Me.lblFbTesuryo)
        Me.pnlFB.Controls.Add(Me.txtFbTesuryo)
        Me.pnlFB.Controls.Add(Me.lblFbFuriHouFl)
        Me.pnlFB.Controls.Add(Me.cboFbFuriHouFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label38)
        Me.pnlKobetuBody.Controls.Add(Me.cboTesuuryoFl)
        Me.Controls.Add(Me.pnlSetumei)
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Controls.Add(Me.Ani_ProgressRev1)
        Me.lblFrmTitle.Text = "仕入先登録"
        Me.btnF5.Text = "登録"
        Me.btnF6.Text = "取消"
        Me.btnF7.Text = ""
        Me.btnF8.Text = "個別表示"
        Me.btnF9.Text = "削除"
        Me.btnF10.Text = "印刷､出力"
        Me.btnF11.Text = "複写"
        Me.btnF12.Text = "終了"
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.KeyPreview = True
        Me.Name = "FRM_M42_001"
        Me.Text = "仕入先登録"
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSirskSyubetu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSirskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSihskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSousaiTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
    Friend WithEvents btnUrl As System.Windows.Forms.Button
    Friend WithEvents btnMail As System.Windows.Forms.Button
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents txtSirskBnrCd As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm As System.Windows.Forms.Label
    Friend WithEvents cboSirskSyubetu As Ctl_GcColorCombo
    Friend WithEvents txtSirskKbn5 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn4 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn3 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn2 As Ctl_GcColorText
    Friend WithEvents txtSirskKbn1 As Ctl_GcColorText
    Friend WithEvents txtSihskCd As Ctl_GcCdBox
    Friend WithEvents lblSihskRm As System.Windows.Forms.Label
    Friend WithEvents lblShaSim As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbn5 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbn4 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbn3 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbn2 As System.Windows.Forms.Label
    Friend WithEvents lblSirskKbn1 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents SpinButton1 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtTegataSite As Ctl_GcColorNum
    Friend WithEvents lblYayoiHjo As System.Windows.Forms.Label


#Region "Windows フォーム デザイナーで必要です。"

    Friend WithEvents txtYayoiHjo As Ctl_GcColorText
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents cboTesuuryoFl As Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents pnlSime As System.Windows.Forms.Panel
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboTkaSyurui As Ctl_GcColorCombo
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents SpinButton2 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents txtTkaKakeRate As Ctl_GcColorNum
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cboChuPrnFl As Ctl_GcColorCombo
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As Ctl_GcColorCombo
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents txtKozaCd As Ctl_GcCdBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblKozaNm As System.Windows.Forms.Label
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents cboKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtItiranBugyoHjo As Ctl_GcColorText

#End Region



    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As System.Windows.Forms.Label
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents btnYoteiKakunin As System.Windows.Forms.Button
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txtSousaiTokskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiTokskRm As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkOyaFl As Ctl_ColorCheck
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents lblKaisyuTudo As System.Windows.Forms.Label
    Friend WithEvents cboTkaSyuruiRent As Ctl_GcColorCombo
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtTkaKakeRateRent As Ctl_GcColorNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cboSiyoKbn As Ctl_GcColorCombo
    Friend WithEvents lblDaijinHjo As System.Windows.Forms.Label
    Friend WithEvents txtDaijinHjo As Ctl_GcColorText
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents pnlKaikei As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnJokenSyosai As System.Windows.Forms.Button
    Friend WithEvents grpJokenSyosai As System.Windows.Forms.GroupBox
    Friend WithEvents txtFindAdr As Ctl_GcColorText
    Friend WithEvents txtFindSimebi As Ctl_GcColorText
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents chkFindTaxProcNasi As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcSoto As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcIkkatu As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcUti As Ctl_ColorCheck
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents chkFindSimeTudo As Ctl_ColorCheck
    Friend WithEvents chkFindSimeTuki As Ctl_ColorCheck
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents txtFindSihskCd As Ctl_GcCdBox
    Friend WithEvents txtFindEigTntCd As Ctl_GcCdBox
    Friend WithEvents txtFindSirskBnrCd As Ctl_GcCdBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblItiranHinBnr1 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents pnlItiranJoken As System.Windows.Forms.Panel


    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents chkFindTaxProcGyoSoto As MiteRio.Ctl_ColorCheck
    Friend WithEvents pnlFB As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtFbKozaNo As MiteRio.Ctl_GcColorText
    Friend WithEvents cboFbTakoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboFbFuriHouFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblFbTesuryo As System.Windows.Forms.Label
    Friend WithEvents txtFbTesuryo As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents cboFbTesuryoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtFbKozaKn As MiteRio.Ctl_GcColorText
    Friend WithEvents cboFbKozaSyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtFbSitenKn As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbSitenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbSitenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankkn As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFbBankCd As MiteRio.Ctl_GcColorText
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblFbFuriHouFl As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaSyu As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenKn As System.Windows.Forms.Label
    Friend WithEvents lblFbBankkn As System.Windows.Forms.Label
    Friend WithEvents chkFbFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblFbTesuryoFl As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaKn As System.Windows.Forms.Label
    Friend WithEvents lblFbKozaNo As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenNm As System.Windows.Forms.Label
    Friend WithEvents lblFbSitenCd As System.Windows.Forms.Label
    Friend WithEvents lblFbBankNm As System.Windows.Forms.Label
    Friend WithEvents lblFbBankCd As System.Windows.Forms.Label
    Friend WithEvents lblFbfl As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtBikou3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou2 As MiteRio.Ctl_GcColorText
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
End Class
