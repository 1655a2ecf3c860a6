Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle(C_STYLENAME_TEXT)
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.pnlItiran = New System.Windows.Forms.Panel()
        Me.txtItiranDaijinHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranDaijinKmk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranYayoiHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoHjo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranBugyoKmk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranHinBnr2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranHinBnr1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranHinBnr3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranMultiLine = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton34 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboItiranTaniNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboItiranCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtItiranDate = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtItiranNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtItiranKm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranMstCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtItiranStr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtItiranCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.spdMaster = New FarPoint.Win.Spread.FpSpread()
        Me.spdMaster_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.pnlKobetu = New System.Windows.Forms.Panel()
        Me.pnlKobetuBody = New System.Windows.Forms.Panel()
        Me.pnlKobetu7 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.MaintenanceDateLabel = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblCnter = New System.Windows.Forms.Label()
        Me.pnlKobetu6 = New System.Windows.Forms.Panel()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lblRentalTanka = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtHgenTnkNuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtMessonTnkNuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHsirTnkKomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtZaikoTnkNuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk4_KomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHuriTnkNuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk3_KomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk1_Nuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk2_KomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk2_Nuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk1_KomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk3_Nuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHuriTnkKomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk4_Nuki = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHgenTnkKomiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtHsirTnkNukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtUriTnk4_NukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.ReturnTankExcludedBox = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk3_NukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtHgenTnkKomi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk2_NukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtMessonTnkKomi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk1_NukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtHuriTnkNukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblCaseNuki = New System.Windows.Forms.Label()
        Me.txtHgenTnkNukiRent = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblCaseKomi = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txtHuriTnkKomi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk1_Komi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtUriTnk2_Komi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtUriTnk3_Komi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txtUriTnk4_Komi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtHsirTnkKomi = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label67 = New System.Windows.Forms.Label()
        Me.pnlKobetu5 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lblSirskRm = New System.Windows.Forms.Label()
        Me.txtTaiyoNensu = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtSyutokuKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtSyutokuYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.pnlKobetu4_Kamoku = New System.Windows.Forms.Panel()
        Me.ExecDebitSubsidiary = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtDaijinKariKmk = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DeptDebitSubsidiary = New MiteRio.Ctl_GcColorText(Me.components)
        Me.YayoiDebitSubsidiary = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DeptDebitAccount = New MiteRio.Ctl_GcColorText(Me.components)
        Me.YayoiDebitAccount = New MiteRio.Ctl_GcColorText(Me.components)
        Me.chkKariHjoFl = New MiteRio.Ctl_ColorCheck()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pnlKobetu3 = New System.Windows.Forms.Panel()
        Me.ExpenseFlagCheck = New MiteRio.Ctl_ColorCheck()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblSyokeihiTitle = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtHiriSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtLeadTime = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.cboKazeiUricd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKazeiSircd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboKakerituYouhi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboTanaHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboGenkaHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlKobetu2 = New System.Windows.Forms.Panel()
        Me.txtBikou3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtBikou2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnKaitenritu = New System.Windows.Forms.Button()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblHinBnr1Title = New System.Windows.Forms.Label()
        Me.txtGazoSansyo = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lblHinBnr3Title = New System.Windows.Forms.Label()
        Me.txtGazoPath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtComment = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.picHinGazo = New System.Windows.Forms.PictureBox()
        Me.lblHinBnr2Title = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtTaniJur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtHatuLotto = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.SpinButton4 = New GrapeCity.Win.Editors.SpinButton()
        Me.txtHinKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BusinessCombo = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblHinKbn1 = New System.Windows.Forms.Label()
        Me.lblHinKbn2 = New System.Windows.Forms.Label()
        Me.lblHinKbn3 = New System.Windows.Forms.Label()
        Me.lblHinKbn4 = New System.Windows.Forms.Label()
        Me.lblHinKbn5 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cboHanBnrFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlKobetu1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radSiyoOff = New MiteRio.Ctl_ColorRadio()
        Me.InUseOnRadio = New MiteRio.Ctl_ColorRadio()
        Me.Account = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtRm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblKikakuTitle = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cboHinSyuCd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblKobettu_TuisekiFl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTuisekiFl_Mae = New System.Windows.Forms.Label()
        Me.cboTuisekiFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboZaikoYouhi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTaniNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTaniNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.pnlItiranHead = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCurrentName = New System.Windows.Forms.Label()
        Me.pnlItiranJoken = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnJokenSyosai = New System.Windows.Forms.Button()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.grpJokenSyosai = New System.Windows.Forms.GroupBox()
        Me.pnlFind_TuisekiFl = New System.Windows.Forms.Panel()
        Me.chkFindTuisekiFlOff = New MiteRio.Ctl_ColorCheck()
        Me.chkFindTuisekiFlOn = New MiteRio.Ctl_ColorCheck()
        Me.lblFind_TuisekiFl = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkFindSiyoOff = New MiteRio.Ctl_ColorCheck()
        Me.chkFindSiyoOn = New MiteRio.Ctl_ColorCheck()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkFindZaikoHi = New MiteRio.Ctl_ColorCheck()
        Me.chkFindZaikoYou = New MiteRio.Ctl_ColorCheck()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtFindHinBnrCd3 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindHinBnrCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtFindHinBnrCd2 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblItiranHinBnr3 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr2 = New System.Windows.Forms.Label()
        Me.lblItiranHinBnr1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radSearchKm = New MiteRio.Ctl_ColorRadio()
        Me.txtJoken = New MiteRio.Ctl_GcColorText(Me.components)
        Me.radSearchNm = New MiteRio.Ctl_ColorRadio()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.radSearchCd = New MiteRio.Ctl_ColorRadio()
        Me.cboItiranJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlItiran.SuspendLayout()
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDaijinKmk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoHjo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranBugyoKmk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHinBnr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHinBnr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranHinBnr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMultiLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu.SuspendLayout()
        Me.pnlKobetuBody.SuspendLayout()
        Me.pnlKobetu7.SuspendLayout()
        Me.pnlKobetu6.SuspendLayout()
        CType(Me.txtHgenTnkNuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMessonTnkNuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHsirTnkKomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZaikoTnkNuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk4_KomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHuriTnkNuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk3_KomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk1_Nuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk2_KomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk2_Nuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk1_KomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk3_Nuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHuriTnkKomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk4_Nuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHgenTnkKomiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHsirTnkNukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk4_NukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReturnTankExcludedBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk3_NukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHgenTnkKomi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk2_NukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMessonTnkKomi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk1_NukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHuriTnkNukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHgenTnkNukiRent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHuriTnkKomi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk1_Komi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk2_Komi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk3_Komi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriTnk4_Komi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHsirTnkKomi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu5.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaiyoNensu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyutokuKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyutokuYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu4_Kamoku.SuspendLayout()
        CType(Me.ExecDebitSubsidiary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaijinKariKmk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeptDebitSubsidiary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YayoiDebitSubsidiary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeptDebitAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.YayoiDebitAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu3.SuspendLayout()
        CType(Me.txtHiriSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeadTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazeiUricd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazeiSircd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKakerituYouhi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTanaHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkaHou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu2.SuspendLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGazoPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHinGazo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaniJur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHatuLotto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BusinessCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHanBnrFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKobetu1.SuspendLayout()
        CType(Me.Account, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTuisekiFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZaikoYouhi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItiranHead.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlItiranJoken.SuspendLayout()
        Me.grpJokenSyosai.SuspendLayout()
        Me.pnlFind_TuisekiFl.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.txtFindHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFindHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 489)
        Me.pnlFoot.Size = New System.Drawing.Size(940, 42)
        Me.pnlFoot.TabIndex = 2
        '
        'btnF11
        '
        Me.btnF11.Text = "複写"
        '
        'btnF8
        '
        Me.btnF8.Text = "表示変更"
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷､出力"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(940, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "商品登録"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.pnlItiran)
        Me.pnl1.Controls.Add(Me.pnlItiranHead)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(6, 136)
        Me.pnl1.Size = New System.Drawing.Size(896, 391)
        Me.pnl1.TabIndex = 1
        '
        'pnlItiran
        '
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDaijinKmk)
        Me.pnlItiran.Controls.Add(Me.txtItiranYayoiHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoHjo)
        Me.pnlItiran.Controls.Add(Me.txtItiranBugyoKmk)
        Me.pnlItiran.Controls.Add(Me.txtItiranHinBnr2)
        Me.pnlItiran.Controls.Add(Me.txtItiranHinBnr3)
        Me.pnlItiran.Controls.Add(Me.txtItiranHinBnr1)
        Me.pnlItiran.Controls.Add(Me.txtItiranMultiLine)
        Me.pnlItiran.Controls.Add(Me.cboItiranTaniNm)
        Me.pnlItiran.Controls.Add(Me.cboItiranCombo)
        Me.pnlItiran.Controls.Add(Me.txtItiranDate)
        Me.pnlItiran.Controls.Add(Me.txtItiranNum)
        Me.pnlItiran.Controls.Add(Me.txtItiranKm)
        Me.pnlItiran.Controls.Add(Me.txtItiranMstCd)
        Me.pnlItiran.Controls.Add(Me.txtItiranStr)
        Me.pnlItiran.Controls.Add(Me.txtItiranCd)
        Me.pnlItiran.Controls.Add(Me.spdMaster)
        Me.pnlItiran.Location = New System.Drawing.Point(13, 191)
        Me.pnlItiran.Name = "pnlItiran"
        Me.pnlItiran.Size = New System.Drawing.Size(867, 187)
        Me.pnlItiran.TabIndex = 1
        '
        'txtItiranDaijinHjo
        '
        Me.txtItiranDaijinHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDaijinHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranDaijinHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranDaijinHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinHjo.DropDown.AllowDrop = False
        Me.txtItiranDaijinHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranDaijinHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranDaijinHjo.HighlightText = True
        Me.txtItiranDaijinHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDaijinHjo.Location = New System.Drawing.Point(360, 139)
        Me.txtItiranDaijinHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinHjo.Name = "txtItiranDaijinHjo"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDaijinHjo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDaijinHjo}, New String() {"SwitchDropDown"}))
        Me.txtItiranDaijinHjo.Size = New System.Drawing.Size(57, 19)
        Me.txtItiranDaijinHjo.TabIndex = 194
        Me.txtItiranDaijinHjo.Text = "1234"
        '
        'txtItiranDaijinKmk
        '
        Me.txtItiranDaijinKmk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDaijinKmk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranDaijinKmk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranDaijinKmk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDaijinKmk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranDaijinKmk.DropDown.AllowDrop = False
        Me.txtItiranDaijinKmk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranDaijinKmk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranDaijinKmk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranDaijinKmk.HighlightText = True
        Me.txtItiranDaijinKmk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranDaijinKmk.Location = New System.Drawing.Point(423, 140)
        Me.txtItiranDaijinKmk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranDaijinKmk.Name = "txtItiranDaijinKmk"
        Me.txtItiranDaijinKmk.Size = New System.Drawing.Size(57, 19)
        Me.txtItiranDaijinKmk.TabIndex = 195
        Me.txtItiranDaijinKmk.Text = "1234"
        '
        'txtItiranYayoiHjo
        '
        Me.txtItiranYayoiHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranYayoiHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranYayoiHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranYayoiHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranYayoiHjo.DropDown.AllowDrop = False
        Me.txtItiranYayoiHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranYayoiHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranYayoiHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranYayoiHjo.HighlightText = True
        Me.txtItiranYayoiHjo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranYayoiHjo.Location = New System.Drawing.Point(516, 117)
        Me.txtItiranYayoiHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranYayoiHjo.Name = "txtItiranYayoiHjo"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranYayoiHjo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranYayoiHjo}, New String() {"SwitchDropDown"}))
        Me.txtItiranYayoiHjo.Size = New System.Drawing.Size(199, 19)
        Me.txtItiranYayoiHjo.TabIndex = 191
        Me.txtItiranYayoiHjo.Text = "弥生補助ＱＫＫＫＫＱＫＫ"
        '
        'txtItiranBugyoHjo
        '
        Me.txtItiranBugyoHjo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoHjo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoHjo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranBugyoHjo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoHjo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoHjo.DropDown.AllowDrop = False
        Me.txtItiranBugyoHjo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoHjo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranBugyoHjo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranBugyoHjo.HighlightText = True
        Me.txtItiranBugyoHjo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoHjo.Location = New System.Drawing.Point(514, 138)
        Me.txtItiranBugyoHjo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoHjo.Name = "txtItiranBugyoHjo"
        Me.GcShortcut1.SetShortcuts(Me.txtItiranBugyoHjo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranBugyoHjo}, New String() {"SwitchDropDown"}))
        Me.txtItiranBugyoHjo.Size = New System.Drawing.Size(57, 19)
        Me.txtItiranBugyoHjo.TabIndex = 192
        Me.txtItiranBugyoHjo.Text = "1234"
        '
        'txtItiranBugyoKmk
        '
        Me.txtItiranBugyoKmk.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranBugyoKmk.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranBugyoKmk.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranBugyoKmk.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranBugyoKmk.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranBugyoKmk.DropDown.AllowDrop = False
        Me.txtItiranBugyoKmk.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranBugyoKmk.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranBugyoKmk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtItiranBugyoKmk.HighlightText = True
        Me.txtItiranBugyoKmk.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranBugyoKmk.Location = New System.Drawing.Point(577, 139)
        Me.txtItiranBugyoKmk.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranBugyoKmk.Name = "txtItiranBugyoKmk"
        Me.txtItiranBugyoKmk.Size = New System.Drawing.Size(57, 19)
        Me.txtItiranBugyoKmk.TabIndex = 193
        Me.txtItiranBugyoKmk.Text = "1234"
        '
        'txtItiranHinBnr2
        '
        Me.txtItiranHinBnr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHinBnr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranHinBnr2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranHinBnr2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHinBnr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHinBnr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranHinBnr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHinBnr2.Format = "Aa9#"
        Me.txtItiranHinBnr2.HighlightText = True
        Me.txtItiranHinBnr2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHinBnr2.Location = New System.Drawing.Point(497, 3)
        Me.txtItiranHinBnr2.MaxLength = 4
        Me.txtItiranHinBnr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranHinBnr2.Name = "txtItiranHinBnr2"
        Me.txtItiranHinBnr2.orgHinBnrCd1Text = Me.txtItiranHinBnr1
        Me.txtItiranHinBnr2.orgHinBnrCd2Text = Nothing
        Me.txtItiranHinBnr2.orgHinBnrCd3Text = Me.txtItiranHinBnr3
        Me.txtItiranHinBnr2.orgInvalidCdClear = True
        Me.txtItiranHinBnr2.orgLabelNm1 = Nothing
        Me.txtItiranHinBnr2.orgLabelNm2 = Nothing
        Me.txtItiranHinBnr2.orgLabelRm = Nothing
        Me.txtItiranHinBnr2.orgNeedHinKouseihinFl = -1
        Me.txtItiranHinBnr2.orgNeedKeyDownSansyo = True
        Me.txtItiranHinBnr2.orgNeedValidCheck = True
        Me.txtItiranHinBnr2.orgNeedZaikoYou = False
        Me.txtItiranHinBnr2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtItiranHinBnr2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtItiranHinBnr2.Size = New System.Drawing.Size(55, 19)
        Me.txtItiranHinBnr2.TabIndex = 190
        Me.txtItiranHinBnr2.Text = "1234"
        Me.txtItiranHinBnr2.Visible = False
        '
        'txtItiranHinBnr1
        '
        Me.txtItiranHinBnr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHinBnr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranHinBnr1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranHinBnr1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHinBnr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHinBnr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranHinBnr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHinBnr1.Format = "Aa9#"
        Me.txtItiranHinBnr1.HighlightText = True
        Me.txtItiranHinBnr1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHinBnr1.Location = New System.Drawing.Point(439, 5)
        Me.txtItiranHinBnr1.MaxLength = 4
        Me.txtItiranHinBnr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranHinBnr1.Name = "txtItiranHinBnr1"
        Me.txtItiranHinBnr1.orgHinBnrCd1Text = Nothing
        Me.txtItiranHinBnr1.orgHinBnrCd2Text = Me.txtItiranHinBnr2
        Me.txtItiranHinBnr1.orgHinBnrCd3Text = Me.txtItiranHinBnr3
        Me.txtItiranHinBnr1.orgInvalidCdClear = True
        Me.txtItiranHinBnr1.orgLabelNm1 = Nothing
        Me.txtItiranHinBnr1.orgLabelNm2 = Nothing
        Me.txtItiranHinBnr1.orgLabelRm = Nothing
        Me.txtItiranHinBnr1.orgNeedHinKouseihinFl = -1
        Me.txtItiranHinBnr1.orgNeedKeyDownSansyo = True
        Me.txtItiranHinBnr1.orgNeedValidCheck = True
        Me.txtItiranHinBnr1.orgNeedZaikoYou = False
        Me.txtItiranHinBnr1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtItiranHinBnr1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtItiranHinBnr1.Size = New System.Drawing.Size(55, 19)
        Me.txtItiranHinBnr1.TabIndex = 188
        Me.txtItiranHinBnr1.Text = "1234"
        Me.txtItiranHinBnr1.Visible = False
        '
        'txtItiranHinBnr3
        '
        Me.txtItiranHinBnr3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranHinBnr3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranHinBnr3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranHinBnr3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranHinBnr3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranHinBnr3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranHinBnr3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranHinBnr3.Format = "Aa9#"
        Me.txtItiranHinBnr3.HighlightText = True
        Me.txtItiranHinBnr3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranHinBnr3.Location = New System.Drawing.Point(566, 3)
        Me.txtItiranHinBnr3.MaxLength = 4
        Me.txtItiranHinBnr3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranHinBnr3.Name = "txtItiranHinBnr3"
        Me.txtItiranHinBnr3.orgHinBnrCd1Text = Me.txtItiranHinBnr1
        Me.txtItiranHinBnr3.orgHinBnrCd2Text = Me.txtItiranHinBnr2
        Me.txtItiranHinBnr3.orgHinBnrCd3Text = Nothing
        Me.txtItiranHinBnr3.orgInvalidCdClear = True
        Me.txtItiranHinBnr3.orgLabelNm1 = Nothing
        Me.txtItiranHinBnr3.orgLabelNm2 = Nothing
        Me.txtItiranHinBnr3.orgLabelRm = Nothing
        Me.txtItiranHinBnr3.orgNeedHinKouseihinFl = -1
        Me.txtItiranHinBnr3.orgNeedKeyDownSansyo = True
        Me.txtItiranHinBnr3.orgNeedValidCheck = True
        Me.txtItiranHinBnr3.orgNeedZaikoYou = False
        Me.txtItiranHinBnr3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtItiranHinBnr3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtItiranHinBnr3.Size = New System.Drawing.Size(55, 19)
        Me.txtItiranHinBnr3.TabIndex = 189
        Me.txtItiranHinBnr3.Text = "1234"
        Me.txtItiranHinBnr3.Visible = False
        '
        'txtItiranMultiLine
        '
        Me.txtItiranMultiLine.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMultiLine.AcceptsReturn = True
        Me.txtItiranMultiLine.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranMultiLine.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMultiLine.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMultiLine.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMultiLine.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranMultiLine.HighlightText = True
        Me.txtItiranMultiLine.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranMultiLine.Location = New System.Drawing.Point(439, 26)
        Me.txtItiranMultiLine.MaxLength = 500
        Me.txtItiranMultiLine.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMultiLine.Multiline = True
        Me.txtItiranMultiLine.Name = "txtItiranMultiLine"
        Me.txtItiranMultiLine.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton34})
        Me.txtItiranMultiLine.Size = New System.Drawing.Size(182, 22)
        Me.txtItiranMultiLine.TabIndex = 187
        Me.txtItiranMultiLine.Text = "１１１１Ｑ１１１１Ｑ２２２２Ｑ２２２２Ｑ３３３３Ｑ３３３３Ｑ４４４４Ｑ４４４４Ｑ５５５５Ｑ５５５５Ｑ６６６６Ｑ６６６６Ｑ７７７７Ｑ７７７７Ｑ８８８８Ｑ８８８８Ｑ９９９９Ｑ９９９９Ｑ００００Ｑ００００Ｑ１１１１Ｑ１１１１Ｑ２２２２Ｑ２２２２Ｑ３３３３Ｑ"
        Me.txtItiranMultiLine.Visible = False
        '
        'DropDownButton34
        '
        Me.DropDownButton34.Name = "DropDownButton34"
        '
        'cboItiranTaniNm
        '
        Me.cboItiranTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranTaniNm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranTaniNm.DropDown.AllowResize = False
        Me.cboItiranTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranTaniNm.HighlightText = True
        Me.cboItiranTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboItiranTaniNm.ListHeaderPane.Visible = False
        Me.cboItiranTaniNm.Location = New System.Drawing.Point(360, 3)
        Me.cboItiranTaniNm.Name = "cboItiranTaniNm"
        Me.cboItiranTaniNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranTaniNm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranTaniNm}, New String() {"SwitchDropDown"}))
        Me.cboItiranTaniNm.Size = New System.Drawing.Size(55, 19)
        Me.cboItiranTaniNm.Spin.AllowSpin = False
        Me.cboItiranTaniNm.Spin.SpinOnKeys = False
        Me.cboItiranTaniNm.TabIndex = 4
        Me.cboItiranTaniNm.Text = "ＫＫ"
        '
        'cboItiranCombo
        '
        Me.cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboItiranCombo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranCombo.DropDown.AllowResize = False
        Me.cboItiranCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboItiranCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboItiranCombo.ListHeaderPane.Visible = False
        Me.cboItiranCombo.Location = New System.Drawing.Point(12, 3)
        Me.cboItiranCombo.Name = "cboItiranCombo"
        Me.cboItiranCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboItiranCombo, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboItiranCombo}, New String() {"SwitchDropDown"}))
        Me.cboItiranCombo.Size = New System.Drawing.Size(62, 19)
        Me.cboItiranCombo.Spin.AllowSpin = False
        Me.cboItiranCombo.Spin.SpinOnKeys = False
        Me.cboItiranCombo.TabIndex = 0
        Me.cboItiranCombo.Visible = False
        '
        'txtItiranDate
        '
        Me.txtItiranDate.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranDate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranDate.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranDate.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtItiranDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranDate.Location = New System.Drawing.Point(117, 26)
        Me.txtItiranDate.Name = "txtItiranDate"
        Me.txtItiranDate.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Normal
        Me.txtItiranDate.orgMaxValue = "9999/12/31"
        Me.txtItiranDate.orgMinValue = "0001/01/01"
        Me.txtItiranDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtItiranDate, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F3, System.Windows.Forms.Keys.Space}, New Object() {Me.txtItiranDate, Me.txtItiranDate}, New String() {"SetNow", "SwitchDropDown"}))
        Me.txtItiranDate.Size = New System.Drawing.Size(70, 21)
        Me.txtItiranDate.Spin.SpinOnKeys = False
        Me.txtItiranDate.Spin.Wrap = False
        Me.txtItiranDate.TabIndex = 6
        Me.txtItiranDate.Value = New Date(2010, 6, 29, 11, 10, 24, 0)
        Me.txtItiranDate.Visible = False
        '
        'txtItiranNum
        '
        Me.txtItiranNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranNum.BackColor = System.Drawing.Color.White
        Me.txtItiranNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtItiranNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranNum.HighlightText = True
        Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranNum.Location = New System.Drawing.Point(95, 5)
        Me.txtItiranNum.Name = "txtItiranNum"
        Me.txtItiranNum.orgDisableArrowKeys = False
        Me.txtItiranNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Normal
        Me.txtItiranNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtItiranNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtItiranNum.Size = New System.Drawing.Size(56, 15)
        Me.txtItiranNum.Spin.AllowSpin = False
        Me.txtItiranNum.Spin.SpinOnKeys = False
        Me.txtItiranNum.TabIndex = 1
        Me.txtItiranNum.Visible = False
        '
        'txtItiranKm
        '
        Me.txtItiranKm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranKm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranKm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranKm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranKm.DropDown.AllowDrop = False
        Me.txtItiranKm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranKm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranKm.Format = "aA9K"
        Me.txtItiranKm.HighlightText = True
        Me.txtItiranKm.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtItiranKm.Location = New System.Drawing.Point(207, 27)
        Me.txtItiranKm.MaxLength = 30
        Me.txtItiranKm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranKm.Name = "txtItiranKm"
        Me.txtItiranKm.Size = New System.Drawing.Size(221, 20)
        Me.txtItiranKm.TabIndex = 7
        Me.txtItiranKm.Text = "KKKKQKKKKQKKKKQKKKKQKKKKQKKKKQ"
        Me.txtItiranKm.Visible = False
        '
        'txtItiranMstCd
        '
        Me.txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranMstCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranMstCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranMstCd.Format = "Aa9#"
        Me.txtItiranMstCd.HighlightText = True
        Me.txtItiranMstCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtItiranMstCd.Location = New System.Drawing.Point(12, 28)
        Me.txtItiranMstCd.MaxLength = 14
        Me.txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranMstCd.Name = "txtItiranMstCd"
        Me.txtItiranMstCd.orgHinBnrCd1Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd2Text = Nothing
        Me.txtItiranMstCd.orgHinBnrCd3Text = Nothing
        Me.txtItiranMstCd.orgInvalidCdClear = True
        Me.txtItiranMstCd.orgLabelNm1 = Nothing
        Me.txtItiranMstCd.orgLabelNm2 = Nothing
        Me.txtItiranMstCd.orgLabelRm = Nothing
        Me.txtItiranMstCd.orgNeedHinKouseihinFl = -1
        Me.txtItiranMstCd.orgNeedKeyDownSansyo = True
        Me.txtItiranMstCd.orgNeedValidCheck = False
        Me.txtItiranMstCd.orgNeedZaikoYou = False
        Me.txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtItiranMstCd.Size = New System.Drawing.Size(80, 20)
        Me.txtItiranMstCd.TabIndex = 5
        Me.txtItiranMstCd.Text = "1234567"
        Me.txtItiranMstCd.Visible = False
        '
        'txtItiranStr
        '
        Me.txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranStr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranStr.DropDown.AllowDrop = False
        Me.txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranStr.HighlightText = True
        Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtItiranStr.Location = New System.Drawing.Point(261, 7)
        Me.txtItiranStr.MaxLength = 20
        Me.txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranStr.Name = "txtItiranStr"
        Me.txtItiranStr.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranStr.TabIndex = 0
        Me.txtItiranStr.Text = "分類名"
        Me.txtItiranStr.Visible = False
        '
        'txtItiranCd
        '
        Me.txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtItiranCd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItiranCd.DropDown.AllowDrop = False
        Me.txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtItiranCd.Format = "Aa9"
        Me.txtItiranCd.HighlightText = True
        Me.txtItiranCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtItiranCd.Location = New System.Drawing.Point(170, 5)
        Me.txtItiranCd.MaxLength = 4
        Me.txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtItiranCd.Name = "txtItiranCd"
        Me.txtItiranCd.Size = New System.Drawing.Size(75, 15)
        Me.txtItiranCd.TabIndex = 2
        Me.txtItiranCd.Text = "9999"
        Me.txtItiranCd.Visible = False
        '
        'spdMaster
        '
        Me.spdMaster.AccessibleDescription = "spdMaster, Bnr, Row 0, Column 0, "
        Me.spdMaster.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spdMaster.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spdMaster.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMaster.Location = New System.Drawing.Point(12, 56)
        Me.spdMaster.Name = "spdMaster"
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.BackColor = System.Drawing.Color.Empty
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.ForeColor = System.Drawing.Color.Empty
        NamedStyle2.Locked = True
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMaster.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
