Imports System.ComponentModel
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F33_001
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F33_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpSearchJoken = New System.Windows.Forms.GroupBox()
        Me.pnlSearchJoken = New System.Windows.Forms.Panel()
        Me.lblTokskRm_To = New System.Windows.Forms.Label()
        Me.txtTokskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm_Fr = New System.Windows.Forms.Label()
        Me.txtTokskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Between = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.grpSearchJoken.SuspendLayout()
        Me.pnlSearchJoken.SuspendLayout()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 191)
        Me.pnlFoot.Size = New System.Drawing.Size(784, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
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
        Me.btnF10.Text = "ﾘｽﾄ出力"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(784, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "一括計上処理"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpSearchJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(784, 130)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(672, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 164)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(784, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(784, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpSearchJoken
        '
        Me.grpSearchJoken.Controls.Add(Me.pnlSearchJoken)
        Me.grpSearchJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSearchJoken.Location = New System.Drawing.Point(0, 0)
        Me.grpSearchJoken.Name = "grpSearchJoken"
        Me.grpSearchJoken.Size = New System.Drawing.Size(782, 123)
        Me.grpSearchJoken.TabIndex = 0
        Me.grpSearchJoken.TabStop = False
        Me.grpSearchJoken.Text = "検索条件"
        '
        'pnlSearchJoken
        '
        Me.pnlSearchJoken.Controls.Add(Me.lblTanRm)
        Me.pnlSearchJoken.Controls.Add(Me.txtTanCd)
        Me.pnlSearchJoken.Controls.Add(Me.Label14)
        Me.pnlSearchJoken.Controls.Add(Me.cboJigyou)
        Me.pnlSearchJoken.Controls.Add(Me.Label9)
        Me.pnlSearchJoken.Controls.Add(Me.lblTokskRm_To)
        Me.pnlSearchJoken.Controls.Add(Me.txtTokskCd_To)
        Me.pnlSearchJoken.Controls.Add(Me.lblTokskRm_Fr)
        Me.pnlSearchJoken.Controls.Add(Me.txtTokskCd_Fr)
        Me.pnlSearchJoken.Controls.Add(Me.txtDenYmd)
        Me.pnlSearchJoken.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlSearchJoken.Controls.Add(Me.lblToksk_Between)
        Me.pnlSearchJoken.Controls.Add(Me.Label5)
        Me.pnlSearchJoken.Controls.Add(Me.lblToksk_Title)
        Me.pnlSearchJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlSearchJoken.Name = "pnlSearchJoken"
        Me.pnlSearchJoken.Size = New System.Drawing.Size(776, 104)
        Me.pnlSearchJoken.TabIndex = 0
        '
        'lblTokskRm_To
        '
        Me.lblTokskRm_To.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_To.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_To.Location = New System.Drawing.Point(533, 1)
        Me.lblTokskRm_To.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_To.Name = "lblTokskRm_To"
        Me.lblTokskRm_To.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_To.TabIndex = 5
        Me.lblTokskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_To
        '
        Me.txtTokskCd_To.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd_To.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd_To.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_To.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd_To.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd_To.Format = "Aa9#"
        Me.txtTokskCd_To.HighlightText = True
        Me.txtTokskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_To.Location = New System.Drawing.Point(408, 1)
        Me.txtTokskCd_To.MaxLength = 14
        Me.txtTokskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_To.Name = "txtTokskCd_To"
        Me.txtTokskCd_To.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd_To.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd_To.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd_To.orgInvalidCdClear = True
        Me.txtTokskCd_To.orgLabelNm1 = Nothing
        Me.txtTokskCd_To.orgLabelNm2 = Nothing
        Me.txtTokskCd_To.orgLabelRm = Me.lblTokskRm_To
        Me.txtTokskCd_To.orgNeedHinKouseihinFl = MiteRio.CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTokskCd_To.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_To.orgNeedValidCheck = True
        Me.txtTokskCd_To.orgNeedZaikoYou = False
        Me.txtTokskCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_To.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_To.TabIndex = 1
        Me.txtTokskCd_To.Text = "XXXXQXXXXQXXXX"
        '
        'lblTokskRm_Fr
        '
        Me.lblTokskRm_Fr.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_Fr.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_Fr.Location = New System.Drawing.Point(228, 1)
        Me.lblTokskRm_Fr.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_Fr.Name = "lblTokskRm_Fr"
        Me.lblTokskRm_Fr.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_Fr.TabIndex = 2
        Me.lblTokskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_Fr
        '
        Me.txtTokskCd_Fr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd_Fr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtTokskCd_Fr.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtTokskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_Fr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd_Fr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd_Fr.Format = "Aa9#"
        Me.txtTokskCd_Fr.HighlightText = True
        Me.txtTokskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_Fr.Location = New System.Drawing.Point(103, 1)
        Me.txtTokskCd_Fr.MaxLength = 14
        Me.txtTokskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_Fr.Name = "txtTokskCd_Fr"
        Me.txtTokskCd_Fr.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd_Fr.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd_Fr.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd_Fr.orgInvalidCdClear = True
        Me.txtTokskCd_Fr.orgLabelNm1 = Nothing
        Me.txtTokskCd_Fr.orgLabelNm2 = Nothing
        Me.txtTokskCd_Fr.orgLabelRm = Me.lblTokskRm_Fr
        Me.txtTokskCd_Fr.orgNeedHinKouseihinFl = MiteRio.CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTokskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_Fr.orgNeedValidCheck = True
        Me.txtTokskCd_Fr.orgNeedZaikoYou = False
        Me.txtTokskCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_Fr.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_Fr.TabIndex = 0
        Me.txtTokskCd_Fr.Text = "XXXXQXXXXQXXXX"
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
        Me.txtDenYmd.Location = New System.Drawing.Point(103, 24)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd.TabIndex = 2
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 24)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(103, 19)
        Me.lblDenYmd_Title.TabIndex = 6
        Me.lblDenYmd_Title.Text = "売上日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Between
        '
        Me.lblToksk_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblToksk_Between.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Between.Location = New System.Drawing.Point(383, 1)
        Me.lblToksk_Between.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Between.Name = "lblToksk_Between"
        Me.lblToksk_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblToksk_Between.TabIndex = 3
        Me.lblToksk_Between.Text = "～"
        Me.lblToksk_Between.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(7, 70)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(710, 19)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "既に計上フラグがONの売上伝票を除いて、指定された条件に該当する全売上伝票を計上フラグONに変更します。"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(103, 19)
        Me.lblToksk_Title.TabIndex = 0
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(380, 47)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 35
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(323, 47)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgHinBnrCd1Text = Nothing
        Me.txtTanCd.orgHinBnrCd2Text = Nothing
        Me.txtTanCd.orgHinBnrCd3Text = Nothing
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedHinKouseihinFl = MiteRio.CtlDef.enmNeedHinKouseihinFlag.no_Need
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtTanCd.TabIndex = 4
        Me.txtTanCd.Text = "XXXX"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(230, 47)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 19)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "営業担当者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(103, 47)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(111, 19)
        Me.cboJigyou.Spin.Wrap = False
        Me.cboJigyou.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 47)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 19)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "伝票事業所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_F33_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 233)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(540, 240)
        Me.Name = "FRM_F33_001"
        Me.Text = "一括計上処理"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpSearchJoken.ResumeLayout(False)
        Me.pnlSearchJoken.ResumeLayout(False)
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpSearchJoken As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSearchJoken As System.Windows.Forms.Panel
    Friend WithEvents lblToksk_Between As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents lblTokskRm_To As Label
    Friend WithEvents txtTokskCd_To As Ctl_GcCdBox
    Friend WithEvents lblTokskRm_Fr As Label
    Friend WithEvents txtTokskCd_Fr As Ctl_GcCdBox
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents Label9 As Label
End Class
