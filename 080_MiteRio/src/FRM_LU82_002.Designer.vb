<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU82_002
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU82_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlKyoyu = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt1Holiday = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txt12Holiday = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPrinter.SuspendLayout()
        Me.pnlKyoyu.SuspendLayout()
        CType(Me.txt1Holiday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt12Holiday, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Location = New System.Drawing.Point(5, 81)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 40)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'pnlKyoyu
        '
        Me.pnlKyoyu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKyoyu.Controls.Add(Me.Label4)
        Me.pnlKyoyu.Controls.Add(Me.Label3)
        Me.pnlKyoyu.Controls.Add(Me.txt1Holiday)
        Me.pnlKyoyu.Controls.Add(Me.txt12Holiday)
        Me.pnlKyoyu.Controls.Add(Me.Label2)
        Me.pnlKyoyu.Controls.Add(Me.lblInput)
        Me.pnlKyoyu.Controls.Add(Me.Label1)
        Me.pnlKyoyu.Location = New System.Drawing.Point(5, 3)
        Me.pnlKyoyu.Name = "pnlKyoyu"
        Me.pnlKyoyu.Size = New System.Drawing.Size(687, 72)
        Me.pnlKyoyu.TabIndex = 1
        Me.pnlKyoyu.TabStop = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(193, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "日"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(193, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "日"
        '
        'txt1Holiday
        '
        Me.txt1Holiday.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txt1Holiday.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txt1Holiday.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txt1Holiday.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt1Holiday.HighlightText = True
        Me.txt1Holiday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt1Holiday.Location = New System.Drawing.Point(143, 45)
        Me.txt1Holiday.Name = "txt1Holiday"
        Me.txt1Holiday.orgDisableArrowKeys = False
        Me.txt1Holiday.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txt1Holiday.orgMaxValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.txt1Holiday.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt1Holiday.Size = New System.Drawing.Size(46, 19)
        Me.txt1Holiday.TabIndex = 2
        Me.txt1Holiday.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'txt12Holiday
        '
        Me.txt12Holiday.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txt12Holiday.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txt12Holiday.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txt12Holiday.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt12Holiday.HighlightText = True
        Me.txt12Holiday.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt12Holiday.Location = New System.Drawing.Point(143, 23)
        Me.txt12Holiday.Name = "txt12Holiday"
        Me.txt12Holiday.orgDisableArrowKeys = False
        Me.txt12Holiday.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txt12Holiday.orgMaxValue = New Decimal(New Integer() {30, 0, 0, 0})
        Me.txt12Holiday.orgMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt12Holiday.Size = New System.Drawing.Size(46, 19)
        Me.txt12Holiday.TabIndex = 1
        Me.txt12Holiday.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(31, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 19)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "１月休日日数"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInput
        '
        Me.lblInput.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblInput.ForeColor = System.Drawing.Color.Black
        Me.lblInput.Location = New System.Drawing.Point(31, 23)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(112, 19)
        Me.lblInput.TabIndex = 23
        Me.lblInput.Text = "１２月休日日数"
        Me.lblInput.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "共有設定"
        '
        'FRM_LU82_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 125)
        Me.Controls.Add(Me.pnlKyoyu)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU82_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上日計表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlKyoyu.ResumeLayout(False)
        Me.pnlKyoyu.PerformLayout()
        CType(Me.txt1Holiday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt12Holiday, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlKyoyu As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents txt1Holiday As Ctl_GcColorNum
    Friend WithEvents txt12Holiday As Ctl_GcColorNum
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
End Class
