<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M32_003
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radSimeTuki = New MiteRio.Ctl_ColorRadio()
        Me.radSimeTudo = New MiteRio.Ctl_ColorRadio()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKaisyuCdTudo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSimeYmd1 = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKaisyuCd1 = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboChuketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboChuketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtChuketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboHonketM = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHonketD = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtHonketKaisyuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(14, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "締切"
        Me.Panel1.Location = New System.Drawing.Point(100, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 24)
        Me.Panel1.TabIndex = 2
        Me.radSimeTuki.Location = New System.Drawing.Point(2, 2)
        Me.radSimeTuki.Name = "radSimeTuki"
        Me.radSimeTuki.Size = New System.Drawing.Size(90, 20)
        Me.radSimeTuki.TabIndex = 3
        Me.radSimeTuki.Text = "月締め"
        Me.radSimeTudo.Location = New System.Drawing.Point(100, 2)
        Me.radSimeTudo.Name = "radSimeTudo"
        Me.radSimeTudo.Size = New System.Drawing.Size(90, 20)
        Me.radSimeTudo.TabIndex = 4
        Me.radSimeTudo.Text = "都度請求"
        Me.Label2.Location = New System.Drawing.Point(14, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 18)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "都度の回収方法"
        Me.txtKaisyuCdTudo.Location = New System.Drawing.Point(130, 40)
        Me.txtKaisyuCdTudo.Name = "txtKaisyuCdTudo"
        Me.txtKaisyuCdTudo.Size = New System.Drawing.Size(100, 20)
        Me.txtKaisyuCdTudo.TabIndex = 6
        Me.txtKaisyuCdTudo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label3.Location = New System.Drawing.Point(14, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "締日"
        Me.cboSimeYmd1.Location = New System.Drawing.Point(130, 70)
        Me.cboSimeYmd1.Name = "cboSimeYmd1"
        Me.cboSimeYmd1.Size = New System.Drawing.Size(70, 20)
        Me.cboSimeYmd1.TabIndex = 8
        Me.cboSimeYmd1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label4.Location = New System.Drawing.Point(14, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 18)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "月締の回収方法"
        Me.txtKaisyuCd1.Location = New System.Drawing.Point(130, 100)
        Me.txtKaisyuCd1.Name = "txtKaisyuCd1"
        Me.txtKaisyuCd1.Size = New System.Drawing.Size(100, 20)
        Me.txtKaisyuCd1.TabIndex = 10
        Me.txtKaisyuCd1.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label5.Location = New System.Drawing.Point(14, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 18)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "中間決算(月日)"
        Me.cboChuketM.Location = New System.Drawing.Point(130, 130)
        Me.cboChuketM.Name = "cboChuketM"
        Me.cboChuketM.Size = New System.Drawing.Size(60, 20)
        Me.cboChuketM.TabIndex = 12
        Me.cboChuketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12"))})
        Me.cboChuketD.Location = New System.Drawing.Point(200, 130)
        Me.cboChuketD.Name = "cboChuketD"
        Me.cboChuketD.Size = New System.Drawing.Size(60, 20)
        Me.cboChuketD.TabIndex = 13
        Me.cboChuketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChuketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("13")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("14")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("15")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("16")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("17")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("18")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("19")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("20")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("21")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("22")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("23")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("24")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("25")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("26")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("27")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("28")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("29")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("30")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("31"))})
        Me.Label6.Location = New System.Drawing.Point(14, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 18)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "中間決算の回収"
        Me.txtChuketKaisyuCd.Location = New System.Drawing.Point(130, 160)
        Me.txtChuketKaisyuCd.Name = "txtChuketKaisyuCd"
        Me.txtChuketKaisyuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtChuketKaisyuCd.TabIndex = 15
        Me.txtChuketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.Label7.Location = New System.Drawing.Point(14, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 18)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "本決算(月日)"
        Me.cboHonketM.Location = New System.Drawing.Point(130, 190)
        Me.cboHonketM.Name = "cboHonketM"
        Me.cboHonketM.Size = New System.Drawing.Size(60, 20)
        Me.cboHonketM.TabIndex = 17
        Me.cboHonketM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketM.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12"))})
        Me.cboHonketD.Location = New System.Drawing.Point(200, 190)
        Me.cboHonketD.Name = "cboHonketD"
        Me.cboHonketD.Size = New System.Drawing.Size(60, 20)
        Me.cboHonketD.TabIndex = 18
        Me.cboHonketD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHonketD.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("01")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("02")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("03")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("04")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("05")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("06")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("07")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("08")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("09")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("10")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("11")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("12")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("13")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("14")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("15")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("16")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("17")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("18")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("19")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("20")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("21")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("22")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("23")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("24")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("25")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("26")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("27")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("28")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("29")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("30")), New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("31"))})
        Me.Label8.Location = New System.Drawing.Point(14, 223)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 18)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "本決算の回収"
        Me.txtHonketKaisyuCd.Location = New System.Drawing.Point(130, 220)
        Me.txtHonketKaisyuCd.Name = "txtHonketKaisyuCd"
        Me.txtHonketKaisyuCd.Size = New System.Drawing.Size(100, 20)
        Me.txtHonketKaisyuCd.TabIndex = 20
        Me.txtHonketKaisyuCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Kaisyu
        Me.btnOk.Location = New System.Drawing.Point(180, 256)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 30)
        Me.btnOk.TabIndex = 21
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.Location = New System.Drawing.Point(264, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 30)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Panel1.Controls.Add(Me.radSimeTuki)
        Me.Panel1.Controls.Add(Me.radSimeTudo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKaisyuCdTudo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboSimeYmd1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtKaisyuCd1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboChuketM)
        Me.Controls.Add(Me.cboChuketD)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtChuketKaisyuCd)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboHonketM)
        Me.Controls.Add(Me.cboHonketD)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtHonketKaisyuCd)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.ClientSize = New System.Drawing.Size(360, 296)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M32_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "締切情報"
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radSimeTuki As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSimeTudo As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCdTudo As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboSimeYmd1 As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKaisyuCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboChuketM As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboChuketD As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtChuketKaisyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboHonketM As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboHonketD As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
