<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTanmatuState
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvTanmatu = New System.Windows.Forms.DataGridView()
        Me.colTanid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTanmatuNm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKaisya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTanto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLogin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLogout = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPgCnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.dgvTanmatu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvTanmatu
        '
        Me.dgvTanmatu.AllowUserToAddRows = False
        Me.dgvTanmatu.AllowUserToDeleteRows = False
        Me.dgvTanmatu.AllowUserToResizeRows = False
        Me.dgvTanmatu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTanmatu.BackgroundColor = System.Drawing.Color.White
        Me.dgvTanmatu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTanmatu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTanid, Me.colTanmatuNm, Me.colState, Me.colKaisya, Me.colTanto, Me.colLogin, Me.colLogout, Me.colPgCnt})
        Me.dgvTanmatu.Location = New System.Drawing.Point(12, 12)
        Me.dgvTanmatu.MultiSelect = False
        Me.dgvTanmatu.Name = "dgvTanmatu"
        Me.dgvTanmatu.ReadOnly = True
        Me.dgvTanmatu.RowHeadersVisible = False
        Me.dgvTanmatu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTanmatu.Size = New System.Drawing.Size(856, 300)
        Me.dgvTanmatu.TabIndex = 0
        '
        'columns
        '
        Me.colTanid.HeaderText = "端末"
        Me.colTanid.Name = "colTanid"
        Me.colTanid.Width = 70
        Me.colTanmatuNm.HeaderText = "端末名"
        Me.colTanmatuNm.Name = "colTanmatuNm"
        Me.colTanmatuNm.Width = 110
        Me.colState.HeaderText = "状態"
        Me.colState.Name = "colState"
        Me.colState.Width = 60
        Me.colKaisya.HeaderText = "会社"
        Me.colKaisya.Name = "colKaisya"
        Me.colKaisya.Width = 160
        Me.colTanto.HeaderText = "ログイン担当者"
        Me.colTanto.Name = "colTanto"
        Me.colTanto.Width = 120
        Me.colLogin.HeaderText = "初回登録日時"
        Me.colLogin.Name = "colLogin"
        Me.colLogin.Width = 135
        Me.colLogout.HeaderText = "最終更新日時"
        Me.colLogout.Name = "colLogout"
        Me.colLogout.Width = 135
        Me.colPgCnt.HeaderText = "起動中"
        Me.colPgCnt.Name = "colPgCnt"
        Me.colPgCnt.Width = 60
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.Location = New System.Drawing.Point(12, 326)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(400, 20)
        Me.lblCount.TabIndex = 3
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReload
        '
        Me.btnReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReload.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnReload.ForeColor = System.Drawing.Color.White
        Me.btnReload.Location = New System.Drawing.Point(634, 322)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(114, 28)
        Me.btnReload.TabIndex = 1
        Me.btnReload.Text = "再表示"
        Me.btnReload.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(754, 322)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(114, 28)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmTanmatuState
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 362)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.dgvTanmatu)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTanmatuState"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "端末稼働状況"
        CType(Me.dgvTanmatu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvTanmatu As System.Windows.Forms.DataGridView
    Friend WithEvents colTanid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTanmatuNm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKaisya As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTanto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLogin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLogout As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPgCnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
