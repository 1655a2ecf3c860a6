<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M42_003
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M42_003))
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblKaisyuTudo = New System.Windows.Forms.Label()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(14, 10)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 19)
        Me.Label45.TabIndex = 120
        Me.Label45.Text = "締切"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radSimeTuki)
        Me.Panel1.Controls.Add(Me.radSimeTudo)
        Me.Panel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(26, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(99, 43)
        Me.Panel1.TabIndex = 0
        '
        'radSimeTuki
        '
        Me.radSimeTuki.AutoSize = True
        Me.radSimeTuki.Location = New System.Drawing.Point(10, 2)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(67, 17)
        Me.radSimeTuki.TabIndex = 0
        Me.radSimeTuki.TabStop = True
        Me.radSimeTuki.Text = "月締め"
        Me.radSimeTuki.UseVisualStyleBackColor = True
        '
        'radSimeTudo
        '
        Me.radSimeTudo.AutoSize = True
        Me.radSimeTudo.Location = New System.Drawing.Point(10, 24)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(81, 17)
        Me.radSimeTudo.TabIndex = 2
        Me.radSimeTudo.TabStop = True
        Me.radSimeTudo.Text = "都度支払"
        Me.radSimeTudo.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label49.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(127, 30)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(43, 19)
        Me.Label49.TabIndex = 125
        Me.Label49.Text = "締日"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(130, 92)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(111, 26)
        Me.btnOk.TabIndex = 14
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(248, 92)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 26)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblKaisyuTudo
        '
        Me.lblKaisyuTudo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKaisyuTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKaisyuTudo.ForeColor = System.Drawing.Color.Black
        Me.lblKaisyuTudo.Location = New System.Drawing.Point(226, 52)
        Me.lblKaisyuTudo.Name = "lblKaisyuTudo"
        Me.lblKaisyuTudo.Size = New System.Drawing.Size(67, 19)
        Me.lblKaisyuTudo.TabIndex = 215
        Me.lblKaisyuTudo.Text = "決済方法"
        Me.lblKaisyuTudo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKaisyuCdTudo
        '
        Me.txtKaisyuCdTudo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCdTudo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCdTudo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCdTudo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCdTudo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCdTudo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCdTudo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCdTudo.Format = "Aa9#"
        Me.txtKaisyuCdTudo.HighlightText = True
        Me.txtKaisyuCdTudo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(294, 52)
        Me.txtKaisyuCdTudo.MaxLength = 4
        Me.txtKaisyuCdTudo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.orgHinBnrCd1Text = Nothing
        Me.txtKaisyuCdTudo.orgHinBnrCd2Text = Nothing
        Me.txtKaisyuCdTudo.orgHinBnrCd3Text = Nothing
        Me.txtKaisyuCdTudo.orgInvalidCdClear = True
        Me.txtKaisyuCdTudo.orgLabelNm1 = Nothing
        Me.txtKaisyuCdTudo.orgLabelNm2 = Nothing
        Me.txtKaisyuCdTudo.orgLabelRm = Nothing
        Me.txtKaisyuCdTudo.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtKaisyuCdTudo.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCdTudo.orgNeedValidCheck = True
        Me.txtKaisyuCdTudo.orgNeedZaikoYou = False
        Me.txtKaisyuCdTudo.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCdTudo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCdTudo.TabIndex = 1
        Me.txtKaisyuCdTudo.Text = "1234"
        '
        'txtKaisyuCd1
        '
        Me.txtKaisyuCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKaisyuCd1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKaisyuCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKaisyuCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaisyuCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKaisyuCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisyuCd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKaisyuCd1.Format = "Aa9#"
        Me.txtKaisyuCd1.HighlightText = True
        Me.txtKaisyuCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(294, 29)
        Me.txtKaisyuCd1.MaxLength = 4
        Me.txtKaisyuCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.orgHinBnrCd1Text = Nothing
        Me.txtKaisyuCd1.orgHinBnrCd2Text = Nothing
        Me.txtKaisyuCd1.orgHinBnrCd3Text = Nothing
        Me.txtKaisyuCd1.orgInvalidCdClear = True
        Me.txtKaisyuCd1.orgLabelNm1 = Nothing
        Me.txtKaisyuCd1.orgLabelNm2 = Nothing
        Me.txtKaisyuCd1.orgLabelRm = Nothing
        Me.txtKaisyuCd1.orgNeedHinKouseihinFl = CType(-1, Short)
        Me.txtKaisyuCd1.orgNeedKeyDownSansyo = True
        Me.txtKaisyuCd1.orgNeedValidCheck = True
        Me.txtKaisyuCd1.orgNeedZaikoYou = False
        Me.txtKaisyuCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(67, 19)
        Me.txtKaisyuCd1.TabIndex = 3
        Me.txtKaisyuCd1.Text = "1234"
        '
        'cboSimeYmd1
        '
        Me.cboSimeYmd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSimeYmd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSimeYmd1.DropDown.AllowResize = False
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimeYmd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboSimeYmd1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSimeYmd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboSimeYmd1.ListHeaderPane.Visible = False
        Me.cboSimeYmd1.Location = New System.Drawing.Point(170, 30)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSimeYmd1.Size = New System.Drawing.Size(45, 19)
        Me.cboSimeYmd1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(226, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 19)
        Me.Label4.TabIndex = 215
        Me.Label4.Text = "決済方法"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_M42_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(407, 134)
        Me.Controls.Add(Me.txtKaisyuCdTudo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblKaisyuTudo)
        Me.Controls.Add(Me.txtKaisyuCd1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboSimeYmd1)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label49)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M42_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "締切形式"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboSimeYmd1 As Ctl_GcColorCombo
    Friend WithEvents Label45 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label49 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents radSimeTuki As Ctl_ColorRadio
    Friend WithEvents radSimeTudo As Ctl_ColorRadio
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKaisyuTudo As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
