<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LG02_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LG02_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpKotei = New System.Windows.Forms.GroupBox()
        Me.grpPrint = New System.Windows.Forms.GroupBox()
        Me.chkSyaryo = New Ctl_ColorCheck()
        Me.chkHaiso = New Ctl_ColorCheck()
        Me.cboPrinter_Syaryo = New Ctl_GcColorCombo(Me.components)
        Me.cboPrinter_Haiso = New Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpPrint.SuspendLayout()
        CType(Me.cboPrinter_Syaryo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter_Haiso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(507, 93)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(406, 93)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(36, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "車両予定表"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(36, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(141, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "配送・引取リスト"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpKotei
        '
        Me.grpKotei.Location = New System.Drawing.Point(31, 126)
        Me.grpKotei.Name = "grpKotei"
        Me.grpKotei.Size = New System.Drawing.Size(696, 72)
        Me.grpKotei.TabIndex = 4
        Me.grpKotei.TabStop = False
        Me.grpKotei.Text = "固定条件"
        Me.grpKotei.Visible = False
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.chkSyaryo)
        Me.grpPrint.Controls.Add(Me.chkHaiso)
        Me.grpPrint.Controls.Add(Me.Label2)
        Me.grpPrint.Controls.Add(Me.Label1)
        Me.grpPrint.Controls.Add(Me.cboPrinter_Syaryo)
        Me.grpPrint.Controls.Add(Me.cboPrinter_Haiso)
        Me.grpPrint.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpPrint.Location = New System.Drawing.Point(0, 7)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(614, 74)
        Me.grpPrint.TabIndex = 5
        Me.grpPrint.TabStop = False
        Me.grpPrint.Text = "印刷設定"
        '
        'chkSyaryo
        '
        Me.chkSyaryo.AutoSize = True
        Me.chkSyaryo.Location = New System.Drawing.Point(15, 44)
        Me.chkSyaryo.Name = "chkSyaryo"
        Me.chkSyaryo.Size = New System.Drawing.Size(15, 14)
        Me.chkSyaryo.TabIndex = 4
        Me.chkSyaryo.UseVisualStyleBackColor = True
        Me.chkSyaryo.Visible = False
        '
        'chkHaiso
        '
        Me.chkHaiso.AutoSize = True
        Me.chkHaiso.Checked = True
        Me.chkHaiso.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHaiso.Location = New System.Drawing.Point(15, 22)
        Me.chkHaiso.Name = "chkHaiso"
        Me.chkHaiso.Size = New System.Drawing.Size(15, 14)
        Me.chkHaiso.TabIndex = 2
        Me.chkHaiso.UseVisualStyleBackColor = True
        '
        'cboPrinter_Syaryo
        '
        Me.cboPrinter_Syaryo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Syaryo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboPrinter_Syaryo.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboPrinter_Syaryo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Syaryo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter_Syaryo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Syaryo.ListHeaderPane.Visible = False
        Me.cboPrinter_Syaryo.Location = New System.Drawing.Point(174, 41)
        Me.cboPrinter_Syaryo.Name = "cboPrinter_Syaryo"
        Me.cboPrinter_Syaryo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Syaryo.Size = New System.Drawing.Size(405, 19)
        Me.cboPrinter_Syaryo.TabIndex = 5
        Me.cboPrinter_Syaryo.Visible = False
        '
        'cboPrinter_Haiso
        '
        Me.cboPrinter_Haiso.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter_Haiso.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboPrinter_Haiso.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboPrinter_Haiso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter_Haiso.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter_Haiso.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter_Haiso.ListHeaderPane.Visible = False
        Me.cboPrinter_Haiso.Location = New System.Drawing.Point(174, 19)
        Me.cboPrinter_Haiso.Name = "cboPrinter_Haiso"
        Me.cboPrinter_Haiso.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter_Haiso.Size = New System.Drawing.Size(405, 19)
        Me.cboPrinter_Haiso.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(614, 7)
        Me.Label5.TabIndex = 8
        '
        'FRM_LG02_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(614, 140)
        Me.Controls.Add(Me.grpPrint)
        Me.Controls.Add(Me.grpKotei)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label5)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LG02_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "入出荷予定表　詳細設定"
        Me.grpPrint.ResumeLayout(False)
        Me.grpPrint.PerformLayout()
        CType(Me.cboPrinter_Syaryo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter_Haiso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboPrinter_Haiso As Ctl_GcColorCombo
    Friend WithEvents Label2 As Label
    Friend WithEvents cboPrinter_Syaryo As Ctl_GcColorCombo
    Friend WithEvents Label1 As Label
    Friend WithEvents chkSyaryo As Ctl_ColorCheck
    Friend WithEvents chkHaiso As Ctl_ColorCheck
    Friend WithEvents grpKotei As GroupBox
    Friend WithEvents grpPrint As GroupBox
    Friend WithEvents Label5 As Label
End Class
