Partial Class CustomerMasterForm
    Inherits FRM_COM01_001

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
        Me.cboItiranNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranYmd = New MiteRio.Ctl_GcColorDate(Me.components)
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
        Me.txtFindSeqskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFindTokskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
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
        Me.lblSeiqSim = New System.Windows.Forms.Label()
        Me.lblSeiqKakutei = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.KanaNameBox = New MiteRio.Ctl_GcColorText(Me.components)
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
        Me.FaxNumberBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtMail = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnMail = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtUrl = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnUrl = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtGotantou1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtGotantou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtGotantou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtGotantou4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtGotantou5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTokskBnrCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboTokskSyubetu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboSiyoKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkOyaFl = New MiteRio.Ctl_ColorCheck()
        Me.lblTokskKbn1 = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn2 = New System.Windows.Forms.Label()
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn3 = New System.Windows.Forms.Label()
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbn5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtEigTntCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTikuRm = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtSeqskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSeqskRm = New System.Windows.Forms.Label()
        Me.btnYoteiKakunin = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cboNyukinGrpKbn = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label39 = New System.Windows.Forms.Label()
        Me.pnlSime = New System.Windows.Forms.Panel()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cboChuketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cboChuketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtChuketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cboHonketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cboHonketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtHonketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtYsn_t_gak = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtYsn_t_day = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtYsn_r_gak = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtYsn_r_day = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cboGenkakeFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cboTaxHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label56 = New System.Windows.Forms.Label()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cboTkaSyurui = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cboTkaSyuruiRent = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRateRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cboNhnPrnFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cboSekPrnFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSoufu = New System.Windows.Forms.Label()
        Me.txtSoufuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSoufuRm = New System.Windows.Forms.Label()
        Me.lblUnsou = New System.Windows.Forms.Label()
        Me.txtUnsouCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblUnsouRm = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtTegataSite = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtSousaiSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSousaiSirskRm = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtKozaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.lblYayoiHjo = New System.Windows.Forms.Label()
        Me.AccountingCodeBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblDaijinHjo = New System.Windows.Forms.Label()
        Me.txtDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBugyoTorisk = New System.Windows.Forms.Label()
        Me.txtBugyoTorisk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTitle_IraininNm = New System.Windows.Forms.Label()
        Me.txtIraininNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label66 = New System.Windows.Forms.Label()
        Me.pnlFurikae = New System.Windows.Forms.Panel()
        Me.chkJidoHikiYouhi = New MiteRio.Ctl_ColorCheck()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cboTesuuryoFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlJidoHikiKozaFl = New System.Windows.Forms.Panel()
        Me.radJidoHikiKozaFl_KozaCd = New MiteRio.Ctl_ColorRadio()
        Me.radJidoHikiKozaFl_Toksk = New MiteRio.Ctl_ColorRadio()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtJidoBankCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoBankNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtJidoSitenCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtJidoSitenNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlJidoKozaSyu = New System.Windows.Forms.Panel()
        Me.radJidoKozaSyu_Futu = New MiteRio.Ctl_ColorRadio()
        Me.radJidoKozaSyu_Toza = New MiteRio.Ctl_ColorRadio()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txtJidoKozaNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtJidoMeigi = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        CType(Me.AccountingCodeBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FaxNumberBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KanaNameBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNhnPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSekPrnFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokskSyubetu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSeqskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindTokskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIraininNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoBankCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoBankNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoKozaNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoMeigi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoSitenCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJidoSitenNm, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.txtSeqskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoufuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSousaiSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskBnrCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnsouCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_r_day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_r_gak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_t_day, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYsn_t_gak, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.txtItiranMstCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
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
        Me.cboItiranNyukinGrpKbn.Location = New System.Drawing.Point(0, 0)
        Me.cboItiranNyukinGrpKbn.Name = "cboItiranNyukinGrpKbn"
        Me.cboItiranNyukinGrpKbn.Size = New System.Drawing.Size(100, 20)
        Me.cboItiranNyukinGrpKbn.TabIndex = 9
        Me.cboItiranNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranNyukinGrpKbn.Visible = False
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
        Me.txtItiranYmd.Location = New System.Drawing.Point(0, 0)
        Me.txtItiranYmd.Name = "txtItiranYmd"
        Me.txtItiranYmd.Size = New System.Drawing.Size(100, 20)
        Me.txtItiranYmd.TabIndex = 13
        Me.txtItiranYmd.Visible = False
        Me.txtItiranCd.MaxLength = 10
        Me.spdMaster.Name = "spdMaster"
        Me.spdMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMaster.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMaster_Sheet1})
        Me.spdMaster_Sheet1.SheetName = "得意先"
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
        Me.chkFindTaxProcSoto.Text = "外税"
        Me.chkFindTaxProcUti.Location = New System.Drawing.Point(260, 20)
        Me.chkFindTaxProcUti.Name = "chkFindTaxProcUti"
        Me.chkFindTaxProcUti.Size = New System.Drawing.Size(80, 20)
        Me.chkFindTaxProcUti.TabIndex = 4
        Me.chkFindTaxProcUti.Text = "内税"
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(340, 20)
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(110, 20)
        Me.chkFindTaxProcIkkatu.TabIndex = 5
        Me.chkFindTaxProcIkkatu.Text = "請求時外税"
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(450, 20)
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(80, 20)
        Me.chkFindTaxProcNasi.TabIndex = 6
        Me.chkFindTaxProcNasi.Text = "非課税"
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
        Me.Label5.Text = "請求先"
        Me.Label5.AutoSize = True
        Me.txtFindSeqskCd.Location = New System.Drawing.Point(580, 44)
        Me.txtFindSeqskCd.Name = "txtFindSeqskCd"
        Me.txtFindSeqskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtFindSeqskCd.TabIndex = 14
        Me.txtFindSeqskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.Label6.Location = New System.Drawing.Point(690, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "得意先分類"
        Me.Label6.AutoSize = True
        Me.txtFindTokskBnrCd.Location = New System.Drawing.Point(760, 44)
        Me.txtFindTokskBnrCd.Name = "txtFindTokskBnrCd"
        Me.txtFindTokskBnrCd.Size = New System.Drawing.Size(80, 20)
        Me.txtFindTokskBnrCd.TabIndex = 16
        Me.txtFindTokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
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
        Me.Label7.Text = "得意先ｺｰﾄﾞ"
        Me.Label7.AutoSize = True
        Me.txtCd.Location = New System.Drawing.Point(160, 7)
        Me.txtCd.Name = "txtCd"
        Me.txtCd.Size = New System.Drawing.Size(110, 20)
        Me.txtCd.TabIndex = 3
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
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
        Me.lblSeiqSim.Location = New System.Drawing.Point(750, 0)
        Me.lblSeiqSim.Name = "lblSeiqSim"
        Me.lblSeiqSim.Size = New System.Drawing.Size(330, 18)
        Me.lblSeiqSim.TabIndex = 10
        Me.lblSeiqSim.Text = ""
        Me.lblSeiqKakutei.Location = New System.Drawing.Point(750, 17)
        Me.lblSeiqKakutei.Name = "lblSeiqKakutei"
        Me.lblSeiqKakutei.Size = New System.Drawing.Size(330, 18)
        Me.lblSeiqKakutei.TabIndex = 11
        Me.lblSeiqKakutei.Text = ""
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
        Me.KanaNameBox.Location = New System.Drawing.Point(590, 38)
        Me.KanaNameBox.Name = "KanaNameBox"
        Me.KanaNameBox.Size = New System.Drawing.Size(250, 20)
        Me.KanaNameBox.TabIndex = 8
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
        Me.FaxNumberBox.Location = New System.Drawing.Point(590, 128)
        Me.FaxNumberBox.Name = "FaxNumberBox"
        Me.FaxNumberBox.Size = New System.Drawing.Size(250, 20)
        Me.FaxNumberBox.TabIndex = 20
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
        Me.Label23.Location = New System.Drawing.Point(8, 191)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 16)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "御担当者１"
        Me.Label23.AutoSize = True
        Me.txtGotantou1.Location = New System.Drawing.Point(128, 188)
        Me.txtGotantou1.Name = "txtGotantou1"
        Me.txtGotantou1.Size = New System.Drawing.Size(250, 20)
        Me.txtGotantou1.TabIndex = 28
        Me.Label24.Location = New System.Drawing.Point(470, 191)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 16)
        Me.Label24.TabIndex = 29
        Me.Label24.Text = "御担当者２"
        Me.Label24.AutoSize = True
        Me.txtGotantou2.Location = New System.Drawing.Point(590, 188)
        Me.txtGotantou2.Name = "txtGotantou2"
        Me.txtGotantou2.Size = New System.Drawing.Size(250, 20)
        Me.txtGotantou2.TabIndex = 30
        Me.Label25.Location = New System.Drawing.Point(8, 221)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 16)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "御担当者３"
        Me.Label25.AutoSize = True
        Me.txtGotantou3.Location = New System.Drawing.Point(128, 218)
        Me.txtGotantou3.Name = "txtGotantou3"
        Me.txtGotantou3.Size = New System.Drawing.Size(250, 20)
        Me.txtGotantou3.TabIndex = 32
        Me.Label26.Location = New System.Drawing.Point(470, 221)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 16)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "御担当者４"
        Me.Label26.AutoSize = True
        Me.txtGotantou4.Location = New System.Drawing.Point(590, 218)
        Me.txtGotantou4.Name = "txtGotantou4"
        Me.txtGotantou4.Size = New System.Drawing.Size(250, 20)
        Me.txtGotantou4.TabIndex = 34
        Me.Label27.Location = New System.Drawing.Point(8, 251)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(110, 16)
        Me.Label27.TabIndex = 35
        Me.Label27.Text = "御担当者５"
        Me.Label27.AutoSize = True
        Me.txtGotantou5.Location = New System.Drawing.Point(128, 248)
        Me.txtGotantou5.Name = "txtGotantou5"
        Me.txtGotantou5.Size = New System.Drawing.Size(250, 20)
        Me.txtGotantou5.TabIndex = 36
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
        Me.Label31.Text = "得意先分類"
        Me.Label31.AutoSize = True
        Me.txtTokskBnrCd.Location = New System.Drawing.Point(128, 308)
        Me.txtTokskBnrCd.Name = "txtTokskBnrCd"
        Me.txtTokskBnrCd.Size = New System.Drawing.Size(100, 20)
        Me.txtTokskBnrCd.TabIndex = 44
        Me.txtTokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokskBnrCd.orgLabelRm = Me.lblTokskBnrNm
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(233, 308)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(200, 22)
        Me.lblTokskBnrNm.TabIndex = 45
        Me.lblTokskBnrNm.Text = ""
        Me.Label32.Location = New System.Drawing.Point(470, 311)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 16)
        Me.Label32.TabIndex = 46
        Me.Label32.Text = "得意先種別"
        Me.Label32.AutoSize = True
        Me.cboTokskSyubetu.Location = New System.Drawing.Point(590, 308)
        Me.cboTokskSyubetu.Name = "cboTokskSyubetu"
        Me.cboTokskSyubetu.Size = New System.Drawing.Size(170, 20)
        Me.cboTokskSyubetu.TabIndex = 47
        Me.cboTokskSyubetu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        Me.chkOyaFl.Text = "親得意先（請求先）"
        Me.lblTokskKbn1.Location = New System.Drawing.Point(8, 371)
        Me.lblTokskKbn1.Name = "lblTokskKbn1"
        Me.lblTokskKbn1.Size = New System.Drawing.Size(110, 16)
        Me.lblTokskKbn1.TabIndex = 51
        Me.lblTokskKbn1.Text = "得意先区分１"
        Me.lblTokskKbn1.AutoSize = True
        Me.txtTokskKbn1.Location = New System.Drawing.Point(128, 368)
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(250, 20)
        Me.txtTokskKbn1.TabIndex = 52
        Me.lblTokskKbn2.Location = New System.Drawing.Point(470, 371)
        Me.lblTokskKbn2.Name = "lblTokskKbn2"
        Me.lblTokskKbn2.Size = New System.Drawing.Size(110, 16)
        Me.lblTokskKbn2.TabIndex = 53
        Me.lblTokskKbn2.Text = "得意先区分２"
        Me.lblTokskKbn2.AutoSize = True
        Me.txtTokskKbn2.Location = New System.Drawing.Point(590, 368)
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(250, 20)
        Me.txtTokskKbn2.TabIndex = 54
        Me.lblTokskKbn3.Location = New System.Drawing.Point(8, 401)
        Me.lblTokskKbn3.Name = "lblTokskKbn3"
        Me.lblTokskKbn3.Size = New System.Drawing.Size(110, 16)
        Me.lblTokskKbn3.TabIndex = 55
        Me.lblTokskKbn3.Text = "得意先区分３"
        Me.lblTokskKbn3.AutoSize = True
        Me.txtTokskKbn3.Location = New System.Drawing.Point(128, 398)
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(250, 20)
        Me.txtTokskKbn3.TabIndex = 56
        Me.lblTokskKbn4.Location = New System.Drawing.Point(470, 401)
        Me.lblTokskKbn4.Name = "lblTokskKbn4"
        Me.lblTokskKbn4.Size = New System.Drawing.Size(110, 16)
        Me.lblTokskKbn4.TabIndex = 57
        Me.lblTokskKbn4.Text = "得意先区分４"
        Me.lblTokskKbn4.AutoSize = True
        Me.txtTokskKbn4.Location = New System.Drawing.Point(590, 398)
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(250, 20)
        Me.txtTokskKbn4.TabIndex = 58
        Me.lblTokskKbn5.Location = New System.Drawing.Point(8, 431)
        Me.lblTokskKbn5.Name = "lblTokskKbn5"
        Me.lblTokskKbn5.Size = New System.Drawing.Size(110, 16)
        Me.lblTokskKbn5.TabIndex = 59
        Me.lblTokskKbn5.Text = "得意先区分５"
        Me.lblTokskKbn5.AutoSize = True
        Me.txtTokskKbn5.Location = New System.Drawing.Point(128, 428)
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(250, 20)
        Me.txtTokskKbn5.TabIndex = 60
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
        Me.Label37.Text = "請求先"
        Me.Label37.AutoSize = True
        Me.txtSeqskCd.Location = New System.Drawing.Point(128, 488)
        Me.txtSeqskCd.Name = "txtSeqskCd"
        Me.txtSeqskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSeqskCd.TabIndex = 70
        Me.txtSeqskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd.orgLabelRm = Me.lblSeqskRm
        Me.lblSeqskRm.Location = New System.Drawing.Point(233, 488)
        Me.lblSeqskRm.Name = "lblSeqskRm"
        Me.lblSeqskRm.Size = New System.Drawing.Size(200, 22)
        Me.lblSeqskRm.TabIndex = 71
        Me.lblSeqskRm.Text = ""
        Me.btnYoteiKakunin.Location = New System.Drawing.Point(590, 484)
        Me.btnYoteiKakunin.Name = "btnYoteiKakunin"
        Me.btnYoteiKakunin.Size = New System.Drawing.Size(130, 30)
        Me.btnYoteiKakunin.TabIndex = 72
        Me.btnYoteiKakunin.Text = "請求予定確認"
        Me.btnYoteiKakunin.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYoteiKakunin.ForeColor = System.Drawing.Color.White
        Me.btnYoteiKakunin.UseVisualStyleBackColor = False
        Me.Label38.Location = New System.Drawing.Point(8, 521)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 16)
        Me.Label38.TabIndex = 73
        Me.Label38.Text = "入金グループ"
        Me.Label38.AutoSize = True
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(128, 518)
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(170, 20)
        Me.cboNyukinGrpKbn.TabIndex = 74
        Me.cboNyukinGrpKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        Me.Label40.Location = New System.Drawing.Point(8, 551)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(110, 16)
        Me.Label40.TabIndex = 77
        Me.Label40.Text = "都度回収方法"
        Me.Label40.AutoSize = True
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
        Me.Label42.Text = "回収方法"
        Me.Label42.AutoSize = True
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(128, 578)
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(100, 20)
        Me.txtKaisyuCd1.TabIndex = 82
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label43.Location = New System.Drawing.Point(470, 581)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(110, 16)
        Me.Label43.TabIndex = 83
        Me.Label43.Text = "中間決算月"
        Me.Label43.AutoSize = True
        Me.cboChuketM.Location = New System.Drawing.Point(590, 578)
        Me.cboChuketM.Name = "cboChuketM"
        Me.cboChuketM.Size = New System.Drawing.Size(170, 20)
        Me.cboChuketM.TabIndex = 84
        Me.cboChuketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label44.Location = New System.Drawing.Point(8, 611)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(110, 16)
        Me.Label44.TabIndex = 85
        Me.Label44.Text = "中間決算日"
        Me.Label44.AutoSize = True
        Me.cboChuketD.Location = New System.Drawing.Point(128, 608)
        Me.cboChuketD.Name = "cboChuketD"
        Me.cboChuketD.Size = New System.Drawing.Size(170, 20)
        Me.cboChuketD.TabIndex = 86
        Me.cboChuketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label45.Location = New System.Drawing.Point(470, 611)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(110, 16)
        Me.Label45.TabIndex = 87
        Me.Label45.Text = "中間決算回収"
        Me.Label45.AutoSize = True
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(590, 608)
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtChuketKaisyuCd.TabIndex = 88
        Me.txtChuketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label46.Location = New System.Drawing.Point(8, 641)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(110, 16)
        Me.Label46.TabIndex = 89
        Me.Label46.Text = "本決算月"
        Me.Label46.AutoSize = True
        Me.cboHonketM.Location = New System.Drawing.Point(128, 638)
        Me.cboHonketM.Name = "cboHonketM"
        Me.cboHonketM.Size = New System.Drawing.Size(170, 20)
        Me.cboHonketM.TabIndex = 90
        Me.cboHonketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label47.Location = New System.Drawing.Point(470, 641)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(110, 16)
        Me.Label47.TabIndex = 91
        Me.Label47.Text = "本決算日"
        Me.Label47.AutoSize = True
        Me.cboHonketD.Location = New System.Drawing.Point(590, 638)
        Me.cboHonketD.Name = "cboHonketD"
        Me.cboHonketD.Size = New System.Drawing.Size(170, 20)
        Me.cboHonketD.TabIndex = 92
        Me.cboHonketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label48.Location = New System.Drawing.Point(8, 671)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(110, 16)
        Me.Label48.TabIndex = 93
        Me.Label48.Text = "本決算回収"
        Me.Label48.AutoSize = True
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(128, 668)
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtHonketKaisyuCd.TabIndex = 94
        Me.txtHonketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label49.Location = New System.Drawing.Point(470, 671)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(110, 16)
        Me.Label49.TabIndex = 95
        Me.Label49.Text = "与信限度額（当）"
        Me.Label49.AutoSize = True
        Me.txtYsn_t_gak.Location = New System.Drawing.Point(590, 668)
        Me.txtYsn_t_gak.Name = "txtYsn_t_gak"
        Me.txtYsn_t_gak.Size = New System.Drawing.Size(100, 20)
        Me.txtYsn_t_gak.TabIndex = 96
        Me.Label50.Location = New System.Drawing.Point(8, 701)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(110, 16)
        Me.Label50.TabIndex = 97
        Me.Label50.Text = "与信期限（当）"
        Me.Label50.AutoSize = True
        Me.txtYsn_t_day.Location = New System.Drawing.Point(128, 698)
        Me.txtYsn_t_day.Name = "txtYsn_t_day"
        Me.txtYsn_t_day.Size = New System.Drawing.Size(110, 20)
        Me.txtYsn_t_day.TabIndex = 98
        Me.Label51.Location = New System.Drawing.Point(470, 701)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(110, 16)
        Me.Label51.TabIndex = 99
        Me.Label51.Text = "与信限度額（臨）"
        Me.Label51.AutoSize = True
        Me.txtYsn_r_gak.Location = New System.Drawing.Point(590, 698)
        Me.txtYsn_r_gak.Name = "txtYsn_r_gak"
        Me.txtYsn_r_gak.Size = New System.Drawing.Size(100, 20)
        Me.txtYsn_r_gak.TabIndex = 100
        Me.Label52.Location = New System.Drawing.Point(8, 731)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(110, 16)
        Me.Label52.TabIndex = 101
        Me.Label52.Text = "与信期限（臨）"
        Me.Label52.AutoSize = True
        Me.txtYsn_r_day.Location = New System.Drawing.Point(128, 728)
        Me.txtYsn_r_day.Name = "txtYsn_r_day"
        Me.txtYsn_r_day.Size = New System.Drawing.Size(110, 20)
        Me.txtYsn_r_day.TabIndex = 102
        Me.Label53.Location = New System.Drawing.Point(470, 731)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(110, 16)
        Me.Label53.TabIndex = 103
        Me.Label53.Text = "消費税処理"
        Me.Label53.AutoSize = True
        Me.cboTaxProcFl.Location = New System.Drawing.Point(590, 728)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Size = New System.Drawing.Size(170, 20)
        Me.cboTaxProcFl.TabIndex = 104
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label54.Location = New System.Drawing.Point(8, 761)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(110, 16)
        Me.Label54.TabIndex = 105
        Me.Label54.Text = "現掛区分"
        Me.Label54.AutoSize = True
        Me.cboGenkakeFl.Location = New System.Drawing.Point(128, 758)
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboGenkakeFl.Size = New System.Drawing.Size(170, 20)
        Me.cboGenkakeFl.TabIndex = 106
        Me.cboGenkakeFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label55.Location = New System.Drawing.Point(470, 761)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(110, 16)
        Me.Label55.TabIndex = 107
        Me.Label55.Text = "税端数処理"
        Me.Label55.AutoSize = True
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(590, 758)
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(170, 20)
        Me.cboTaxHsuFl.TabIndex = 108
        Me.cboTaxHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label56.Location = New System.Drawing.Point(8, 791)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(110, 16)
        Me.Label56.TabIndex = 109
        Me.Label56.Text = "金額端数処理"
        Me.Label56.AutoSize = True
        Me.cboKngHsuFl.Location = New System.Drawing.Point(128, 788)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Size = New System.Drawing.Size(170, 20)
        Me.cboKngHsuFl.TabIndex = 110
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label57.Location = New System.Drawing.Point(470, 791)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(110, 16)
        Me.Label57.TabIndex = 111
        Me.Label57.Text = "単価種類"
        Me.Label57.AutoSize = True
        Me.cboTkaSyurui.Location = New System.Drawing.Point(590, 788)
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.cboTkaSyurui.Size = New System.Drawing.Size(170, 20)
        Me.cboTkaSyurui.TabIndex = 112
        Me.cboTkaSyurui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label58.Location = New System.Drawing.Point(8, 821)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(110, 16)
        Me.Label58.TabIndex = 113
        Me.Label58.Text = "掛率"
        Me.Label58.AutoSize = True
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(128, 818)
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(100, 20)
        Me.txtTkaKakeRate.TabIndex = 114
        Me.Label59.Location = New System.Drawing.Point(470, 821)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(110, 16)
        Me.Label59.TabIndex = 115
        Me.Label59.Text = "単価種類(レンタル)"
        Me.Label59.AutoSize = True
        Me.cboTkaSyuruiRent.Location = New System.Drawing.Point(590, 818)
        Me.cboTkaSyuruiRent.Name = "cboTkaSyuruiRent"
        Me.cboTkaSyuruiRent.Size = New System.Drawing.Size(170, 20)
        Me.cboTkaSyuruiRent.TabIndex = 116
        Me.cboTkaSyuruiRent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label60.Location = New System.Drawing.Point(8, 851)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(110, 16)
        Me.Label60.TabIndex = 117
        Me.Label60.Text = "掛率(レンタル)"
        Me.Label60.AutoSize = True
        Me.txtTkaKakeRateRent.Location = New System.Drawing.Point(128, 848)
        Me.txtTkaKakeRateRent.Name = "txtTkaKakeRateRent"
        Me.txtTkaKakeRateRent.Size = New System.Drawing.Size(100, 20)
        Me.txtTkaKakeRateRent.TabIndex = 118
        Me.Label61.Location = New System.Drawing.Point(470, 851)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(110, 16)
        Me.Label61.TabIndex = 119
        Me.Label61.Text = "納品書印字"
        Me.Label61.AutoSize = True
        Me.cboNhnPrnFl.Location = New System.Drawing.Point(590, 848)
        Me.cboNhnPrnFl.Name = "cboNhnPrnFl"
        Me.cboNhnPrnFl.Size = New System.Drawing.Size(170, 20)
        Me.cboNhnPrnFl.TabIndex = 120
        Me.cboNhnPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label62.Location = New System.Drawing.Point(8, 881)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(110, 16)
        Me.Label62.TabIndex = 121
        Me.Label62.Text = "請求書印字"
        Me.Label62.AutoSize = True
        Me.cboSekPrnFl.Location = New System.Drawing.Point(128, 878)
        Me.cboSekPrnFl.Name = "cboSekPrnFl"
        Me.cboSekPrnFl.Size = New System.Drawing.Size(170, 20)
        Me.cboSekPrnFl.TabIndex = 122
        Me.cboSekPrnFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblSoufu.Location = New System.Drawing.Point(470, 881)
        Me.lblSoufu.Name = "lblSoufu"
        Me.lblSoufu.Size = New System.Drawing.Size(110, 16)
        Me.lblSoufu.TabIndex = 123
        Me.lblSoufu.Text = "送付元"
        Me.lblSoufu.AutoSize = True
        Me.txtSoufuCd.Location = New System.Drawing.Point(590, 878)
        Me.txtSoufuCd.Name = "txtSoufuCd"
        Me.txtSoufuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSoufuCd.TabIndex = 124
        Me.txtSoufuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Soufu
        Me.txtSoufuCd.orgLabelRm = Me.lblSoufuRm
        Me.lblSoufuRm.Location = New System.Drawing.Point(695, 878)
        Me.lblSoufuRm.Name = "lblSoufuRm"
        Me.lblSoufuRm.Size = New System.Drawing.Size(200, 22)
        Me.lblSoufuRm.TabIndex = 125
        Me.lblSoufuRm.Text = ""
        Me.lblUnsou.Location = New System.Drawing.Point(8, 911)
        Me.lblUnsou.Name = "lblUnsou"
        Me.lblUnsou.Size = New System.Drawing.Size(110, 16)
        Me.lblUnsou.TabIndex = 126
        Me.lblUnsou.Text = "運送会社"
        Me.lblUnsou.AutoSize = True
        Me.txtUnsouCd.Location = New System.Drawing.Point(128, 908)
        Me.txtUnsouCd.Name = "txtUnsouCd"
        Me.txtUnsouCd.Size = New System.Drawing.Size(100, 20)
        Me.txtUnsouCd.TabIndex = 127
        Me.txtUnsouCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Unsou
        Me.txtUnsouCd.orgLabelRm = Me.lblUnsouRm
        Me.lblUnsouRm.Location = New System.Drawing.Point(233, 908)
        Me.lblUnsouRm.Name = "lblUnsouRm"
        Me.lblUnsouRm.Size = New System.Drawing.Size(200, 22)
        Me.lblUnsouRm.TabIndex = 128
        Me.lblUnsouRm.Text = ""
        Me.Label63.Location = New System.Drawing.Point(470, 911)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(110, 16)
        Me.Label63.TabIndex = 129
        Me.Label63.Text = "手形サイト"
        Me.Label63.AutoSize = True
        Me.txtTegataSite.Location = New System.Drawing.Point(590, 908)
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.txtTegataSite.Size = New System.Drawing.Size(100, 20)
        Me.txtTegataSite.TabIndex = 130
        Me.Label64.Location = New System.Drawing.Point(8, 941)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(110, 16)
        Me.Label64.TabIndex = 131
        Me.Label64.Text = "相殺仕入先"
        Me.Label64.AutoSize = True
        Me.txtSousaiSirskCd.Location = New System.Drawing.Point(128, 938)
        Me.txtSousaiSirskCd.Name = "txtSousaiSirskCd"
        Me.txtSousaiSirskCd.Size = New System.Drawing.Size(100, 20)
        Me.txtSousaiSirskCd.TabIndex = 132
        Me.txtSousaiSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSousaiSirskCd.orgLabelRm = Me.lblSousaiSirskRm
        Me.lblSousaiSirskRm.Location = New System.Drawing.Point(233, 938)
        Me.lblSousaiSirskRm.Name = "lblSousaiSirskRm"
        Me.lblSousaiSirskRm.Size = New System.Drawing.Size(200, 22)
        Me.lblSousaiSirskRm.TabIndex = 133
        Me.lblSousaiSirskRm.Text = ""
        Me.Label65.Location = New System.Drawing.Point(470, 941)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(110, 16)
        Me.Label65.TabIndex = 134
        Me.Label65.Text = "入金口座"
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
        Me.lblYayoiHjo.Location = New System.Drawing.Point(8, 971)
        Me.lblYayoiHjo.Name = "lblYayoiHjo"
        Me.lblYayoiHjo.Size = New System.Drawing.Size(110, 16)
        Me.lblYayoiHjo.TabIndex = 137
        Me.lblYayoiHjo.Text = "弥生補助"
        Me.lblYayoiHjo.AutoSize = True
        Me.AccountingCodeBox.Location = New System.Drawing.Point(128, 968)
        Me.AccountingCodeBox.Name = "AccountingCodeBox"
        Me.AccountingCodeBox.Size = New System.Drawing.Size(250, 20)
        Me.AccountingCodeBox.TabIndex = 138
        Me.lblDaijinHjo.Location = New System.Drawing.Point(470, 971)
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Size = New System.Drawing.Size(110, 16)
        Me.lblDaijinHjo.TabIndex = 139
        Me.lblDaijinHjo.Text = "大臣補助"
        Me.lblDaijinHjo.AutoSize = True
        Me.txtDaijinHjo.Location = New System.Drawing.Point(590, 968)
        Me.txtDaijinHjo.Name = "txtDaijinHjo"
        Me.txtDaijinHjo.Size = New System.Drawing.Size(250, 20)
        Me.txtDaijinHjo.TabIndex = 140
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(8, 1001)
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(110, 16)
        Me.lblBugyoTorisk.TabIndex = 141
        Me.lblBugyoTorisk.Text = "奉行取引先"
        Me.lblBugyoTorisk.AutoSize = True
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(128, 998)
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(250, 20)
        Me.txtBugyoTorisk.TabIndex = 142
        Me.lblTitle_IraininNm.Location = New System.Drawing.Point(470, 1001)
        Me.lblTitle_IraininNm.Name = "lblTitle_IraininNm"
        Me.lblTitle_IraininNm.Size = New System.Drawing.Size(110, 16)
        Me.lblTitle_IraininNm.TabIndex = 143
        Me.lblTitle_IraininNm.Text = "依頼人名"
        Me.lblTitle_IraininNm.AutoSize = True
        Me.txtIraininNm.Location = New System.Drawing.Point(590, 998)
        Me.txtIraininNm.Name = "txtIraininNm"
        Me.txtIraininNm.Size = New System.Drawing.Size(250, 20)
        Me.txtIraininNm.TabIndex = 144
        Me.Label66.Location = New System.Drawing.Point(8, 1031)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(110, 16)
        Me.Label66.TabIndex = 145
        Me.Label66.Text = "自動引落"
        Me.Label66.AutoSize = True
        Me.pnlFurikae.Location = New System.Drawing.Point(128, 1028)
        Me.pnlFurikae.Name = "pnlFurikae"
        Me.pnlFurikae.Size = New System.Drawing.Size(800, 110)
        Me.pnlFurikae.TabIndex = 146
        Me.chkJidoHikiYouhi.Location = New System.Drawing.Point(4, 4)
        Me.chkJidoHikiYouhi.Name = "chkJidoHikiYouhi"
        Me.chkJidoHikiYouhi.Size = New System.Drawing.Size(120, 20)
        Me.chkJidoHikiYouhi.TabIndex = 1
        Me.chkJidoHikiYouhi.Text = "自動引落する"
        Me.Label67.Location = New System.Drawing.Point(130, 7)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(50, 16)
        Me.Label67.TabIndex = 2
        Me.Label67.Text = "手数料"
        Me.Label67.AutoSize = True
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(180, 4)
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(150, 20)
        Me.cboTesuuryoFl.TabIndex = 3
        Me.cboTesuuryoFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnlJidoHikiKozaFl.Location = New System.Drawing.Point(340, 2)
        Me.pnlJidoHikiKozaFl.Name = "pnlJidoHikiKozaFl"
        Me.pnlJidoHikiKozaFl.Size = New System.Drawing.Size(300, 24)
        Me.pnlJidoHikiKozaFl.TabIndex = 4
        Me.radJidoHikiKozaFl_KozaCd.Location = New System.Drawing.Point(2, 2)
        Me.radJidoHikiKozaFl_KozaCd.Name = "radJidoHikiKozaFl_KozaCd"
        Me.radJidoHikiKozaFl_KozaCd.Size = New System.Drawing.Size(140, 20)
        Me.radJidoHikiKozaFl_KozaCd.TabIndex = 1
        Me.radJidoHikiKozaFl_KozaCd.Text = "取引口座を使用"
        Me.radJidoHikiKozaFl_Toksk.Location = New System.Drawing.Point(150, 2)
        Me.radJidoHikiKozaFl_Toksk.Name = "radJidoHikiKozaFl_Toksk"
        Me.radJidoHikiKozaFl_Toksk.Size = New System.Drawing.Size(140, 20)
        Me.radJidoHikiKozaFl_Toksk.TabIndex = 2
        Me.radJidoHikiKozaFl_Toksk.Text = "得意先で設定"
        Me.Label68.Location = New System.Drawing.Point(4, 33)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(40, 16)
        Me.Label68.TabIndex = 5
        Me.Label68.Text = "銀行"
        Me.Label68.AutoSize = True
        Me.txtJidoBankCd.Location = New System.Drawing.Point(50, 30)
        Me.txtJidoBankCd.Name = "txtJidoBankCd"
        Me.txtJidoBankCd.Size = New System.Drawing.Size(60, 20)
        Me.txtJidoBankCd.TabIndex = 6
        Me.txtJidoBankNm.Location = New System.Drawing.Point(115, 30)
        Me.txtJidoBankNm.Name = "txtJidoBankNm"
        Me.txtJidoBankNm.Size = New System.Drawing.Size(170, 20)
        Me.txtJidoBankNm.TabIndex = 7
        Me.Label69.Location = New System.Drawing.Point(300, 33)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(40, 16)
        Me.Label69.TabIndex = 8
        Me.Label69.Text = "支店"
        Me.Label69.AutoSize = True
        Me.txtJidoSitenCd.Location = New System.Drawing.Point(345, 30)
        Me.txtJidoSitenCd.Name = "txtJidoSitenCd"
        Me.txtJidoSitenCd.Size = New System.Drawing.Size(50, 20)
        Me.txtJidoSitenCd.TabIndex = 9
        Me.txtJidoSitenNm.Location = New System.Drawing.Point(400, 30)
        Me.txtJidoSitenNm.Name = "txtJidoSitenNm"
        Me.txtJidoSitenNm.Size = New System.Drawing.Size(170, 20)
        Me.txtJidoSitenNm.TabIndex = 10
        Me.pnlJidoKozaSyu.Location = New System.Drawing.Point(4, 56)
        Me.pnlJidoKozaSyu.Name = "pnlJidoKozaSyu"
        Me.pnlJidoKozaSyu.Size = New System.Drawing.Size(200, 24)
        Me.pnlJidoKozaSyu.TabIndex = 11
        Me.radJidoKozaSyu_Futu.Location = New System.Drawing.Point(2, 2)
        Me.radJidoKozaSyu_Futu.Name = "radJidoKozaSyu_Futu"
        Me.radJidoKozaSyu_Futu.Size = New System.Drawing.Size(80, 20)
        Me.radJidoKozaSyu_Futu.TabIndex = 1
        Me.radJidoKozaSyu_Futu.Text = "普通"
        Me.radJidoKozaSyu_Toza.Location = New System.Drawing.Point(90, 2)
        Me.radJidoKozaSyu_Toza.Name = "radJidoKozaSyu_Toza"
        Me.radJidoKozaSyu_Toza.Size = New System.Drawing.Size(80, 20)
        Me.radJidoKozaSyu_Toza.TabIndex = 2
        Me.radJidoKozaSyu_Toza.Text = "当座"
        Me.Label70.Location = New System.Drawing.Point(210, 61)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(60, 16)
        Me.Label70.TabIndex = 12
        Me.Label70.Text = "口座番号"
        Me.Label70.AutoSize = True
        Me.txtJidoKozaNo.Location = New System.Drawing.Point(275, 58)
        Me.txtJidoKozaNo.Name = "txtJidoKozaNo"
        Me.txtJidoKozaNo.Size = New System.Drawing.Size(90, 20)
        Me.txtJidoKozaNo.TabIndex = 13
        Me.Label71.Location = New System.Drawing.Point(380, 61)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(40, 16)
        Me.Label71.TabIndex = 14
        Me.Label71.Text = "名義"
        Me.Label71.AutoSize = True
        Me.txtJidoMeigi.Location = New System.Drawing.Point(425, 58)
        Me.txtJidoMeigi.Name = "txtJidoMeigi"
        Me.txtJidoMeigi.Size = New System.Drawing.Size(300, 20)
        Me.txtJidoMeigi.TabIndex = 15
        Me.cboChuketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12"))})
        Me.cboHonketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12"))})
        Me.cboChuketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("13")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("14")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("15")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("16")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("17")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("18")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("19")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("20")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("21")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("22")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("23")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("24")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("25")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("26")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("27")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("28")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("29")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("30")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("31"))})
        Me.cboHonketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("13")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("14")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("15")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("16")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("17")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("18")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("19")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("20")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("21")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("22")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("23")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("24")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("25")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("26")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("27")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("28")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("29")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("30")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("31"))})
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
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranNyukinGrpKbn)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.txtItiranYmd)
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
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSeqskCd)
        Me.grpJokenSyosai.Controls.Add(Me.Label6)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd)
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
        Me.Panel2.Controls.Add(Me.lblSeiqSim)
        Me.Panel2.Controls.Add(Me.lblSeiqKakutei)
        Me.pnlKobetuBody.Controls.Add(Me.Label11)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm1)
        Me.pnlKobetuBody.Controls.Add(Me.Label12)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm2)
        Me.pnlKobetuBody.Controls.Add(Me.Label13)
        Me.pnlKobetuBody.Controls.Add(Me.txtRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label14)
        Me.pnlKobetuBody.Controls.Add(Me.KanaNameBox)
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
        Me.pnlKobetuBody.Controls.Add(Me.FaxNumberBox)
        Me.pnlKobetuBody.Controls.Add(Me.Label21)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail)
        Me.pnlKobetuBody.Controls.Add(Me.btnMail)
        Me.pnlKobetuBody.Controls.Add(Me.Label22)
        Me.pnlKobetuBody.Controls.Add(Me.txtUrl)
        Me.pnlKobetuBody.Controls.Add(Me.btnUrl)
        Me.pnlKobetuBody.Controls.Add(Me.Label23)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou1)
        Me.pnlKobetuBody.Controls.Add(Me.Label24)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou2)
        Me.pnlKobetuBody.Controls.Add(Me.Label25)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou3)
        Me.pnlKobetuBody.Controls.Add(Me.Label26)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou4)
        Me.pnlKobetuBody.Controls.Add(Me.Label27)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou5)
        Me.pnlKobetuBody.Controls.Add(Me.Label28)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou)
        Me.pnlKobetuBody.Controls.Add(Me.Label29)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou2)
        Me.pnlKobetuBody.Controls.Add(Me.Label30)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou3)
        Me.pnlKobetuBody.Controls.Add(Me.Label31)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskBnrCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskBnrNm)
        Me.pnlKobetuBody.Controls.Add(Me.Label32)
        Me.pnlKobetuBody.Controls.Add(Me.cboTokskSyubetu)
        Me.pnlKobetuBody.Controls.Add(Me.Label33)
        Me.pnlKobetuBody.Controls.Add(Me.cboSiyoKbn)
        Me.pnlKobetuBody.Controls.Add(Me.chkOyaFl)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.Label34)
        Me.pnlKobetuBody.Controls.Add(Me.cboJigyou)
        Me.pnlKobetuBody.Controls.Add(Me.Label35)
        Me.pnlKobetuBody.Controls.Add(Me.txtEigTntCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTanRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label36)
        Me.pnlKobetuBody.Controls.Add(Me.txtTikuCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTikuRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label37)
        Me.pnlKobetuBody.Controls.Add(Me.txtSeqskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSeqskRm)
        Me.pnlKobetuBody.Controls.Add(Me.btnYoteiKakunin)
        Me.pnlKobetuBody.Controls.Add(Me.Label38)
        Me.pnlKobetuBody.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlKobetuBody.Controls.Add(Me.Label39)
        Me.pnlKobetuBody.Controls.Add(Me.pnlSime)
        Me.pnlSime.Controls.Add(Me.radSimeTuki)
        Me.pnlSime.Controls.Add(Me.radSimeTudo)
        Me.pnlKobetuBody.Controls.Add(Me.Label40)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCdTudo)
        Me.pnlKobetuBody.Controls.Add(Me.Label41)
        Me.pnlKobetuBody.Controls.Add(Me.cboSimeYmd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label42)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label43)
        Me.pnlKobetuBody.Controls.Add(Me.cboChuketM)
        Me.pnlKobetuBody.Controls.Add(Me.Label44)
        Me.pnlKobetuBody.Controls.Add(Me.cboChuketD)
        Me.pnlKobetuBody.Controls.Add(Me.Label45)
        Me.pnlKobetuBody.Controls.Add(Me.txtChuketKaisyuCd)
        Me.pnlKobetuBody.Controls.Add(Me.Label46)
        Me.pnlKobetuBody.Controls.Add(Me.cboHonketM)
        Me.pnlKobetuBody.Controls.Add(Me.Label47)
        Me.pnlKobetuBody.Controls.Add(Me.cboHonketD)
        Me.pnlKobetuBody.Controls.Add(Me.Label48)
        Me.pnlKobetuBody.Controls.Add(Me.txtHonketKaisyuCd)
        Me.pnlKobetuBody.Controls.Add(Me.Label49)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_t_gak)
        Me.pnlKobetuBody.Controls.Add(Me.Label50)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_t_day)
        Me.pnlKobetuBody.Controls.Add(Me.Label51)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_r_gak)
        Me.pnlKobetuBody.Controls.Add(Me.Label52)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_r_day)
        Me.pnlKobetuBody.Controls.Add(Me.Label53)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label54)
        Me.pnlKobetuBody.Controls.Add(Me.cboGenkakeFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label55)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label56)
        Me.pnlKobetuBody.Controls.Add(Me.cboKngHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label57)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyurui)
        Me.pnlKobetuBody.Controls.Add(Me.Label58)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRate)
        Me.pnlKobetuBody.Controls.Add(Me.Label59)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyuruiRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label60)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRateRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label61)
        Me.pnlKobetuBody.Controls.Add(Me.cboNhnPrnFl)
        Me.pnlKobetuBody.Controls.Add(Me.Label62)
        Me.pnlKobetuBody.Controls.Add(Me.cboSekPrnFl)
        Me.pnlKobetuBody.Controls.Add(Me.lblSoufu)
        Me.pnlKobetuBody.Controls.Add(Me.txtSoufuCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSoufuRm)
        Me.pnlKobetuBody.Controls.Add(Me.lblUnsou)
        Me.pnlKobetuBody.Controls.Add(Me.txtUnsouCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblUnsouRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label63)
        Me.pnlKobetuBody.Controls.Add(Me.txtTegataSite)
        Me.pnlKobetuBody.Controls.Add(Me.Label64)
        Me.pnlKobetuBody.Controls.Add(Me.txtSousaiSirskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSousaiSirskRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label65)
        Me.pnlKobetuBody.Controls.Add(Me.txtKozaCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblKozaNm)
        Me.pnlKobetuBody.Controls.Add(Me.lblYayoiHjo)
        Me.pnlKobetuBody.Controls.Add(Me.AccountingCodeBox)
        Me.pnlKobetuBody.Controls.Add(Me.lblDaijinHjo)
        Me.pnlKobetuBody.Controls.Add(Me.txtDaijinHjo)
        Me.pnlKobetuBody.Controls.Add(Me.lblBugyoTorisk)
        Me.pnlKobetuBody.Controls.Add(Me.txtBugyoTorisk)
        Me.pnlKobetuBody.Controls.Add(Me.lblTitle_IraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.txtIraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.Label66)
        Me.pnlKobetuBody.Controls.Add(Me.pnlFurikae)
        Me.pnlFurikae.Controls.Add(Me.chkJidoHikiYouhi)
        Me.pnlFurikae.Controls.Add(Me.Label67)
        Me.pnlFurikae.Controls.Add(Me.cboTesuuryoFl)
        Me.pnlFurikae.Controls.Add(Me.pnlJidoHikiKozaFl)
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_KozaCd)
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_Toksk)
        Me.pnlFurikae.Controls.Add(Me.Label68)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankCd)
        Me.pnlFurikae.Controls.Add(Me.txtJidoBankNm)
        Me.pnlFurikae.Controls.Add(Me.Label69)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenCd)
        Me.pnlFurikae.Controls.Add(Me.txtJidoSitenNm)
        Me.pnlFurikae.Controls.Add(Me.pnlJidoKozaSyu)
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Futu)
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Toza)
        Me.pnlFurikae.Controls.Add(Me.Label70)
        Me.pnlFurikae.Controls.Add(Me.txtJidoKozaNo)
        Me.pnlFurikae.Controls.Add(Me.Label71)
        Me.pnlFurikae.Controls.Add(Me.txtJidoMeigi)
        Me.pnlKobetuBody.Controls.Add(Me.txtKeisyoNm)
        Me.Controls.Add(Me.pnlSetumei)
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Controls.Add(Me.Ani_ProgressRev1)
        Me.lblFrmTitle.Text = "得意先登録"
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
        Me.Name = "CustomerMasterForm"
        Me.Text = "得意先登録"
        CType(Me.AccountingCodeBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FaxNumberBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KanaNameBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNhnPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSekPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTokskSyubetu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSeqskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindTokskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIraininNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoBankCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoBankNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoKozaNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoMeigi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoSitenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoSitenNm, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.txtSeqskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoufuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSousaiSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnsouCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_r_day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_r_gak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_t_day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_t_gak, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents FaxNumberBox As Ctl_GcColorText
    Friend WithEvents txtTelno As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents KanaNameBox As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents areaRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents txtUrl As Ctl_GcColorText
    Friend WithEvents txtMail As Ctl_GcColorText
    Friend WithEvents txtEigTntCd As Ctl_GcCdBox
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents maintenanceDateLabel As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents displayButton As System.Windows.Forms.Button
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
End Class

Partial Class CustomerMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents cboTkaSyurui As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblSoufu As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtSoufuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSoufuRm As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtTkaKakeRate As MiteRio.Ctl_GcColorNum
    Friend WithEvents lblUnsou As System.Windows.Forms.Label
    Friend WithEvents txtTegataSite As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents yayoiVoucherLabel As System.Windows.Forms.Label
    Friend WithEvents AccountingCodeBox As MiteRio.Ctl_GcColorText
    Friend WithEvents deliveryPrintFlagCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents invoicePrintFlagCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents cboTesuuryoFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboSimeYmd1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents pnlSime As System.Windows.Forms.Panel
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtUnsouCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblUnsouRm As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents txtKeisyoNm As MiteRio.Ctl_GcColorText
    Friend WithEvents cboItiranJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents businessCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents accountCodeBox As MiteRio.Ctl_GcCdBox
    Friend WithEvents accountNameLabel As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents radSimeTuki As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSimeTudo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSearchKm As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSearchCd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSearchNm As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboKeisyoNm As MiteRio.Ctl_GcColorCombo
End Class

Partial Class CustomerMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents cboChuketM As Ctl_GcColorCombo
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboChuketD As Ctl_GcColorCombo
    Friend WithEvents cboHonketD As Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents cboHonketM As Ctl_GcColorCombo
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As System.Windows.Forms.Label
    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txtSousaiSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtChuketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents btnYoteiKakunin As System.Windows.Forms.Button
    Friend WithEvents txtYsn_t_gak As Ctl_GcColorNum
    Friend WithEvents txtYsn_r_gak As Ctl_GcColorNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtYsn_r_day As Ctl_GcColorDate
    Friend WithEvents txtYsn_t_day As Ctl_GcColorDate
    Friend WithEvents txtItiranYmd As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents parentFlagCheck As Ctl_ColorCheck
    Friend WithEvents collectionDayCodeBox As Ctl_GcCdBox
    Friend WithEvents cboTkaSyuruiRent As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
End Class

Partial Class CustomerMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents txtTkaKakeRateRent As Ctl_GcColorNum
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou1 As Ctl_GcColorText
    Friend WithEvents txtGotantou5 As Ctl_GcColorText
    Friend WithEvents txtGotantou4 As Ctl_GcColorText
    Friend WithEvents txtGotantou3 As Ctl_GcColorText
    Friend WithEvents txtGotantou2 As Ctl_GcColorText
    Friend WithEvents lblSeiqKakutei As System.Windows.Forms.Label
    Friend WithEvents usageKindCombo As Ctl_GcColorCombo
    Friend WithEvents detailPanel3 As System.Windows.Forms.Panel
    Friend WithEvents detailPanel4 As System.Windows.Forms.Panel
    Friend WithEvents detailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents detailPanel1 As System.Windows.Forms.Panel
    Friend WithEvents cboItiranNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents cboNyukinGrpKbn As Ctl_GcColorCombo
    Friend WithEvents Label75 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnlItiranJoken As Panel
    Friend WithEvents btnJokenSyosai As Button
    Friend WithEvents grpJokenSyosai As GroupBox
    Friend WithEvents txtFindAdr As Ctl_GcColorText
    Friend WithEvents txtFindSimebi As Ctl_GcColorText
    Friend WithEvents Panel5 As Panel
    Friend WithEvents chkFindTaxProcNasi As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcIkkatu As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcUti As Ctl_ColorCheck
    Friend WithEvents chkFindTaxProcSoto As Ctl_ColorCheck
    Friend WithEvents Panel4 As Panel
    Friend WithEvents chkFindSimeTudo As Ctl_ColorCheck
    Friend WithEvents chkFindSimeTuki As Ctl_ColorCheck
    Friend WithEvents Label72 As Label
    Friend WithEvents txtFindSeqskCd As Ctl_GcCdBox
    Friend WithEvents txtFindEigTntCd As Ctl_GcCdBox
    Friend WithEvents txtFindTokskBnrCd As Ctl_GcCdBox
    Friend WithEvents Label70 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents Label62 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents lblItiranHinBnr1 As Label
    Friend WithEvents txtItiranDaijinHjo As Ctl_GcColorText
    Friend WithEvents representativeText As Ctl_GcColorText
    Friend WithEvents lblDaijinHjo As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label74 As Label
    Friend WithEvents Label76 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents txtBikou3 As Ctl_GcColorText
    Friend WithEvents txtBikou2 As Ctl_GcColorText
    Friend WithEvents Label57 As Label
    Friend WithEvents Label42 As Label
End Class
