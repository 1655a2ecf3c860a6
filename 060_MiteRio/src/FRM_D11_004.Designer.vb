<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D11_004
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D11_004))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlOld = New System.Windows.Forms.Panel()
        Me.lblSimeType_Old = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Old = New System.Windows.Forms.Label()
        Me.lblTokskCd_Old = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblGenkakeFl_Title_Old = New System.Windows.Forms.Label()
        Me.lblTaxProcFl_Title_Old = New System.Windows.Forms.Label()
        Me.lblTokskNm1_Old = New System.Windows.Forms.Label()
        Me.lblToksk_Title_Old = New System.Windows.Forms.Label()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.pnlNew = New System.Windows.Forms.Panel()
        Me.lblTokskNm2_New = New System.Windows.Forms.Label()
        Me.txtTokskCd_New = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboSimeType_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboGenkakeFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblGenkakeFl_Title_New = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTaxProcFl_New = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblTaxProcFl_Title_New = New System.Windows.Forms.Label()
        Me.lblTokskNm1_New = New System.Windows.Forms.Label()
        Me.lblToksk_Title_New = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlOld.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.pnlNew.SuspendLayout()
        CType(Me.txtTokskCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeType_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkakeFl_New, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 209)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(514, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(269, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(393, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.pnlOld)
        Me.grpOld.ForeColor = System.Drawing.Color.Blue
        Me.grpOld.Location = New System.Drawing.Point(2, 12)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(510, 67)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "元伝票"
        '
        'pnlOld
        '
        Me.pnlOld.Controls.Add(Me.lblSimeType_Old)
        Me.pnlOld.Controls.Add(Me.lblGenkakeFl_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Old)
        Me.pnlOld.Controls.Add(Me.lblTokskCd_Old)
        Me.pnlOld.Controls.Add(Me.Label1)
        Me.pnlOld.Controls.Add(Me.lblGenkakeFl_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblTaxProcFl_Title_Old)
        Me.pnlOld.Controls.Add(Me.lblTokskNm1_Old)
        Me.pnlOld.Controls.Add(Me.lblToksk_Title_Old)
        Me.pnlOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOld.Location = New System.Drawing.Point(3, 16)
        Me.pnlOld.Name = "pnlOld"
        Me.pnlOld.Size = New System.Drawing.Size(504, 48)
        Me.pnlOld.TabIndex = 0
        '
        'lblSimeType_Old
        '
        Me.lblSimeType_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSimeType_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeType_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSimeType_Old.Location = New System.Drawing.Point(424, 22)
        Me.lblSimeType_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeType_Old.Name = "lblSimeType_Old"
        Me.lblSimeType_Old.Size = New System.Drawing.Size(49, 19)
        Me.lblSimeType_Old.TabIndex = 6
        Me.lblSimeType_Old.Text = "ＫＫ"
        Me.lblSimeType_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenkakeFl_Old
        '
        Me.lblGenkakeFl_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenkakeFl_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenkakeFl_Old.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Old.Location = New System.Drawing.Point(284, 22)
        Me.lblGenkakeFl_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Old.Name = "lblGenkakeFl_Old"
        Me.lblGenkakeFl_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblGenkakeFl_Old.TabIndex = 6
        Me.lblGenkakeFl_Old.Text = "ＫＫＫＫ"
        Me.lblGenkakeFl_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTaxProcFl_Old
        '
        Me.lblTaxProcFl_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTaxProcFl_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTaxProcFl_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Old.Location = New System.Drawing.Point(80, 22)
        Me.lblTaxProcFl_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Old.Name = "lblTaxProcFl_Old"
        Me.lblTaxProcFl_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblTaxProcFl_Old.TabIndex = 4
        Me.lblTaxProcFl_Old.Text = "ＫＫＫＫＱＫＫ"
        Me.lblTaxProcFl_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokskCd_Old
        '
        Me.lblTokskCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd_Old.Location = New System.Drawing.Point(80, 1)
        Me.lblTokskCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd_Old.Name = "lblTokskCd_Old"
        Me.lblTokskCd_Old.Size = New System.Drawing.Size(125, 19)
        Me.lblTokskCd_Old.TabIndex = 1
        Me.lblTokskCd_Old.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(376, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "締切"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkakeFl_Title_Old
        '
        Me.lblGenkakeFl_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title_Old.Location = New System.Drawing.Point(214, 22)
        Me.lblGenkakeFl_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title_Old.Name = "lblGenkakeFl_Title_Old"
        Me.lblGenkakeFl_Title_Old.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkakeFl_Title_Old.TabIndex = 5
        Me.lblGenkakeFl_Title_Old.Text = "現掛区分"
        Me.lblGenkakeFl_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaxProcFl_Title_Old
        '
        Me.lblTaxProcFl_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_Old.Location = New System.Drawing.Point(0, 22)
        Me.lblTaxProcFl_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_Old.Name = "lblTaxProcFl_Title_Old"
        Me.lblTaxProcFl_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_Old.TabIndex = 3
        Me.lblTaxProcFl_Title_Old.Text = "税処理区分"
        Me.lblTaxProcFl_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm1_Old
        '
        Me.lblTokskNm1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1_Old.Location = New System.Drawing.Point(205, 1)
        Me.lblTokskNm1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1_Old.Name = "lblTokskNm1_Old"
        Me.lblTokskNm1_Old.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1_Old.TabIndex = 2
        Me.lblTokskNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title_Old
        '
        Me.lblToksk_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title_Old.Location = New System.Drawing.Point(0, 1)
        Me.lblToksk_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title_Old.Name = "lblToksk_Title_Old"
        Me.lblToksk_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk_Title_Old.TabIndex = 0
        Me.lblToksk_Title_Old.Text = "得意先"
        Me.lblToksk_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNew
        '
        Me.grpNew.Controls.Add(Me.pnlNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(2, 128)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(510, 68)
        Me.grpNew.TabIndex = 2
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "新伝票"
        '
        'pnlNew
        '
        Me.pnlNew.Controls.Add(Me.lblTokskNm2_New)
        Me.pnlNew.Controls.Add(Me.txtTokskCd_New)
        Me.pnlNew.Controls.Add(Me.cboSimeType_New)
        Me.pnlNew.Controls.Add(Me.cboGenkakeFl_New)
        Me.pnlNew.Controls.Add(Me.lblGenkakeFl_Title_New)
        Me.pnlNew.Controls.Add(Me.Label4)
        Me.pnlNew.Controls.Add(Me.cboTaxProcFl_New)
        Me.pnlNew.Controls.Add(Me.lblTaxProcFl_Title_New)
        Me.pnlNew.Controls.Add(Me.lblTokskNm1_New)
        Me.pnlNew.Controls.Add(Me.lblToksk_Title_New)
        Me.pnlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNew.Location = New System.Drawing.Point(3, 16)
        Me.pnlNew.Name = "pnlNew"
        Me.pnlNew.Size = New System.Drawing.Size(504, 49)
        Me.pnlNew.TabIndex = 0
        '
        'lblTokskNm2_New
        '
        Me.lblTokskNm2_New.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm2_New.Location = New System.Drawing.Point(443, 30)
        Me.lblTokskNm2_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm2_New.Name = "lblTokskNm2_New"
        Me.lblTokskNm2_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTokskNm2_New.TabIndex = 3
        Me.lblTokskNm2_New.Text = "ＫＫＫＫＱ"
        Me.lblTokskNm2_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm2_New.Visible = False
        '
        'txtTokskCd_New
        '
        Me.txtTokskCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_New.BackColor = System.Drawing.Color.White
        Me.txtTokskCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd_New.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd_New.Format = "Aa9"
        Me.txtTokskCd_New.HighlightText = True
        Me.txtTokskCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_New.Location = New System.Drawing.Point(80, 1)
        Me.txtTokskCd_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd_New.MaxLength = 14
        Me.txtTokskCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd_New.Name = "txtTokskCd_New"
        Me.txtTokskCd_New.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtTokskCd_New.Size = New System.Drawing.Size(125, 19)
        Me.txtTokskCd_New.TabIndex = 1
        Me.txtTokskCd_New.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'cboSimeType_New
        '
        Me.cboSimeType_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeType_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeType_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSimeType_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboSimeType_New.DropDown.AllowResize = False
        Me.cboSimeType_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeType_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSimeType_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        SubItem1.Value = "月締"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        ListItem1.Tag = "0"
        SubItem2.Value = "都度"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        ListItem2.Tag = "2"
        Me.cboSimeType_New.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboSimeType_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboSimeType_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboSimeType_New.ListHeaderPane.Visible = False
        Me.cboSimeType_New.Location = New System.Drawing.Point(424, 23)
        Me.cboSimeType_New.Name = "cboSimeType_New"
        Me.cboSimeType_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeType_New.Size = New System.Drawing.Size(62, 19)
        Me.cboSimeType_New.Spin.Wrap = False
        Me.cboSimeType_New.TabIndex = 9
        '
        'cboGenkakeFl_New
        '
        Me.cboGenkakeFl_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboGenkakeFl_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkakeFl_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkakeFl_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboGenkakeFl_New.DropDown.AllowResize = False
        Me.cboGenkakeFl_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkakeFl_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboGenkakeFl_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboGenkakeFl_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkakeFl_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboGenkakeFl_New.ListHeaderPane.Visible = False
        Me.cboGenkakeFl_New.Location = New System.Drawing.Point(284, 23)
        Me.cboGenkakeFl_New.Name = "cboGenkakeFl_New"
        Me.cboGenkakeFl_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkakeFl_New.Size = New System.Drawing.Size(80, 19)
        Me.cboGenkakeFl_New.Spin.Wrap = False
        Me.cboGenkakeFl_New.TabIndex = 7
        '
        'lblGenkakeFl_Title_New
        '
        Me.lblGenkakeFl_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGenkakeFl_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkakeFl_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl_Title_New.Location = New System.Drawing.Point(214, 23)
        Me.lblGenkakeFl_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl_Title_New.Name = "lblGenkakeFl_Title_New"
        Me.lblGenkakeFl_Title_New.Size = New System.Drawing.Size(70, 19)
        Me.lblGenkakeFl_Title_New.TabIndex = 6
        Me.lblGenkakeFl_Title_New.Text = "現掛区分"
        Me.lblGenkakeFl_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(376, 23)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 19)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "締切"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaxProcFl_New
        '
        Me.cboTaxProcFl_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboTaxProcFl_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.DropDown.AllowResize = False
        Me.cboTaxProcFl_New.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboTaxProcFl_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl_New.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl_New.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl_New.ListHeaderPane.Visible = False
        Me.cboTaxProcFl_New.Location = New System.Drawing.Point(80, 23)
        Me.cboTaxProcFl_New.Name = "cboTaxProcFl_New"
        Me.cboTaxProcFl_New.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl_New.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl_New.Spin.Wrap = False
        Me.cboTaxProcFl_New.TabIndex = 5
        '
        'lblTaxProcFl_Title_New
        '
        Me.lblTaxProcFl_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTaxProcFl_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTaxProcFl_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblTaxProcFl_Title_New.Location = New System.Drawing.Point(0, 23)
        Me.lblTaxProcFl_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaxProcFl_Title_New.Name = "lblTaxProcFl_Title_New"
        Me.lblTaxProcFl_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblTaxProcFl_Title_New.TabIndex = 4
        Me.lblTaxProcFl_Title_New.Text = "税処理区分"
        Me.lblTaxProcFl_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskNm1_New
        '
        Me.lblTokskNm1_New.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1_New.Location = New System.Drawing.Point(205, 1)
        Me.lblTokskNm1_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1_New.Name = "lblTokskNm1_New"
        Me.lblTokskNm1_New.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1_New.TabIndex = 2
        Me.lblTokskNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblToksk_Title_New
        '
        Me.lblToksk_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title_New.Location = New System.Drawing.Point(0, 1)
        Me.lblToksk_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title_New.Name = "lblToksk_Title_New"
        Me.lblToksk_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblToksk_Title_New.TabIndex = 0
        Me.lblToksk_Title_New.Text = "得意先"
        Me.lblToksk_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(205, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "↓"
        '
        'GcShortcut1
        '
        '
        'FRM_D11_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 243)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpNew)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D11_004"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上入力－伝票複写設定"
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlOld.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.pnlNew.ResumeLayout(False)
        CType(Me.txtTokskCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeType_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpOld As System.Windows.Forms.GroupBox
    Friend WithEvents pnlOld As System.Windows.Forms.Panel
    Friend WithEvents lblTokskNm1_Old As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title_Old As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl_Title_Old As System.Windows.Forms.Label
    Friend WithEvents lblGenkakeFl_Title_Old As System.Windows.Forms.Label
    Friend WithEvents grpNew As System.Windows.Forms.GroupBox
    Friend WithEvents pnlNew As System.Windows.Forms.Panel
    Friend WithEvents cboGenkakeFl_New As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblGenkakeFl_Title_New As System.Windows.Forms.Label
    Friend WithEvents cboTaxProcFl_New As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblTaxProcFl_Title_New As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm1_New As System.Windows.Forms.Label
    Friend WithEvents lblToksk_Title_New As System.Windows.Forms.Label
    Friend WithEvents lblTokskCd_Old As System.Windows.Forms.Label
    Friend WithEvents lblTaxProcFl_Old As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_New As MiteRio.Ctl_GcColorText
    Friend WithEvents lblGenkakeFl_Old As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm2_New As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSimeType_Old As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cboSimeType_New As Ctl_GcColorCombo
    Friend WithEvents Label4 As Label
End Class
