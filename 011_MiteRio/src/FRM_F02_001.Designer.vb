<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F02_001
    Inherits MiteRio.FRM_COM01_001

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpJoken = New System.Windows.Forms.GroupBox
        Me.lblSoukoCd = New System.Windows.Forms.Label
        Me.txtSoukoCd = New System.Windows.Forms.TextBox
        Me.lblHinCd = New System.Windows.Forms.Label
        Me.txtHinCd = New System.Windows.Forms.TextBox
        Me.chkOnlyDataAri = New System.Windows.Forms.CheckBox
        Me.dgvZaiko = New System.Windows.Forms.DataGridView
        Me.pnl1.SuspendLayout()
        Me.grpJoken.SuspendLayout()
        CType(Me.dgvZaiko, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5 / btnF9
        '
        Me.btnF5.Text = "表示"
        Me.btnF9.Text = "登録"
        Me.btnF12.Text = "終了"
        Me.btnF6.Visible = False
        Me.btnF7.Visible = False
        Me.btnF8.Visible = False
        Me.btnF10.Visible = False
        Me.btnF11.Visible = False
        Me.lblF6.Visible = False
        Me.lblF7.Visible = False
        Me.lblF8.Visible = False
        Me.lblF10.Visible = False
        Me.lblF11.Visible = False
        Me.lblFrmTitle.Text = "開始在庫登録"
        '
        'grpJoken
        '
        Me.grpJoken.Controls.Add(Me.lblSoukoCd)
        Me.grpJoken.Controls.Add(Me.txtSoukoCd)
        Me.grpJoken.Controls.Add(Me.lblHinCd)
        Me.grpJoken.Controls.Add(Me.txtHinCd)
        Me.grpJoken.Controls.Add(Me.chkOnlyDataAri)
        Me.grpJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpJoken.Name = "grpJoken"
        Me.grpJoken.Size = New System.Drawing.Size(792, 56)
        Me.grpJoken.TabIndex = 0
        Me.grpJoken.TabStop = False
        Me.grpJoken.Text = "検索条件"
        '
        'lblSoukoCd
        '
        Me.lblSoukoCd.AutoSize = True
        Me.lblSoukoCd.Location = New System.Drawing.Point(12, 24)
        Me.lblSoukoCd.Name = "lblSoukoCd"
        Me.lblSoukoCd.Text = "倉庫コード"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.Location = New System.Drawing.Point(84, 20)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.Size = New System.Drawing.Size(60, 20)
        Me.txtSoukoCd.TabIndex = 1
        '
        'lblHinCd
        '
        Me.lblHinCd.AutoSize = True
        Me.lblHinCd.Location = New System.Drawing.Point(164, 24)
        Me.lblHinCd.Name = "lblHinCd"
        Me.lblHinCd.Text = "商品コード"
        '
        'txtHinCd
        '
        Me.txtHinCd.Location = New System.Drawing.Point(236, 20)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.Size = New System.Drawing.Size(130, 20)
        Me.txtHinCd.TabIndex = 2
        '
        'chkOnlyDataAri
        '
        Me.chkOnlyDataAri.AutoSize = True
        Me.chkOnlyDataAri.Location = New System.Drawing.Point(390, 22)
        Me.chkOnlyDataAri.Name = "chkOnlyDataAri"
        Me.chkOnlyDataAri.TabIndex = 3
        Me.chkOnlyDataAri.Text = "登録済みのみ（倉庫指定時）"
        '
        'dgvZaiko
        '
        Me.dgvZaiko.AllowUserToAddRows = False
        Me.dgvZaiko.AllowUserToDeleteRows = False
        Me.dgvZaiko.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvZaiko.Name = "dgvZaiko"
        Me.dgvZaiko.RowHeadersVisible = False
        Me.dgvZaiko.TabIndex = 4
        '
        'pnl1
        '
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Controls.Add(Me.dgvZaiko)
        Me.pnl1.Controls.Add(Me.grpJoken)
        '
        'FRM_F02_001
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.KeyPreview = True
        Me.Name = "FRM_F02_001"
        Me.pnl1.ResumeLayout(False)
        Me.grpJoken.ResumeLayout(False)
        Me.grpJoken.PerformLayout()
        CType(Me.dgvZaiko, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents lblSoukoCd As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As System.Windows.Forms.TextBox
    Friend WithEvents lblHinCd As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As System.Windows.Forms.TextBox
    Friend WithEvents chkOnlyDataAri As System.Windows.Forms.CheckBox
    Friend WithEvents dgvZaiko As System.Windows.Forms.DataGridView
End Class
