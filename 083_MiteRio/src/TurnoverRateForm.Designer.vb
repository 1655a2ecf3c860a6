<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TurnoverRateForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TurnoverRateForm))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKaisu = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtKikanTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKikanFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lstKasidasi = New System.Windows.Forms.ListBox()
        CType(Me.txtKikanTo,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtKikanFr,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtHinCd,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(16, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "指定期間の商品貸出回数を表示します"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(248, 221)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(116, 26)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "閉じる(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = false
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = true
        Me.lblHinRm.Location = New System.Drawing.Point(245, 39)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(63, 13)
        Me.lblHinRm.TabIndex = 130
        Me.lblHinRm.Text = "商品略名"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(20, 36)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(90, 19)
        Me.Label34.TabIndex = 129
        Me.Label34.Text = "商品"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(20, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 131
        Me.Label2.Text = "期間"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(218, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "～"
        '
        'lblKaisu
        '
        Me.lblKaisu.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKaisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaisu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.lblKaisu.ForeColor = System.Drawing.Color.Blue
        Me.lblKaisu.Location = New System.Drawing.Point(110, 107)
        Me.lblKaisu.Name = "lblKaisu"
        Me.lblKaisu.Size = New System.Drawing.Size(96, 23)
        Me.lblKaisu.TabIndex = 130
        Me.lblKaisu.Text = "999"
        Me.lblKaisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(20, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 23)
        Me.Label5.TabIndex = 131
        Me.Label5.Text = "貸出回数"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(212, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 130
        Me.Label6.Text = "回"
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(292, 83)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(72, 22)
        Me.btnHyoji.TabIndex = 3
        Me.btnHyoji.Text = "表示"
        Me.btnHyoji.UseVisualStyleBackColor = false
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(245, 58)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ProcessWithMaxValue
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanTo.TabIndex = 2
        Me.txtKikanTo.Value = New Date(2010, 11, 12, 13, 25, 17, 0)
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(110, 58)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ProcessWithMaxValue
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(102, 19)
        Me.txtKikanFr.TabIndex = 1
        Me.txtKikanFr.Value = New Date(2010, 11, 12, 13, 25, 17, 0)
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.OverflowChars
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.[Single]
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = true
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(110, 36)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = true
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = true
        Me.txtHinCd.orgNeedValidCheck = true
        Me.txtHinCd.orgNeedZaikoYou = false
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(129, 19)
        Me.txtHinCd.TabIndex = 0
        Me.txtHinCd.Text = "12345678901234"
        '
        'lstKasidasi
        '
        Me.lstKasidasi.FormattingEnabled = true
        Me.lstKasidasi.Items.AddRange(New Object() {"9999/99    999回 ", "9999/99　　999回"})
        Me.lstKasidasi.Location = New System.Drawing.Point(55, 133)
        Me.lstKasidasi.Name = "lstKasidasi"
        Me.lstKasidasi.Size = New System.Drawing.Size(151, 82)
        Me.lstKasidasi.TabIndex = 132
        '
        'TurnoverRateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240,Byte),Integer), CType(CType(245,Byte),Integer), CType(CType(240,Byte),Integer))
        Me.ClientSize = New System.Drawing.Size(381, 253)
        Me.Controls.Add(Me.lstKasidasi)
        Me.Controls.Add(Me.txtKikanTo)
        Me.Controls.Add(Me.txtKikanFr)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHinCd)
        Me.Controls.Add(Me.lblKaisu)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblHinRm)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.btnHyoji)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "TurnoverRateForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "商品貸出回数表示"
        CType(Me.txtKikanTo,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtKikanFr,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtHinCd,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents lblKaisu As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents btnHyoji As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lstKasidasi As ListBox
End Class
