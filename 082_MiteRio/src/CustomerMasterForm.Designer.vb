Partial Class CustomerMasterForm
    Inherits BaseForm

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

    ''' <summary>
    ''' The screen's controls in their plainest layout (the first commit holds their declarations only):
    ''' the list (pnlItiran in pnl1: search head, grid, the grid's floating editors) and the detail
    ''' (pnlKobetu: the code row, then the body of fields, each radio pair in its own panel).
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.detailPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.txtNm1 = New Ctl_GcColorText()
        Me.FaxNumberBox = New Ctl_GcColorText()
        Me.txtTelno = New Ctl_GcColorText()
        Me.txtAdr2 = New Ctl_GcColorText()
        Me.txtAdr1 = New Ctl_GcColorText()
        Me.txtPostNo = New Ctl_GcColorText()
        Me.KanaNameBox = New Ctl_GcColorText()
        Me.txtRm = New Ctl_GcColorText()
        Me.txtNm2 = New Ctl_GcColorText()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.areaRemarkLabel = New System.Windows.Forms.Label()
        Me.txtUrl = New Ctl_GcColorText()
        Me.txtMail = New Ctl_GcColorText()
        Me.txtEigTntCd = New Ctl_GcCdBox()
        Me.txtTikuCd = New Ctl_GcCdBox()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.maintenanceDateLabel = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.txtCd = New Ctl_GcCdBox()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtItiranMstCd = New Ctl_GcCdBox()
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.txtItiranStr = New Ctl_GcColorText()
        Me.txtItiranCd = New Ctl_GcColorText()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtJoken = New Ctl_GcColorText()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.displayButton = New System.Windows.Forms.Button()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.cboTkaSyurui = New MiteRio.Ctl_GcColorCombo()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblSoufu = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtSoufuCd = New MiteRio.Ctl_GcCdBox()
        Me.lblSoufuRm = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRate = New MiteRio.Ctl_GcColorNum()
        Me.lblUnsou = New System.Windows.Forms.Label()
        Me.txtTegataSite = New MiteRio.Ctl_GcColorNum()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.yayoiVoucherLabel = New System.Windows.Forms.Label()
        Me.AccountingCodeBox = New MiteRio.Ctl_GcColorText()
        Me.deliveryPrintFlagCombo = New MiteRio.Ctl_GcColorCombo()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.invoicePrintFlagCombo = New MiteRio.Ctl_GcColorCombo()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cboTesuuryoFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.pnlSime = New System.Windows.Forms.Panel()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtUnsouCd = New MiteRio.Ctl_GcCdBox()
        Me.lblUnsouRm = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.txtKeisyoNm = New MiteRio.Ctl_GcColorText()
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo()
        Me.businessCombo = New MiteRio.Ctl_GcColorCombo()
        Me.accountCodeBox = New MiteRio.Ctl_GcCdBox()
        Me.accountNameLabel = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.cboKeisyoNm = New MiteRio.Ctl_GcColorCombo()
        Me.cboItiranKeisyoNm = New Ctl_GcColorCombo()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.cboChuketM = New Ctl_GcColorCombo()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cboChuketD = New Ctl_GcColorCombo()
        Me.cboHonketD = New Ctl_GcColorCombo()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.cboHonketM = New Ctl_GcColorCombo()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtItiranYayoiHjo = New Ctl_GcColorText()
        Me.txtBugyoTorisk = New Ctl_GcColorText()
        Me.lblBugyoTorisk = New System.Windows.Forms.Label()
        Me.txtItiranBugyoTorisk = New Ctl_GcColorText()
        Me.txtKaisyuCd1 = New Ctl_GcCdBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txtSousaiSirskCd = New Ctl_GcCdBox()
        Me.lblSousaiSirskRm = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtHonketKaisyuCd = New Ctl_GcCdBox()
        Me.txtChuketKaisyuCd = New Ctl_GcCdBox()
        Me.btnYoteiKakunin = New System.Windows.Forms.Button()
        Me.txtYsn_t_gak = New Ctl_GcColorNum()
        Me.txtYsn_r_gak = New Ctl_GcColorNum()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtYsn_r_day = New Ctl_GcColorDate()
        Me.txtYsn_t_day = New Ctl_GcColorDate()
        Me.txtItiranYmd = New Ctl_GcColorDate()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.parentFlagCheck = New Ctl_ColorCheck()
        Me.collectionDayCodeBox = New Ctl_GcCdBox()
        Me.cboTkaSyuruiRent = New MiteRio.Ctl_GcColorCombo()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtTkaKakeRateRent = New Ctl_GcColorNum()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtGotantou1 = New Ctl_GcColorText()
        Me.txtGotantou5 = New Ctl_GcColorText()
        Me.txtGotantou4 = New Ctl_GcColorText()
        Me.txtGotantou3 = New Ctl_GcColorText()
        Me.txtGotantou2 = New Ctl_GcColorText()
        Me.lblSeiqKakutei = New System.Windows.Forms.Label()
        Me.usageKindCombo = New Ctl_GcColorCombo()
        Me.detailPanel3 = New System.Windows.Forms.Panel()
        Me.detailPanel4 = New System.Windows.Forms.Panel()
        Me.detailPanel2 = New System.Windows.Forms.Panel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.detailPanel1 = New System.Windows.Forms.Panel()
        Me.cboItiranNyukinGrpKbn = New Ctl_GcColorCombo()
        Me.cboNyukinGrpKbn = New Ctl_GcColorCombo()
        Me.Label75 = New Label()
        Me.Panel3 = New Panel()
        Me.pnlItiranJoken = New Panel()
        Me.btnJokenSyosai = New Button()
        Me.grpJokenSyosai = New GroupBox()
        Me.txtFindAdr = New Ctl_GcColorText()
        Me.txtFindSimebi = New Ctl_GcColorText()
        Me.Panel5 = New Panel()
        Me.chkFindTaxProcNasi = New Ctl_ColorCheck()
        Me.chkFindTaxProcIkkatu = New Ctl_ColorCheck()
        Me.chkFindTaxProcUti = New Ctl_ColorCheck()
        Me.chkFindTaxProcSoto = New Ctl_ColorCheck()
        Me.Panel4 = New Panel()
        Me.chkFindSimeTudo = New Ctl_ColorCheck()
        Me.chkFindSimeTuki = New Ctl_ColorCheck()
        Me.Label72 = New Label()
        Me.txtFindSeqskCd = New Ctl_GcCdBox()
        Me.txtFindEigTntCd = New Ctl_GcCdBox()
        Me.txtFindTokskBnrCd = New Ctl_GcCdBox()
        Me.Label70 = New Label()
        Me.Label69 = New Label()
        Me.Label68 = New Label()
        Me.Label67 = New Label()
        Me.Label62 = New Label()
        Me.Label26 = New Label()
        Me.lblItiranHinBnr1 = New Label()
        Me.txtItiranDaijinHjo = New Ctl_GcColorText()
        Me.representativeText = New Ctl_GcColorText()
        Me.lblDaijinHjo = New Label()
        Me.Label30 = New Label()
        Me.Label54 = New Label()
        Me.Label63 = New Label()
        Me.Label74 = New Label()
        Me.Label76 = New Label()
        Me.Label47 = New Label()
        Me.Label48 = New Label()
        Me.txtBikou3 = New Ctl_GcColorText()
        Me.txtBikou2 = New Ctl_GcColorText()
        Me.Label57 = New Label()
        Me.Label42 = New Label()
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.lblTikuRm = New System.Windows.Forms.Label()
        Me.lblMntYmd = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.btnUrl = New System.Windows.Forms.Button()
        Me.btnMail = New System.Windows.Forms.Button()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText()
        Me.txtBikou = New MiteRio.Ctl_GcColorText()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.txtTokskBnrCd = New MiteRio.Ctl_GcCdBox()
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.cboTokskSyubetu = New MiteRio.Ctl_GcColorCombo()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText()
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText()
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText()
        Me.txtSeqskCd = New MiteRio.Ctl_GcCdBox()
        Me.lblSeqskRm = New System.Windows.Forms.Label()
        Me.lblSeiqSim = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblTokskKbn5 = New System.Windows.Forms.Label()
        Me.lblTokskKbn4 = New System.Windows.Forms.Label()
        Me.lblTokskKbn3 = New System.Windows.Forms.Label()
        Me.lblTokskKbn2 = New System.Windows.Forms.Label()
        Me.lblTokskKbn1 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum()
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate()
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo()
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboGenkakeFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboTaxHsuFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo()
        Me.lblYayoiHjo = New System.Windows.Forms.Label()
        Me.cboNhnPrnFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboSekPrnFl = New MiteRio.Ctl_GcColorCombo()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo()
        Me.txtKozaCd = New MiteRio.Ctl_GcCdBox()
        Me.lblKozaNm = New System.Windows.Forms.Label()
        Me.chkOyaFl = New MiteRio.Ctl_ColorCheck()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox()
        Me.cboSiyoKbn = New MiteRio.Ctl_GcColorCombo()
        Me.pnlKobetu_3 = New System.Windows.Forms.Panel()
        Me.pnlKobetu_4 = New System.Windows.Forms.Panel()
        Me.pnlKobetu_2 = New System.Windows.Forms.Panel()
        Me.pnlKobetu_1 = New System.Windows.Forms.Panel()
        Me.txtDaijinHjo = New MiteRio.Ctl_GcColorText()
        Me.pnlFurikae = New System.Windows.Forms.Panel()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.chkJidoHikiYouhi = New MiteRio.Ctl_ColorCheck()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.pnlJidoHikiKozaFl = New System.Windows.Forms.Panel()
        Me.radJidoHikiKozaFl_KozaCd = New MiteRio.Ctl_ColorRadio()
        Me.radJidoHikiKozaFl_Toksk = New MiteRio.Ctl_ColorRadio()
        Me.pnlJidoKozaSyu = New System.Windows.Forms.Panel()
        Me.radJidoKozaSyu_Toza = New MiteRio.Ctl_ColorRadio()
        Me.radJidoKozaSyu_Futu = New MiteRio.Ctl_ColorRadio()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.txtJidoMeigi = New MiteRio.Ctl_GcColorText()
        Me.txtJidoKozaNo = New MiteRio.Ctl_GcColorText()
        Me.txtJidoSitenNm = New MiteRio.Ctl_GcColorText()
        Me.txtJidoSitenCd = New MiteRio.Ctl_GcColorText()
        Me.txtJidoBankNm = New MiteRio.Ctl_GcColorText()
        Me.txtJidoBankCd = New MiteRio.Ctl_GcColorText()
        Me.Label81 = New Label()
        Me.txtIraininNm = New Ctl_GcColorText()
        Me.lblTitle_IraininNm = New Label()
        Me.automaticDebitCheck = New Ctl_ColorCheck()
        Me.automaticDebitAccountPanel = New System.Windows.Forms.Panel()
        Me.automaticDebitTypePanel = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        Me.pnlItiran.Name = "pnlItiran"
        Me.detailPanel.Name = "detailPanel"
        Me.Label2.Name = "Label2"
        Me.Label2.Text = ""
        Me.Label1.Name = "Label1"
        Me.Label1.Text = ""
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Text = ""
        Me.txtNm1.Name = "txtNm1"
        Me.FaxNumberBox.Name = "FaxNumberBox"
        Me.txtTelno.Name = "txtTelno"
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtPostNo.Name = "txtPostNo"
        Me.KanaNameBox.Name = "KanaNameBox"
        Me.txtRm.Name = "txtRm"
        Me.txtNm2.Name = "txtNm2"
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Text = ""
        Me.areaRemarkLabel.Name = "areaRemarkLabel"
        Me.areaRemarkLabel.Text = ""
        Me.txtUrl.Name = "txtUrl"
        Me.txtMail.Name = "txtMail"
        Me.txtEigTntCd.Name = "txtEigTntCd"
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Text = ""
        Me.Label24.Name = "Label24"
        Me.Label24.Text = ""
        Me.Label18.Name = "Label18"
        Me.Label18.Text = ""
        Me.maintenanceDateLabel.Name = "maintenanceDateLabel"
        Me.maintenanceDateLabel.Text = ""
        Me.txtCd.Name = "txtCd"
        Me.pnlKobetuBody.Name = "pnlKobetuBody"
        Me.Label25.Name = "Label25"
        Me.Label25.Text = ""
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.spdMaster.Name = "spdMaster"
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Text = ""
        Me.pnlItiranHead.Name = "pnlItiranHead"
        Me.Label17.Name = "Label17"
        Me.Label17.Text = ""
        Me.txtJoken.Name = "txtJoken"
        Me.Label19.Name = "Label19"
        Me.Label19.Text = ""
        Me.Label3.Name = "Label3"
        Me.Label3.Text = ""
        Me.displayButton.Name = "displayButton"
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Text = ""
        Me.cboTkaSyurui.Name = "cboTkaSyurui"
        Me.Label34.Name = "Label34"
        Me.Label34.Text = ""
        Me.lblSoufu.Name = "lblSoufu"
        Me.lblSoufu.Text = ""
        Me.Label38.Name = "Label38"
        Me.Label38.Text = ""
        Me.Label39.Name = "Label39"
        Me.Label39.Text = ""
        Me.txtSoufuCd.Name = "txtSoufuCd"
        Me.lblSoufuRm.Name = "lblSoufuRm"
        Me.lblSoufuRm.Text = ""
        Me.Label40.Name = "Label40"
        Me.Label40.Text = ""
        Me.Label41.Name = "Label41"
        Me.Label41.Text = ""
        Me.Label20.Name = "Label20"
        Me.Label20.Text = ""
        Me.txtTkaKakeRate.Name = "txtTkaKakeRate"
        Me.lblUnsou.Name = "lblUnsou"
        Me.lblUnsou.Text = ""
        Me.txtTegataSite.Name = "txtTegataSite"
        Me.Label44.Name = "Label44"
        Me.Label44.Text = ""
        Me.yayoiVoucherLabel.Name = "yayoiVoucherLabel"
        Me.yayoiVoucherLabel.Text = ""
        Me.AccountingCodeBox.Name = "AccountingCodeBox"
        Me.deliveryPrintFlagCombo.Name = "deliveryPrintFlagCombo"
        Me.Label65.Name = "Label65"
        Me.Label65.Text = ""
        Me.invoicePrintFlagCombo.Name = "invoicePrintFlagCombo"
        Me.Label66.Name = "Label66"
        Me.Label66.Text = ""
        Me.Label73.Name = "Label73"
        Me.Label73.Text = ""
        Me.Label71.Name = "Label71"
        Me.Label71.Text = ""
        Me.cboTesuuryoFl.Name = "cboTesuuryoFl"
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.Label45.Name = "Label45"
        Me.Label45.Text = ""
        Me.pnlSime.Name = "pnlSime"
        Me.Label53.Name = "Label53"
        Me.Label53.Text = ""
        Me.Label52.Name = "Label52"
        Me.Label52.Text = ""
        Me.Label15.Name = "Label15"
        Me.Label15.Text = ""
        Me.Label21.Name = "Label21"
        Me.Label21.Text = ""
        Me.Label16.Name = "Label16"
        Me.Label16.Text = ""
        Me.Label29.Name = "Label29"
        Me.Label29.Text = ""
        Me.txtUnsouCd.Name = "txtUnsouCd"
        Me.lblUnsouRm.Name = "lblUnsouRm"
        Me.lblUnsouRm.Text = ""
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.txtKeisyoNm.Name = "txtKeisyoNm"
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.businessCombo.Name = "businessCombo"
        Me.accountCodeBox.Name = "accountCodeBox"
        Me.accountNameLabel.Name = "accountNameLabel"
        Me.accountNameLabel.Text = ""
        Me.Label33.Name = "Label33"
        Me.Label33.Text = ""
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchNm.Name = "radSearchNm"
        Me.Label32.Name = "Label32"
        Me.Label32.Text = ""
        Me.cboKeisyoNm.Name = "cboKeisyoNm"
        Me.cboItiranKeisyoNm.Name = "cboItiranKeisyoNm"
        Me.lblCnter.Name = "lblCnter"
        Me.lblCnter.Text = ""
        Me.cboChuketM.Name = "cboChuketM"
        Me.Label35.Name = "Label35"
        Me.Label35.Text = ""
        Me.Label37.Name = "Label37"
        Me.Label37.Text = ""
        Me.cboChuketD.Name = "cboChuketD"
        Me.cboHonketD.Name = "cboHonketD"
        Me.Label77.Name = "Label77"
        Me.Label77.Text = ""
        Me.Label78.Name = "Label78"
        Me.Label78.Text = ""
        Me.cboHonketM.Name = "cboHonketM"
        Me.Label79.Name = "Label79"
        Me.Label79.Text = ""
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.txtBugyoTorisk.Name = "txtBugyoTorisk"
        Me.lblBugyoTorisk.Name = "lblBugyoTorisk"
        Me.lblBugyoTorisk.Text = ""
        Me.txtItiranBugyoTorisk.Name = "txtItiranBugyoTorisk"
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.Label80.Name = "Label80"
        Me.Label80.Text = ""
        Me.txtSousaiSirskCd.Name = "txtSousaiSirskCd"
        Me.lblSousaiSirskRm.Name = "lblSousaiSirskRm"
        Me.lblSousaiSirskRm.Text = ""
        Me.Label46.Name = "Label46"
        Me.Label46.Text = ""
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.btnYoteiKakunin.Name = "btnYoteiKakunin"
        Me.txtYsn_t_gak.Name = "txtYsn_t_gak"
        Me.txtYsn_r_gak.Name = "txtYsn_r_gak"
        Me.Label31.Name = "Label31"
        Me.Label31.Text = ""
        Me.Label56.Name = "Label56"
        Me.Label56.Text = ""
        Me.Label55.Name = "Label55"
        Me.Label55.Text = ""
        Me.txtYsn_r_day.Name = "txtYsn_r_day"
        Me.txtYsn_t_day.Name = "txtYsn_t_day"
        Me.txtItiranYmd.Name = "txtItiranYmd"
        Me.Label58.Name = "Label58"
        Me.Label58.Text = ""
        Me.parentFlagCheck.Name = "parentFlagCheck"
        Me.collectionDayCodeBox.Name = "collectionDayCodeBox"
        Me.cboTkaSyuruiRent.Name = "cboTkaSyuruiRent"
        Me.Label51.Name = "Label51"
        Me.Label51.Text = ""
        Me.Label50.Name = "Label50"
        Me.Label50.Text = ""
        Me.txtTkaKakeRateRent.Name = "txtTkaKakeRateRent"
        Me.Label49.Name = "Label49"
        Me.Label49.Text = ""
        Me.Label59.Name = "Label59"
        Me.Label59.Text = ""
        Me.txtGotantou1.Name = "txtGotantou1"
        Me.txtGotantou5.Name = "txtGotantou5"
        Me.txtGotantou4.Name = "txtGotantou4"
        Me.txtGotantou3.Name = "txtGotantou3"
        Me.txtGotantou2.Name = "txtGotantou2"
        Me.lblSeiqKakutei.Name = "lblSeiqKakutei"
        Me.lblSeiqKakutei.Text = ""
        Me.usageKindCombo.Name = "usageKindCombo"
        Me.detailPanel3.Name = "detailPanel3"
        Me.detailPanel4.Name = "detailPanel4"
        Me.detailPanel2.Name = "detailPanel2"
        Me.Label60.Name = "Label60"
        Me.Label60.Text = ""
        Me.Label61.Name = "Label61"
        Me.Label61.Text = ""
        Me.detailPanel1.Name = "detailPanel1"
        Me.cboItiranNyukinGrpKbn.Name = "cboItiranNyukinGrpKbn"
        Me.cboNyukinGrpKbn.Name = "cboNyukinGrpKbn"
        Me.Label75.Name = "Label75"
        Me.Label75.Text = ""
        Me.Panel3.Name = "Panel3"
        Me.pnlItiranJoken.Name = "pnlItiranJoken"
        Me.btnJokenSyosai.Name = "btnJokenSyosai"
        Me.grpJokenSyosai.Name = "grpJokenSyosai"
        Me.txtFindAdr.Name = "txtFindAdr"
        Me.txtFindSimebi.Name = "txtFindSimebi"
        Me.Panel5.Name = "Panel5"
        Me.chkFindTaxProcNasi.Name = "chkFindTaxProcNasi"
        Me.chkFindTaxProcIkkatu.Name = "chkFindTaxProcIkkatu"
        Me.chkFindTaxProcUti.Name = "chkFindTaxProcUti"
        Me.chkFindTaxProcSoto.Name = "chkFindTaxProcSoto"
        Me.Panel4.Name = "Panel4"
        Me.chkFindSimeTudo.Name = "chkFindSimeTudo"
        Me.chkFindSimeTuki.Name = "chkFindSimeTuki"
        Me.Label72.Name = "Label72"
        Me.Label72.Text = ""
        Me.txtFindSeqskCd.Name = "txtFindSeqskCd"
        Me.txtFindEigTntCd.Name = "txtFindEigTntCd"
        Me.txtFindTokskBnrCd.Name = "txtFindTokskBnrCd"
        Me.Label70.Name = "Label70"
        Me.Label70.Text = ""
        Me.Label69.Name = "Label69"
        Me.Label69.Text = ""
        Me.Label68.Name = "Label68"
        Me.Label68.Text = ""
        Me.Label67.Name = "Label67"
        Me.Label67.Text = ""
        Me.Label62.Name = "Label62"
        Me.Label62.Text = ""
        Me.Label26.Name = "Label26"
        Me.Label26.Text = ""
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Text = ""
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.representativeText.Name = "representativeText"
        Me.lblDaijinHjo.Name = "lblDaijinHjo"
        Me.lblDaijinHjo.Text = ""
        Me.Label30.Name = "Label30"
        Me.Label30.Text = ""
        Me.Label54.Name = "Label54"
        Me.Label54.Text = ""
        Me.Label63.Name = "Label63"
        Me.Label63.Text = ""
        Me.Label74.Name = "Label74"
        Me.Label74.Text = ""
        Me.Label76.Name = "Label76"
        Me.Label76.Text = ""
        Me.Label47.Name = "Label47"
        Me.Label47.Text = ""
        Me.Label48.Name = "Label48"
        Me.Label48.Text = ""
        Me.txtBikou3.Name = "txtBikou3"
        Me.txtBikou2.Name = "txtBikou2"
        Me.Label57.Name = "Label57"
        Me.Label57.Text = ""
        Me.Label42.Name = "Label42"
        Me.Label42.Text = ""
        Me.pnlKobetu.Name = "pnlKobetu"
        Me.lblTikuRm.Name = "lblTikuRm"
        Me.lblTikuRm.Text = ""
        Me.lblMntYmd.Name = "lblMntYmd"
        Me.lblMntYmd.Text = ""
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnUrl.Name = "btnUrl"
        Me.btnMail.Name = "btnMail"
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtBikou.Name = "txtBikou"
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.txtTokskBnrCd.Name = "txtTokskBnrCd"
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Text = ""
        Me.cboTokskSyubetu.Name = "cboTokskSyubetu"
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtSeqskCd.Name = "txtSeqskCd"
        Me.lblSeqskRm.Name = "lblSeqskRm"
        Me.lblSeqskRm.Text = ""
        Me.lblSeiqSim.Name = "lblSeiqSim"
        Me.lblSeiqSim.Text = ""
        Me.Panel2.Name = "Panel2"
        Me.Label6.Name = "Label6"
        Me.Label6.Text = ""
        Me.Label5.Name = "Label5"
        Me.Label5.Text = ""
        Me.Label4.Name = "Label4"
        Me.Label4.Text = ""
        Me.Label43.Name = "Label43"
        Me.Label43.Text = ""
        Me.Label9.Name = "Label9"
        Me.Label9.Text = ""
        Me.Label7.Name = "Label7"
        Me.Label7.Text = ""
        Me.Label14.Name = "Label14"
        Me.Label14.Text = ""
        Me.Label27.Name = "Label27"
        Me.Label27.Text = ""
        Me.Label23.Name = "Label23"
        Me.Label23.Text = ""
        Me.Label22.Name = "Label22"
        Me.Label22.Text = ""
        Me.Label10.Name = "Label10"
        Me.Label10.Text = ""
        Me.lblTokskKbn5.Name = "lblTokskKbn5"
        Me.lblTokskKbn5.Text = ""
        Me.lblTokskKbn4.Name = "lblTokskKbn4"
        Me.lblTokskKbn4.Text = ""
        Me.lblTokskKbn3.Name = "lblTokskKbn3"
        Me.lblTokskKbn3.Text = ""
        Me.lblTokskKbn2.Name = "lblTokskKbn2"
        Me.lblTokskKbn2.Text = ""
        Me.lblTokskKbn1.Name = "lblTokskKbn1"
        Me.lblTokskKbn1.Text = ""
        Me.Label36.Name = "Label36"
        Me.Label36.Text = ""
        Me.Label8.Name = "Label8"
        Me.Label8.Text = ""
        Me.Label28.Name = "Label28"
        Me.Label28.Text = ""
        Me.Label12.Name = "Label12"
        Me.Label12.Text = ""
        Me.Label11.Name = "Label11"
        Me.Label11.Text = ""
        Me.Label13.Name = "Label13"
        Me.Label13.Text = ""
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboGenkakeFl.Name = "cboGenkakeFl"
        Me.cboTaxHsuFl.Name = "cboTaxHsuFl"
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.lblYayoiHjo.Name = "lblYayoiHjo"
        Me.lblYayoiHjo.Text = ""
        Me.cboNhnPrnFl.Name = "cboNhnPrnFl"
        Me.cboSekPrnFl.Name = "cboSekPrnFl"
        Me.cboJigyou.Name = "cboJigyou"
        Me.txtKozaCd.Name = "txtKozaCd"
        Me.lblKozaNm.Name = "lblKozaNm"
        Me.lblKozaNm.Text = ""
        Me.chkOyaFl.Name = "chkOyaFl"
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.cboSiyoKbn.Name = "cboSiyoKbn"
        Me.pnlKobetu_3.Name = "pnlKobetu_3"
        Me.pnlKobetu_4.Name = "pnlKobetu_4"
        Me.pnlKobetu_2.Name = "pnlKobetu_2"
        Me.pnlKobetu_1.Name = "pnlKobetu_1"
        Me.txtDaijinHjo.Name = "txtDaijinHjo"
        Me.pnlFurikae.Name = "pnlFurikae"
        Me.Label82.Name = "Label82"
        Me.Label82.Text = ""
        Me.chkJidoHikiYouhi.Name = "chkJidoHikiYouhi"
        Me.Label92.Name = "Label92"
        Me.Label92.Text = ""
        Me.pnlJidoHikiKozaFl.Name = "pnlJidoHikiKozaFl"
        Me.radJidoHikiKozaFl_KozaCd.Name = "radJidoHikiKozaFl_KozaCd"
        Me.radJidoHikiKozaFl_Toksk.Name = "radJidoHikiKozaFl_Toksk"
        Me.pnlJidoKozaSyu.Name = "pnlJidoKozaSyu"
        Me.radJidoKozaSyu_Toza.Name = "radJidoKozaSyu_Toza"
        Me.radJidoKozaSyu_Futu.Name = "radJidoKozaSyu_Futu"
        Me.Label85.Name = "Label85"
        Me.Label85.Text = ""
        Me.Label86.Name = "Label86"
        Me.Label86.Text = ""
        Me.Label87.Name = "Label87"
        Me.Label87.Text = ""
        Me.Label88.Name = "Label88"
        Me.Label88.Text = ""
        Me.Label64.Name = "Label64"
        Me.Label64.Text = ""
        Me.Label89.Name = "Label89"
        Me.Label89.Text = ""
        Me.Label90.Name = "Label90"
        Me.Label90.Text = ""
        Me.Label91.Name = "Label91"
        Me.Label91.Text = ""
        Me.txtJidoMeigi.Name = "txtJidoMeigi"
        Me.txtJidoKozaNo.Name = "txtJidoKozaNo"
        Me.txtJidoSitenNm.Name = "txtJidoSitenNm"
        Me.txtJidoSitenCd.Name = "txtJidoSitenCd"
        Me.txtJidoBankNm.Name = "txtJidoBankNm"
        Me.txtJidoBankCd.Name = "txtJidoBankCd"
        Me.Label81.Name = "Label81"
        Me.Label81.Text = ""
        Me.txtIraininNm.Name = "txtIraininNm"
        Me.lblTitle_IraininNm.Name = "lblTitle_IraininNm"
        Me.lblTitle_IraininNm.Text = ""
        Me.automaticDebitCheck.Name = "automaticDebitCheck"
        Me.automaticDebitAccountPanel.Name = "automaticDebitAccountPanel"
        Me.automaticDebitTypePanel.Name = "automaticDebitTypePanel"
        Me.pnlItiranHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranHead.Height = 60
        Me.pnlItiranJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlItiranJoken.Height = 36
        Me.grpJokenSyosai.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJokenSyosai.Height = 20
        Me.grpJokenSyosai.Text = "詳細条件"
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Height = 34
        Me.pnlKobetuBody.AutoScroll = True
        Me.pnlKobetuBody.Location = New System.Drawing.Point(0, 34)
        Me.pnlKobetuBody.Size = New System.Drawing.Size(940, 500)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Height = 22
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKobetu.Size = New System.Drawing.Size(940, 540)
        Me.spdMaster.ActiveSheet = Nothing
        Me.spdMaster.Sheets.Add(Me.spdMaster_Sheet1)
        Me.Ani_ProgressRev1.Visible = False
        Me.lblMode.Location = New System.Drawing.Point(8, 6)
        Me.lblMode.Size = New System.Drawing.Size(60, 22)
        Me.txtCd.Location = New System.Drawing.Point(76, 6)
        Me.txtCd.Size = New System.Drawing.Size(140, 22)
        Me.detailPanel.Location = New System.Drawing.Point(4, 6)
        Me.detailPanel.Size = New System.Drawing.Size(190, 22)
        Me.Label2.Location = New System.Drawing.Point(200, 6)
        Me.Label2.Size = New System.Drawing.Size(100, 22)
        Me.Label1.Location = New System.Drawing.Point(306, 6)
        Me.Label1.Size = New System.Drawing.Size(100, 22)
        Me.lblInpman.Location = New System.Drawing.Point(412, 6)
        Me.lblInpman.Size = New System.Drawing.Size(100, 22)
        Me.txtNm1.Location = New System.Drawing.Point(518, 6)
        Me.txtNm1.Size = New System.Drawing.Size(190, 22)
        Me.FaxNumberBox.Location = New System.Drawing.Point(714, 6)
        Me.FaxNumberBox.Size = New System.Drawing.Size(190, 22)
        Me.txtTelno.Location = New System.Drawing.Point(4, 32)
        Me.txtTelno.Size = New System.Drawing.Size(190, 22)
        Me.txtAdr2.Location = New System.Drawing.Point(200, 32)
        Me.txtAdr2.Size = New System.Drawing.Size(190, 22)
        Me.txtAdr1.Location = New System.Drawing.Point(396, 32)
        Me.txtAdr1.Size = New System.Drawing.Size(190, 22)
        Me.txtPostNo.Location = New System.Drawing.Point(592, 32)
        Me.txtPostNo.Size = New System.Drawing.Size(190, 22)
        Me.KanaNameBox.Location = New System.Drawing.Point(4, 58)
        Me.KanaNameBox.Size = New System.Drawing.Size(190, 22)
        Me.txtRm.Location = New System.Drawing.Point(200, 58)
        Me.txtRm.Size = New System.Drawing.Size(190, 22)
        Me.txtNm2.Location = New System.Drawing.Point(396, 58)
        Me.txtNm2.Size = New System.Drawing.Size(190, 22)
        Me.lblTanRm.Location = New System.Drawing.Point(592, 58)
        Me.lblTanRm.Size = New System.Drawing.Size(100, 22)
        Me.areaRemarkLabel.Location = New System.Drawing.Point(698, 58)
        Me.areaRemarkLabel.Size = New System.Drawing.Size(100, 22)
        Me.txtUrl.Location = New System.Drawing.Point(4, 84)
        Me.txtUrl.Size = New System.Drawing.Size(190, 22)
        Me.txtMail.Location = New System.Drawing.Point(200, 84)
        Me.txtMail.Size = New System.Drawing.Size(190, 22)
        Me.txtEigTntCd.Location = New System.Drawing.Point(396, 84)
        Me.txtEigTntCd.Size = New System.Drawing.Size(120, 22)
        Me.txtTikuCd.Location = New System.Drawing.Point(522, 84)
        Me.txtTikuCd.Size = New System.Drawing.Size(120, 22)
        Me.Label24.Location = New System.Drawing.Point(648, 84)
        Me.Label24.Size = New System.Drawing.Size(100, 22)
        Me.Label18.Location = New System.Drawing.Point(754, 84)
        Me.Label18.Size = New System.Drawing.Size(100, 22)
        Me.maintenanceDateLabel.Location = New System.Drawing.Point(4, 110)
        Me.maintenanceDateLabel.Size = New System.Drawing.Size(100, 22)
        Me.Label25.Location = New System.Drawing.Point(110, 110)
        Me.Label25.Size = New System.Drawing.Size(100, 22)
        Me.cboTkaSyurui.Location = New System.Drawing.Point(216, 110)
        Me.cboTkaSyurui.Size = New System.Drawing.Size(150, 22)
        Me.Label34.Location = New System.Drawing.Point(372, 110)
        Me.Label34.Size = New System.Drawing.Size(100, 22)
        Me.lblSoufu.Location = New System.Drawing.Point(478, 110)
        Me.lblSoufu.Size = New System.Drawing.Size(100, 22)
        Me.Label38.Location = New System.Drawing.Point(584, 110)
        Me.Label38.Size = New System.Drawing.Size(100, 22)
        Me.Label39.Location = New System.Drawing.Point(690, 110)
        Me.Label39.Size = New System.Drawing.Size(100, 22)
        Me.txtSoufuCd.Location = New System.Drawing.Point(796, 110)
        Me.txtSoufuCd.Size = New System.Drawing.Size(120, 22)
        Me.lblSoufuRm.Location = New System.Drawing.Point(4, 136)
        Me.lblSoufuRm.Size = New System.Drawing.Size(100, 22)
        Me.Label40.Location = New System.Drawing.Point(110, 136)
        Me.Label40.Size = New System.Drawing.Size(100, 22)
        Me.Label41.Location = New System.Drawing.Point(216, 136)
        Me.Label41.Size = New System.Drawing.Size(100, 22)
        Me.Label20.Location = New System.Drawing.Point(322, 136)
        Me.Label20.Size = New System.Drawing.Size(100, 22)
        Me.txtTkaKakeRate.Location = New System.Drawing.Point(428, 136)
        Me.txtTkaKakeRate.Size = New System.Drawing.Size(100, 22)
        Me.lblUnsou.Location = New System.Drawing.Point(534, 136)
        Me.lblUnsou.Size = New System.Drawing.Size(100, 22)
        Me.txtTegataSite.Location = New System.Drawing.Point(640, 136)
        Me.txtTegataSite.Size = New System.Drawing.Size(100, 22)
        Me.Label44.Location = New System.Drawing.Point(746, 136)
        Me.Label44.Size = New System.Drawing.Size(100, 22)
        Me.yayoiVoucherLabel.Location = New System.Drawing.Point(4, 162)
        Me.yayoiVoucherLabel.Size = New System.Drawing.Size(100, 22)
        Me.AccountingCodeBox.Location = New System.Drawing.Point(110, 162)
        Me.AccountingCodeBox.Size = New System.Drawing.Size(190, 22)
        Me.deliveryPrintFlagCombo.Location = New System.Drawing.Point(306, 162)
        Me.deliveryPrintFlagCombo.Size = New System.Drawing.Size(150, 22)
        Me.Label65.Location = New System.Drawing.Point(462, 162)
        Me.Label65.Size = New System.Drawing.Size(100, 22)
        Me.invoicePrintFlagCombo.Location = New System.Drawing.Point(568, 162)
        Me.invoicePrintFlagCombo.Size = New System.Drawing.Size(150, 22)
        Me.Label66.Location = New System.Drawing.Point(724, 162)
        Me.Label66.Size = New System.Drawing.Size(100, 22)
        Me.Label73.Location = New System.Drawing.Point(4, 188)
        Me.Label73.Size = New System.Drawing.Size(100, 22)
        Me.Label71.Location = New System.Drawing.Point(110, 188)
        Me.Label71.Size = New System.Drawing.Size(100, 22)
        Me.cboTesuuryoFl.Location = New System.Drawing.Point(216, 188)
        Me.cboTesuuryoFl.Size = New System.Drawing.Size(150, 22)
        Me.cboSimeYmd1.Location = New System.Drawing.Point(372, 188)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(150, 22)
        Me.Label45.Location = New System.Drawing.Point(528, 188)
        Me.Label45.Size = New System.Drawing.Size(100, 22)
        Me.pnlSime.Location = New System.Drawing.Point(634, 188)
        Me.pnlSime.Size = New System.Drawing.Size(190, 22)
        Me.Label53.Location = New System.Drawing.Point(4, 214)
        Me.Label53.Size = New System.Drawing.Size(100, 22)
        Me.Label52.Location = New System.Drawing.Point(110, 214)
        Me.Label52.Size = New System.Drawing.Size(100, 22)
        Me.Label15.Location = New System.Drawing.Point(216, 214)
        Me.Label15.Size = New System.Drawing.Size(100, 22)
        Me.Label21.Location = New System.Drawing.Point(322, 214)
        Me.Label21.Size = New System.Drawing.Size(100, 22)
        Me.Label16.Location = New System.Drawing.Point(428, 214)
        Me.Label16.Size = New System.Drawing.Size(100, 22)
        Me.Label29.Location = New System.Drawing.Point(534, 214)
        Me.Label29.Size = New System.Drawing.Size(100, 22)
        Me.txtUnsouCd.Location = New System.Drawing.Point(640, 214)
        Me.txtUnsouCd.Size = New System.Drawing.Size(120, 22)
        Me.lblUnsouRm.Location = New System.Drawing.Point(766, 214)
        Me.lblUnsouRm.Size = New System.Drawing.Size(100, 22)
        Me.txtKeisyoNm.Location = New System.Drawing.Point(4, 240)
        Me.txtKeisyoNm.Size = New System.Drawing.Size(190, 22)
        Me.businessCombo.Location = New System.Drawing.Point(200, 240)
        Me.businessCombo.Size = New System.Drawing.Size(150, 22)
        Me.accountCodeBox.Location = New System.Drawing.Point(356, 240)
        Me.accountCodeBox.Size = New System.Drawing.Size(120, 22)
        Me.accountNameLabel.Location = New System.Drawing.Point(482, 240)
        Me.accountNameLabel.Size = New System.Drawing.Size(100, 22)
        Me.Label33.Location = New System.Drawing.Point(588, 240)
        Me.Label33.Size = New System.Drawing.Size(100, 22)
        Me.Label32.Location = New System.Drawing.Point(694, 240)
        Me.Label32.Size = New System.Drawing.Size(100, 22)
        Me.cboKeisyoNm.Location = New System.Drawing.Point(4, 266)
        Me.cboKeisyoNm.Size = New System.Drawing.Size(150, 22)
        Me.lblCnter.Location = New System.Drawing.Point(160, 266)
        Me.lblCnter.Size = New System.Drawing.Size(100, 22)
        Me.cboChuketM.Location = New System.Drawing.Point(266, 266)
        Me.cboChuketM.Size = New System.Drawing.Size(150, 22)
        Me.Label35.Location = New System.Drawing.Point(422, 266)
        Me.Label35.Size = New System.Drawing.Size(100, 22)
        Me.Label37.Location = New System.Drawing.Point(528, 266)
        Me.Label37.Size = New System.Drawing.Size(100, 22)
        Me.cboChuketD.Location = New System.Drawing.Point(634, 266)
        Me.cboChuketD.Size = New System.Drawing.Size(150, 22)
        Me.cboHonketD.Location = New System.Drawing.Point(4, 292)
        Me.cboHonketD.Size = New System.Drawing.Size(150, 22)
        Me.Label77.Location = New System.Drawing.Point(160, 292)
        Me.Label77.Size = New System.Drawing.Size(100, 22)
        Me.Label78.Location = New System.Drawing.Point(266, 292)
        Me.Label78.Size = New System.Drawing.Size(100, 22)
        Me.cboHonketM.Location = New System.Drawing.Point(372, 292)
        Me.cboHonketM.Size = New System.Drawing.Size(150, 22)
        Me.Label79.Location = New System.Drawing.Point(528, 292)
        Me.Label79.Size = New System.Drawing.Size(100, 22)
        Me.txtBugyoTorisk.Location = New System.Drawing.Point(634, 292)
        Me.txtBugyoTorisk.Size = New System.Drawing.Size(190, 22)
        Me.lblBugyoTorisk.Location = New System.Drawing.Point(4, 318)
        Me.lblBugyoTorisk.Size = New System.Drawing.Size(100, 22)
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(110, 318)
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(120, 22)
        Me.Label80.Location = New System.Drawing.Point(236, 318)
        Me.Label80.Size = New System.Drawing.Size(100, 22)
        Me.txtSousaiSirskCd.Location = New System.Drawing.Point(342, 318)
        Me.txtSousaiSirskCd.Size = New System.Drawing.Size(120, 22)
        Me.lblSousaiSirskRm.Location = New System.Drawing.Point(468, 318)
        Me.lblSousaiSirskRm.Size = New System.Drawing.Size(100, 22)
        Me.Label46.Location = New System.Drawing.Point(574, 318)
        Me.Label46.Size = New System.Drawing.Size(100, 22)
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(680, 318)
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(120, 22)
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(4, 344)
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(120, 22)
        Me.btnYoteiKakunin.Location = New System.Drawing.Point(130, 344)
        Me.btnYoteiKakunin.Size = New System.Drawing.Size(90, 22)
        Me.txtYsn_t_gak.Location = New System.Drawing.Point(226, 344)
        Me.txtYsn_t_gak.Size = New System.Drawing.Size(100, 22)
        Me.txtYsn_r_gak.Location = New System.Drawing.Point(332, 344)
        Me.txtYsn_r_gak.Size = New System.Drawing.Size(100, 22)
        Me.Label31.Location = New System.Drawing.Point(438, 344)
        Me.Label31.Size = New System.Drawing.Size(100, 22)
        Me.Label56.Location = New System.Drawing.Point(544, 344)
        Me.Label56.Size = New System.Drawing.Size(100, 22)
        Me.Label55.Location = New System.Drawing.Point(650, 344)
        Me.Label55.Size = New System.Drawing.Size(100, 22)
        Me.txtYsn_r_day.Location = New System.Drawing.Point(756, 344)
        Me.txtYsn_r_day.Size = New System.Drawing.Size(100, 22)
        Me.txtYsn_t_day.Location = New System.Drawing.Point(4, 370)
        Me.txtYsn_t_day.Size = New System.Drawing.Size(100, 22)
        Me.Label58.Location = New System.Drawing.Point(110, 370)
        Me.Label58.Size = New System.Drawing.Size(100, 22)
        Me.parentFlagCheck.Location = New System.Drawing.Point(216, 370)
        Me.parentFlagCheck.Size = New System.Drawing.Size(150, 22)
        Me.collectionDayCodeBox.Location = New System.Drawing.Point(372, 370)
        Me.collectionDayCodeBox.Size = New System.Drawing.Size(120, 22)
        Me.cboTkaSyuruiRent.Location = New System.Drawing.Point(498, 370)
        Me.cboTkaSyuruiRent.Size = New System.Drawing.Size(150, 22)
        Me.Label51.Location = New System.Drawing.Point(654, 370)
        Me.Label51.Size = New System.Drawing.Size(100, 22)
        Me.Label50.Location = New System.Drawing.Point(760, 370)
        Me.Label50.Size = New System.Drawing.Size(100, 22)
        Me.txtTkaKakeRateRent.Location = New System.Drawing.Point(4, 396)
        Me.txtTkaKakeRateRent.Size = New System.Drawing.Size(100, 22)
        Me.Label49.Location = New System.Drawing.Point(110, 396)
        Me.Label49.Size = New System.Drawing.Size(100, 22)
        Me.Label59.Location = New System.Drawing.Point(216, 396)
        Me.Label59.Size = New System.Drawing.Size(100, 22)
        Me.txtGotantou1.Location = New System.Drawing.Point(322, 396)
        Me.txtGotantou1.Size = New System.Drawing.Size(190, 22)
        Me.txtGotantou5.Location = New System.Drawing.Point(518, 396)
        Me.txtGotantou5.Size = New System.Drawing.Size(190, 22)
        Me.txtGotantou4.Location = New System.Drawing.Point(714, 396)
        Me.txtGotantou4.Size = New System.Drawing.Size(190, 22)
        Me.txtGotantou3.Location = New System.Drawing.Point(4, 422)
        Me.txtGotantou3.Size = New System.Drawing.Size(190, 22)
        Me.txtGotantou2.Location = New System.Drawing.Point(200, 422)
        Me.txtGotantou2.Size = New System.Drawing.Size(190, 22)
        Me.lblSeiqKakutei.Location = New System.Drawing.Point(396, 422)
        Me.lblSeiqKakutei.Size = New System.Drawing.Size(100, 22)
        Me.usageKindCombo.Location = New System.Drawing.Point(502, 422)
        Me.usageKindCombo.Size = New System.Drawing.Size(150, 22)
        Me.detailPanel3.Location = New System.Drawing.Point(658, 422)
        Me.detailPanel3.Size = New System.Drawing.Size(190, 22)
        Me.detailPanel4.Location = New System.Drawing.Point(4, 448)
        Me.detailPanel4.Size = New System.Drawing.Size(190, 22)
        Me.detailPanel2.Location = New System.Drawing.Point(200, 448)
        Me.detailPanel2.Size = New System.Drawing.Size(190, 22)
        Me.Label60.Location = New System.Drawing.Point(396, 448)
        Me.Label60.Size = New System.Drawing.Size(100, 22)
        Me.Label61.Location = New System.Drawing.Point(502, 448)
        Me.Label61.Size = New System.Drawing.Size(100, 22)
        Me.detailPanel1.Location = New System.Drawing.Point(608, 448)
        Me.detailPanel1.Size = New System.Drawing.Size(190, 22)
        Me.cboNyukinGrpKbn.Location = New System.Drawing.Point(4, 474)
        Me.cboNyukinGrpKbn.Size = New System.Drawing.Size(150, 22)
        Me.Label75.Location = New System.Drawing.Point(160, 474)
        Me.Label75.Size = New System.Drawing.Size(100, 22)
        Me.Panel3.Location = New System.Drawing.Point(266, 474)
        Me.Panel3.Size = New System.Drawing.Size(190, 22)
        Me.Label72.Location = New System.Drawing.Point(462, 474)
        Me.Label72.Size = New System.Drawing.Size(100, 22)
        Me.Label70.Location = New System.Drawing.Point(568, 474)
        Me.Label70.Size = New System.Drawing.Size(100, 22)
        Me.Label69.Location = New System.Drawing.Point(674, 474)
        Me.Label69.Size = New System.Drawing.Size(100, 22)
        Me.Label68.Location = New System.Drawing.Point(780, 474)
        Me.Label68.Size = New System.Drawing.Size(100, 22)
        Me.Label67.Location = New System.Drawing.Point(4, 500)
        Me.Label67.Size = New System.Drawing.Size(100, 22)
        Me.Label62.Location = New System.Drawing.Point(110, 500)
        Me.Label62.Size = New System.Drawing.Size(100, 22)
        Me.Label26.Location = New System.Drawing.Point(216, 500)
        Me.Label26.Size = New System.Drawing.Size(100, 22)
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(322, 500)
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(100, 22)
        Me.representativeText.Location = New System.Drawing.Point(428, 500)
        Me.representativeText.Size = New System.Drawing.Size(190, 22)
        Me.lblDaijinHjo.Location = New System.Drawing.Point(624, 500)
        Me.lblDaijinHjo.Size = New System.Drawing.Size(100, 22)
        Me.Label30.Location = New System.Drawing.Point(730, 500)
        Me.Label30.Size = New System.Drawing.Size(100, 22)
        Me.Label54.Location = New System.Drawing.Point(4, 526)
        Me.Label54.Size = New System.Drawing.Size(100, 22)
        Me.Label63.Location = New System.Drawing.Point(110, 526)
        Me.Label63.Size = New System.Drawing.Size(100, 22)
        Me.Label74.Location = New System.Drawing.Point(216, 526)
        Me.Label74.Size = New System.Drawing.Size(100, 22)
        Me.Label76.Location = New System.Drawing.Point(322, 526)
        Me.Label76.Size = New System.Drawing.Size(100, 22)
        Me.Label47.Location = New System.Drawing.Point(428, 526)
        Me.Label47.Size = New System.Drawing.Size(100, 22)
        Me.Label48.Location = New System.Drawing.Point(534, 526)
        Me.Label48.Size = New System.Drawing.Size(100, 22)
        Me.txtBikou3.Location = New System.Drawing.Point(640, 526)
        Me.txtBikou3.Size = New System.Drawing.Size(190, 22)
        Me.txtBikou2.Location = New System.Drawing.Point(4, 552)
        Me.txtBikou2.Size = New System.Drawing.Size(190, 22)
        Me.Label57.Location = New System.Drawing.Point(200, 552)
        Me.Label57.Size = New System.Drawing.Size(100, 22)
        Me.Label42.Location = New System.Drawing.Point(306, 552)
        Me.Label42.Size = New System.Drawing.Size(100, 22)
        Me.lblTikuRm.Location = New System.Drawing.Point(412, 552)
        Me.lblTikuRm.Size = New System.Drawing.Size(100, 22)
        Me.lblMntYmd.Location = New System.Drawing.Point(518, 552)
        Me.lblMntYmd.Size = New System.Drawing.Size(100, 22)
        Me.btnUrl.Location = New System.Drawing.Point(624, 552)
        Me.btnUrl.Size = New System.Drawing.Size(90, 22)
        Me.btnMail.Location = New System.Drawing.Point(720, 552)
        Me.btnMail.Size = New System.Drawing.Size(90, 22)
        Me.txtBikou.Location = New System.Drawing.Point(4, 578)
        Me.txtBikou.Size = New System.Drawing.Size(190, 22)
        Me.txtTokskBnrCd.Location = New System.Drawing.Point(200, 578)
        Me.txtTokskBnrCd.Size = New System.Drawing.Size(120, 22)
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(326, 578)
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(100, 22)
        Me.cboTokskSyubetu.Location = New System.Drawing.Point(432, 578)
        Me.cboTokskSyubetu.Size = New System.Drawing.Size(150, 22)
        Me.txtTokskKbn5.Location = New System.Drawing.Point(588, 578)
        Me.txtTokskKbn5.Size = New System.Drawing.Size(190, 22)
        Me.txtTokskKbn4.Location = New System.Drawing.Point(4, 604)
        Me.txtTokskKbn4.Size = New System.Drawing.Size(190, 22)
        Me.txtTokskKbn3.Location = New System.Drawing.Point(200, 604)
        Me.txtTokskKbn3.Size = New System.Drawing.Size(190, 22)
        Me.txtTokskKbn2.Location = New System.Drawing.Point(396, 604)
        Me.txtTokskKbn2.Size = New System.Drawing.Size(190, 22)
        Me.txtTokskKbn1.Location = New System.Drawing.Point(592, 604)
        Me.txtTokskKbn1.Size = New System.Drawing.Size(190, 22)
        Me.txtSeqskCd.Location = New System.Drawing.Point(788, 604)
        Me.txtSeqskCd.Size = New System.Drawing.Size(120, 22)
        Me.lblSeqskRm.Location = New System.Drawing.Point(4, 630)
        Me.lblSeqskRm.Size = New System.Drawing.Size(100, 22)
        Me.lblSeiqSim.Location = New System.Drawing.Point(110, 630)
        Me.lblSeiqSim.Size = New System.Drawing.Size(100, 22)
        Me.Label6.Location = New System.Drawing.Point(216, 630)
        Me.Label6.Size = New System.Drawing.Size(100, 22)
        Me.Label5.Location = New System.Drawing.Point(322, 630)
        Me.Label5.Size = New System.Drawing.Size(100, 22)
        Me.Label4.Location = New System.Drawing.Point(428, 630)
        Me.Label4.Size = New System.Drawing.Size(100, 22)
        Me.Label43.Location = New System.Drawing.Point(534, 630)
        Me.Label43.Size = New System.Drawing.Size(100, 22)
        Me.Label9.Location = New System.Drawing.Point(640, 630)
        Me.Label9.Size = New System.Drawing.Size(100, 22)
        Me.Label7.Location = New System.Drawing.Point(746, 630)
        Me.Label7.Size = New System.Drawing.Size(100, 22)
        Me.Label14.Location = New System.Drawing.Point(4, 656)
        Me.Label14.Size = New System.Drawing.Size(100, 22)
        Me.Label27.Location = New System.Drawing.Point(110, 656)
        Me.Label27.Size = New System.Drawing.Size(100, 22)
        Me.Label23.Location = New System.Drawing.Point(216, 656)
        Me.Label23.Size = New System.Drawing.Size(100, 22)
        Me.Label22.Location = New System.Drawing.Point(322, 656)
        Me.Label22.Size = New System.Drawing.Size(100, 22)
        Me.Label10.Location = New System.Drawing.Point(428, 656)
        Me.Label10.Size = New System.Drawing.Size(100, 22)
        Me.lblTokskKbn5.Location = New System.Drawing.Point(534, 656)
        Me.lblTokskKbn5.Size = New System.Drawing.Size(100, 22)
        Me.lblTokskKbn4.Location = New System.Drawing.Point(640, 656)
        Me.lblTokskKbn4.Size = New System.Drawing.Size(100, 22)
        Me.lblTokskKbn3.Location = New System.Drawing.Point(746, 656)
        Me.lblTokskKbn3.Size = New System.Drawing.Size(100, 22)
        Me.lblTokskKbn2.Location = New System.Drawing.Point(4, 682)
        Me.lblTokskKbn2.Size = New System.Drawing.Size(100, 22)
        Me.lblTokskKbn1.Location = New System.Drawing.Point(110, 682)
        Me.lblTokskKbn1.Size = New System.Drawing.Size(100, 22)
        Me.Label36.Location = New System.Drawing.Point(216, 682)
        Me.Label36.Size = New System.Drawing.Size(100, 22)
        Me.Label8.Location = New System.Drawing.Point(322, 682)
        Me.Label8.Size = New System.Drawing.Size(100, 22)
        Me.Label28.Location = New System.Drawing.Point(428, 682)
        Me.Label28.Size = New System.Drawing.Size(100, 22)
        Me.Label12.Location = New System.Drawing.Point(534, 682)
        Me.Label12.Size = New System.Drawing.Size(100, 22)
        Me.Label11.Location = New System.Drawing.Point(640, 682)
        Me.Label11.Size = New System.Drawing.Size(100, 22)
        Me.Label13.Location = New System.Drawing.Point(746, 682)
        Me.Label13.Size = New System.Drawing.Size(100, 22)
        Me.cboTaxProcFl.Location = New System.Drawing.Point(4, 708)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(150, 22)
        Me.cboGenkakeFl.Location = New System.Drawing.Point(160, 708)
        Me.cboGenkakeFl.Size = New System.Drawing.Size(150, 22)
        Me.cboTaxHsuFl.Location = New System.Drawing.Point(316, 708)
        Me.cboTaxHsuFl.Size = New System.Drawing.Size(150, 22)
        Me.cboKngHsuFl.Location = New System.Drawing.Point(472, 708)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(150, 22)
        Me.lblYayoiHjo.Location = New System.Drawing.Point(628, 708)
        Me.lblYayoiHjo.Size = New System.Drawing.Size(100, 22)
        Me.cboNhnPrnFl.Location = New System.Drawing.Point(734, 708)
        Me.cboNhnPrnFl.Size = New System.Drawing.Size(150, 22)
        Me.cboSekPrnFl.Location = New System.Drawing.Point(4, 734)
        Me.cboSekPrnFl.Size = New System.Drawing.Size(150, 22)
        Me.cboJigyou.Location = New System.Drawing.Point(160, 734)
        Me.cboJigyou.Size = New System.Drawing.Size(150, 22)
        Me.txtKozaCd.Location = New System.Drawing.Point(316, 734)
        Me.txtKozaCd.Size = New System.Drawing.Size(120, 22)
        Me.lblKozaNm.Location = New System.Drawing.Point(442, 734)
        Me.lblKozaNm.Size = New System.Drawing.Size(100, 22)
        Me.chkOyaFl.Location = New System.Drawing.Point(548, 734)
        Me.chkOyaFl.Size = New System.Drawing.Size(150, 22)
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(704, 734)
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(120, 22)
        Me.cboSiyoKbn.Location = New System.Drawing.Point(4, 760)
        Me.cboSiyoKbn.Size = New System.Drawing.Size(150, 22)
        Me.pnlKobetu_3.Location = New System.Drawing.Point(160, 760)
        Me.pnlKobetu_3.Size = New System.Drawing.Size(190, 22)
        Me.pnlKobetu_4.Location = New System.Drawing.Point(356, 760)
        Me.pnlKobetu_4.Size = New System.Drawing.Size(190, 22)
        Me.pnlKobetu_2.Location = New System.Drawing.Point(552, 760)
        Me.pnlKobetu_2.Size = New System.Drawing.Size(190, 22)
        Me.pnlKobetu_1.Location = New System.Drawing.Point(4, 786)
        Me.pnlKobetu_1.Size = New System.Drawing.Size(190, 22)
        Me.txtDaijinHjo.Location = New System.Drawing.Point(200, 786)
        Me.txtDaijinHjo.Size = New System.Drawing.Size(190, 22)
        Me.pnlFurikae.Location = New System.Drawing.Point(396, 786)
        Me.pnlFurikae.Size = New System.Drawing.Size(190, 22)
        Me.Label82.Location = New System.Drawing.Point(592, 786)
        Me.Label82.Size = New System.Drawing.Size(100, 22)
        Me.chkJidoHikiYouhi.Location = New System.Drawing.Point(698, 786)
        Me.chkJidoHikiYouhi.Size = New System.Drawing.Size(150, 22)
        Me.Label92.Location = New System.Drawing.Point(4, 812)
        Me.Label92.Size = New System.Drawing.Size(100, 22)
        Me.pnlJidoHikiKozaFl.Location = New System.Drawing.Point(110, 812)
        Me.pnlJidoHikiKozaFl.Size = New System.Drawing.Size(190, 22)
        Me.pnlJidoKozaSyu.Location = New System.Drawing.Point(306, 812)
        Me.pnlJidoKozaSyu.Size = New System.Drawing.Size(190, 22)
        Me.Label85.Location = New System.Drawing.Point(502, 812)
        Me.Label85.Size = New System.Drawing.Size(100, 22)
        Me.Label86.Location = New System.Drawing.Point(608, 812)
        Me.Label86.Size = New System.Drawing.Size(100, 22)
        Me.Label87.Location = New System.Drawing.Point(714, 812)
        Me.Label87.Size = New System.Drawing.Size(100, 22)
        Me.Label88.Location = New System.Drawing.Point(820, 812)
        Me.Label88.Size = New System.Drawing.Size(100, 22)
        Me.Label64.Location = New System.Drawing.Point(4, 838)
        Me.Label64.Size = New System.Drawing.Size(100, 22)
        Me.Label89.Location = New System.Drawing.Point(110, 838)
        Me.Label89.Size = New System.Drawing.Size(100, 22)
        Me.Label90.Location = New System.Drawing.Point(216, 838)
        Me.Label90.Size = New System.Drawing.Size(100, 22)
        Me.Label91.Location = New System.Drawing.Point(322, 838)
        Me.Label91.Size = New System.Drawing.Size(100, 22)
        Me.txtJidoMeigi.Location = New System.Drawing.Point(428, 838)
        Me.txtJidoMeigi.Size = New System.Drawing.Size(190, 22)
        Me.txtJidoKozaNo.Location = New System.Drawing.Point(624, 838)
        Me.txtJidoKozaNo.Size = New System.Drawing.Size(190, 22)
        Me.txtJidoSitenNm.Location = New System.Drawing.Point(4, 864)
        Me.txtJidoSitenNm.Size = New System.Drawing.Size(190, 22)
        Me.txtJidoSitenCd.Location = New System.Drawing.Point(200, 864)
        Me.txtJidoSitenCd.Size = New System.Drawing.Size(190, 22)
        Me.txtJidoBankNm.Location = New System.Drawing.Point(396, 864)
        Me.txtJidoBankNm.Size = New System.Drawing.Size(190, 22)
        Me.txtJidoBankCd.Location = New System.Drawing.Point(592, 864)
        Me.txtJidoBankCd.Size = New System.Drawing.Size(190, 22)
        Me.Label81.Location = New System.Drawing.Point(788, 864)
        Me.Label81.Size = New System.Drawing.Size(100, 22)
        Me.txtIraininNm.Location = New System.Drawing.Point(4, 890)
        Me.txtIraininNm.Size = New System.Drawing.Size(190, 22)
        Me.lblTitle_IraininNm.Location = New System.Drawing.Point(200, 890)
        Me.lblTitle_IraininNm.Size = New System.Drawing.Size(100, 22)
        Me.automaticDebitCheck.Location = New System.Drawing.Point(306, 890)
        Me.automaticDebitCheck.Size = New System.Drawing.Size(150, 22)
        Me.automaticDebitAccountPanel.Location = New System.Drawing.Point(462, 890)
        Me.automaticDebitAccountPanel.Size = New System.Drawing.Size(190, 22)
        Me.automaticDebitTypePanel.Location = New System.Drawing.Point(658, 890)
        Me.automaticDebitTypePanel.Size = New System.Drawing.Size(190, 22)
        Me.txtItiranMstCd.Visible = False
        Me.txtItiranStr.Visible = False
        Me.txtItiranCd.Visible = False
        Me.cboItiranJigyou.Visible = False
        Me.cboItiranKeisyoNm.Visible = False
        Me.txtItiranYayoiHjo.Visible = False
        Me.txtItiranBugyoTorisk.Visible = False
        Me.txtItiranYmd.Visible = False
        Me.cboItiranNyukinGrpKbn.Visible = False
        Me.txtItiranDaijinHjo.Visible = False
        Me.txtItiranKm.Visible = False
        Me.txtItiranNum.Visible = False
        Me.txtItiranDate.Visible = False
        Me.cboItiranCombo.Visible = False
        Me.Label17.Location = New System.Drawing.Point(4, 6)
        Me.Label17.Size = New System.Drawing.Size(100, 22)
        Me.txtJoken.Location = New System.Drawing.Point(110, 6)
        Me.txtJoken.Size = New System.Drawing.Size(190, 22)
        Me.Label19.Location = New System.Drawing.Point(306, 6)
        Me.Label19.Size = New System.Drawing.Size(100, 22)
        Me.Label3.Location = New System.Drawing.Point(412, 6)
        Me.Label3.Size = New System.Drawing.Size(100, 22)
        Me.displayButton.Location = New System.Drawing.Point(518, 6)
        Me.displayButton.Size = New System.Drawing.Size(90, 22)
        Me.lblCurrentName.Location = New System.Drawing.Point(614, 6)
        Me.lblCurrentName.Size = New System.Drawing.Size(100, 22)
        Me.radSearchKm.Location = New System.Drawing.Point(720, 6)
        Me.radSearchKm.Size = New System.Drawing.Size(90, 22)
        Me.radSearchCd.Location = New System.Drawing.Point(816, 6)
        Me.radSearchCd.Size = New System.Drawing.Size(90, 22)
        Me.radSearchNm.Location = New System.Drawing.Point(4, 32)
        Me.radSearchNm.Size = New System.Drawing.Size(90, 22)
        Me.btnJokenSyosai.Location = New System.Drawing.Point(100, 32)
        Me.btnJokenSyosai.Size = New System.Drawing.Size(90, 22)
        Me.btnHyoji.Location = New System.Drawing.Point(196, 32)
        Me.btnHyoji.Size = New System.Drawing.Size(90, 22)
        Me.radSimeTuki.Location = New System.Drawing.Point(4, 6)
        Me.radSimeTuki.Size = New System.Drawing.Size(90, 22)
        Me.radSimeTudo.Location = New System.Drawing.Point(100, 6)
        Me.radSimeTudo.Size = New System.Drawing.Size(90, 22)
        Me.txtFindAdr.Location = New System.Drawing.Point(4, 18)
        Me.txtFindAdr.Size = New System.Drawing.Size(190, 22)
        Me.txtFindSimebi.Location = New System.Drawing.Point(200, 18)
        Me.txtFindSimebi.Size = New System.Drawing.Size(190, 22)
        Me.Panel5.Location = New System.Drawing.Point(396, 18)
        Me.Panel5.Size = New System.Drawing.Size(190, 22)
        Me.chkFindTaxProcNasi.Location = New System.Drawing.Point(592, 18)
        Me.chkFindTaxProcNasi.Size = New System.Drawing.Size(150, 22)
        Me.chkFindTaxProcIkkatu.Location = New System.Drawing.Point(748, 18)
        Me.chkFindTaxProcIkkatu.Size = New System.Drawing.Size(150, 22)
        Me.chkFindTaxProcUti.Location = New System.Drawing.Point(4, 44)
        Me.chkFindTaxProcUti.Size = New System.Drawing.Size(150, 22)
        Me.chkFindTaxProcSoto.Location = New System.Drawing.Point(160, 44)
        Me.chkFindTaxProcSoto.Size = New System.Drawing.Size(150, 22)
        Me.Panel4.Location = New System.Drawing.Point(316, 44)
        Me.Panel4.Size = New System.Drawing.Size(190, 22)
        Me.chkFindSimeTudo.Location = New System.Drawing.Point(512, 44)
        Me.chkFindSimeTudo.Size = New System.Drawing.Size(150, 22)
        Me.chkFindSimeTuki.Location = New System.Drawing.Point(668, 44)
        Me.chkFindSimeTuki.Size = New System.Drawing.Size(150, 22)
        Me.txtFindSeqskCd.Location = New System.Drawing.Point(4, 70)
        Me.txtFindSeqskCd.Size = New System.Drawing.Size(120, 22)
        Me.txtFindEigTntCd.Location = New System.Drawing.Point(130, 70)
        Me.txtFindEigTntCd.Size = New System.Drawing.Size(120, 22)
        Me.txtFindTokskBnrCd.Location = New System.Drawing.Point(256, 70)
        Me.txtFindTokskBnrCd.Size = New System.Drawing.Size(120, 22)
        Me.radJidoHikiKozaFl_KozaCd.Location = New System.Drawing.Point(4, 6)
        Me.radJidoHikiKozaFl_KozaCd.Size = New System.Drawing.Size(90, 22)
        Me.radJidoHikiKozaFl_Toksk.Location = New System.Drawing.Point(100, 6)
        Me.radJidoHikiKozaFl_Toksk.Size = New System.Drawing.Size(90, 22)
        Me.radJidoKozaSyu_Toza.Location = New System.Drawing.Point(4, 6)
        Me.radJidoKozaSyu_Toza.Size = New System.Drawing.Size(90, 22)
        Me.radJidoKozaSyu_Futu.Location = New System.Drawing.Point(100, 6)
        Me.radJidoKozaSyu_Futu.Size = New System.Drawing.Size(90, 22)
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnlKobetuBody.Controls.Add(Me.detailPanel)
        Me.pnlKobetuBody.Controls.Add(Me.Label2)
        Me.pnlKobetuBody.Controls.Add(Me.Label1)
        Me.pnlKobetuBody.Controls.Add(Me.lblInpman)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm1)
        Me.pnlKobetuBody.Controls.Add(Me.FaxNumberBox)
        Me.pnlKobetuBody.Controls.Add(Me.txtTelno)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr2)
        Me.pnlKobetuBody.Controls.Add(Me.txtAdr1)
        Me.pnlKobetuBody.Controls.Add(Me.txtPostNo)
        Me.pnlKobetuBody.Controls.Add(Me.KanaNameBox)
        Me.pnlKobetuBody.Controls.Add(Me.txtRm)
        Me.pnlKobetuBody.Controls.Add(Me.txtNm2)
        Me.pnlKobetuBody.Controls.Add(Me.lblTanRm)
        Me.pnlKobetuBody.Controls.Add(Me.areaRemarkLabel)
        Me.pnlKobetuBody.Controls.Add(Me.txtUrl)
        Me.pnlKobetuBody.Controls.Add(Me.txtMail)
        Me.pnlKobetuBody.Controls.Add(Me.txtEigTntCd)
        Me.pnlKobetuBody.Controls.Add(Me.txtTikuCd)
        Me.Panel2.Controls.Add(Me.lblMode)
        Me.pnlKobetuBody.Controls.Add(Me.Label24)
        Me.pnlKobetuBody.Controls.Add(Me.Label18)
        Me.pnlKobetuBody.Controls.Add(Me.maintenanceDateLabel)
        Me.Panel2.Controls.Add(Me.txtCd)
        Me.pnlKobetu.Controls.Add(Me.pnlKobetuBody)
        Me.pnlKobetuBody.Controls.Add(Me.Label25)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlItiran.Controls.Add(Me.pnlItiranHead)
        Me.pnlItiranJoken.Controls.Add(Me.Label17)
        Me.pnlItiranJoken.Controls.Add(Me.txtJoken)
        Me.pnlItiranJoken.Controls.Add(Me.Label19)
        Me.pnlItiranJoken.Controls.Add(Me.Label3)
        Me.pnlItiranJoken.Controls.Add(Me.displayButton)
        Me.pnlItiranJoken.Controls.Add(Me.lblCurrentName)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyurui)
        Me.pnlKobetuBody.Controls.Add(Me.Label34)
        Me.pnlKobetuBody.Controls.Add(Me.lblSoufu)
        Me.pnlKobetuBody.Controls.Add(Me.Label38)
        Me.pnlKobetuBody.Controls.Add(Me.Label39)
        Me.pnlKobetuBody.Controls.Add(Me.txtSoufuCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSoufuRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label40)
        Me.pnlKobetuBody.Controls.Add(Me.Label41)
        Me.pnlKobetuBody.Controls.Add(Me.Label20)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRate)
        Me.pnlKobetuBody.Controls.Add(Me.lblUnsou)
        Me.pnlKobetuBody.Controls.Add(Me.txtTegataSite)
        Me.pnlKobetuBody.Controls.Add(Me.Label44)
        Me.pnlKobetuBody.Controls.Add(Me.yayoiVoucherLabel)
        Me.pnlKobetuBody.Controls.Add(Me.AccountingCodeBox)
        Me.pnlKobetuBody.Controls.Add(Me.deliveryPrintFlagCombo)
        Me.pnlKobetuBody.Controls.Add(Me.Label65)
        Me.pnlKobetuBody.Controls.Add(Me.invoicePrintFlagCombo)
        Me.pnlKobetuBody.Controls.Add(Me.Label66)
        Me.pnlKobetuBody.Controls.Add(Me.Label73)
        Me.pnlKobetuBody.Controls.Add(Me.Label71)
        Me.pnlKobetuBody.Controls.Add(Me.cboTesuuryoFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboSimeYmd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label45)
        Me.pnlKobetuBody.Controls.Add(Me.pnlSime)
        Me.pnlKobetuBody.Controls.Add(Me.Label53)
        Me.pnlKobetuBody.Controls.Add(Me.Label52)
        Me.pnlKobetuBody.Controls.Add(Me.Label15)
        Me.pnlKobetuBody.Controls.Add(Me.Label21)
        Me.pnlKobetuBody.Controls.Add(Me.Label16)
        Me.pnlKobetuBody.Controls.Add(Me.Label29)
        Me.pnlKobetuBody.Controls.Add(Me.txtUnsouCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblUnsouRm)
        Me.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlKobetuBody.Controls.Add(Me.txtKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranJigyou)
        Me.pnlKobetuBody.Controls.Add(Me.businessCombo)
        Me.pnlKobetuBody.Controls.Add(Me.accountCodeBox)
        Me.pnlKobetuBody.Controls.Add(Me.accountNameLabel)
        Me.pnlKobetuBody.Controls.Add(Me.Label33)
        Me.pnlSime.Controls.Add(Me.radSimeTuki)
        Me.pnlSime.Controls.Add(Me.radSimeTudo)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchKm)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchCd)
        Me.pnlItiranJoken.Controls.Add(Me.radSearchNm)
        Me.pnlKobetuBody.Controls.Add(Me.Label32)
        Me.pnlKobetuBody.Controls.Add(Me.cboKeisyoNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranKeisyoNm)
        Me.pnlKobetuBody.Controls.Add(Me.lblCnter)
        Me.pnlKobetuBody.Controls.Add(Me.cboChuketM)
        Me.pnlKobetuBody.Controls.Add(Me.Label35)
        Me.pnlKobetuBody.Controls.Add(Me.Label37)
        Me.pnlKobetuBody.Controls.Add(Me.cboChuketD)
        Me.pnlKobetuBody.Controls.Add(Me.cboHonketD)
        Me.pnlKobetuBody.Controls.Add(Me.Label77)
        Me.pnlKobetuBody.Controls.Add(Me.Label78)
        Me.pnlKobetuBody.Controls.Add(Me.cboHonketM)
        Me.pnlKobetuBody.Controls.Add(Me.Label79)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlKobetuBody.Controls.Add(Me.txtBugyoTorisk)
        Me.pnlKobetuBody.Controls.Add(Me.lblBugyoTorisk)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoTorisk)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCd1)
        Me.pnlKobetuBody.Controls.Add(Me.Label80)
        Me.pnlKobetuBody.Controls.Add(Me.txtSousaiSirskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSousaiSirskRm)
        Me.pnlKobetuBody.Controls.Add(Me.Label46)
        Me.pnlKobetuBody.Controls.Add(Me.txtHonketKaisyuCd)
        Me.pnlKobetuBody.Controls.Add(Me.txtChuketKaisyuCd)
        Me.pnlKobetuBody.Controls.Add(Me.btnYoteiKakunin)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_t_gak)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_r_gak)
        Me.pnlKobetuBody.Controls.Add(Me.Label31)
        Me.pnlKobetuBody.Controls.Add(Me.Label56)
        Me.pnlKobetuBody.Controls.Add(Me.Label55)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_r_day)
        Me.pnlKobetuBody.Controls.Add(Me.txtYsn_t_day)
        Me.pnlItiran.Controls.Add(Me.txtItiranYmd)
        Me.pnlKobetuBody.Controls.Add(Me.Label58)
        Me.pnlKobetuBody.Controls.Add(Me.parentFlagCheck)
        Me.pnlKobetuBody.Controls.Add(Me.collectionDayCodeBox)
        Me.pnlKobetuBody.Controls.Add(Me.cboTkaSyuruiRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label51)
        Me.pnlKobetuBody.Controls.Add(Me.Label50)
        Me.pnlKobetuBody.Controls.Add(Me.txtTkaKakeRateRent)
        Me.pnlKobetuBody.Controls.Add(Me.Label49)
        Me.pnlKobetuBody.Controls.Add(Me.Label59)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou1)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou5)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou4)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou3)
        Me.pnlKobetuBody.Controls.Add(Me.txtGotantou2)
        Me.pnlKobetuBody.Controls.Add(Me.lblSeiqKakutei)
        Me.pnlKobetuBody.Controls.Add(Me.usageKindCombo)
        Me.pnlKobetuBody.Controls.Add(Me.detailPanel3)
        Me.pnlKobetuBody.Controls.Add(Me.detailPanel4)
        Me.pnlKobetuBody.Controls.Add(Me.detailPanel2)
        Me.pnlKobetuBody.Controls.Add(Me.Label60)
        Me.pnlKobetuBody.Controls.Add(Me.Label61)
        Me.pnlKobetuBody.Controls.Add(Me.detailPanel1)
        Me.pnlItiran.Controls.Add(Me.cboItiranNyukinGrpKbn)
        Me.pnlKobetuBody.Controls.Add(Me.cboNyukinGrpKbn)
        Me.pnlKobetuBody.Controls.Add(Me.Label75)
        Me.pnlKobetuBody.Controls.Add(Me.Panel3)
        Me.pnlItiranHead.Controls.Add(Me.pnlItiranJoken)
        Me.pnlItiranJoken.Controls.Add(Me.btnJokenSyosai)
        Me.pnlItiranHead.Controls.Add(Me.grpJokenSyosai)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindAdr)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSimebi)
        Me.grpJokenSyosai.Controls.Add(Me.Panel5)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcNasi)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcIkkatu)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcUti)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindTaxProcSoto)
        Me.grpJokenSyosai.Controls.Add(Me.Panel4)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindSimeTudo)
        Me.grpJokenSyosai.Controls.Add(Me.chkFindSimeTuki)
        Me.pnlKobetuBody.Controls.Add(Me.Label72)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindSeqskCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindEigTntCd)
        Me.grpJokenSyosai.Controls.Add(Me.txtFindTokskBnrCd)
        Me.pnlKobetuBody.Controls.Add(Me.Label70)
        Me.pnlKobetuBody.Controls.Add(Me.Label69)
        Me.pnlKobetuBody.Controls.Add(Me.Label68)
        Me.pnlKobetuBody.Controls.Add(Me.Label67)
        Me.pnlKobetuBody.Controls.Add(Me.Label62)
        Me.pnlKobetuBody.Controls.Add(Me.Label26)
        Me.pnlKobetuBody.Controls.Add(Me.lblItiranHinBnr1)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlKobetuBody.Controls.Add(Me.representativeText)
        Me.pnlKobetuBody.Controls.Add(Me.lblDaijinHjo)
        Me.pnlKobetuBody.Controls.Add(Me.Label30)
        Me.pnlKobetuBody.Controls.Add(Me.Label54)
        Me.pnlKobetuBody.Controls.Add(Me.Label63)
        Me.pnlKobetuBody.Controls.Add(Me.Label74)
        Me.pnlKobetuBody.Controls.Add(Me.Label76)
        Me.pnlKobetuBody.Controls.Add(Me.Label47)
        Me.pnlKobetuBody.Controls.Add(Me.Label48)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou3)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou2)
        Me.pnlKobetuBody.Controls.Add(Me.Label57)
        Me.pnlKobetuBody.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.pnlKobetu)
        Me.pnlKobetuBody.Controls.Add(Me.lblTikuRm)
        Me.pnlKobetuBody.Controls.Add(Me.lblMntYmd)
        Me.pnlItiranJoken.Controls.Add(Me.btnHyoji)
        Me.pnlKobetuBody.Controls.Add(Me.btnUrl)
        Me.pnlKobetuBody.Controls.Add(Me.btnMail)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlKobetuBody.Controls.Add(Me.txtBikou)
        Me.Controls.Add(Me.pnlSetumei)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskBnrCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskBnrNm)
        Me.pnlKobetuBody.Controls.Add(Me.cboTokskSyubetu)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.txtTokskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.txtSeqskCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblSeqskRm)
        Me.pnlKobetuBody.Controls.Add(Me.lblSeiqSim)
        Me.pnlKobetu.Controls.Add(Me.Panel2)
        Me.pnlKobetuBody.Controls.Add(Me.Label6)
        Me.pnlKobetuBody.Controls.Add(Me.Label5)
        Me.pnlKobetuBody.Controls.Add(Me.Label4)
        Me.pnlKobetuBody.Controls.Add(Me.Label43)
        Me.pnlKobetuBody.Controls.Add(Me.Label9)
        Me.pnlKobetuBody.Controls.Add(Me.Label7)
        Me.pnlKobetuBody.Controls.Add(Me.Label14)
        Me.pnlKobetuBody.Controls.Add(Me.Label27)
        Me.pnlKobetuBody.Controls.Add(Me.Label23)
        Me.pnlKobetuBody.Controls.Add(Me.Label22)
        Me.pnlKobetuBody.Controls.Add(Me.Label10)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn5)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn4)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn3)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn2)
        Me.pnlKobetuBody.Controls.Add(Me.lblTokskKbn1)
        Me.pnlKobetuBody.Controls.Add(Me.Label36)
        Me.pnlKobetuBody.Controls.Add(Me.Label8)
        Me.pnlKobetuBody.Controls.Add(Me.Label28)
        Me.pnlKobetuBody.Controls.Add(Me.Label12)
        Me.pnlKobetuBody.Controls.Add(Me.Label11)
        Me.pnlKobetuBody.Controls.Add(Me.Label13)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboGenkakeFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboTaxHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboKngHsuFl)
        Me.pnlKobetuBody.Controls.Add(Me.lblYayoiHjo)
        Me.pnlKobetuBody.Controls.Add(Me.cboNhnPrnFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboSekPrnFl)
        Me.pnlKobetuBody.Controls.Add(Me.cboJigyou)
        Me.pnlKobetuBody.Controls.Add(Me.txtKozaCd)
        Me.pnlKobetuBody.Controls.Add(Me.lblKozaNm)
        Me.pnlKobetuBody.Controls.Add(Me.chkOyaFl)
        Me.pnlKobetuBody.Controls.Add(Me.txtKaisyuCdTudo)
        Me.pnlKobetuBody.Controls.Add(Me.cboSiyoKbn)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_3)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_4)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_2)
        Me.pnlKobetuBody.Controls.Add(Me.pnlKobetu_1)
        Me.pnlKobetuBody.Controls.Add(Me.txtDaijinHjo)
        Me.pnlKobetuBody.Controls.Add(Me.pnlFurikae)
        Me.pnlKobetuBody.Controls.Add(Me.Label82)
        Me.pnlKobetuBody.Controls.Add(Me.chkJidoHikiYouhi)
        Me.pnlKobetuBody.Controls.Add(Me.Label92)
        Me.pnlKobetuBody.Controls.Add(Me.pnlJidoHikiKozaFl)
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_KozaCd)
        Me.pnlJidoHikiKozaFl.Controls.Add(Me.radJidoHikiKozaFl_Toksk)
        Me.pnlKobetuBody.Controls.Add(Me.pnlJidoKozaSyu)
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Toza)
        Me.pnlJidoKozaSyu.Controls.Add(Me.radJidoKozaSyu_Futu)
        Me.pnlKobetuBody.Controls.Add(Me.Label85)
        Me.pnlKobetuBody.Controls.Add(Me.Label86)
        Me.pnlKobetuBody.Controls.Add(Me.Label87)
        Me.pnlKobetuBody.Controls.Add(Me.Label88)
        Me.pnlKobetuBody.Controls.Add(Me.Label64)
        Me.pnlKobetuBody.Controls.Add(Me.Label89)
        Me.pnlKobetuBody.Controls.Add(Me.Label90)
        Me.pnlKobetuBody.Controls.Add(Me.Label91)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoMeigi)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoKozaNo)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoSitenNm)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoSitenCd)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoBankNm)
        Me.pnlKobetuBody.Controls.Add(Me.txtJidoBankCd)
        Me.pnlKobetuBody.Controls.Add(Me.Label81)
        Me.pnlKobetuBody.Controls.Add(Me.txtIraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.lblTitle_IraininNm)
        Me.pnlKobetuBody.Controls.Add(Me.automaticDebitCheck)
        Me.pnlKobetuBody.Controls.Add(Me.automaticDebitAccountPanel)
        Me.pnlKobetuBody.Controls.Add(Me.automaticDebitTypePanel)
        Me.pnlItiranHead.Controls.SetChildIndex(Me.grpJokenSyosai, 0)
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtEigTntCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtEigTntCd.orgLabelRm = Me.lblTanRm
        Me.txtTikuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.orgLabelRm = Me.lblTikuRm
        Me.txtSoufuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Soufu
        Me.txtSoufuCd.orgLabelRm = Me.lblSoufuRm
        Me.txtUnsouCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Unsou
        Me.txtUnsouCd.orgLabelRm = Me.lblUnsouRm
        Me.accountCodeBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.accountCodeBox.orgLabelRm = Me.accountNameLabel
        Me.txtKozaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Koza
        Me.txtKozaCd.orgLabelRm = Me.lblKozaNm
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtHonketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtChuketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.collectionDayCodeBox.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCdTudo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtSousaiSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSousaiSirskCd.orgLabelRm = Me.lblSousaiSirskRm
        Me.txtFindSeqskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtSeqskCd.orgLabelRm = Me.lblSeqskRm
        Me.txtFindEigTntCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtFindTokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokskBnrCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokskBnrCd.orgLabelRm = Me.lblTokskBnrNm
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.MaxLength = 14
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboChuketM.Items.Add("")
        For intI As Integer = 1 To 12 : Me.cboChuketM.Items.Add(intI.ToString("00")) : Next
        Me.cboHonketM.Items.Add("")
        For intI As Integer = 1 To 12 : Me.cboHonketM.Items.Add(intI.ToString("00")) : Next
        Me.cboChuketD.Items.Add("")
        For intI As Integer = 1 To 31 : Me.cboChuketD.Items.Add(intI.ToString("00")) : Next
        Me.cboHonketD.Items.Add("")
        For intI As Integer = 1 To 31 : Me.cboHonketD.Items.Add(intI.ToString("00")) : Next
        Me.Text = "得意先登録"
        Me.lblFrmTitle.Text = "得意先登録"
        Me.ResumeLayout(False)
    End Sub

End Class
