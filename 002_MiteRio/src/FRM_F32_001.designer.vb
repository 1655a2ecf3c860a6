<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F32_001
    Inherits MiteRio.FRM_COM01_001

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_F32_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpMakeJoken = New System.Windows.Forms.GroupBox()
        Me.pnlMakeJoken = New System.Windows.Forms.Panel()
        Me.chkSokuden = New MiteRio.Ctl_ColorCheck()
        Me.chkDoujiSir = New MiteRio.Ctl_ColorCheck()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblSokuden = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.bgwKick = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpSearchJoken = New System.Windows.Forms.GroupBox()
        Me.pnlSearchJoken = New System.Windows.Forms.Panel()
        Me.txtHaitYmd_To = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblJyuYmd_Between = New System.Windows.Forms.Label()
        Me.txtHaitYmd_Fr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHaitYmd_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTokskRm_To = New System.Windows.Forms.Label()
        Me.txtTokskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm_Fr = New System.Windows.Forms.Label()
        Me.txtTokskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpMakeJoken.SuspendLayout()
        Me.pnlMakeJoken.SuspendLayout()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpSearchJoken.SuspendLayout()
        Me.pnlSearchJoken.SuspendLayout()
        CType(Me.txtHaitYmd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 255)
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
        Me.lblFrmTitle.Text = "一括出荷処理"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpMakeJoken)
        Me.pnl1.Controls.Add(Me.grpSearchJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(784, 194)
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
        'grpMakeJoken
        '
        Me.grpMakeJoken.BackColor = System.Drawing.Color.Transparent
        Me.grpMakeJoken.Controls.Add(Me.pnlMakeJoken)
        Me.grpMakeJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMakeJoken.Location = New System.Drawing.Point(0, 122)
        Me.grpMakeJoken.Name = "grpMakeJoken"
        Me.grpMakeJoken.Size = New System.Drawing.Size(782, 70)
        Me.grpMakeJoken.TabIndex = 1
        Me.grpMakeJoken.TabStop = False
        Me.grpMakeJoken.Text = "作成条件"
        '
        'pnlMakeJoken
        '
        Me.pnlMakeJoken.Controls.Add(Me.chkSokuden)
        Me.pnlMakeJoken.Controls.Add(Me.chkDoujiSir)
        Me.pnlMakeJoken.Controls.Add(Me.txtDenYmd)
        Me.pnlMakeJoken.Controls.Add(Me.lblSokuden)
        Me.pnlMakeJoken.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlMakeJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMakeJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlMakeJoken.Name = "pnlMakeJoken"
        Me.pnlMakeJoken.Size = New System.Drawing.Size(776, 51)
        Me.pnlMakeJoken.TabIndex = 0
        '
        'chkSokuden
        '
        Me.chkSokuden.Location = New System.Drawing.Point(329, 26)
        Me.chkSokuden.Name = "chkSokuden"
        Me.chkSokuden.Size = New System.Drawing.Size(170, 17)
        Me.chkSokuden.TabIndex = 8
        Me.chkSokuden.Text = "納品書を同時発行する"
        Me.chkSokuden.UseVisualStyleBackColor = True
        '
        'chkDoujiSir
        '
        Me.chkDoujiSir.Checked = True
        Me.chkDoujiSir.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDoujiSir.Location = New System.Drawing.Point(329, 3)
        Me.chkDoujiSir.Name = "chkDoujiSir"
        Me.chkDoujiSir.Size = New System.Drawing.Size(405, 17)
        Me.chkDoujiSir.TabIndex = 7
        Me.chkDoujiSir.Text = "受注伝票の配達区分が「直送」の場合は仕入伝票も作成する"
        Me.chkDoujiSir.UseVisualStyleBackColor = True
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(103, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Refuse
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(95, 19)
        Me.txtDenYmd.TabIndex = 6
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblSokuden
        '
        Me.lblSokuden.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSokuden.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSokuden.ForeColor = System.Drawing.Color.Black
        Me.lblSokuden.Location = New System.Drawing.Point(231, 1)
        Me.lblSokuden.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSokuden.Name = "lblSokuden"
        Me.lblSokuden.Size = New System.Drawing.Size(92, 19)
        Me.lblSokuden.TabIndex = 2
        Me.lblSokuden.Text = "同時処理"
        Me.lblSokuden.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(103, 19)
        Me.lblDenYmd_Title.TabIndex = 0
        Me.lblDenYmd_Title.Text = "売上日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 228)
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
        'bgwKick
        '
        '
        'grpSearchJoken
        '
        Me.grpSearchJoken.Controls.Add(Me.pnlSearchJoken)
        Me.grpSearchJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpSearchJoken.Location = New System.Drawing.Point(0, 0)
        Me.grpSearchJoken.Name = "grpSearchJoken"
        Me.grpSearchJoken.Size = New System.Drawing.Size(782, 122)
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
        Me.pnlSearchJoken.Controls.Add(Me.Label4)
        Me.pnlSearchJoken.Controls.Add(Me.lblTokskRm_To)
        Me.pnlSearchJoken.Controls.Add(Me.txtTokskCd_To)
        Me.pnlSearchJoken.Controls.Add(Me.lblTokskRm_Fr)
        Me.pnlSearchJoken.Controls.Add(Me.txtTokskCd_Fr)
        Me.pnlSearchJoken.Controls.Add(Me.Label1)
        Me.pnlSearchJoken.Controls.Add(Me.txtHaitYmd_To)
        Me.pnlSearchJoken.Controls.Add(Me.lblJyuYmd_Between)
        Me.pnlSearchJoken.Controls.Add(Me.txtHaitYmd_Fr)
        Me.pnlSearchJoken.Controls.Add(Me.Label5)
        Me.pnlSearchJoken.Controls.Add(Me.lblHaitYmd_Title)
        Me.pnlSearchJoken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSearchJoken.Location = New System.Drawing.Point(3, 16)
        Me.pnlSearchJoken.Name = "pnlSearchJoken"
        Me.pnlSearchJoken.Size = New System.Drawing.Size(776, 103)
        Me.pnlSearchJoken.TabIndex = 0
        '
        'txtHaitYmd_To
        '
        Me.txtHaitYmd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitYmd_To.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd_To.Location = New System.Drawing.Point(228, 0)
        Me.txtHaitYmd_To.Name = "txtHaitYmd_To"
        Me.txtHaitYmd_To.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Refuse
        Me.txtHaitYmd_To.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd_To.orgMinValue = "0001/01/01"
        Me.txtHaitYmd_To.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd_To.Size = New System.Drawing.Size(95, 19)
        Me.txtHaitYmd_To.TabIndex = 1
        Me.txtHaitYmd_To.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblJyuYmd_Between
        '
        Me.lblJyuYmd_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblJyuYmd_Between.ForeColor = System.Drawing.Color.Black
        Me.lblJyuYmd_Between.Location = New System.Drawing.Point(205, 0)
        Me.lblJyuYmd_Between.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyuYmd_Between.Name = "lblJyuYmd_Between"
        Me.lblJyuYmd_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblJyuYmd_Between.TabIndex = 2
        Me.lblJyuYmd_Between.Text = "～"
        Me.lblJyuYmd_Between.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHaitYmd_Fr
        '
        Me.txtHaitYmd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHaitYmd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHaitYmd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHaitYmd_Fr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmd_Fr.Location = New System.Drawing.Point(103, 0)
        Me.txtHaitYmd_Fr.Name = "txtHaitYmd_Fr"
        Me.txtHaitYmd_Fr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Refuse
        Me.txtHaitYmd_Fr.orgMaxValue = "9999/12/31"
        Me.txtHaitYmd_Fr.orgMinValue = "0001/01/01"
        Me.txtHaitYmd_Fr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmd_Fr.Size = New System.Drawing.Size(95, 19)
        Me.txtHaitYmd_Fr.TabIndex = 0
        Me.txtHaitYmd_Fr.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(2, 78)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(446, 19)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "指定された条件に該当する全受注残伝票から売上伝票を作成します。"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHaitYmd_Title
        '
        Me.lblHaitYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHaitYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblHaitYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd_Title.Name = "lblHaitYmd_Title"
        Me.lblHaitYmd_Title.Size = New System.Drawing.Size(105, 19)
        Me.lblHaitYmd_Title.TabIndex = 0
        Me.lblHaitYmd_Title.Text = "納品日"
        Me.lblHaitYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.BackColor = System.Drawing.Color.Transparent
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(380, 46)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 24
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(323, 46)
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
        Me.txtTanCd.orgNeedHinKouseihinFl = -1
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(54, 19)
        Me.txtTanCd.TabIndex = 5
        Me.txtTanCd.Text = "XXXX"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(230, 46)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 19)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "営業担当者"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(103, 46)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(111, 19)
        Me.cboJigyou.Spin.Wrap = False
        Me.cboJigyou.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 46)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 19)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "伝票事業所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(384, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 19)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm_To
        '
        Me.lblTokskRm_To.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_To.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_To.Location = New System.Drawing.Point(535, 23)
        Me.lblTokskRm_To.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_To.Name = "lblTokskRm_To"
        Me.lblTokskRm_To.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_To.TabIndex = 21
        Me.lblTokskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_To
        '
        Me.txtTokskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_To.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_To.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd_To.Format = "Aa9#"
        Me.txtTokskCd_To.HighlightText = True
        Me.txtTokskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_To.Location = New System.Drawing.Point(410, 23)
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
        Me.txtTokskCd_To.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd_To.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_To.orgNeedValidCheck = True
        Me.txtTokskCd_To.orgNeedZaikoYou = False
        Me.txtTokskCd_To.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_To.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_To.TabIndex = 3
        Me.txtTokskCd_To.Text = "XXXXQXXXXQXXXX"
        '
        'lblTokskRm_Fr
        '
        Me.lblTokskRm_Fr.BackColor = System.Drawing.Color.Transparent
        Me.lblTokskRm_Fr.ForeColor = System.Drawing.Color.Black
        Me.lblTokskRm_Fr.Location = New System.Drawing.Point(231, 23)
        Me.lblTokskRm_Fr.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskRm_Fr.Name = "lblTokskRm_Fr"
        Me.lblTokskRm_Fr.Size = New System.Drawing.Size(150, 19)
        Me.lblTokskRm_Fr.TabIndex = 18
        Me.lblTokskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_Fr
        '
        Me.txtTokskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_Fr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_Fr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd_Fr.Format = "Aa9#"
        Me.txtTokskCd_Fr.HighlightText = True
        Me.txtTokskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_Fr.Location = New System.Drawing.Point(103, 23)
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
        Me.txtTokskCd_Fr.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_Fr.orgNeedValidCheck = True
        Me.txtTokskCd_Fr.orgNeedZaikoYou = False
        Me.txtTokskCd_Fr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_Fr.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_Fr.TabIndex = 2
        Me.txtTokskCd_Fr.Text = "XXXXQXXXXQXXXX"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 23)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "得意先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_F32_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 297)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(540, 280)
        Me.Name = "FRM_F32_001"
        Me.Text = "一括出荷処理"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpMakeJoken.ResumeLayout(False)
        Me.pnlMakeJoken.ResumeLayout(False)
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpSearchJoken.ResumeLayout(False)
        Me.pnlSearchJoken.ResumeLayout(False)
        CType(Me.txtHaitYmd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpMakeJoken As GroupBox
    Friend WithEvents pnlMakeJoken As Panel
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents lblSetumei As Label
    Friend WithEvents bgwKick As ComponentModel.BackgroundWorker
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents lblSokuden As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpSearchJoken As GroupBox
    Friend WithEvents pnlSearchJoken As Panel
    Friend WithEvents txtHaitYmd_To As Ctl_GcColorDate
    Friend WithEvents lblJyuYmd_Between As Label
    Friend WithEvents txtHaitYmd_Fr As Ctl_GcColorDate
    Friend WithEvents Label5 As Label
    Friend WithEvents lblHaitYmd_Title As Label
    Friend WithEvents txtDenYmd As Ctl_GcColorDate
    Friend WithEvents chkDoujiSir As Ctl_ColorCheck
    Friend WithEvents chkSokuden As Ctl_ColorCheck
    Friend WithEvents lblTanRm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents Label9 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblTokskRm_To As Label
    Friend WithEvents txtTokskCd_To As Ctl_GcCdBox
    Friend WithEvents lblTokskRm_Fr As Label
    Friend WithEvents txtTokskCd_Fr As Ctl_GcCdBox
    Friend WithEvents Label1 As Label
End Class
