<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M21_002
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M21_002))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.radTkBnr = New MiteRio.Ctl_ColorRadio()
        Me.radSkBnr = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr1 = New MiteRio.Ctl_ColorRadio()
        Me.radSoBnr = New MiteRio.Ctl_ColorRadio()
        Me.radTiku = New MiteRio.Ctl_ColorRadio()
        Me.radTani = New MiteRio.Ctl_ColorRadio()
        Me.radKeisyo = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr2 = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr3 = New MiteRio.Ctl_ColorRadio()
        Me.radHaitatu = New MiteRio.Ctl_ColorRadio()
        Me.radHenkyaku = New MiteRio.Ctl_ColorRadio()
        Me.radHaitatuSir = New MiteRio.Ctl_ColorRadio()
        Me.radHenkyakuSir = New MiteRio.Ctl_ColorRadio()
        Me.radMokuteki = New MiteRio.Ctl_ColorRadio()
        Me.radSiharai = New MiteRio.Ctl_ColorRadio()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(178, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 26)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(94, 200)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 26)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'radTkBnr
        '
        Me.radTkBnr.AutoSize = True
        Me.radTkBnr.Checked = True
        Me.radTkBnr.Location = New System.Drawing.Point(12, 8)
        Me.radTkBnr.Name = "radTkBnr"
        Me.radTkBnr.Size = New System.Drawing.Size(95, 17)
        Me.radTkBnr.TabIndex = 0
        Me.radTkBnr.TabStop = True
        Me.radTkBnr.Text = "得意先分類"
        Me.radTkBnr.UseVisualStyleBackColor = True
        '
        'radSkBnr
        '
        Me.radSkBnr.AutoSize = True
        Me.radSkBnr.Location = New System.Drawing.Point(12, 29)
        Me.radSkBnr.Name = "radSkBnr"
        Me.radSkBnr.Size = New System.Drawing.Size(95, 17)
        Me.radSkBnr.TabIndex = 1
        Me.radSkBnr.Text = "仕入先分類"
        Me.radSkBnr.UseVisualStyleBackColor = True
        '
        'radHnBnr1
        '
        Me.radHnBnr1.AutoSize = True
        Me.radHnBnr1.Location = New System.Drawing.Point(12, 50)
        Me.radHnBnr1.Name = "radHnBnr1"
        Me.radHnBnr1.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr1.TabIndex = 2
        Me.radHnBnr1.Text = "商品分類１"
        Me.radHnBnr1.UseVisualStyleBackColor = True
        '
        'radSoBnr
        '
        Me.radSoBnr.AutoSize = True
        Me.radSoBnr.Location = New System.Drawing.Point(144, 29)
        Me.radSoBnr.Name = "radSoBnr"
        Me.radSoBnr.Size = New System.Drawing.Size(81, 17)
        Me.radSoBnr.TabIndex = 10
        Me.radSoBnr.Text = "倉庫分類"
        Me.radSoBnr.UseVisualStyleBackColor = True
        '
        'radTiku
        '
        Me.radTiku.AutoSize = True
        Me.radTiku.Location = New System.Drawing.Point(144, 50)
        Me.radTiku.Name = "radTiku"
        Me.radTiku.Size = New System.Drawing.Size(53, 17)
        Me.radTiku.TabIndex = 11
        Me.radTiku.Text = "地区"
        Me.radTiku.UseVisualStyleBackColor = True
        '
        'radTani
        '
        Me.radTani.AutoSize = True
        Me.radTani.Location = New System.Drawing.Point(144, 71)
        Me.radTani.Name = "radTani"
        Me.radTani.Size = New System.Drawing.Size(53, 17)
        Me.radTani.TabIndex = 12
        Me.radTani.Text = "単位"
        Me.radTani.UseVisualStyleBackColor = True
        '
        'radKeisyo
        '
        Me.radKeisyo.AutoSize = True
        Me.radKeisyo.Location = New System.Drawing.Point(144, 92)
        Me.radKeisyo.Name = "radKeisyo"
        Me.radKeisyo.Size = New System.Drawing.Size(53, 17)
        Me.radKeisyo.TabIndex = 13
        Me.radKeisyo.Text = "敬称"
        Me.radKeisyo.UseVisualStyleBackColor = True
        '
        'radHnBnr2
        '
        Me.radHnBnr2.AutoSize = True
        Me.radHnBnr2.Location = New System.Drawing.Point(12, 71)
        Me.radHnBnr2.Name = "radHnBnr2"
        Me.radHnBnr2.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr2.TabIndex = 3
        Me.radHnBnr2.Text = "商品分類２"
        Me.radHnBnr2.UseVisualStyleBackColor = True
        '
        'radHnBnr3
        '
        Me.radHnBnr3.AutoSize = True
        Me.radHnBnr3.Location = New System.Drawing.Point(12, 92)
        Me.radHnBnr3.Name = "radHnBnr3"
        Me.radHnBnr3.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr3.TabIndex = 4
        Me.radHnBnr3.Text = "商品分類３"
        Me.radHnBnr3.UseVisualStyleBackColor = True
        '
        'radHaitatu
        '
        Me.radHaitatu.AutoSize = True
        Me.radHaitatu.Location = New System.Drawing.Point(13, 114)
        Me.radHaitatu.Name = "radHaitatu"
        Me.radHaitatu.Size = New System.Drawing.Size(81, 17)
        Me.radHaitatu.TabIndex = 5
        Me.radHaitatu.Text = "配達区分"
        Me.radHaitatu.UseVisualStyleBackColor = True
        '
        'radHenkyaku
        '
        Me.radHenkyaku.AutoSize = True
        Me.radHenkyaku.Location = New System.Drawing.Point(13, 135)
        Me.radHenkyaku.Name = "radHenkyaku"
        Me.radHenkyaku.Size = New System.Drawing.Size(81, 17)
        Me.radHenkyaku.TabIndex = 6
        Me.radHenkyaku.Text = "返却区分"
        Me.radHenkyaku.UseVisualStyleBackColor = True
        '
        'radHaitatuSir
        '
        Me.radHaitatuSir.AutoSize = True
        Me.radHaitatuSir.Location = New System.Drawing.Point(13, 156)
        Me.radHaitatuSir.Name = "radHaitatuSir"
        Me.radHaitatuSir.Size = New System.Drawing.Size(109, 17)
        Me.radHaitatuSir.TabIndex = 7
        Me.radHaitatuSir.Text = "仕入配達区分"
        Me.radHaitatuSir.UseVisualStyleBackColor = True
        '
        'radHenkyakuSir
        '
        Me.radHenkyakuSir.AutoSize = True
        Me.radHenkyakuSir.Location = New System.Drawing.Point(13, 177)
        Me.radHenkyakuSir.Name = "radHenkyakuSir"
        Me.radHenkyakuSir.Size = New System.Drawing.Size(109, 17)
        Me.radHenkyakuSir.TabIndex = 8
        Me.radHenkyakuSir.Text = "仕入返却区分"
        Me.radHenkyakuSir.UseVisualStyleBackColor = True
        '
        'radMokuteki
        '
        Me.radMokuteki.AutoSize = True
        Me.radMokuteki.Location = New System.Drawing.Point(144, 115)
        Me.radMokuteki.Name = "radMokuteki"
        Me.radMokuteki.Size = New System.Drawing.Size(81, 17)
        Me.radMokuteki.TabIndex = 14
        Me.radMokuteki.Text = "使用目的"
        Me.radMokuteki.UseVisualStyleBackColor = True
        '
        'radSiharai
        '
        Me.radSiharai.AutoSize = True
        Me.radSiharai.Location = New System.Drawing.Point(144, 8)
        Me.radSiharai.Name = "radSiharai"
        Me.radSiharai.Size = New System.Drawing.Size(81, 17)
        Me.radSiharai.TabIndex = 9
        Me.radSiharai.Text = "支払方法"
        Me.radSiharai.UseVisualStyleBackColor = True
        '
        'FRM_M21_002
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(261, 232)
        Me.Controls.Add(Me.radSiharai)
        Me.Controls.Add(Me.radMokuteki)
        Me.Controls.Add(Me.radHnBnr3)
        Me.Controls.Add(Me.radHnBnr2)
        Me.Controls.Add(Me.radHenkyakuSir)
        Me.Controls.Add(Me.radKeisyo)
        Me.Controls.Add(Me.radHaitatuSir)
        Me.Controls.Add(Me.radTani)
        Me.Controls.Add(Me.radHenkyaku)
        Me.Controls.Add(Me.radTiku)
        Me.Controls.Add(Me.radHaitatu)
        Me.Controls.Add(Me.radSoBnr)
        Me.Controls.Add(Me.radHnBnr1)
        Me.Controls.Add(Me.radSkBnr)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.radTkBnr)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M21_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "対象を選択してください"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents radTkBnr As Ctl_ColorRadio
    Friend WithEvents radSkBnr As Ctl_ColorRadio
    Friend WithEvents radHnBnr1 As Ctl_ColorRadio
    Friend WithEvents radSoBnr As Ctl_ColorRadio
    Friend WithEvents radTiku As Ctl_ColorRadio
    Friend WithEvents radTani As Ctl_ColorRadio
    Friend WithEvents radKeisyo As Ctl_ColorRadio
    Friend WithEvents radHnBnr2 As Ctl_ColorRadio
    Friend WithEvents radHnBnr3 As Ctl_ColorRadio
    Friend WithEvents radHaitatu As Ctl_ColorRadio
    Friend WithEvents radHenkyaku As Ctl_ColorRadio
    Friend WithEvents radHaitatuSir As Ctl_ColorRadio
    Friend WithEvents radHenkyakuSir As Ctl_ColorRadio
    Friend WithEvents radMokuteki As Ctl_ColorRadio
    Friend WithEvents radSiharai As Ctl_ColorRadio
End Class
