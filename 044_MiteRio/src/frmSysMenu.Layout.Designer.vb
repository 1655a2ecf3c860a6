Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' The menu's screen: the main panel (title, category buttons, the tab of launch buttons of the
    ''' chosen category, end button), the report panel (links of the category's reports) and the
    ''' notice panel on its right, the menu bar and the status line. Every launch control holds its
    ''' program ID in Tag; category buttons and the tab pages they select share a Tag.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysMenu))
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.処理会社CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemInsKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelDenData = New System.Windows.Forms.ToolStripMenuItem()
        Me.帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_WebReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemTanmatu = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemOpelog = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAutoUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LornefenSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.マニュアルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_GyomuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SousaManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_FAQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F92 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F93 = New System.Windows.Forms.ToolStripMenuItem()
        Me.貸出管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU81 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU82 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU83 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_DL15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_DL16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LG01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG83 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG84 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU61 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.請求管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.仕入管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.在庫管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ハンディ管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG81 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LG82 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.stsBottom = New System.Windows.Forms.StatusStrip()
        Me.stlblTanmatu = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.pnlfoot = New System.Windows.Forms.Panel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlDoc = New System.Windows.Forms.Panel()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.pnlInfoMain = New System.Windows.Forms.Panel()
        Me.pnlflowMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblCloudMsg = New System.Windows.Forms.Label()
        Me.lblSelfUserID = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnEnd0 = New System.Windows.Forms.Button()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.tabMenu = New System.Windows.Forms.TabControl()
        Me.TabTyouhyou = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnMenuRen = New System.Windows.Forms.Button()
        Me.pnlUri1 = New System.Windows.Forms.Panel()
        Me.btnD01 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.pnlUri2 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.btnRenDoc = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnMenuSir = New System.Windows.Forms.Button()
        Me.pnlSir = New System.Windows.Forms.Panel()
        Me.btnD21 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.btnSirDoc = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnMenuZai = New System.Windows.Forms.Button()
        Me.pnlZaiko1 = New System.Windows.Forms.Panel()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.btnZaiDoc = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnMenuKai = New System.Windows.Forms.Button()
        Me.pnlKaikei = New System.Windows.Forms.Panel()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btnMenuMst = New System.Windows.Forms.Button()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.btnMenuRireki = New System.Windows.Forms.Button()
        Me.Button109 = New System.Windows.Forms.Button()
        Me.Button111 = New System.Windows.Forms.Button()
        Me.Button112 = New System.Windows.Forms.Button()
        Me.Button113 = New System.Windows.Forms.Button()
        Me.Button114 = New System.Windows.Forms.Button()
        Me.Button115 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.btnMenuSys = New System.Windows.Forms.Button()
        Me.pnlSystem = New System.Windows.Forms.Panel()
        Me.Button96 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button100 = New System.Windows.Forms.Button()
        Me.Button101 = New System.Windows.Forms.Button()
        Me.Button102 = New System.Windows.Forms.Button()
        Me.Button103 = New System.Windows.Forms.Button()
        Me.Button104 = New System.Windows.Forms.Button()
        Me.Button105 = New System.Windows.Forms.Button()
        Me.Button106 = New System.Windows.Forms.Button()
        Me.Button108 = New System.Windows.Forms.Button()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.btnMenuHandy = New System.Windows.Forms.Button()
        Me.Button126 = New System.Windows.Forms.Button()
        Me.Button128 = New System.Windows.Forms.Button()
        Me.Button129 = New System.Windows.Forms.Button()
        Me.Button130 = New System.Windows.Forms.Button()
        Me.btnHandyDoc = New System.Windows.Forms.Button()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.btnMenuSeq = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button138 = New System.Windows.Forms.Button()
        Me.Button140 = New System.Windows.Forms.Button()
        Me.Button141 = New System.Windows.Forms.Button()
        Me.Button142 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.btnSeqDoc = New System.Windows.Forms.Button()
        Me.TabPageTyohyoRen = New System.Windows.Forms.TabPage()
        Me.lblUriDoc_1 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_2 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_6 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_7 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_8 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_9 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_10 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_11 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_12 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_13 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_14 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_16 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_17 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_18 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_19 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_20 = New System.Windows.Forms.LinkLabel()
        Me.lblUriDoc_21 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel19 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel23 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoSeq = New System.Windows.Forms.TabPage()
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoSir = New System.Windows.Forms.TabPage()
        Me.lblSirDoc_1 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_2 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_4 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel20 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel21 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_6 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_7 = New System.Windows.Forms.LinkLabel()
        Me.lblSirDoc_8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel15 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoZai = New System.Windows.Forms.TabPage()
        Me.lblZaiDoc_1 = New System.Windows.Forms.LinkLabel()
        Me.lblZaiDoc_3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel16 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel17 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel18 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoHandy = New System.Windows.Forms.TabPage()
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel13 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel14 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoNone = New System.Windows.Forms.TabPage()
        Me.menuMain.SuspendLayout()
        Me.stsBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        Me.pnlfoot.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlflowMenu.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.pnlDoc.SuspendLayout()
        Me.TabTyouhyou.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.pnlUri1.SuspendLayout()
        Me.pnlUri2.SuspendLayout()
        Me.pnlSir.SuspendLayout()
        Me.pnlZaiko1.SuspendLayout()
        Me.pnlKaikei.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        Me.pnlSystem.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPageTyohyoRen.SuspendLayout()
        Me.TabPageTyohyoSeq.SuspendLayout()
        Me.TabPageTyohyoSir.SuspendLayout()
        Me.TabPageTyohyoZai.SuspendLayout()
        Me.TabPageTyohyoHandy.SuspendLayout()
        Me.TabPageTyohyoNone.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.処理会社CToolStripMenuItem, Me.帳票ToolStripMenuItem, Me.オプションToolStripMenuItem, Me.その他SToolStripMenuItem, Me.マニュアルToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(1170, 24)
        Me.menuMain.TabIndex = 0
        '
        '処理会社CToolStripMenuItem
        '
        Me.処理会社CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemKaisya, Me.menuItemInsKaisya, Me.menuItemDelKaisya, Me.menuItemDelDenData})
        Me.処理会社CToolStripMenuItem.Name = "処理会社CToolStripMenuItem"
        Me.処理会社CToolStripMenuItem.Text = "処理会社(&C)"
        '
        'menuItemKaisya
        '
        Me.menuItemKaisya.Name = "menuItemKaisya"
        Me.menuItemKaisya.Text = "会社切替(&K)"
        '
        'menuItemInsKaisya
        '
        Me.menuItemInsKaisya.Name = "menuItemInsKaisya"
        Me.menuItemInsKaisya.Text = "会社データ新規作成(&N)"
        '
        'menuItemDelKaisya
        '
        Me.menuItemDelKaisya.Name = "menuItemDelKaisya"
        Me.menuItemDelKaisya.Text = "会社データ削除(&D)"
        '
        'menuItemDelDenData
        '
        Me.menuItemDelDenData.Name = "menuItemDelDenData"
        Me.menuItemDelDenData.Text = "テストデータ削除(&T)"
        '
        '帳票ToolStripMenuItem
        '
        Me.帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.貸出管理帳票ToolStripMenuItem, Me.請求管理帳票ToolStripMenuItem, Me.仕入管理帳票ToolStripMenuItem, Me.在庫管理帳票ToolStripMenuItem, Me.ハンディ管理帳票ToolStripMenuItem})
        Me.帳票ToolStripMenuItem.Name = "帳票ToolStripMenuItem"
        Me.帳票ToolStripMenuItem.Text = "帳票(&L)"
        '
        'オプションToolStripMenuItem
        '
        Me.オプションToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_OP_WebReport})
        Me.オプションToolStripMenuItem.Name = "オプションToolStripMenuItem"
        Me.オプションToolStripMenuItem.Text = "オプション(&O)"
        '
        'ToolStripMenuItem_OP_WebReport
        '
        Me.ToolStripMenuItem_OP_WebReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F92, Me.ToolStrip_F93})
        Me.ToolStripMenuItem_OP_WebReport.Name = "ToolStripMenuItem_OP_WebReport"
        Me.ToolStripMenuItem_OP_WebReport.Text = "Web帳票ツール(&W)"
        '
        'その他SToolStripMenuItem
        '
        Me.その他SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemTanmatu, Me.MenuItemOpelog, Me.menuItemAutoUpdate, Me.menuItemLicense, Me.ToolStripMenuItem_LornefenSupport})
        Me.その他SToolStripMenuItem.Name = "その他SToolStripMenuItem"
        Me.その他SToolStripMenuItem.Text = "その他(&S)"
        '
        'menuItemTanmatu
        '
        Me.menuItemTanmatu.Name = "menuItemTanmatu"
        Me.menuItemTanmatu.Text = "端末稼働状況(&T)"
        '
        'MenuItemOpelog
        '
        Me.MenuItemOpelog.Name = "MenuItemOpelog"
        Me.MenuItemOpelog.Text = "操作ログ(&L)"
        '
        'menuItemAutoUpdate
        '
        Me.menuItemAutoUpdate.Name = "menuItemAutoUpdate"
        Me.menuItemAutoUpdate.Text = "自動更新設定(&J)"
        '
        'menuItemLicense
        '
        Me.menuItemLicense.Name = "menuItemLicense"
        Me.menuItemLicense.Text = "ライセンス追加・延長"
        '
        'ToolStripMenuItem_LornefenSupport
        '
        Me.ToolStripMenuItem_LornefenSupport.Name = "ToolStripMenuItem_LornefenSupport"
        Me.ToolStripMenuItem_LornefenSupport.Text = "リモート保守ソフト"
        '
        'マニュアルToolStripMenuItem
        '
        Me.マニュアルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_GyomuManual, Me.ToolStripMenuItem_SousaManual, Me.ToolStripMenuItem_FAQ})
        Me.マニュアルToolStripMenuItem.Name = "マニュアルToolStripMenuItem"
        Me.マニュアルToolStripMenuItem.Text = "マニュアル(&M)"
        '
        'ToolStripMenuItem_GyomuManual
        '
        Me.ToolStripMenuItem_GyomuManual.Name = "ToolStripMenuItem_GyomuManual"
        Me.ToolStripMenuItem_GyomuManual.Text = "業務マニュアル(&G)"
        '
        'ToolStripMenuItem_SousaManual
        '
        Me.ToolStripMenuItem_SousaManual.Name = "ToolStripMenuItem_SousaManual"
        Me.ToolStripMenuItem_SousaManual.Text = "操作マニュアル(&S)"
        '
        'ToolStripMenuItem_FAQ
        '
        Me.ToolStripMenuItem_FAQ.Name = "ToolStripMenuItem_FAQ"
        Me.ToolStripMenuItem_FAQ.Text = "FAQ(&Q)"
        '
        'ToolStrip_F92
        '
        Me.ToolStrip_F92.Name = "ToolStrip_F92"
        Me.ToolStrip_F92.Tag = "F92"
        Me.ToolStrip_F92.Text = "Web帳票データ作成"
        '
        'ToolStrip_F93
        '
        Me.ToolStrip_F93.Name = "ToolStrip_F93"
        Me.ToolStrip_F93.Tag = "F93"
        Me.ToolStrip_F93.Text = "Web帳票設定"
        '
        '貸出管理帳票ToolStripMenuItem
        '
        Me.貸出管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LU03, Me.ToolStrip_LU06, Me.ToolStrip_LU01, Me.ToolStrip_LU02, Me.ToolStrip_LU05, Me.ToolStrip_LU81, Me.ToolStrip_LU82, Me.ToolStrip_LU83, Me.ToolStrip_DL15, Me.ToolStrip_DL16, Me.ToolStripSeparator1, Me.ToolStrip_LG01, Me.ToolStrip_LG02, Me.ToolStrip_LG03, Me.ToolStrip_LG04, Me.ToolStrip_LG83, Me.ToolStrip_LG84, Me.ToolStripSeparator2, Me.ToolStrip_LU41, Me.ToolStrip_LU42, Me.ToolStrip_LU43, Me.ToolStrip_LU51, Me.ToolStrip_LU52, Me.ToolStrip_LU61, Me.ToolStripSeparator5, Me.ToolStrip_LU07, Me.ToolStrip_LU08, Me.ToolStripSeparator6, Me.ToolStrip_LU54})
        Me.貸出管理帳票ToolStripMenuItem.Name = "貸出管理帳票ToolStripMenuItem"
        Me.貸出管理帳票ToolStripMenuItem.Text = "貸出管理帳票"
        '
        'ToolStrip_LU03
        '
        Me.ToolStrip_LU03.Name = "ToolStrip_LU03"
        Me.ToolStrip_LU03.Tag = "LU03"
        Me.ToolStrip_LU03.Text = "見積明細表"
        '
        'ToolStrip_LU06
        '
        Me.ToolStrip_LU06.Name = "ToolStrip_LU06"
        Me.ToolStrip_LU06.Tag = "LU06"
        Me.ToolStrip_LU06.Text = "受注明細表"
        '
        'ToolStrip_LU01
        '
        Me.ToolStrip_LU01.Name = "ToolStrip_LU01"
        Me.ToolStrip_LU01.Tag = "LU01"
        Me.ToolStrip_LU01.Text = "売上明細表"
        '
        'ToolStrip_LU02
        '
        Me.ToolStrip_LU02.Name = "ToolStrip_LU02"
        Me.ToolStrip_LU02.Tag = "LU02"
        Me.ToolStrip_LU02.Text = "売上合計表"
        '
        'ToolStrip_LU05
        '
        Me.ToolStrip_LU05.Name = "ToolStrip_LU05"
        Me.ToolStrip_LU05.Tag = "LU05"
        Me.ToolStrip_LU05.Text = "返却一覧表"
        '
        'ToolStrip_LU81
        '
        Me.ToolStrip_LU81.Name = "ToolStrip_LU81"
        Me.ToolStrip_LU81.Tag = "LU81"
        Me.ToolStrip_LU81.Text = "売上一覧表"
        '
        'ToolStrip_LU82
        '
        Me.ToolStrip_LU82.Name = "ToolStrip_LU82"
        Me.ToolStrip_LU82.Tag = "LU82"
        Me.ToolStrip_LU82.Text = "売上日計表"
        '
        'ToolStrip_LU83
        '
        Me.ToolStrip_LU83.Name = "ToolStrip_LU83"
        Me.ToolStrip_LU83.Tag = "LU83"
        Me.ToolStrip_LU83.Text = "未収売上確認表"
        '
        'ToolStrip_DL15
        '
        Me.ToolStrip_DL15.Name = "ToolStrip_DL15"
        Me.ToolStrip_DL15.Tag = "DL15"
        Me.ToolStrip_DL15.Text = "領収書"
        '
        'ToolStrip_DL16
        '
        Me.ToolStrip_DL16.Name = "ToolStrip_DL16"
        Me.ToolStrip_DL16.Tag = "DL16"
        Me.ToolStrip_DL16.Text = "得意先ご案内"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStrip_LG01
        '
        Me.ToolStrip_LG01.Name = "ToolStrip_LG01"
        Me.ToolStrip_LG01.Tag = "LG01"
        Me.ToolStrip_LG01.Text = "商品予定表"
        '
        'ToolStrip_LG02
        '
        Me.ToolStrip_LG02.Name = "ToolStrip_LG02"
        Me.ToolStrip_LG02.Tag = "LG02"
        Me.ToolStrip_LG02.Text = "入出荷予定表"
        '
        'ToolStrip_LG03
        '
        Me.ToolStrip_LG03.Name = "ToolStrip_LG03"
        Me.ToolStrip_LG03.Tag = "LG03"
        Me.ToolStrip_LG03.Text = "貸出照会"
        '
        'ToolStrip_LG04
        '
        Me.ToolStrip_LG04.Name = "ToolStrip_LG04"
        Me.ToolStrip_LG04.Tag = "LG04"
        Me.ToolStrip_LG04.Text = "日別在庫照会"
        '
        'ToolStrip_LG83
        '
        Me.ToolStrip_LG83.Name = "ToolStrip_LG83"
        Me.ToolStrip_LG83.Tag = "LG83"
        Me.ToolStrip_LG83.Text = "得意先貸出追跡表"
        '
        'ToolStrip_LG84
        '
        Me.ToolStrip_LG84.Name = "ToolStrip_LG84"
        Me.ToolStrip_LG84.Tag = "LG84"
        Me.ToolStrip_LG84.Text = "商品追跡表"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ToolStrip_LU41
        '
        Me.ToolStrip_LU41.Name = "ToolStrip_LU41"
        Me.ToolStrip_LU41.Tag = "LU41"
        Me.ToolStrip_LU41.Text = "売上分析表"
        '
        'ToolStrip_LU42
        '
        Me.ToolStrip_LU42.Name = "ToolStrip_LU42"
        Me.ToolStrip_LU42.Tag = "LU42"
        Me.ToolStrip_LU42.Text = "合計集計表"
        '
        'ToolStrip_LU43
        '
        Me.ToolStrip_LU43.Name = "ToolStrip_LU43"
        Me.ToolStrip_LU43.Tag = "LU43"
        Me.ToolStrip_LU43.Text = "売上実績表"
        '
        'ToolStrip_LU51
        '
        Me.ToolStrip_LU51.Name = "ToolStrip_LU51"
        Me.ToolStrip_LU51.Tag = "LU51"
        Me.ToolStrip_LU51.Text = "受注No別原価表"
        '
        'ToolStrip_LU52
        '
        Me.ToolStrip_LU52.Name = "ToolStrip_LU52"
        Me.ToolStrip_LU52.Tag = "LU52"
        Me.ToolStrip_LU52.Text = "売上原価明細表"
        '
        'ToolStrip_LU61
        '
        Me.ToolStrip_LU61.Name = "ToolStrip_LU61"
        Me.ToolStrip_LU61.Tag = "LU61"
        Me.ToolStrip_LU61.Text = "商品別売上集計表"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'ToolStrip_LU07
        '
        Me.ToolStrip_LU07.Name = "ToolStrip_LU07"
        Me.ToolStrip_LU07.Tag = "LU07"
        Me.ToolStrip_LU07.Text = "受注残一覧表"
        '
        'ToolStrip_LU08
        '
        Me.ToolStrip_LU08.Name = "ToolStrip_LU08"
        Me.ToolStrip_LU08.Tag = "LU08"
        Me.ToolStrip_LU08.Text = "受注一覧表"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        '
        'ToolStrip_LU54
        '
        Me.ToolStrip_LU54.Name = "ToolStrip_LU54"
        Me.ToolStrip_LU54.Tag = "LU54"
        Me.ToolStrip_LU54.Text = "受発注状況一覧表"
        '
        '請求管理帳票ToolStripMenuItem
        '
        Me.請求管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LU11, Me.ToolStrip_LU14, Me.ToolStrip_LU19, Me.ToolStripSeparator3, Me.ToolStrip_LU20, Me.ToolStrip_LU21, Me.ToolStrip_LU22, Me.ToolStripSeparator4, Me.ToolStrip_LU30, Me.ToolStrip_LU31})
        Me.請求管理帳票ToolStripMenuItem.Name = "請求管理帳票ToolStripMenuItem"
        Me.請求管理帳票ToolStripMenuItem.Text = "請求管理帳票"
        '
        'ToolStrip_LU11
        '
        Me.ToolStrip_LU11.Name = "ToolStrip_LU11"
        Me.ToolStrip_LU11.Tag = "LU11"
        Me.ToolStrip_LU11.Text = "請求一覧表"
        '
        'ToolStrip_LU14
        '
        Me.ToolStrip_LU14.Name = "ToolStrip_LU14"
        Me.ToolStrip_LU14.Tag = "LU14"
        Me.ToolStrip_LU14.Text = "売掛金残高一覧表"
        '
        'ToolStrip_LU19
        '
        Me.ToolStrip_LU19.Name = "ToolStrip_LU19"
        Me.ToolStrip_LU19.Tag = "LU19"
        Me.ToolStrip_LU19.Text = "入金予定表"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'ToolStrip_LU20
        '
        Me.ToolStrip_LU20.Name = "ToolStrip_LU20"
        Me.ToolStrip_LU20.Tag = "LU20"
        Me.ToolStrip_LU20.Text = "入金明細表"
        '
        'ToolStrip_LU21
        '
        Me.ToolStrip_LU21.Name = "ToolStrip_LU21"
        Me.ToolStrip_LU21.Tag = "LU21"
        Me.ToolStrip_LU21.Text = "入金一覧表"
        '
        'ToolStrip_LU22
        '
        Me.ToolStrip_LU22.Name = "ToolStrip_LU22"
        Me.ToolStrip_LU22.Tag = "LU22"
        Me.ToolStrip_LU22.Text = "回収予定表"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'ToolStrip_LU30
        '
        Me.ToolStrip_LU30.Name = "ToolStrip_LU30"
        Me.ToolStrip_LU30.Tag = "LU30"
        Me.ToolStrip_LU30.Text = "得意先元帳"
        '
        'ToolStrip_LU31
        '
        Me.ToolStrip_LU31.Name = "ToolStrip_LU31"
        Me.ToolStrip_LU31.Tag = "LU31"
        Me.ToolStrip_LU31.Text = "売掛金元帳"
        '
        '仕入管理帳票ToolStripMenuItem
        '
        Me.仕入管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LS01, Me.ToolStrip_LS03, Me.ToolStrip_LS04, Me.ToolStrip_LS05, Me.ToolStripSeparator8, Me.ToolStrip_LS11, Me.ToolStrip_LS20, Me.ToolStrip_LS21, Me.ToolStrip_LS30, Me.ToolStrip_LS31, Me.ToolStripSeparator7, Me.ToolStrip_LS33, Me.ToolStrip_LS34})
        Me.仕入管理帳票ToolStripMenuItem.Name = "仕入管理帳票ToolStripMenuItem"
        Me.仕入管理帳票ToolStripMenuItem.Text = "仕入管理帳票"
        '
        'ToolStrip_LS01
        '
        Me.ToolStrip_LS01.Name = "ToolStrip_LS01"
        Me.ToolStrip_LS01.Tag = "LS01"
        Me.ToolStrip_LS01.Text = "仕入明細表"
        '
        'ToolStrip_LS03
        '
        Me.ToolStrip_LS03.Name = "ToolStrip_LS03"
        Me.ToolStrip_LS03.Tag = "LS03"
        Me.ToolStrip_LS03.Text = "発注明細表"
        '
        'ToolStrip_LS04
        '
        Me.ToolStrip_LS04.Name = "ToolStrip_LS04"
        Me.ToolStrip_LS04.Tag = "LS04"
        Me.ToolStrip_LS04.Text = "発注残一覧表"
        '
        'ToolStrip_LS05
        '
        Me.ToolStrip_LS05.Name = "ToolStrip_LS05"
        Me.ToolStrip_LS05.Tag = "LS05"
        Me.ToolStrip_LS05.Text = "仕入返却一覧表"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        'ToolStrip_LS11
        '
        Me.ToolStrip_LS11.Name = "ToolStrip_LS11"
        Me.ToolStrip_LS11.Tag = "LS11"
        Me.ToolStrip_LS11.Text = "支払一覧表"
        '
        'ToolStrip_LS20
        '
        Me.ToolStrip_LS20.Name = "ToolStrip_LS20"
        Me.ToolStrip_LS20.Tag = "LS20"
        Me.ToolStrip_LS20.Text = "支払予定表"
        '
        'ToolStrip_LS21
        '
        Me.ToolStrip_LS21.Name = "ToolStrip_LS21"
        Me.ToolStrip_LS21.Tag = "LS21"
        Me.ToolStrip_LS21.Text = "支払明細表"
        '
        'ToolStrip_LS30
        '
        Me.ToolStrip_LS30.Name = "ToolStrip_LS30"
        Me.ToolStrip_LS30.Tag = "LS30"
        Me.ToolStrip_LS30.Text = "仕入先元帳"
        '
        'ToolStrip_LS31
        '
        Me.ToolStrip_LS31.Name = "ToolStrip_LS31"
        Me.ToolStrip_LS31.Tag = "LS31"
        Me.ToolStrip_LS31.Text = "買掛金元帳"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        '
        'ToolStrip_LS33
        '
        Me.ToolStrip_LS33.Name = "ToolStrip_LS33"
        Me.ToolStrip_LS33.Tag = "LS33"
        Me.ToolStrip_LS33.Text = "未払残高一覧表"
        '
        'ToolStrip_LS34
        '
        Me.ToolStrip_LS34.Name = "ToolStrip_LS34"
        Me.ToolStrip_LS34.Tag = "LS34"
        Me.ToolStrip_LS34.Text = "未払元帳"
        '
        '在庫管理帳票ToolStripMenuItem
        '
        Me.在庫管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LZ01, Me.ToolStrip_LZ11, Me.ToolStrip_LZ12, Me.ToolStrip_LZ13, Me.ToolStrip_LZ15})
        Me.在庫管理帳票ToolStripMenuItem.Name = "在庫管理帳票ToolStripMenuItem"
        Me.在庫管理帳票ToolStripMenuItem.Text = "在庫管理帳票"
        '
        'ToolStrip_LZ01
        '
        Me.ToolStrip_LZ01.Name = "ToolStrip_LZ01"
        Me.ToolStrip_LZ01.Tag = "LZ01"
        Me.ToolStrip_LZ01.Text = "入出庫明細表"
        '
        'ToolStrip_LZ11
        '
        Me.ToolStrip_LZ11.Name = "ToolStrip_LZ11"
        Me.ToolStrip_LZ11.Tag = "LZ11"
        Me.ToolStrip_LZ11.Text = "帳簿在庫一覧表"
        '
        'ToolStrip_LZ12
        '
        Me.ToolStrip_LZ12.Name = "ToolStrip_LZ12"
        Me.ToolStrip_LZ12.Tag = "LZ12"
        Me.ToolStrip_LZ12.Text = "在庫受払表"
        '
        'ToolStrip_LZ13
        '
        Me.ToolStrip_LZ13.Name = "ToolStrip_LZ13"
        Me.ToolStrip_LZ13.Tag = "LZ13"
        Me.ToolStrip_LZ13.Text = "在庫集計表"
        '
        'ToolStrip_LZ15
        '
        Me.ToolStrip_LZ15.Name = "ToolStrip_LZ15"
        Me.ToolStrip_LZ15.Tag = "LZ15"
        Me.ToolStrip_LZ15.Text = "修理状況一覧表"
        '
        'ハンディ管理帳票ToolStripMenuItem
        '
        Me.ハンディ管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LG81, Me.ToolStrip_LG82, Me.ToolStripMenuItem1})
        Me.ハンディ管理帳票ToolStripMenuItem.Name = "ハンディ管理帳票ToolStripMenuItem"
        Me.ハンディ管理帳票ToolStripMenuItem.Text = "ハンディ管理帳票"
        '
        'ToolStrip_LG81
        '
        Me.ToolStrip_LG81.Name = "ToolStrip_LG81"
        Me.ToolStrip_LG81.Tag = "LG81"
        Me.ToolStrip_LG81.Text = "バーコード印刷"
        '
        'ToolStrip_LG82
        '
        Me.ToolStrip_LG82.Name = "ToolStrip_LG82"
        Me.ToolStrip_LG82.Tag = "LG82"
        Me.ToolStrip_LG82.Text = "出荷検品リスト"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Tag = "LG85"
        Me.ToolStripMenuItem1.Text = "棚卸検品リスト"
        '
        'stsBottom
        '
        Me.stsBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlblTanmatu})
        Me.stsBottom.Location = New System.Drawing.Point(0, 578)
        Me.stsBottom.Name = "stsBottom"
        Me.stsBottom.Size = New System.Drawing.Size(1170, 22)
        Me.stsBottom.TabIndex = 4
        '
        'stlblTanmatu
        '
        Me.stlblTanmatu.Name = "stlblTanmatu"
        Me.stlblTanmatu.Size = New System.Drawing.Size(0, 17)
        Me.stlblTanmatu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bgWorker
        '
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlMain)
        Me.Panel1.Controls.Add(Me.pnlMenu)
        Me.Panel1.Controls.Add(Me.pnlfoot)
        Me.Panel1.Controls.Add(Me.pnlHead)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(640, 554)
        Me.Panel1.TabIndex = 1
        '
        'pnlHead
        '
        Me.pnlHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.pnlHead.Controls.Add(Me.lblCloudMsg)
        Me.pnlHead.Controls.Add(Me.lblSelfUserID)
        Me.pnlHead.Controls.Add(Me.Label2)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(640, 48)
        Me.pnlHead.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(12, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(640, 48)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "メインメニュー"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCloudMsg
        '
        Me.lblCloudMsg.AutoSize = True
        Me.lblCloudMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.lblCloudMsg.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCloudMsg.ForeColor = System.Drawing.Color.Yellow
        Me.lblCloudMsg.Location = New System.Drawing.Point(330, 6)
        Me.lblCloudMsg.Name = "lblCloudMsg"
        Me.lblCloudMsg.Size = New System.Drawing.Size(240, 13)
        Me.lblCloudMsg.TabIndex = 1
        Me.lblCloudMsg.Text = "デモ用データベースに接続しています"
        Me.lblCloudMsg.Visible = False
        '
        'lblSelfUserID
        '
        Me.lblSelfUserID.AutoSize = True
        Me.lblSelfUserID.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.lblSelfUserID.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelfUserID.ForeColor = System.Drawing.Color.White
        Me.lblSelfUserID.Location = New System.Drawing.Point(330, 26)
        Me.lblSelfUserID.Name = "lblSelfUserID"
        Me.lblSelfUserID.Size = New System.Drawing.Size(240, 13)
        Me.lblSelfUserID.TabIndex = 1
        Me.lblSelfUserID.Text = "ユーザID: "
        Me.lblSelfUserID.Visible = False
        '
        'pnlfoot
        '
        Me.pnlfoot.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlfoot.Controls.Add(Me.btnEnd0)
        Me.pnlfoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlfoot.Location = New System.Drawing.Point(0, 510)
        Me.pnlfoot.Name = "pnlfoot"
        Me.pnlfoot.Size = New System.Drawing.Size(640, 44)
        Me.pnlfoot.TabIndex = 3
        '
        'btnEnd0
        '
        Me.btnEnd0.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnEnd0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnd0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd0.ForeColor = System.Drawing.Color.White
        Me.btnEnd0.Location = New System.Drawing.Point(514, 6)
        Me.btnEnd0.Name = "btnEnd0"
        Me.btnEnd0.Size = New System.Drawing.Size(116, 32)
        Me.btnEnd0.TabIndex = 0
        Me.btnEnd0.Text = "終了"
        Me.btnEnd0.UseVisualStyleBackColor = False
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(12, 15)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(120, 15)
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlMenu
        '
        Me.pnlMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlMenu.Controls.Add(Me.pnlflowMenu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenu.Location = New System.Drawing.Point(0, 48)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(136, 462)
        Me.pnlMenu.TabIndex = 1
        '
        'pnlflowMenu
        '
        Me.pnlflowMenu.Controls.Add(Me.btnMenuRen)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSir)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuZai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuKai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuMst)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuRireki)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSys)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuHandy)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSeq)
        Me.pnlflowMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlflowMenu.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlflowMenu.Padding = New System.Windows.Forms.Padding(4, 6, 4, 4)
        Me.pnlflowMenu.WrapContents = False
        Me.pnlflowMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlflowMenu.Name = "pnlflowMenu"
        Me.pnlflowMenu.Size = New System.Drawing.Size(136, 462)
        Me.pnlflowMenu.TabIndex = 0
        '
        'btnMenuRen
        '
        Me.btnMenuRen.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuRen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRen.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuRen.ForeColor = System.Drawing.Color.White
        Me.btnMenuRen.Location = New System.Drawing.Point(6, 8)
        Me.btnMenuRen.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuRen.Name = "btnMenuRen"
        Me.btnMenuRen.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuRen.TabIndex = 0
        Me.btnMenuRen.Tag = "Ren"
        Me.btnMenuRen.Text = "販売・貸出"
        Me.btnMenuRen.UseVisualStyleBackColor = False
        '
        'btnMenuSir
        '
        Me.btnMenuSir.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSir.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuSir.ForeColor = System.Drawing.Color.White
        Me.btnMenuSir.Location = New System.Drawing.Point(6, 50)
        Me.btnMenuSir.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuSir.Name = "btnMenuSir"
        Me.btnMenuSir.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuSir.TabIndex = 1
        Me.btnMenuSir.Tag = "Sir"
        Me.btnMenuSir.Text = "仕入管理"
        Me.btnMenuSir.UseVisualStyleBackColor = False
        '
        'btnMenuZai
        '
        Me.btnMenuZai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuZai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuZai.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuZai.ForeColor = System.Drawing.Color.White
        Me.btnMenuZai.Location = New System.Drawing.Point(6, 92)
        Me.btnMenuZai.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuZai.Name = "btnMenuZai"
        Me.btnMenuZai.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuZai.TabIndex = 2
        Me.btnMenuZai.Tag = "Zai"
        Me.btnMenuZai.Text = "在庫管理"
        Me.btnMenuZai.UseVisualStyleBackColor = False
        '
        'btnMenuKai
        '
        Me.btnMenuKai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuKai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuKai.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuKai.ForeColor = System.Drawing.Color.White
        Me.btnMenuKai.Location = New System.Drawing.Point(6, 134)
        Me.btnMenuKai.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuKai.Name = "btnMenuKai"
        Me.btnMenuKai.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuKai.TabIndex = 3
        Me.btnMenuKai.Tag = "Kai"
        Me.btnMenuKai.Text = "会計連携"
        Me.btnMenuKai.UseVisualStyleBackColor = False
        '
        'btnMenuMst
        '
        Me.btnMenuMst.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuMst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuMst.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuMst.ForeColor = System.Drawing.Color.White
        Me.btnMenuMst.Location = New System.Drawing.Point(6, 176)
        Me.btnMenuMst.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuMst.Name = "btnMenuMst"
        Me.btnMenuMst.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuMst.TabIndex = 4
        Me.btnMenuMst.Tag = "Mst"
        Me.btnMenuMst.Text = "マスタ管理"
        Me.btnMenuMst.UseVisualStyleBackColor = False
        '
        'btnMenuRireki
        '
        Me.btnMenuRireki.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuRireki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRireki.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuRireki.ForeColor = System.Drawing.Color.White
        Me.btnMenuRireki.Location = New System.Drawing.Point(6, 218)
        Me.btnMenuRireki.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuRireki.Name = "btnMenuRireki"
        Me.btnMenuRireki.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuRireki.TabIndex = 5
        Me.btnMenuRireki.Tag = "Rireki"
        Me.btnMenuRireki.Text = "更新履歴"
        Me.btnMenuRireki.UseVisualStyleBackColor = False
        '
        'btnMenuSys
        '
        Me.btnMenuSys.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSys.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSys.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuSys.ForeColor = System.Drawing.Color.White
        Me.btnMenuSys.Location = New System.Drawing.Point(6, 260)
        Me.btnMenuSys.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuSys.Name = "btnMenuSys"
        Me.btnMenuSys.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuSys.TabIndex = 6
        Me.btnMenuSys.Tag = "Sys"
        Me.btnMenuSys.Text = "システム"
        Me.btnMenuSys.UseVisualStyleBackColor = False
        '
        'btnMenuHandy
        '
        Me.btnMenuHandy.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuHandy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuHandy.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuHandy.ForeColor = System.Drawing.Color.White
        Me.btnMenuHandy.Location = New System.Drawing.Point(6, 302)
        Me.btnMenuHandy.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuHandy.Name = "btnMenuHandy"
        Me.btnMenuHandy.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuHandy.TabIndex = 7
        Me.btnMenuHandy.Tag = "Handy"
        Me.btnMenuHandy.Text = "ハンディ"
        Me.btnMenuHandy.UseVisualStyleBackColor = False
        '
        'btnMenuSeq
        '
        Me.btnMenuSeq.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSeq.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSeq.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMenuSeq.ForeColor = System.Drawing.Color.White
        Me.btnMenuSeq.Location = New System.Drawing.Point(6, 344)
        Me.btnMenuSeq.Margin = New System.Windows.Forms.Padding(2, 2, 2, 4)
        Me.btnMenuSeq.Name = "btnMenuSeq"
        Me.btnMenuSeq.Size = New System.Drawing.Size(124, 36)
        Me.btnMenuSeq.TabIndex = 8
        Me.btnMenuSeq.Tag = "Seq"
        Me.btnMenuSeq.Text = "請求管理"
        Me.btnMenuSeq.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.tabMenu)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(136, 48)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(504, 462)
        Me.pnlMain.TabIndex = 2
        '
        'tabMenu
        '
        Me.tabMenu.Controls.Add(Me.TabPage1)
        Me.tabMenu.Controls.Add(Me.TabPage2)
        Me.tabMenu.Controls.Add(Me.TabPage3)
        Me.tabMenu.Controls.Add(Me.TabPage4)
        Me.tabMenu.Controls.Add(Me.TabPage5)
        Me.tabMenu.Controls.Add(Me.TabPage6)
        Me.tabMenu.Controls.Add(Me.TabPage7)
        Me.tabMenu.Controls.Add(Me.TabPage8)
        Me.tabMenu.Controls.Add(Me.TabPage9)
        Me.tabMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMenu.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabMenu.Location = New System.Drawing.Point(0, 0)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.SelectedIndex = 0
        Me.tabMenu.Size = New System.Drawing.Size(504, 462)
        Me.tabMenu.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlUri1)
        Me.TabPage1.Controls.Add(Me.pnlUri2)
        Me.TabPage1.Controls.Add(Me.btnRenDoc)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(496, 436)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "Ren"
        Me.TabPage1.Text = "販売・貸出"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlUri1
        '
        Me.pnlUri1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUri1.Controls.Add(Me.btnD01)
        Me.pnlUri1.Controls.Add(Me.Button2)
        Me.pnlUri1.Controls.Add(Me.Button3)
        Me.pnlUri1.Controls.Add(Me.Button4)
        Me.pnlUri1.Controls.Add(Me.Button7)
        Me.pnlUri1.Controls.Add(Me.Button8)
        Me.pnlUri1.Controls.Add(Me.Button9)
        Me.pnlUri1.Location = New System.Drawing.Point(6, 6)
        Me.pnlUri1.Name = "pnlUri1"
        Me.pnlUri1.Size = New System.Drawing.Size(484, 138)
        Me.pnlUri1.TabIndex = 0
        '
        'btnD01
        '
        Me.btnD01.BackColor = System.Drawing.Color.White
        Me.btnD01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnD01.Location = New System.Drawing.Point(6, 4)
        Me.btnD01.Name = "btnD01"
        Me.btnD01.Size = New System.Drawing.Size(152, 38)
        Me.btnD01.TabIndex = 0
        Me.btnD01.Tag = "D01"
        Me.btnD01.Text = "見積入力"
        Me.btnD01.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Location = New System.Drawing.Point(166, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(152, 38)
        Me.Button2.TabIndex = 1
        Me.Button2.Tag = "D06"
        Me.Button2.Text = "受注入力"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.White
        Me.Button3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.Location = New System.Drawing.Point(326, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(152, 38)
        Me.Button3.TabIndex = 2
        Me.Button3.Tag = "D11"
        Me.Button3.Text = "売上入力"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.White
        Me.Button4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.Location = New System.Drawing.Point(6, 48)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(152, 38)
        Me.Button4.TabIndex = 3
        Me.Button4.Tag = "D13"
        Me.Button4.Text = "返却入力"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.White
        Me.Button7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button7.Location = New System.Drawing.Point(166, 48)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(152, 38)
        Me.Button7.TabIndex = 4
        Me.Button7.Tag = "D61"
        Me.Button7.Text = "修理入力"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.White
        Me.Button8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button8.Location = New System.Drawing.Point(326, 48)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(152, 38)
        Me.Button8.TabIndex = 5
        Me.Button8.Tag = "F32"
        Me.Button8.Text = "一括出荷処理"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.White
        Me.Button9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button9.Location = New System.Drawing.Point(6, 92)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(152, 38)
        Me.Button9.TabIndex = 6
        Me.Button9.Tag = "F33"
        Me.Button9.Text = "一括計上処理"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'pnlUri2
        '
        Me.pnlUri2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUri2.Controls.Add(Me.Button1)
        Me.pnlUri2.Controls.Add(Me.Button16)
        Me.pnlUri2.Controls.Add(Me.Button17)
        Me.pnlUri2.Controls.Add(Me.Button18)
        Me.pnlUri2.Controls.Add(Me.Button19)
        Me.pnlUri2.Controls.Add(Me.Button23)
        Me.pnlUri2.Controls.Add(Me.Button24)
        Me.pnlUri2.Location = New System.Drawing.Point(6, 152)
        Me.pnlUri2.Name = "pnlUri2"
        Me.pnlUri2.Size = New System.Drawing.Size(484, 138)
        Me.pnlUri2.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(6, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 38)
        Me.Button1.TabIndex = 0
        Me.Button1.Tag = "DL01"
        Me.Button1.Text = "見積書"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.White
        Me.Button16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button16.Location = New System.Drawing.Point(166, 4)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(152, 38)
        Me.Button16.TabIndex = 1
        Me.Button16.Tag = "DL06"
        Me.Button16.Text = "出荷指示書"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.White
        Me.Button17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button17.Location = New System.Drawing.Point(326, 4)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(152, 38)
        Me.Button17.TabIndex = 2
        Me.Button17.Tag = "DL11"
        Me.Button17.Text = "納品書"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.White
        Me.Button18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button18.Location = New System.Drawing.Point(6, 48)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(152, 38)
        Me.Button18.TabIndex = 3
        Me.Button18.Tag = "LG03"
        Me.Button18.Text = "貸出照会"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.White
        Me.Button19.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button19.Location = New System.Drawing.Point(166, 48)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(152, 38)
        Me.Button19.TabIndex = 4
        Me.Button19.Tag = "LG04"
        Me.Button19.Text = "日別在庫照会"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.White
        Me.Button23.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button23.Location = New System.Drawing.Point(326, 48)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(152, 38)
        Me.Button23.TabIndex = 5
        Me.Button23.Tag = "LG01"
        Me.Button23.Text = "商品予定表"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.White
        Me.Button24.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button24.Location = New System.Drawing.Point(6, 92)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(152, 38)
        Me.Button24.TabIndex = 6
        Me.Button24.Tag = "LG02"
        Me.Button24.Text = "入出荷予定表"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'btnRenDoc
        '
        Me.btnRenDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnRenDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRenDoc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnRenDoc.ForeColor = System.Drawing.Color.White
        Me.btnRenDoc.Location = New System.Drawing.Point(340, 298)
        Me.btnRenDoc.Name = "btnRenDoc"
        Me.btnRenDoc.Size = New System.Drawing.Size(150, 30)
        Me.btnRenDoc.TabIndex = 9
        Me.btnRenDoc.Text = "管理帳票　》"
        Me.btnRenDoc.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnlSir)
        Me.TabPage2.Controls.Add(Me.btnSirDoc)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(496, 436)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "Sir"
        Me.TabPage2.Text = "仕入管理"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnlSir
        '
        Me.pnlSir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSir.Controls.Add(Me.btnD21)
        Me.pnlSir.Controls.Add(Me.Button31)
        Me.pnlSir.Controls.Add(Me.Button32)
        Me.pnlSir.Controls.Add(Me.Button33)
        Me.pnlSir.Controls.Add(Me.Button47)
        Me.pnlSir.Controls.Add(Me.Button25)
        Me.pnlSir.Controls.Add(Me.Button35)
        Me.pnlSir.Location = New System.Drawing.Point(6, 6)
        Me.pnlSir.Name = "pnlSir"
        Me.pnlSir.Size = New System.Drawing.Size(484, 138)
        Me.pnlSir.TabIndex = 0
        '
        'btnD21
        '
        Me.btnD21.BackColor = System.Drawing.Color.White
        Me.btnD21.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnD21.Location = New System.Drawing.Point(6, 4)
        Me.btnD21.Name = "btnD21"
        Me.btnD21.Size = New System.Drawing.Size(152, 38)
        Me.btnD21.TabIndex = 0
        Me.btnD21.Tag = "D21"
        Me.btnD21.Text = "発注入力"
        Me.btnD21.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.White
        Me.Button31.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button31.Location = New System.Drawing.Point(166, 4)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(152, 38)
        Me.Button31.TabIndex = 1
        Me.Button31.Tag = "D31"
        Me.Button31.Text = "仕入入力"
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.White
        Me.Button32.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button32.Location = New System.Drawing.Point(326, 4)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(152, 38)
        Me.Button32.TabIndex = 2
        Me.Button32.Tag = "D33"
        Me.Button32.Text = "仕入返却入力"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.White
        Me.Button33.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button33.Location = New System.Drawing.Point(6, 48)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(152, 38)
        Me.Button33.TabIndex = 3
        Me.Button33.Tag = "D81"
        Me.Button33.Text = "支払入力"
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.White
        Me.Button47.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button47.Location = New System.Drawing.Point(166, 48)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(152, 38)
        Me.Button47.TabIndex = 4
        Me.Button47.Tag = "DL21"
        Me.Button47.Text = "注文書"
        Me.Button47.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.White
        Me.Button25.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button25.Location = New System.Drawing.Point(326, 48)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(152, 38)
        Me.Button25.TabIndex = 5
        Me.Button25.Tag = "F51"
        Me.Button25.Text = "未払計上処理"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.White
        Me.Button35.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button35.Location = New System.Drawing.Point(6, 92)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(152, 38)
        Me.Button35.TabIndex = 6
        Me.Button35.Tag = "M55"
        Me.Button35.Text = "仕入先別商品単価登録"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'btnSirDoc
        '
        Me.btnSirDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnSirDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSirDoc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSirDoc.ForeColor = System.Drawing.Color.White
        Me.btnSirDoc.Location = New System.Drawing.Point(340, 152)
        Me.btnSirDoc.Name = "btnSirDoc"
        Me.btnSirDoc.Size = New System.Drawing.Size(150, 30)
        Me.btnSirDoc.TabIndex = 9
        Me.btnSirDoc.Text = "管理帳票　》"
        Me.btnSirDoc.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlZaiko1)
        Me.TabPage3.Controls.Add(Me.btnZaiDoc)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(496, 436)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "Zai"
        Me.TabPage3.Text = "在庫管理"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlZaiko1
        '
        Me.pnlZaiko1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlZaiko1.Controls.Add(Me.Button57)
        Me.pnlZaiko1.Controls.Add(Me.Button58)
        Me.pnlZaiko1.Controls.Add(Me.Button63)
        Me.pnlZaiko1.Location = New System.Drawing.Point(6, 6)
        Me.pnlZaiko1.Name = "pnlZaiko1"
        Me.pnlZaiko1.Size = New System.Drawing.Size(484, 50)
        Me.pnlZaiko1.TabIndex = 0
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.White
        Me.Button57.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button57.Location = New System.Drawing.Point(6, 4)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(152, 38)
        Me.Button57.TabIndex = 0
        Me.Button57.Tag = "D41"
        Me.Button57.Text = "入出庫入力"
        Me.Button57.UseVisualStyleBackColor = False
        '
        'Button58
        '
        Me.Button58.BackColor = System.Drawing.Color.White
        Me.Button58.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button58.Location = New System.Drawing.Point(166, 4)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(152, 38)
        Me.Button58.TabIndex = 1
        Me.Button58.Tag = "D51"
        Me.Button58.Text = "棚卸入力"
        Me.Button58.UseVisualStyleBackColor = False
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.White
        Me.Button63.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button63.Location = New System.Drawing.Point(326, 4)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(152, 38)
        Me.Button63.TabIndex = 2
        Me.Button63.Tag = "F02"
        Me.Button63.Text = "開始在庫登録"
        Me.Button63.UseVisualStyleBackColor = False
        '
        'btnZaiDoc
        '
        Me.btnZaiDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnZaiDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZaiDoc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZaiDoc.ForeColor = System.Drawing.Color.White
        Me.btnZaiDoc.Location = New System.Drawing.Point(340, 64)
        Me.btnZaiDoc.Name = "btnZaiDoc"
        Me.btnZaiDoc.Size = New System.Drawing.Size(150, 30)
        Me.btnZaiDoc.TabIndex = 9
        Me.btnZaiDoc.Text = "管理帳票　》"
        Me.btnZaiDoc.UseVisualStyleBackColor = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.pnlKaikei)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(496, 436)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "Kai"
        Me.TabPage4.Text = "会計連携"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'pnlKaikei
        '
        Me.pnlKaikei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKaikei.Controls.Add(Me.Button62)
        Me.pnlKaikei.Controls.Add(Me.Button69)
        Me.pnlKaikei.Controls.Add(Me.Button71)
        Me.pnlKaikei.Controls.Add(Me.Button70)
        Me.pnlKaikei.Location = New System.Drawing.Point(6, 6)
        Me.pnlKaikei.Name = "pnlKaikei"
        Me.pnlKaikei.Size = New System.Drawing.Size(484, 94)
        Me.pnlKaikei.TabIndex = 0
        '
        'Button62
        '
        Me.Button62.BackColor = System.Drawing.Color.White
        Me.Button62.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button62.Location = New System.Drawing.Point(6, 4)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(152, 38)
        Me.Button62.TabIndex = 0
        Me.Button62.Tag = "F21"
        Me.Button62.Text = "弥生会計連携設定"
        Me.Button62.UseVisualStyleBackColor = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.White
        Me.Button69.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button69.Location = New System.Drawing.Point(166, 4)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(152, 38)
        Me.Button69.TabIndex = 1
        Me.Button69.Tag = "C81"
        Me.Button69.Text = "弥生会計仕訳データ作成"
        Me.Button69.UseVisualStyleBackColor = False
        '
        'Button71
        '
        Me.Button71.BackColor = System.Drawing.Color.White
        Me.Button71.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button71.Location = New System.Drawing.Point(326, 4)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(152, 38)
        Me.Button71.TabIndex = 2
        Me.Button71.Tag = "F22"
        Me.Button71.Text = "奉行連携設定"
        Me.Button71.UseVisualStyleBackColor = False
        '
        'Button70
        '
        Me.Button70.BackColor = System.Drawing.Color.White
        Me.Button70.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button70.Location = New System.Drawing.Point(6, 48)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(152, 38)
        Me.Button70.TabIndex = 3
        Me.Button70.Tag = "C82"
        Me.Button70.Text = "奉行仕訳データ作成"
        Me.Button70.UseVisualStyleBackColor = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.pnlMaster)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(496, 436)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Tag = "Mst"
        Me.TabPage5.Text = "マスタ管理"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pnlMaster
        '
        Me.pnlMaster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMaster.Controls.Add(Me.Button59)
        Me.pnlMaster.Controls.Add(Me.Button76)
        Me.pnlMaster.Controls.Add(Me.Button77)
        Me.pnlMaster.Controls.Add(Me.Button78)
        Me.pnlMaster.Controls.Add(Me.Button79)
        Me.pnlMaster.Controls.Add(Me.Button80)
        Me.pnlMaster.Controls.Add(Me.Button84)
        Me.pnlMaster.Controls.Add(Me.Button85)
        Me.pnlMaster.Controls.Add(Me.Button86)
        Me.pnlMaster.Controls.Add(Me.Button87)
        Me.pnlMaster.Controls.Add(Me.Button89)
        Me.pnlMaster.Controls.Add(Me.Button82)
        Me.pnlMaster.Controls.Add(Me.Button81)
        Me.pnlMaster.Controls.Add(Me.Button6)
        Me.pnlMaster.Controls.Add(Me.Button49)
        Me.pnlMaster.Location = New System.Drawing.Point(6, 6)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.Size = New System.Drawing.Size(484, 226)
        Me.pnlMaster.TabIndex = 0
        '
        'Button59
        '
        Me.Button59.BackColor = System.Drawing.Color.White
        Me.Button59.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button59.Location = New System.Drawing.Point(6, 4)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(152, 38)
        Me.Button59.TabIndex = 0
        Me.Button59.Tag = "M32"
        Me.Button59.Text = "得意先登録"
        Me.Button59.UseVisualStyleBackColor = False
        '
        'Button76
        '
        Me.Button76.BackColor = System.Drawing.Color.White
        Me.Button76.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button76.Location = New System.Drawing.Point(166, 4)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(152, 38)
        Me.Button76.TabIndex = 1
        Me.Button76.Tag = "M42"
        Me.Button76.Text = "仕入先登録"
        Me.Button76.UseVisualStyleBackColor = False
        '
        'Button77
        '
        Me.Button77.BackColor = System.Drawing.Color.White
        Me.Button77.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button77.Location = New System.Drawing.Point(326, 4)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(152, 38)
        Me.Button77.TabIndex = 2
        Me.Button77.Tag = "M52"
        Me.Button77.Text = "商品登録"
        Me.Button77.UseVisualStyleBackColor = False
        '
        'Button78
        '
        Me.Button78.BackColor = System.Drawing.Color.White
        Me.Button78.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button78.Location = New System.Drawing.Point(6, 48)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(152, 38)
        Me.Button78.TabIndex = 3
        Me.Button78.Tag = "M29"
        Me.Button78.Text = "担当者登録"
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Button79
        '
        Me.Button79.BackColor = System.Drawing.Color.White
        Me.Button79.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button79.Location = New System.Drawing.Point(166, 48)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(152, 38)
        Me.Button79.TabIndex = 4
        Me.Button79.Tag = "M54"
        Me.Button79.Text = "得意先別商品単価登録"
        Me.Button79.UseVisualStyleBackColor = False
        '
        'Button80
        '
        Me.Button80.BackColor = System.Drawing.Color.White
        Me.Button80.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button80.Location = New System.Drawing.Point(326, 48)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(152, 38)
        Me.Button80.TabIndex = 5
        Me.Button80.Tag = "M61"
        Me.Button80.Text = "商品別期間単価登録"
        Me.Button80.UseVisualStyleBackColor = False
        '
        'Button84
        '
        Me.Button84.BackColor = System.Drawing.Color.White
        Me.Button84.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button84.Location = New System.Drawing.Point(6, 92)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(152, 38)
        Me.Button84.TabIndex = 6
        Me.Button84.Tag = "M59"
        Me.Button84.Text = "セット品登録"
        Me.Button84.UseVisualStyleBackColor = False
        '
        'Button85
        '
        Me.Button85.BackColor = System.Drawing.Color.White
        Me.Button85.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button85.Location = New System.Drawing.Point(166, 92)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(152, 38)
        Me.Button85.TabIndex = 7
        Me.Button85.Tag = "M62"
        Me.Button85.Text = "商品種別登録"
        Me.Button85.UseVisualStyleBackColor = False
        '
        'Button86
        '
        Me.Button86.BackColor = System.Drawing.Color.White
        Me.Button86.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button86.Location = New System.Drawing.Point(326, 92)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(152, 38)
        Me.Button86.TabIndex = 8
        Me.Button86.Tag = "M21"
        Me.Button86.Text = "補助分類登録"
        Me.Button86.UseVisualStyleBackColor = False
        '
        'Button87
        '
        Me.Button87.BackColor = System.Drawing.Color.White
        Me.Button87.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button87.Location = New System.Drawing.Point(6, 136)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(152, 38)
        Me.Button87.TabIndex = 9
        Me.Button87.Tag = "M63"
        Me.Button87.Text = "請求先残高登録"
        Me.Button87.UseVisualStyleBackColor = False
        '
        'Button89
        '
        Me.Button89.BackColor = System.Drawing.Color.White
        Me.Button89.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button89.Location = New System.Drawing.Point(166, 136)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(152, 38)
        Me.Button89.TabIndex = 10
        Me.Button89.Tag = "ML61"
        Me.Button89.Text = "宛名ラベル発行"
        Me.Button89.UseVisualStyleBackColor = False
        '
        'Button82
        '
        Me.Button82.BackColor = System.Drawing.Color.White
        Me.Button82.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button82.Location = New System.Drawing.Point(326, 136)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(152, 38)
        Me.Button82.TabIndex = 11
        Me.Button82.Tag = "M20"
        Me.Button82.Text = "事業所登録"
        Me.Button82.UseVisualStyleBackColor = False
        '
        'Button81
        '
        Me.Button81.BackColor = System.Drawing.Color.White
        Me.Button81.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button81.Location = New System.Drawing.Point(6, 180)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(152, 38)
        Me.Button81.TabIndex = 12
        Me.Button81.Tag = "M27"
        Me.Button81.Text = "地区登録"
        Me.Button81.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.White
        Me.Button6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.Location = New System.Drawing.Point(166, 180)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(152, 38)
        Me.Button6.TabIndex = 13
        Me.Button6.Tag = "M31"
        Me.Button6.Text = "得意先分類登録"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.White
        Me.Button49.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button49.Location = New System.Drawing.Point(326, 180)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(152, 38)
        Me.Button49.TabIndex = 14
        Me.Button49.Tag = "M41"
        Me.Button49.Text = "仕入先分類登録"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Button109)
        Me.TabPage6.Controls.Add(Me.Button111)
        Me.TabPage6.Controls.Add(Me.Button112)
        Me.TabPage6.Controls.Add(Me.Button113)
        Me.TabPage6.Controls.Add(Me.Button114)
        Me.TabPage6.Controls.Add(Me.Button115)
        Me.TabPage6.Controls.Add(Me.Button5)
        Me.TabPage6.Controls.Add(Me.Button38)
        Me.TabPage6.Controls.Add(Me.Button45)
        Me.TabPage6.Controls.Add(Me.Button48)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(496, 436)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Tag = "Rireki"
        Me.TabPage6.Text = "更新履歴"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Button109
        '
        Me.Button109.BackColor = System.Drawing.Color.White
        Me.Button109.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button109.Location = New System.Drawing.Point(7, 10)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(152, 38)
        Me.Button109.TabIndex = 0
        Me.Button109.Tag = "DR01"
        Me.Button109.Text = "見積更新履歴照会"
        Me.Button109.UseVisualStyleBackColor = False
        '
        'Button111
        '
        Me.Button111.BackColor = System.Drawing.Color.White
        Me.Button111.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button111.Location = New System.Drawing.Point(167, 10)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(152, 38)
        Me.Button111.TabIndex = 1
        Me.Button111.Tag = "DR06"
        Me.Button111.Text = "受注更新履歴照会"
        Me.Button111.UseVisualStyleBackColor = False
        '
        'Button112
        '
        Me.Button112.BackColor = System.Drawing.Color.White
        Me.Button112.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button112.Location = New System.Drawing.Point(327, 10)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(152, 38)
        Me.Button112.TabIndex = 2
        Me.Button112.Tag = "DR11"
        Me.Button112.Text = "売上更新履歴照会"
        Me.Button112.UseVisualStyleBackColor = False
        '
        'Button113
        '
        Me.Button113.BackColor = System.Drawing.Color.White
        Me.Button113.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button113.Location = New System.Drawing.Point(7, 54)
        Me.Button113.Name = "Button113"
        Me.Button113.Size = New System.Drawing.Size(152, 38)
        Me.Button113.TabIndex = 3
        Me.Button113.Tag = "DR31"
        Me.Button113.Text = "仕入更新履歴照会"
        Me.Button113.UseVisualStyleBackColor = False
        '
        'Button114
        '
        Me.Button114.BackColor = System.Drawing.Color.White
        Me.Button114.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button114.Location = New System.Drawing.Point(167, 54)
        Me.Button114.Name = "Button114"
        Me.Button114.Size = New System.Drawing.Size(152, 38)
        Me.Button114.TabIndex = 4
        Me.Button114.Tag = "DR41"
        Me.Button114.Text = "入出庫更新履歴照会"
        Me.Button114.UseVisualStyleBackColor = False
        '
        'Button115
        '
        Me.Button115.BackColor = System.Drawing.Color.White
        Me.Button115.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button115.Location = New System.Drawing.Point(327, 54)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(152, 38)
        Me.Button115.TabIndex = 5
        Me.Button115.Tag = "DR71"
        Me.Button115.Text = "入金更新履歴照会"
        Me.Button115.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.White
        Me.Button5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.Location = New System.Drawing.Point(7, 98)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(152, 38)
        Me.Button5.TabIndex = 6
        Me.Button5.Tag = "DR81"
        Me.Button5.Text = "支払更新履歴照会"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.White
        Me.Button38.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button38.Location = New System.Drawing.Point(167, 98)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(152, 38)
        Me.Button38.TabIndex = 7
        Me.Button38.Tag = "MR32"
        Me.Button38.Text = "得意先履歴照会"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.White
        Me.Button45.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button45.Location = New System.Drawing.Point(327, 98)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(152, 38)
        Me.Button45.TabIndex = 8
        Me.Button45.Tag = "MR42"
        Me.Button45.Text = "仕入先履歴照会"
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.White
        Me.Button48.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button48.Location = New System.Drawing.Point(7, 142)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(152, 38)
        Me.Button48.TabIndex = 9
        Me.Button48.Tag = "MR52"
        Me.Button48.Text = "商品履歴照会"
        Me.Button48.UseVisualStyleBackColor = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.pnlSystem)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(496, 436)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Tag = "Sys"
        Me.TabPage7.Text = "システム"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'pnlSystem
        '
        Me.pnlSystem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSystem.Controls.Add(Me.Button96)
        Me.pnlSystem.Controls.Add(Me.Button97)
        Me.pnlSystem.Controls.Add(Me.Button98)
        Me.pnlSystem.Controls.Add(Me.Button99)
        Me.pnlSystem.Controls.Add(Me.Button100)
        Me.pnlSystem.Controls.Add(Me.Button101)
        Me.pnlSystem.Controls.Add(Me.Button102)
        Me.pnlSystem.Controls.Add(Me.Button103)
        Me.pnlSystem.Controls.Add(Me.Button104)
        Me.pnlSystem.Controls.Add(Me.Button105)
        Me.pnlSystem.Controls.Add(Me.Button106)
        Me.pnlSystem.Controls.Add(Me.Button108)
        Me.pnlSystem.Location = New System.Drawing.Point(6, 6)
        Me.pnlSystem.Name = "pnlSystem"
        Me.pnlSystem.Size = New System.Drawing.Size(484, 182)
        Me.pnlSystem.TabIndex = 0
        '
        'Button96
        '
        Me.Button96.BackColor = System.Drawing.Color.White
        Me.Button96.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button96.Location = New System.Drawing.Point(6, 4)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(152, 38)
        Me.Button96.TabIndex = 0
        Me.Button96.Tag = "C15"
        Me.Button96.Text = "運用設定"
        Me.Button96.UseVisualStyleBackColor = False
        '
        'Button97
        '
        Me.Button97.BackColor = System.Drawing.Color.White
        Me.Button97.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button97.Location = New System.Drawing.Point(166, 4)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(152, 38)
        Me.Button97.TabIndex = 1
        Me.Button97.Tag = "M02"
        Me.Button97.Text = "自社情報登録"
        Me.Button97.UseVisualStyleBackColor = False
        '
        'Button98
        '
        Me.Button98.BackColor = System.Drawing.Color.White
        Me.Button98.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button98.Location = New System.Drawing.Point(326, 4)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(152, 38)
        Me.Button98.TabIndex = 2
        Me.Button98.Tag = "M30"
        Me.Button98.Text = "担当者機能制限"
        Me.Button98.UseVisualStyleBackColor = False
        '
        'Button99
        '
        Me.Button99.BackColor = System.Drawing.Color.White
        Me.Button99.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button99.Location = New System.Drawing.Point(6, 48)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(152, 38)
        Me.Button99.TabIndex = 3
        Me.Button99.Tag = "C03"
        Me.Button99.Text = "伝票番号設定"
        Me.Button99.UseVisualStyleBackColor = False
        '
        'Button100
        '
        Me.Button100.BackColor = System.Drawing.Color.White
        Me.Button100.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button100.Location = New System.Drawing.Point(166, 48)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(152, 38)
        Me.Button100.TabIndex = 4
        Me.Button100.Tag = "C06"
        Me.Button100.Text = "伝票区分設定"
        Me.Button100.UseVisualStyleBackColor = False
        '
        'Button101
        '
        Me.Button101.BackColor = System.Drawing.Color.White
        Me.Button101.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button101.Location = New System.Drawing.Point(326, 48)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(152, 38)
        Me.Button101.TabIndex = 5
        Me.Button101.Tag = "F70"
        Me.Button101.Text = "コード変更"
        Me.Button101.UseVisualStyleBackColor = False
        '
        'Button102
        '
        Me.Button102.BackColor = System.Drawing.Color.White
        Me.Button102.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button102.Location = New System.Drawing.Point(6, 92)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(152, 38)
        Me.Button102.TabIndex = 6
        Me.Button102.Tag = "F01"
        Me.Button102.Text = "マスタインポート"
        Me.Button102.UseVisualStyleBackColor = False
        '
        'Button103
        '
        Me.Button103.BackColor = System.Drawing.Color.White
        Me.Button103.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button103.Location = New System.Drawing.Point(166, 92)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(152, 38)
        Me.Button103.TabIndex = 7
        Me.Button103.Tag = "C22"
        Me.Button103.Text = "伝票インポート"
        Me.Button103.UseVisualStyleBackColor = False
        '
        'Button104
        '
        Me.Button104.BackColor = System.Drawing.Color.White
        Me.Button104.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button104.Location = New System.Drawing.Point(326, 92)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(152, 38)
        Me.Button104.TabIndex = 8
        Me.Button104.Tag = "C30"
        Me.Button104.Text = "データ削除処理"
        Me.Button104.UseVisualStyleBackColor = False
        '
        'Button105
        '
        Me.Button105.BackColor = System.Drawing.Color.White
        Me.Button105.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button105.Location = New System.Drawing.Point(6, 136)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(152, 38)
        Me.Button105.TabIndex = 9
        Me.Button105.Tag = "F71"
        Me.Button105.Text = "締処理"
        Me.Button105.UseVisualStyleBackColor = False
        '
        'Button106
        '
        Me.Button106.BackColor = System.Drawing.Color.White
        Me.Button106.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button106.Location = New System.Drawing.Point(166, 136)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(152, 38)
        Me.Button106.TabIndex = 10
        Me.Button106.Tag = "F15"
        Me.Button106.Text = "DBバックアップ"
        Me.Button106.UseVisualStyleBackColor = False
        '
        'Button108
        '
        Me.Button108.BackColor = System.Drawing.Color.White
        Me.Button108.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button108.Location = New System.Drawing.Point(326, 136)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(152, 38)
        Me.Button108.TabIndex = 11
        Me.Button108.Tag = "M01"
        Me.Button108.Text = "消費税率設定"
        Me.Button108.UseVisualStyleBackColor = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Button126)
        Me.TabPage8.Controls.Add(Me.Button128)
        Me.TabPage8.Controls.Add(Me.Button129)
        Me.TabPage8.Controls.Add(Me.Button130)
        Me.TabPage8.Controls.Add(Me.btnHandyDoc)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(496, 436)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Tag = "Handy"
        Me.TabPage8.Text = "ハンディ"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Button126
        '
        Me.Button126.BackColor = System.Drawing.Color.White
        Me.Button126.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button126.Location = New System.Drawing.Point(7, 10)
        Me.Button126.Name = "Button126"
        Me.Button126.Size = New System.Drawing.Size(152, 38)
        Me.Button126.TabIndex = 0
        Me.Button126.Tag = "F34"
        Me.Button126.Text = "ハンディ連携処理"
        Me.Button126.UseVisualStyleBackColor = False
        '
        'Button128
        '
        Me.Button128.BackColor = System.Drawing.Color.White
        Me.Button128.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button128.Location = New System.Drawing.Point(167, 10)
        Me.Button128.Name = "Button128"
        Me.Button128.Size = New System.Drawing.Size(152, 38)
        Me.Button128.TabIndex = 1
        Me.Button128.Tag = "LG81"
        Me.Button128.Text = "バーコード印刷"
        Me.Button128.UseVisualStyleBackColor = False
        '
        'Button129
        '
        Me.Button129.BackColor = System.Drawing.Color.White
        Me.Button129.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button129.Location = New System.Drawing.Point(327, 10)
        Me.Button129.Name = "Button129"
        Me.Button129.Size = New System.Drawing.Size(152, 38)
        Me.Button129.TabIndex = 2
        Me.Button129.Tag = "LG82"
        Me.Button129.Text = "出荷検品リスト"
        Me.Button129.UseVisualStyleBackColor = False
        '
        'Button130
        '
        Me.Button130.BackColor = System.Drawing.Color.White
        Me.Button130.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button130.Location = New System.Drawing.Point(7, 54)
        Me.Button130.Name = "Button130"
        Me.Button130.Size = New System.Drawing.Size(152, 38)
        Me.Button130.TabIndex = 3
        Me.Button130.Tag = "LG84"
        Me.Button130.Text = "商品追跡表"
        Me.Button130.UseVisualStyleBackColor = False
        '
        'btnHandyDoc
        '
        Me.btnHandyDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnHandyDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHandyDoc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnHandyDoc.ForeColor = System.Drawing.Color.White
        Me.btnHandyDoc.Location = New System.Drawing.Point(340, 102)
        Me.btnHandyDoc.Name = "btnHandyDoc"
        Me.btnHandyDoc.Size = New System.Drawing.Size(150, 30)
        Me.btnHandyDoc.TabIndex = 9
        Me.btnHandyDoc.Text = "管理帳票　》"
        Me.btnHandyDoc.UseVisualStyleBackColor = False
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Panel2)
        Me.TabPage9.Controls.Add(Me.btnSeqDoc)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(496, 436)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Tag = "Seq"
        Me.TabPage9.Text = "請求管理"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button138)
        Me.Panel2.Controls.Add(Me.Button140)
        Me.Panel2.Controls.Add(Me.Button141)
        Me.Panel2.Controls.Add(Me.Button142)
        Me.Panel2.Controls.Add(Me.Button10)
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Controls.Add(Me.Button12)
        Me.Panel2.Location = New System.Drawing.Point(6, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(484, 138)
        Me.Panel2.TabIndex = 0
        '
        'Button138
        '
        Me.Button138.BackColor = System.Drawing.Color.White
        Me.Button138.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button138.Location = New System.Drawing.Point(6, 4)
        Me.Button138.Name = "Button138"
        Me.Button138.Size = New System.Drawing.Size(152, 38)
        Me.Button138.TabIndex = 0
        Me.Button138.Tag = "F41"
        Me.Button138.Text = "請求締処理"
        Me.Button138.UseVisualStyleBackColor = False
        '
        'Button140
        '
        Me.Button140.BackColor = System.Drawing.Color.White
        Me.Button140.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button140.Location = New System.Drawing.Point(166, 4)
        Me.Button140.Name = "Button140"
        Me.Button140.Size = New System.Drawing.Size(152, 38)
        Me.Button140.TabIndex = 1
        Me.Button140.Tag = "DL18"
        Me.Button140.Text = "請求書"
        Me.Button140.UseVisualStyleBackColor = False
        '
        'Button141
        '
        Me.Button141.BackColor = System.Drawing.Color.White
        Me.Button141.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button141.Location = New System.Drawing.Point(326, 4)
        Me.Button141.Name = "Button141"
        Me.Button141.Size = New System.Drawing.Size(152, 38)
        Me.Button141.TabIndex = 2
        Me.Button141.Tag = "DL19"
        Me.Button141.Text = "受注別請求書"
        Me.Button141.UseVisualStyleBackColor = False
        '
        'Button142
        '
        Me.Button142.BackColor = System.Drawing.Color.White
        Me.Button142.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button142.Location = New System.Drawing.Point(6, 48)
        Me.Button142.Name = "Button142"
        Me.Button142.Size = New System.Drawing.Size(152, 38)
        Me.Button142.TabIndex = 3
        Me.Button142.Tag = "D71"
        Me.Button142.Text = "入金入力"
        Me.Button142.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.White
        Me.Button10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button10.Location = New System.Drawing.Point(166, 48)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(152, 38)
        Me.Button10.TabIndex = 4
        Me.Button10.Tag = "D73"
        Me.Button10.Text = "FB引落入金入力"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.White
        Me.Button11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button11.Location = New System.Drawing.Point(326, 48)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(152, 38)
        Me.Button11.TabIndex = 5
        Me.Button11.Tag = "C21"
        Me.Button11.Text = "FB引落データ作成"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.White
        Me.Button12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button12.Location = New System.Drawing.Point(6, 92)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(152, 38)
        Me.Button12.TabIndex = 6
        Me.Button12.Tag = "F52"
        Me.Button12.Text = "FB引落結果取込"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'btnSeqDoc
        '
        Me.btnSeqDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.btnSeqDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSeqDoc.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeqDoc.ForeColor = System.Drawing.Color.White
        Me.btnSeqDoc.Location = New System.Drawing.Point(340, 152)
        Me.btnSeqDoc.Name = "btnSeqDoc"
        Me.btnSeqDoc.Size = New System.Drawing.Size(150, 30)
        Me.btnSeqDoc.TabIndex = 9
        Me.btnSeqDoc.Text = "管理帳票　》"
        Me.btnSeqDoc.UseVisualStyleBackColor = False
        '
        'pnlDoc
        '
        Me.pnlDoc.BackColor = System.Drawing.Color.White
        Me.pnlDoc.Controls.Add(Me.TabTyouhyou)
        Me.pnlDoc.Controls.Add(Me.Label6)
        Me.pnlDoc.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDoc.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.pnlDoc.Visible = False
        Me.pnlDoc.Location = New System.Drawing.Point(640, 24)
        Me.pnlDoc.Name = "pnlDoc"
        Me.pnlDoc.Size = New System.Drawing.Size(300, 554)
        Me.pnlDoc.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(292, 24)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "管理帳票"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabTyouhyou
        '
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoRen)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoSeq)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoSir)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoZai)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoHandy)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoNone)
        Me.TabTyouhyou.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabTyouhyou.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabTyouhyou.Location = New System.Drawing.Point(4, 24)
        Me.TabTyouhyou.Name = "TabTyouhyou"
        Me.TabTyouhyou.SelectedIndex = 0
        Me.TabTyouhyou.Size = New System.Drawing.Size(292, 526)
        Me.TabTyouhyou.TabIndex = 0
        '
        'TabPageTyohyoRen
        '
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_1)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_2)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_3)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_4)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_5)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_6)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_7)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_8)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_9)
        Me.TabPageTyohyoRen.Controls.Add(Me.LinkLabel4)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_10)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_11)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_12)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_13)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_14)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_16)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_17)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_18)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_19)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_20)
        Me.TabPageTyohyoRen.Controls.Add(Me.lblUriDoc_21)
        Me.TabPageTyohyoRen.Controls.Add(Me.LinkLabel19)
        Me.TabPageTyohyoRen.Controls.Add(Me.LinkLabel10)
        Me.TabPageTyohyoRen.Controls.Add(Me.LinkLabel11)
        Me.TabPageTyohyoRen.Controls.Add(Me.LinkLabel23)
        Me.TabPageTyohyoRen.AutoScroll = True
        Me.TabPageTyohyoRen.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoRen.Name = "TabPageTyohyoRen"
        Me.TabPageTyohyoRen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoRen.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoRen.TabIndex = 0
        Me.TabPageTyohyoRen.Tag = "Ren"
        Me.TabPageTyohyoRen.Text = "貸出管理帳票"
        Me.TabPageTyohyoRen.UseVisualStyleBackColor = True
        '
        'lblUriDoc_1
        '
        Me.lblUriDoc_1.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_1.Location = New System.Drawing.Point(6, 8)
        Me.lblUriDoc_1.Name = "lblUriDoc_1"
        Me.lblUriDoc_1.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_1.TabIndex = 0
        Me.lblUriDoc_1.TabStop = True
        Me.lblUriDoc_1.Tag = "LU03"
        Me.lblUriDoc_1.Text = "見積明細表"
        '
        'lblUriDoc_2
        '
        Me.lblUriDoc_2.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_2.Location = New System.Drawing.Point(6, 32)
        Me.lblUriDoc_2.Name = "lblUriDoc_2"
        Me.lblUriDoc_2.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_2.TabIndex = 1
        Me.lblUriDoc_2.TabStop = True
        Me.lblUriDoc_2.Tag = "LU06"
        Me.lblUriDoc_2.Text = "受注明細表"
        '
        'lblUriDoc_3
        '
        Me.lblUriDoc_3.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_3.Location = New System.Drawing.Point(6, 56)
        Me.lblUriDoc_3.Name = "lblUriDoc_3"
        Me.lblUriDoc_3.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_3.TabIndex = 2
        Me.lblUriDoc_3.TabStop = True
        Me.lblUriDoc_3.Tag = "LU01"
        Me.lblUriDoc_3.Text = "売上明細表"
        '
        'lblUriDoc_4
        '
        Me.lblUriDoc_4.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_4.Location = New System.Drawing.Point(6, 80)
        Me.lblUriDoc_4.Name = "lblUriDoc_4"
        Me.lblUriDoc_4.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_4.TabIndex = 3
        Me.lblUriDoc_4.TabStop = True
        Me.lblUriDoc_4.Tag = "LU02"
        Me.lblUriDoc_4.Text = "売上合計表"
        '
        'lblUriDoc_5
        '
        Me.lblUriDoc_5.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_5.Location = New System.Drawing.Point(6, 104)
        Me.lblUriDoc_5.Name = "lblUriDoc_5"
        Me.lblUriDoc_5.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_5.TabIndex = 4
        Me.lblUriDoc_5.TabStop = True
        Me.lblUriDoc_5.Tag = "LU05"
        Me.lblUriDoc_5.Text = "返却一覧表"
        '
        'lblUriDoc_6
        '
        Me.lblUriDoc_6.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_6.Location = New System.Drawing.Point(6, 128)
        Me.lblUriDoc_6.Name = "lblUriDoc_6"
        Me.lblUriDoc_6.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_6.TabIndex = 5
        Me.lblUriDoc_6.TabStop = True
        Me.lblUriDoc_6.Tag = "LU81"
        Me.lblUriDoc_6.Text = "売上一覧表"
        '
        'lblUriDoc_7
        '
        Me.lblUriDoc_7.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_7.Location = New System.Drawing.Point(6, 152)
        Me.lblUriDoc_7.Name = "lblUriDoc_7"
        Me.lblUriDoc_7.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_7.TabIndex = 6
        Me.lblUriDoc_7.TabStop = True
        Me.lblUriDoc_7.Tag = "LU82"
        Me.lblUriDoc_7.Text = "売上日計表"
        '
        'lblUriDoc_8
        '
        Me.lblUriDoc_8.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_8.Location = New System.Drawing.Point(6, 176)
        Me.lblUriDoc_8.Name = "lblUriDoc_8"
        Me.lblUriDoc_8.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_8.TabIndex = 7
        Me.lblUriDoc_8.TabStop = True
        Me.lblUriDoc_8.Tag = "LU83"
        Me.lblUriDoc_8.Text = "未収売上確認表"
        '
        'lblUriDoc_9
        '
        Me.lblUriDoc_9.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_9.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_9.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_9.Location = New System.Drawing.Point(6, 200)
        Me.lblUriDoc_9.Name = "lblUriDoc_9"
        Me.lblUriDoc_9.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_9.TabIndex = 8
        Me.lblUriDoc_9.TabStop = True
        Me.lblUriDoc_9.Tag = "DL15"
        Me.lblUriDoc_9.Text = "領収書"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.Location = New System.Drawing.Point(6, 224)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel4.TabIndex = 9
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Tag = "DL16"
        Me.LinkLabel4.Text = "得意先ご案内"
        '
        'lblUriDoc_10
        '
        Me.lblUriDoc_10.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_10.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_10.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_10.Location = New System.Drawing.Point(6, 248)
        Me.lblUriDoc_10.Name = "lblUriDoc_10"
        Me.lblUriDoc_10.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_10.TabIndex = 10
        Me.lblUriDoc_10.TabStop = True
        Me.lblUriDoc_10.Tag = "LG01"
        Me.lblUriDoc_10.Text = "商品予定表"
        '
        'lblUriDoc_11
        '
        Me.lblUriDoc_11.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_11.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_11.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_11.Location = New System.Drawing.Point(6, 272)
        Me.lblUriDoc_11.Name = "lblUriDoc_11"
        Me.lblUriDoc_11.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_11.TabIndex = 11
        Me.lblUriDoc_11.TabStop = True
        Me.lblUriDoc_11.Tag = "LG02"
        Me.lblUriDoc_11.Text = "入出荷予定表"
        '
        'lblUriDoc_12
        '
        Me.lblUriDoc_12.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_12.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_12.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_12.Location = New System.Drawing.Point(6, 296)
        Me.lblUriDoc_12.Name = "lblUriDoc_12"
        Me.lblUriDoc_12.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_12.TabIndex = 12
        Me.lblUriDoc_12.TabStop = True
        Me.lblUriDoc_12.Tag = "LG03"
        Me.lblUriDoc_12.Text = "貸出照会"
        '
        'lblUriDoc_13
        '
        Me.lblUriDoc_13.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_13.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_13.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_13.Location = New System.Drawing.Point(144, 8)
        Me.lblUriDoc_13.Name = "lblUriDoc_13"
        Me.lblUriDoc_13.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_13.TabIndex = 13
        Me.lblUriDoc_13.TabStop = True
        Me.lblUriDoc_13.Tag = "LG04"
        Me.lblUriDoc_13.Text = "日別在庫照会"
        '
        'lblUriDoc_14
        '
        Me.lblUriDoc_14.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_14.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_14.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_14.Location = New System.Drawing.Point(144, 32)
        Me.lblUriDoc_14.Name = "lblUriDoc_14"
        Me.lblUriDoc_14.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_14.TabIndex = 14
        Me.lblUriDoc_14.TabStop = True
        Me.lblUriDoc_14.Tag = "LG83"
        Me.lblUriDoc_14.Text = "得意先貸出追跡表"
        '
        'lblUriDoc_16
        '
        Me.lblUriDoc_16.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_16.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_16.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_16.Location = New System.Drawing.Point(144, 56)
        Me.lblUriDoc_16.Name = "lblUriDoc_16"
        Me.lblUriDoc_16.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_16.TabIndex = 15
        Me.lblUriDoc_16.TabStop = True
        Me.lblUriDoc_16.Tag = "LG84"
        Me.lblUriDoc_16.Text = "商品追跡表"
        '
        'lblUriDoc_17
        '
        Me.lblUriDoc_17.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_17.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_17.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_17.Location = New System.Drawing.Point(144, 80)
        Me.lblUriDoc_17.Name = "lblUriDoc_17"
        Me.lblUriDoc_17.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_17.TabIndex = 16
        Me.lblUriDoc_17.TabStop = True
        Me.lblUriDoc_17.Tag = "LU41"
        Me.lblUriDoc_17.Text = "売上分析表"
        '
        'lblUriDoc_18
        '
        Me.lblUriDoc_18.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_18.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_18.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_18.Location = New System.Drawing.Point(144, 104)
        Me.lblUriDoc_18.Name = "lblUriDoc_18"
        Me.lblUriDoc_18.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_18.TabIndex = 17
        Me.lblUriDoc_18.TabStop = True
        Me.lblUriDoc_18.Tag = "LU42"
        Me.lblUriDoc_18.Text = "合計集計表"
        '
        'lblUriDoc_19
        '
        Me.lblUriDoc_19.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_19.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_19.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_19.Location = New System.Drawing.Point(144, 128)
        Me.lblUriDoc_19.Name = "lblUriDoc_19"
        Me.lblUriDoc_19.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_19.TabIndex = 18
        Me.lblUriDoc_19.TabStop = True
        Me.lblUriDoc_19.Tag = "LU43"
        Me.lblUriDoc_19.Text = "売上実績表"
        '
        'lblUriDoc_20
        '
        Me.lblUriDoc_20.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_20.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_20.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_20.Location = New System.Drawing.Point(144, 152)
        Me.lblUriDoc_20.Name = "lblUriDoc_20"
        Me.lblUriDoc_20.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_20.TabIndex = 19
        Me.lblUriDoc_20.TabStop = True
        Me.lblUriDoc_20.Tag = "LU51"
        Me.lblUriDoc_20.Text = "受注No別原価表"
        '
        'lblUriDoc_21
        '
        Me.lblUriDoc_21.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblUriDoc_21.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblUriDoc_21.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblUriDoc_21.Location = New System.Drawing.Point(144, 176)
        Me.lblUriDoc_21.Name = "lblUriDoc_21"
        Me.lblUriDoc_21.Size = New System.Drawing.Size(134, 18)
        Me.lblUriDoc_21.TabIndex = 20
        Me.lblUriDoc_21.TabStop = True
        Me.lblUriDoc_21.Tag = "LU52"
        Me.lblUriDoc_21.Text = "売上原価明細表"
        '
        'LinkLabel19
        '
        Me.LinkLabel19.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel19.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel19.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel19.Location = New System.Drawing.Point(144, 200)
        Me.LinkLabel19.Name = "LinkLabel19"
        Me.LinkLabel19.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel19.TabIndex = 21
        Me.LinkLabel19.TabStop = True
        Me.LinkLabel19.Tag = "LU61"
        Me.LinkLabel19.Text = "商品別売上集計表"
        '
        'LinkLabel10
        '
        Me.LinkLabel10.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel10.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel10.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel10.Location = New System.Drawing.Point(144, 224)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel10.TabIndex = 22
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Tag = "LU07"
        Me.LinkLabel10.Text = "受注残一覧表"
        '
        'LinkLabel11
        '
        Me.LinkLabel11.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel11.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel11.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel11.Location = New System.Drawing.Point(144, 248)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel11.TabIndex = 23
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Tag = "LU08"
        Me.LinkLabel11.Text = "受注一覧表"
        '
        'LinkLabel23
        '
        Me.LinkLabel23.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel23.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel23.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel23.Location = New System.Drawing.Point(144, 272)
        Me.LinkLabel23.Name = "LinkLabel23"
        Me.LinkLabel23.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel23.TabIndex = 24
        Me.LinkLabel23.TabStop = True
        Me.LinkLabel23.Tag = "LU54"
        Me.LinkLabel23.Text = "受発注状況一覧表"
        '
        'TabPageTyohyoSeq
        '
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel22)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel1)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel2)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel3)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel5)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel6)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel7)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel8)
        Me.TabPageTyohyoSeq.Controls.Add(Me.LinkLabel9)
        Me.TabPageTyohyoSeq.AutoScroll = True
        Me.TabPageTyohyoSeq.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoSeq.Name = "TabPageTyohyoSeq"
        Me.TabPageTyohyoSeq.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoSeq.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoSeq.TabIndex = 1
        Me.TabPageTyohyoSeq.Tag = "Seq"
        Me.TabPageTyohyoSeq.Text = "請求管理帳票"
        Me.TabPageTyohyoSeq.UseVisualStyleBackColor = True
        '
        'LinkLabel22
        '
        Me.LinkLabel22.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel22.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel22.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel22.Location = New System.Drawing.Point(6, 8)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel22.TabIndex = 0
        Me.LinkLabel22.TabStop = True
        Me.LinkLabel22.Tag = "LU10"
        Me.LinkLabel22.Text = "請求明細表"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 32)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "LU11"
        Me.LinkLabel1.Text = "請求一覧表"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.Location = New System.Drawing.Point(6, 56)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel2.TabIndex = 2
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "LU14"
        Me.LinkLabel2.Text = "売掛金残高一覧表"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.Location = New System.Drawing.Point(6, 80)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel3.TabIndex = 3
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = "LU19"
        Me.LinkLabel3.Text = "入金予定表"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.Location = New System.Drawing.Point(6, 104)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel5.TabIndex = 4
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "LU20"
        Me.LinkLabel5.Text = "入金明細表"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.Location = New System.Drawing.Point(144, 8)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel6.TabIndex = 5
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Tag = "LU21"
        Me.LinkLabel6.Text = "入金一覧表"
        '
        'LinkLabel7
        '
        Me.LinkLabel7.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel7.Location = New System.Drawing.Point(144, 32)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel7.TabIndex = 6
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Tag = "LU22"
        Me.LinkLabel7.Text = "回収予定表"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel8.Location = New System.Drawing.Point(144, 56)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel8.TabIndex = 7
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Tag = "LU30"
        Me.LinkLabel8.Text = "得意先元帳"
        '
        'LinkLabel9
        '
        Me.LinkLabel9.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel9.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel9.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel9.Location = New System.Drawing.Point(144, 80)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel9.TabIndex = 8
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Tag = "LU31"
        Me.LinkLabel9.Text = "売掛金元帳"
        '
        'TabPageTyohyoSir
        '
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_1)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_2)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_3)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_4)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_5)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel20)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel21)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_6)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_7)
        Me.TabPageTyohyoSir.Controls.Add(Me.lblSirDoc_8)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel15)
        Me.TabPageTyohyoSir.AutoScroll = True
        Me.TabPageTyohyoSir.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoSir.Name = "TabPageTyohyoSir"
        Me.TabPageTyohyoSir.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoSir.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoSir.TabIndex = 2
        Me.TabPageTyohyoSir.Tag = "Sir"
        Me.TabPageTyohyoSir.Text = "仕入管理帳票"
        Me.TabPageTyohyoSir.UseVisualStyleBackColor = True
        '
        'lblSirDoc_1
        '
        Me.lblSirDoc_1.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_1.Location = New System.Drawing.Point(6, 8)
        Me.lblSirDoc_1.Name = "lblSirDoc_1"
        Me.lblSirDoc_1.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_1.TabIndex = 0
        Me.lblSirDoc_1.TabStop = True
        Me.lblSirDoc_1.Tag = "LS01"
        Me.lblSirDoc_1.Text = "仕入明細表"
        '
        'lblSirDoc_2
        '
        Me.lblSirDoc_2.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_2.Location = New System.Drawing.Point(6, 32)
        Me.lblSirDoc_2.Name = "lblSirDoc_2"
        Me.lblSirDoc_2.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_2.TabIndex = 1
        Me.lblSirDoc_2.TabStop = True
        Me.lblSirDoc_2.Tag = "LS03"
        Me.lblSirDoc_2.Text = "発注明細表"
        '
        'lblSirDoc_3
        '
        Me.lblSirDoc_3.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_3.Location = New System.Drawing.Point(6, 56)
        Me.lblSirDoc_3.Name = "lblSirDoc_3"
        Me.lblSirDoc_3.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_3.TabIndex = 2
        Me.lblSirDoc_3.TabStop = True
        Me.lblSirDoc_3.Tag = "LS04"
        Me.lblSirDoc_3.Text = "発注残一覧表"
        '
        'lblSirDoc_4
        '
        Me.lblSirDoc_4.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_4.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_4.Location = New System.Drawing.Point(6, 80)
        Me.lblSirDoc_4.Name = "lblSirDoc_4"
        Me.lblSirDoc_4.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_4.TabIndex = 3
        Me.lblSirDoc_4.TabStop = True
        Me.lblSirDoc_4.Tag = "LS05"
        Me.lblSirDoc_4.Text = "仕入返却一覧表"
        '
        'lblSirDoc_5
        '
        Me.lblSirDoc_5.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_5.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_5.Location = New System.Drawing.Point(6, 104)
        Me.lblSirDoc_5.Name = "lblSirDoc_5"
        Me.lblSirDoc_5.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_5.TabIndex = 4
        Me.lblSirDoc_5.TabStop = True
        Me.lblSirDoc_5.Tag = "LS11"
        Me.lblSirDoc_5.Text = "支払一覧表"
        '
        'LinkLabel20
        '
        Me.LinkLabel20.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel20.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel20.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel20.Location = New System.Drawing.Point(6, 128)
        Me.LinkLabel20.Name = "LinkLabel20"
        Me.LinkLabel20.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel20.TabIndex = 5
        Me.LinkLabel20.TabStop = True
        Me.LinkLabel20.Tag = "LS20"
        Me.LinkLabel20.Text = "支払予定表"
        '
        'LinkLabel21
        '
        Me.LinkLabel21.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel21.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel21.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel21.Location = New System.Drawing.Point(144, 8)
        Me.LinkLabel21.Name = "LinkLabel21"
        Me.LinkLabel21.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel21.TabIndex = 6
        Me.LinkLabel21.TabStop = True
        Me.LinkLabel21.Tag = "LS21"
        Me.LinkLabel21.Text = "支払明細表"
        '
        'lblSirDoc_6
        '
        Me.lblSirDoc_6.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_6.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_6.Location = New System.Drawing.Point(144, 32)
        Me.lblSirDoc_6.Name = "lblSirDoc_6"
        Me.lblSirDoc_6.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_6.TabIndex = 7
        Me.lblSirDoc_6.TabStop = True
        Me.lblSirDoc_6.Tag = "LS30"
        Me.lblSirDoc_6.Text = "仕入先元帳"
        '
        'lblSirDoc_7
        '
        Me.lblSirDoc_7.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_7.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_7.Location = New System.Drawing.Point(144, 56)
        Me.lblSirDoc_7.Name = "lblSirDoc_7"
        Me.lblSirDoc_7.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_7.TabIndex = 8
        Me.lblSirDoc_7.TabStop = True
        Me.lblSirDoc_7.Tag = "LS31"
        Me.lblSirDoc_7.Text = "買掛金元帳"
        '
        'lblSirDoc_8
        '
        Me.lblSirDoc_8.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblSirDoc_8.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblSirDoc_8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblSirDoc_8.Location = New System.Drawing.Point(144, 80)
        Me.lblSirDoc_8.Name = "lblSirDoc_8"
        Me.lblSirDoc_8.Size = New System.Drawing.Size(134, 18)
        Me.lblSirDoc_8.TabIndex = 9
        Me.lblSirDoc_8.TabStop = True
        Me.lblSirDoc_8.Tag = "LS33"
        Me.lblSirDoc_8.Text = "未払残高一覧表"
        '
        'LinkLabel15
        '
        Me.LinkLabel15.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel15.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel15.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel15.Location = New System.Drawing.Point(144, 104)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel15.TabIndex = 10
        Me.LinkLabel15.TabStop = True
        Me.LinkLabel15.Tag = "LS34"
        Me.LinkLabel15.Text = "未払元帳"
        '
        'TabPageTyohyoZai
        '
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_1)
        Me.TabPageTyohyoZai.Controls.Add(Me.lblZaiDoc_3)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel16)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel17)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel18)
        Me.TabPageTyohyoZai.AutoScroll = True
        Me.TabPageTyohyoZai.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoZai.Name = "TabPageTyohyoZai"
        Me.TabPageTyohyoZai.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoZai.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoZai.TabIndex = 3
        Me.TabPageTyohyoZai.Tag = "Zai"
        Me.TabPageTyohyoZai.Text = "在庫管理帳票"
        Me.TabPageTyohyoZai.UseVisualStyleBackColor = True
        '
        'lblZaiDoc_1
        '
        Me.lblZaiDoc_1.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblZaiDoc_1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblZaiDoc_1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_1.Location = New System.Drawing.Point(6, 8)
        Me.lblZaiDoc_1.Name = "lblZaiDoc_1"
        Me.lblZaiDoc_1.Size = New System.Drawing.Size(134, 18)
        Me.lblZaiDoc_1.TabIndex = 0
        Me.lblZaiDoc_1.TabStop = True
        Me.lblZaiDoc_1.Tag = "LZ01"
        Me.lblZaiDoc_1.Text = "入出庫明細表"
        '
        'lblZaiDoc_3
        '
        Me.lblZaiDoc_3.ActiveLinkColor = System.Drawing.Color.Red
        Me.lblZaiDoc_3.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblZaiDoc_3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.lblZaiDoc_3.Location = New System.Drawing.Point(6, 32)
        Me.lblZaiDoc_3.Name = "lblZaiDoc_3"
        Me.lblZaiDoc_3.Size = New System.Drawing.Size(134, 18)
        Me.lblZaiDoc_3.TabIndex = 1
        Me.lblZaiDoc_3.TabStop = True
        Me.lblZaiDoc_3.Tag = "LZ11"
        Me.lblZaiDoc_3.Text = "帳簿在庫一覧表"
        '
        'LinkLabel16
        '
        Me.LinkLabel16.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel16.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel16.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel16.Location = New System.Drawing.Point(6, 56)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel16.TabIndex = 2
        Me.LinkLabel16.TabStop = True
        Me.LinkLabel16.Tag = "LZ12"
        Me.LinkLabel16.Text = "在庫受払表"
        '
        'LinkLabel17
        '
        Me.LinkLabel17.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel17.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel17.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel17.Location = New System.Drawing.Point(144, 8)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel17.TabIndex = 3
        Me.LinkLabel17.TabStop = True
        Me.LinkLabel17.Tag = "LZ13"
        Me.LinkLabel17.Text = "在庫集計表"
        '
        'LinkLabel18
        '
        Me.LinkLabel18.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel18.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel18.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel18.Location = New System.Drawing.Point(144, 32)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel18.TabIndex = 4
        Me.LinkLabel18.TabStop = True
        Me.LinkLabel18.Tag = "LZ15"
        Me.LinkLabel18.Text = "修理状況一覧表"
        '
        'TabPageTyohyoHandy
        '
        Me.TabPageTyohyoHandy.Controls.Add(Me.LinkLabel12)
        Me.TabPageTyohyoHandy.Controls.Add(Me.LinkLabel13)
        Me.TabPageTyohyoHandy.Controls.Add(Me.LinkLabel14)
        Me.TabPageTyohyoHandy.AutoScroll = True
        Me.TabPageTyohyoHandy.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoHandy.Name = "TabPageTyohyoHandy"
        Me.TabPageTyohyoHandy.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoHandy.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoHandy.TabIndex = 4
        Me.TabPageTyohyoHandy.Tag = "Handy"
        Me.TabPageTyohyoHandy.Text = "ハンディ管理帳票"
        Me.TabPageTyohyoHandy.UseVisualStyleBackColor = True
        '
        'LinkLabel12
        '
        Me.LinkLabel12.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel12.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel12.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel12.Location = New System.Drawing.Point(6, 8)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel12.TabIndex = 0
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Tag = "LG81"
        Me.LinkLabel12.Text = "バーコード印刷"
        '
        'LinkLabel13
        '
        Me.LinkLabel13.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel13.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel13.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel13.Location = New System.Drawing.Point(6, 32)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel13.TabIndex = 1
        Me.LinkLabel13.TabStop = True
        Me.LinkLabel13.Tag = "LG82"
        Me.LinkLabel13.Text = "出荷検品リスト"
        '
        'LinkLabel14
        '
        Me.LinkLabel14.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinkLabel14.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel14.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel14.Location = New System.Drawing.Point(144, 8)
        Me.LinkLabel14.Name = "LinkLabel14"
        Me.LinkLabel14.Size = New System.Drawing.Size(134, 18)
        Me.LinkLabel14.TabIndex = 2
        Me.LinkLabel14.TabStop = True
        Me.LinkLabel14.Tag = "LG85"
        Me.LinkLabel14.Text = "棚卸検品リスト"
        '
        'TabPageTyohyoNone
        '
        Me.TabPageTyohyoNone.AutoScroll = True
        Me.TabPageTyohyoNone.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTyohyoNone.Name = "TabPageTyohyoNone"
        Me.TabPageTyohyoNone.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoNone.Size = New System.Drawing.Size(284, 498)
        Me.TabPageTyohyoNone.TabIndex = 5
        Me.TabPageTyohyoNone.Text = "管理帳票なし"
        Me.TabPageTyohyoNone.UseVisualStyleBackColor = True
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.pnlInfo.Controls.Add(Me.pnlInfoMain)
        Me.pnlInfo.Controls.Add(Me.Label11)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInfo.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.pnlInfo.Visible = False
        Me.pnlInfo.Location = New System.Drawing.Point(940, 24)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(230, 554)
        Me.pnlInfo.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(74, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(222, 24)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "お知らせ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlInfoMain
        '
        Me.pnlInfoMain.BackColor = System.Drawing.Color.White
        Me.pnlInfoMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfoMain.AutoScroll = True
        Me.pnlInfoMain.Location = New System.Drawing.Point(4, 24)
        Me.pnlInfoMain.Name = "pnlInfoMain"
        Me.pnlInfoMain.Size = New System.Drawing.Size(222, 526)
        Me.pnlInfoMain.TabIndex = 0
        '
        'frmSysMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 600)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlDoc)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.stsBottom)
        Me.Controls.Add(Me.menuMain)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.MaximizeBox = False
        Me.Name = "frmSysMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "メインメニュー"
        Me.TabPageTyohyoNone.ResumeLayout(False)
        Me.TabPageTyohyoHandy.ResumeLayout(False)
        Me.TabPageTyohyoZai.ResumeLayout(False)
        Me.TabPageTyohyoSir.ResumeLayout(False)
        Me.TabPageTyohyoSeq.ResumeLayout(False)
        Me.TabPageTyohyoRen.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSystem.ResumeLayout(False)
        Me.pnlMaster.ResumeLayout(False)
        Me.pnlKaikei.ResumeLayout(False)
        Me.pnlZaiko1.ResumeLayout(False)
        Me.pnlSir.ResumeLayout(False)
        Me.pnlUri2.ResumeLayout(False)
        Me.pnlUri1.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.TabTyouhyou.ResumeLayout(False)
        Me.pnlDoc.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlflowMenu.ResumeLayout(False)
        Me.pnlflowMenu.PerformLayout()
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlfoot.ResumeLayout(False)
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.stsBottom.ResumeLayout(False)
        Me.stsBottom.PerformLayout()
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
