<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU51_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU51_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlNouhin = New System.Windows.Forms.Panel()
        Me.chkKanno = New Ctl_ColorCheck()
        Me.radNouhinAll = New Ctl_ColorRadio()
        Me.radNouhinSumi = New Ctl_ColorRadio()
        Me.radNouhinZan = New Ctl_ColorRadio()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.radTaihiJyu = New Ctl_ColorRadio()
        Me.radTaihiUri = New Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtStartYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtSumiYmdTo = New Ctl_GcColorDate(Me.components)
        Me.txtStartYmdFr = New Ctl_GcColorDate(Me.components)
        Me.txtSumiYmdFr = New Ctl_GcColorDate(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.lblTokskBnrNm = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTokBnr = New Ctl_GcCdBox(Me.components)
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNouhin.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtStartYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSumiYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSumiYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 253)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 89)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 53)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 26)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 53)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 9)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 26)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlNouhin
        '
        Me.pnlNouhin.Controls.Add(Me.chkKanno)
        Me.pnlNouhin.Controls.Add(Me.radNouhinAll)
        Me.pnlNouhin.Controls.Add(Me.radNouhinSumi)
        Me.pnlNouhin.Controls.Add(Me.radNouhinZan)
        Me.pnlNouhin.Location = New System.Drawing.Point(99, 43)
        Me.pnlNouhin.Name = "pnlNouhin"
        Me.pnlNouhin.Size = New System.Drawing.Size(303, 19)
        Me.pnlNouhin.TabIndex = 1
        '
        'chkKanno
        '
        Me.chkKanno.AutoSize = True
        Me.chkKanno.Checked = True
        Me.chkKanno.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKanno.Location = New System.Drawing.Point(232, 1)
        Me.chkKanno.Name = "chkKanno"
        Me.chkKanno.Size = New System.Drawing.Size(54, 17)
        Me.chkKanno.TabIndex = 3
        Me.chkKanno.Text = "完納"
        Me.chkKanno.UseVisualStyleBackColor = True
        '
        'radNouhinAll
        '
        Me.radNouhinAll.AutoSize = True
        Me.radNouhinAll.Location = New System.Drawing.Point(6, 1)
        Me.radNouhinAll.Name = "radNouhinAll"
        Me.radNouhinAll.Size = New System.Drawing.Size(53, 17)
        Me.radNouhinAll.TabIndex = 0
        Me.radNouhinAll.TabStop = True
        Me.radNouhinAll.Text = "全て"
        Me.radNouhinAll.UseVisualStyleBackColor = True
        '
        'radNouhinSumi
        '
        Me.radNouhinSumi.AutoSize = True
        Me.radNouhinSumi.Location = New System.Drawing.Point(150, 1)
        Me.radNouhinSumi.Name = "radNouhinSumi"
        Me.radNouhinSumi.Size = New System.Drawing.Size(81, 17)
        Me.radNouhinSumi.TabIndex = 2
        Me.radNouhinSumi.TabStop = True
        Me.radNouhinSumi.Text = "売上済み"
        Me.radNouhinSumi.UseVisualStyleBackColor = True
        '
        'radNouhinZan
        '
        Me.radNouhinZan.AutoSize = True
        Me.radNouhinZan.Location = New System.Drawing.Point(70, 1)
        Me.radNouhinZan.Name = "radNouhinZan"
        Me.radNouhinZan.Size = New System.Drawing.Size(67, 17)
        Me.radNouhinZan.TabIndex = 1
        Me.radNouhinZan.TabStop = True
        Me.radNouhinZan.Text = "受注残"
        Me.radNouhinZan.UseVisualStyleBackColor = True
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.radTaihiJyu)
        Me.pnlData.Controls.Add(Me.radTaihiUri)
        Me.pnlData.Location = New System.Drawing.Point(99, 21)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(229, 19)
        Me.pnlData.TabIndex = 0
        '
        'radTaihiJyu
        '
        Me.radTaihiJyu.AutoSize = True
        Me.radTaihiJyu.Location = New System.Drawing.Point(6, 1)
        Me.radTaihiJyu.Name = "radTaihiJyu"
        Me.radTaihiJyu.Size = New System.Drawing.Size(95, 17)
        Me.radTaihiJyu.TabIndex = 0
        Me.radTaihiJyu.TabStop = True
        Me.radTaihiJyu.Text = "受注：仕入"
        Me.radTaihiJyu.UseVisualStyleBackColor = True
        '
        'radTaihiUri
        '
        Me.radTaihiUri.AutoSize = True
        Me.radTaihiUri.Location = New System.Drawing.Point(117, 1)
        Me.radTaihiUri.Name = "radTaihiUri"
        Me.radTaihiUri.Size = New System.Drawing.Size(95, 17)
        Me.radTaihiUri.TabIndex = 1
        Me.radTaihiUri.TabStop = True
        Me.radTaihiUri.Text = "売上：仕入"
        Me.radTaihiUri.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(22, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "納品状況"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(22, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 19)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "データ選択"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.Label8)
        Me.pnlTudo.Controls.Add(Me.Label7)
        Me.pnlTudo.Controls.Add(Me.Label22)
        Me.pnlTudo.Controls.Add(Me.txtStartYmdTo)
        Me.pnlTudo.Controls.Add(Me.txtSumiYmdTo)
        Me.pnlTudo.Controls.Add(Me.txtStartYmdFr)
        Me.pnlTudo.Controls.Add(Me.txtSumiYmdFr)
        Me.pnlTudo.Controls.Add(Me.Label1)
        Me.pnlTudo.Controls.Add(Me.Label21)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.pnlNouhin)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTudo.Controls.Add(Me.pnlData)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTudo.Controls.Add(Me.Label4)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTudo.Controls.Add(Me.Label3)
        Me.pnlTudo.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.Label34)
        Me.pnlTudo.Controls.Add(Me.Label30)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTudo.Controls.Add(Me.Label25)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTudo.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTudo.Controls.Add(Me.Label23)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTudo.Controls.Add(Me.lblTokskBnrNm)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTudo.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.txtTokBnr)
        Me.pnlTudo.Controls.Add(Me.lblTanRm)
        Me.pnlTudo.Controls.Add(Me.txtTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 244)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(35, 65)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(334, 27)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "完納は全明細が売上済みの受注伝票を取得します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "受注行No別" & _
    "の場合は指定できません"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(523, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "～"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(22, 194)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(133, 13)
        Me.Label22.TabIndex = 69
        Me.Label22.Text = "受注行No別のみ有効"
        '
        'txtStartYmdTo
        '
        Me.txtStartYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtStartYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtStartYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmdTo.Location = New System.Drawing.Point(549, 143)
        Me.txtStartYmdTo.Name = "txtStartYmdTo"
        Me.txtStartYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.MaskClear
        Me.txtStartYmdTo.orgMaxValue = "9999/12/31"
        Me.txtStartYmdTo.orgMinValue = "0001/01/01"
        Me.txtStartYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtStartYmdTo.TabIndex = 7
        Me.txtStartYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtSumiYmdTo
        '
        Me.txtSumiYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSumiYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSumiYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtSumiYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSumiYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSumiYmdTo.Location = New System.Drawing.Point(231, 143)
        Me.txtSumiYmdTo.Name = "txtSumiYmdTo"
        Me.txtSumiYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.MaskClear
        Me.txtSumiYmdTo.orgMaxValue = "9999/12/31"
        Me.txtSumiYmdTo.orgMinValue = "0001/01/01"
        Me.txtSumiYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSumiYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtSumiYmdTo.TabIndex = 5
        Me.txtSumiYmdTo.Value = New Date(2010, 7, 8, 18, 8, 46, 0)
        '
        'txtStartYmdFr
        '
        Me.txtStartYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtStartYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtStartYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtStartYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtStartYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtStartYmdFr.Location = New System.Drawing.Point(417, 143)
        Me.txtStartYmdFr.Name = "txtStartYmdFr"
        Me.txtStartYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.MaskClear
        Me.txtStartYmdFr.orgMaxValue = "9999/12/31"
        Me.txtStartYmdFr.orgMinValue = "0001/01/01"
        Me.txtStartYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtStartYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtStartYmdFr.TabIndex = 6
        Me.txtStartYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtSumiYmdFr
        '
        Me.txtSumiYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtSumiYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSumiYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtSumiYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSumiYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSumiYmdFr.Location = New System.Drawing.Point(100, 143)
        Me.txtSumiYmdFr.Name = "txtSumiYmdFr"
        Me.txtSumiYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.MaskClear
        Me.txtSumiYmdFr.orgMaxValue = "9999/12/31"
        Me.txtSumiYmdFr.orgMinValue = "0001/01/01"
        Me.txtSumiYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSumiYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtSumiYmdFr.TabIndex = 4
        Me.txtSumiYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(340, 143)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 19)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "開始日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(22, 143)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 67
        Me.Label21.Text = "完納日"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(204, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "～"
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.DropDown.AllowDrop = False
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(181, 165)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 8
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.DropDown.AllowDrop = False
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(291, 165)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 9
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.DropDown.AllowDrop = False
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(405, 165)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 10
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(563, 168)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 20
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.DropDown.AllowDrop = False
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(524, 165)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 11
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(441, 168)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 22
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.DropDown.AllowDrop = False
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(646, 165)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 12
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(326, 168)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 23
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(211, 168)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 21
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(22, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "得意先区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(103, 168)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 19
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(22, 165)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "請求先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(458, 209)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 19)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "商品分類３"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(240, 209)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(77, 19)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "商品分類２"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(593, 212)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm3.TabIndex = 12
        Me.lblHinBnrNm3.Text = "分類名ＫＫ"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(22, 209)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 19)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "商品分類１"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(375, 212)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm2.TabIndex = 12
        Me.lblHinBnrNm2.Text = "分類名ＫＫ"
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(157, 212)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "分類名ＫＫ"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(22, 121)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(77, 19)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "得意先分類"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(536, 209)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd3.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd3.orgHinBnrCd3Text = Nothing
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 17
        Me.txtHinBnrCd3.Text = "12"
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(100, 209)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgHinBnrCd1Text = Nothing
        Me.txtHinBnrCd1.orgHinBnrCd2Text = Me.txtHinBnrCd2
        Me.txtHinBnrCd1.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd1.TabIndex = 13
        Me.txtHinBnrCd1.Text = "12"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtHinBnrCd2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(318, 209)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgHinBnrCd1Text = Me.txtHinBnrCd1
        Me.txtHinBnrCd2.orgHinBnrCd2Text = Nothing
        Me.txtHinBnrCd2.orgHinBnrCd3Text = Me.txtHinBnrCd3
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 15
        Me.txtHinBnrCd2.Text = "12"
        '
        'lblTokskBnrNm
        '
        Me.lblTokskBnrNm.AutoSize = True
        Me.lblTokskBnrNm.Location = New System.Drawing.Point(161, 124)
        Me.lblTokskBnrNm.Name = "lblTokskBnrNm"
        Me.lblTokskBnrNm.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskBnrNm.TabIndex = 12
        Me.lblTokskBnrNm.Text = "分類名"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(22, 99)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "得意先の担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokBnr
        '
        Me.txtTokBnr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTokBnr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTokBnr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTokBnr.Format = "Aa9#"
        Me.txtTokBnr.HighlightText = True
        Me.txtTokBnr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnr.Location = New System.Drawing.Point(100, 121)
        Me.txtTokBnr.MaxLength = 4
        Me.txtTokBnr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnr.Name = "txtTokBnr"
        Me.txtTokBnr.orgHinBnrCd1Text = Nothing
        Me.txtTokBnr.orgHinBnrCd2Text = Nothing
        Me.txtTokBnr.orgHinBnrCd3Text = Nothing
        Me.txtTokBnr.orgInvalidCdClear = True
        Me.txtTokBnr.orgLabelNm1 = Nothing
        Me.txtTokBnr.orgLabelNm2 = Nothing
        Me.txtTokBnr.orgLabelRm = Me.lblTokskBnrNm
        Me.txtTokBnr.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtTokBnr.orgNeedKeyDownSansyo = True
        Me.txtTokBnr.orgNeedValidCheck = True
        Me.txtTokBnr.orgNeedZaikoYou = False
        Me.txtTokBnr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokBnr.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnr.TabIndex = 3
        Me.txtTokBnr.Text = "12"
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(209, 102)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 12
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Disable
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Mild
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(148, 99)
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
        Me.txtTanCd.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 2
        Me.txtTanCd.Text = "1234"
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'FRM_LU51_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 349)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU51_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注No別原価表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNouhin.ResumeLayout(False)
        Me.pnlNouhin.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtStartYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSumiYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSumiYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlTudo As System.Windows.Forms.Panel
    Friend WithEvents lblTudoSitei As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents pnlNouhin As System.Windows.Forms.Panel
    Friend WithEvents radNouhinAll As Ctl_ColorRadio
    Friend WithEvents radNouhinSumi As Ctl_ColorRadio
    Friend WithEvents radNouhinZan As Ctl_ColorRadio
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents radTaihiJyu As Ctl_ColorRadio
    Friend WithEvents radTaihiUri As Ctl_ColorRadio
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtStartYmdTo As Ctl_GcColorDate
    Friend WithEvents txtSumiYmdTo As Ctl_GcColorDate
    Friend WithEvents txtStartYmdFr As Ctl_GcColorDate
    Friend WithEvents txtSumiYmdFr As Ctl_GcColorDate
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents txtTokBnr As Ctl_GcCdBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents chkKanno As Ctl_ColorCheck
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
