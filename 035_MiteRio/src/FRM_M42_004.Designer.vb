<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M42_004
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNewSirskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        CType(Me.txtNewSirskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "複写先の仕入先コードを指定してください"
        Me.txtNewSirskCd.Location = New System.Drawing.Point(19, 26)
        Me.txtNewSirskCd.MaxLength = 10
        Me.txtNewSirskCd.Name = "txtNewSirskCd"
        Me.txtNewSirskCd.orgNeedKeyDownSansyo = False
        Me.txtNewSirskCd.orgNeedValidCheck = False
        Me.txtNewSirskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtNewSirskCd.Size = New System.Drawing.Size(129, 19)
        Me.txtNewSirskCd.TabIndex = 0
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.ForeColor = System.Drawing.Color.Crimson
        Me.lblSetumei.Location = New System.Drawing.Point(16, 50)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.TabIndex = 1
        Me.btnOk.Location = New System.Drawing.Point(214, 70)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 30)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(298, 70)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 30)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.ClientSize = New System.Drawing.Size(384, 108)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSetumei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNewSirskCd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M42_004"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "仕入先コード指定"
        CType(Me.txtNewSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtNewSirskCd As MiteRio.Ctl_GcCdBox
End Class
