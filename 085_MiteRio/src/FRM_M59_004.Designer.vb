<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M59_004
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M59_004))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtNewHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        CType(Me.txtNewHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "新規登録するセット品コードを指定してください"
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(214, 70)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 26)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.ForeColor = System.Drawing.Color.Crimson
        Me.lblSetumei.Location = New System.Drawing.Point(16, 48)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(259, 13)
        Me.lblSetumei.TabIndex = 1
        Me.lblSetumei.Text = "このセット品は既に登録されています。"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(298, 70)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 26)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtNewHinCd
        '
        Me.txtNewHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNewHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNewHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNewHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNewHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNewHinCd.Format = "Aa9#"
        Me.txtNewHinCd.HighlightText = True
        Me.txtNewHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNewHinCd.Location = New System.Drawing.Point(19, 26)
        Me.txtNewHinCd.MaxLength = 14
        Me.txtNewHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNewHinCd.Name = "txtNewHinCd"
        Me.txtNewHinCd.orgHinBnrCd1Text = Nothing
        Me.txtNewHinCd.orgHinBnrCd2Text = Nothing
        Me.txtNewHinCd.orgHinBnrCd3Text = Nothing
        Me.txtNewHinCd.orgInvalidCdClear = True
        Me.txtNewHinCd.orgLabelNm1 = Nothing
        Me.txtNewHinCd.orgLabelNm2 = Nothing
        Me.txtNewHinCd.orgLabelRm = Nothing
        Me.txtNewHinCd.orgNeedHinKouseihinFl = -1
        Me.txtNewHinCd.orgNeedKeyDownSansyo = True
        Me.txtNewHinCd.orgNeedValidCheck = False
        Me.txtNewHinCd.orgNeedZaikoYou = False
        Me.txtNewHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtNewHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtNewHinCd.Size = New System.Drawing.Size(129, 19)
        Me.txtNewHinCd.TabIndex = 0
        Me.txtNewHinCd.Text = "12345678901234"
        '
        'FRM_M59_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(384, 105)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSetumei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNewHinCd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M59_004"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "セット品コード指定"
        CType(Me.txtNewHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtNewHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
