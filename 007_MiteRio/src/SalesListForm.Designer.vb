<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SalesListForm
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
        Me.components = New System.ComponentModel.Container
        Me.ConditionPanel = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.JigyouCombo = New Ctl_GcColorCombo(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblTokskRmTo = New System.Windows.Forms.Label
        Me.lblTokskRmFr = New System.Windows.Forms.Label
        Me.txtTokskCdTo = New Ctl_GcCdBox(Me.components)
        Me.txtTokskCdFr = New Ctl_GcCdBox(Me.components)
        Me.txtEndYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtHaitYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtDenYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtStartYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtEndYmdFr = New Ctl_GcColorDate(Me.components)
        Me.txtHaitYmdFr = New Ctl_GcColorDate(Me.components)
        Me.txtDenYmdFr = New Ctl_GcColorDate(Me.components)
        Me.txtStartYmdFr = New Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.chkPreview = New Ctl_ColorCheck
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.spdMain = New FarPoint.Win.Spread.FpSpread
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.ConditionPanel.SuspendLayout()
        CType(Me.JigyouCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHaitYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "売上一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.ConditionPanel)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'ConditionPanel
        '
        Me.ConditionPanel.Controls.Add(Me.Label7)
        Me.ConditionPanel.Controls.Add(Me.JigyouCombo)
        Me.ConditionPanel.Controls.Add(Me.Label12)
        Me.ConditionPanel.Controls.Add(Me.Label11)
        Me.ConditionPanel.Controls.Add(Me.Label9)
        Me.ConditionPanel.Controls.Add(Me.Label6)
        Me.ConditionPanel.Controls.Add(Me.Label5)
        Me.ConditionPanel.Controls.Add(Me.lblTokskRmTo)
        Me.ConditionPanel.Controls.Add(Me.lblTokskRmFr)
        Me.ConditionPanel.Controls.Add(Me.txtTokskCdTo)
        Me.ConditionPanel.Controls.Add(Me.txtTokskCdFr)
        Me.ConditionPanel.Controls.Add(Me.txtEndYmdTo)
        Me.ConditionPanel.Controls.Add(Me.txtHaitYmdTo)
        Me.ConditionPanel.Controls.Add(Me.txtDenYmdTo)
        Me.ConditionPanel.Controls.Add(Me.txtStartYmdTo)
        Me.ConditionPanel.Controls.Add(Me.txtEndYmdFr)
        Me.ConditionPanel.Controls.Add(Me.txtHaitYmdFr)
        Me.ConditionPanel.Controls.Add(Me.txtDenYmdFr)
        Me.ConditionPanel.Controls.Add(Me.txtStartYmdFr)
        Me.ConditionPanel.Controls.Add(Me.btnSyosai)
        Me.ConditionPanel.Controls.Add(Me.btnSearch)
        Me.ConditionPanel.Controls.Add(Me.chkPreview)
        Me.ConditionPanel.Controls.Add(Me.Label3)
        Me.ConditionPanel.Controls.Add(Me.Label10)
        Me.ConditionPanel.Controls.Add(Me.Label8)
        Me.ConditionPanel.Controls.Add(Me.Label4)
        Me.ConditionPanel.Controls.Add(Me.Label2)
        Me.ConditionPanel.Controls.Add(Me.Label1)
        Me.ConditionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ConditionPanel.Location = New System.Drawing.Point(0, 0)
        Me.ConditionPanel.Name = "ConditionPanel"
        Me.ConditionPanel.Size = New System.Drawing.Size(788, 142)
        Me.ConditionPanel.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(37, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "事業所"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'JigyouCombo
        '
        Me.JigyouCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.JigyouCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.JigyouCombo.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.JigyouCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.JigyouCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.JigyouCombo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.JigyouCombo.ListHeaderPane.Visible = False
        Me.JigyouCombo.Location = New System.Drawing.Point(114, 92)
        Me.JigyouCombo.Name = "JigyouCombo"
        Me.JigyouCombo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.JigyouCombo.Size = New System.Drawing.Size(126, 19)
        Me.JigyouCombo.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(399, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "～"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(589, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "～"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(588, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "～"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "～"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "～"
        '
        'lblTokskRmTo
        '
        Me.lblTokskRmTo.AutoSize = True
        Me.lblTokskRmTo.Location = New System.Drawing.Point(559, 73)
        Me.lblTokskRmTo.Name = "lblTokskRmTo"
        Me.lblTokskRmTo.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmTo.TabIndex = 18
        Me.lblTokskRmTo.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblTokskRmFr
        '
        Me.lblTokskRmFr.AutoSize = True
        Me.lblTokskRmFr.Location = New System.Drawing.Point(247, 73)
        Me.lblTokskRmFr.Name = "lblTokskRmFr"
        Me.lblTokskRmFr.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRmFr.TabIndex = 18
        Me.lblTokskRmFr.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtTokskCdTo
        '
        Me.txtTokskCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokskCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCdTo.Format = "Aa9#"
        Me.txtTokskCdTo.HighlightText = True
        Me.txtTokskCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdTo.Location = New System.Drawing.Point(426, 70)
        Me.txtTokskCdTo.MaxLength = 14
        Me.txtTokskCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdTo.Name = "txtTokskCdTo"
        Me.txtTokskCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdTo.orgInvalidCdClear = True
        Me.txtTokskCdTo.orgLabelNm1 = Nothing
        Me.txtTokskCdTo.orgLabelNm2 = Nothing
        Me.txtTokskCdTo.orgLabelRm = Me.lblTokskRmTo
        Me.txtTokskCdTo.orgNeedHinKouseihinFl = -1
        Me.txtTokskCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokskCdTo.orgNeedValidCheck = True
        Me.txtTokskCdTo.orgNeedZaikoYou = False
        Me.txtTokskCdTo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtTokskCdTo.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdTo.TabIndex = 9
        Me.txtTokskCdTo.Text = "12345678901234"
        '
        'txtTokskCdFr
        '
        Me.txtTokskCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokskCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCdFr.Format = "Aa9#"
        Me.txtTokskCdFr.HighlightText = True
        Me.txtTokskCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCdFr.Location = New System.Drawing.Point(114, 70)
        Me.txtTokskCdFr.MaxLength = 14
        Me.txtTokskCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCdFr.Name = "txtTokskCdFr"
        Me.txtTokskCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTokskCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTokskCdFr.orgInvalidCdClear = True
        Me.txtTokskCdFr.orgLabelNm1 = Nothing
        Me.txtTokskCdFr.orgLabelNm2 = Nothing
        Me.txtTokskCdFr.orgLabelRm = Me.lblTokskRmFr
        Me.txtTokskCdFr.orgNeedHinKouseihinFl = -1
        Me.txtTokskCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokskCdFr.orgNeedValidCheck = True
        Me.txtTokskCdFr.orgNeedZaikoYou = False
        Me.txtTokskCdFr.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
        Me.txtTokskCdFr.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCdFr.TabIndex = 8
        Me.txtTokskCdFr.Text = "12345678901234"
        '
        'txtEndYmdTo
        '
        Me.txtEndYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEndYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEndYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEndYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEndYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndYmdTo.Location = New System.Drawing.Point(616, 48)
        Me.txtEndYmdTo.Name = "txtEndYmdTo"
        Me.txtEndYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtEndYmdTo.orgMaxValue = "9999/12/31"
        Me.txtEndYmdTo.orgMinValue = "0001/01/01"
        Me.txtEndYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEndYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtEndYmdTo.TabIndex = 7
        Me.txtEndYmdTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtHaitYmdTo
        '
        Me.txtHaitYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHaitYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmdTo.Location = New System.Drawing.Point(616, 26)
        Me.txtHaitYmdTo.Name = "txtHaitYmdTo"
        Me.txtHaitYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtHaitYmdTo.orgMaxValue = "9999/12/31"
        Me.txtHaitYmdTo.orgMinValue = "0001/01/01"
        Me.txtHaitYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtHaitYmdTo.TabIndex = 3
        Me.txtHaitYmdTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(244, 26)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdTo.TabIndex = 1
        Me.txtDenYmdTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtStartYmdTo
        '
        Me.txtStartYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtStartYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtStartYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmdTo.Location = New System.Drawing.Point(244, 48)
        Me.txtStartYmdTo.Name = "txtStartYmdTo"
        Me.txtStartYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtStartYmdTo.orgMaxValue = "9999/12/31"
        Me.txtStartYmdTo.orgMinValue = "0001/01/01"
        Me.txtStartYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtStartYmdTo.TabIndex = 5
        Me.txtStartYmdTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtEndYmdFr
        '
        Me.txtEndYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtEndYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEndYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtEndYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEndYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndYmdFr.Location = New System.Drawing.Point(486, 48)
        Me.txtEndYmdFr.Name = "txtEndYmdFr"
        Me.txtEndYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtEndYmdFr.orgMaxValue = "9999/12/31"
        Me.txtEndYmdFr.orgMinValue = "0001/01/01"
        Me.txtEndYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEndYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtEndYmdFr.TabIndex = 6
        Me.txtEndYmdFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtHaitYmdFr
        '
        Me.txtHaitYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHaitYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHaitYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHaitYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtHaitYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHaitYmdFr.Location = New System.Drawing.Point(486, 26)
        Me.txtHaitYmdFr.Name = "txtHaitYmdFr"
        Me.txtHaitYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtHaitYmdFr.orgMaxValue = "9999/12/31"
        Me.txtHaitYmdFr.orgMinValue = "0001/01/01"
        Me.txtHaitYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHaitYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHaitYmdFr.TabIndex = 2
        Me.txtHaitYmdFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(114, 26)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.TabIndex = 0
        Me.txtDenYmdFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtStartYmdFr
        '
        Me.txtStartYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtStartYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtStartYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmdFr.Location = New System.Drawing.Point(114, 48)
        Me.txtStartYmdFr.Name = "txtStartYmdFr"
        Me.txtStartYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Default
        Me.txtStartYmdFr.orgMaxValue = "9999/12/31"
        Me.txtStartYmdFr.orgMinValue = "0001/01/01"
        Me.txtStartYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtStartYmdFr.TabIndex = 4
        Me.txtStartYmdFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 109)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 13
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 109)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 115)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 11
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(409, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "返却日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(409, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "納品日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "売上日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "開始日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 142)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(788, 344)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 3)
        Me.spdMain.SetActiveViewport(0, 1, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 11
        Me.spdMain_Sheet1.RowCount = 1
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "99999999X"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "ＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "XXXXQXXXXQXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999
        Me.spdMain_Sheet1.Cells.Get(0, 10).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = 99999999999
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "データNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "売上日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "配区"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "配達日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "返却日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "担当者名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "得意先コード"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "得意先名１"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "掛売上"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "現金売上"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Columns.Get(1).Label = "売上日"
        Me.spdMain_Sheet1.Columns.Get(1).Width = 89.0!
        Me.spdMain_Sheet1.Columns.Get(2).Label = "伝票No"
        Me.spdMain_Sheet1.Columns.Get(2).Width = 77.0!
        Me.spdMain_Sheet1.Columns.Get(3).Label = "配区"
        Me.spdMain_Sheet1.Columns.Get(3).Width = 48.0!
        Me.spdMain_Sheet1.Columns.Get(4).Label = "配達日"
        Me.spdMain_Sheet1.Columns.Get(4).Width = 83.0!
        Me.spdMain_Sheet1.Columns.Get(5).Label = "返却日"
        Me.spdMain_Sheet1.Columns.Get(5).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "担当者名"
        Me.spdMain_Sheet1.Columns.Get(6).Width = 98.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "得意先コード"
        Me.spdMain_Sheet1.Columns.Get(7).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "得意先名１"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 307.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "掛売上"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 105.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "現金売上"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 105.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.FrozenColumnCount = 3
        Me.spdMain_Sheet1.FrozenTrailingRowCount = 1
        Me.spdMain_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spdMain_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spdMain_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'SalesListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_LU81_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.ConditionPanel.ResumeLayout(False)
        Me.ConditionPanel.PerformLayout()
        CType(Me.JigyouCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHaitYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ConditionPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRmFr As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdFr As Ctl_GcCdBox
    Friend WithEvents txtStartYmdFr As Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtStartYmdTo As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEndYmdTo As Ctl_GcColorDate
    Friend WithEvents txtHaitYmdTo As Ctl_GcColorDate
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents txtEndYmdFr As Ctl_GcColorDate
    Friend WithEvents txtHaitYmdFr As Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRmTo As System.Windows.Forms.Label
    Friend WithEvents txtTokskCdTo As Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents JigyouCombo As Ctl_GcColorCombo
End Class
