<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M63_003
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M63_003))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblKoumokuSetumei = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlKaznKin = New System.Windows.Forms.Panel()
        Me.chkUrznKin = New MiteRio.Ctl_ColorCheck()
        Me.pnlShznYmd = New System.Windows.Forms.Panel()
        Me.chkSeznYmd = New MiteRio.Ctl_ColorCheck()
        Me.pnlShznKin = New System.Windows.Forms.Panel()
        Me.chkSeznKin = New MiteRio.Ctl_ColorCheck()
        Me.pnlKaznYmd = New System.Windows.Forms.Panel()
        Me.chkUrznYmd = New MiteRio.Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSeiq = New System.Windows.Forms.Button()
        Me.btnUrikake = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkFrom2 = New MiteRio.Ctl_ColorCheck()
        Me.txtFilePath = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Panel8.SuspendLayout()
        Me.pnlKaznKin.SuspendLayout()
        Me.pnlShznYmd.SuspendLayout()
        Me.pnlShznKin.SuspendLayout()
        Me.pnlKaznYmd.SuspendLayout()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(573, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 26)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(442, 314)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 26)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "実行(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(467, 32)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyo.TabIndex = 10
        Me.btnSansyo.TabStop = False
        Me.btnSansyo.Text = "参照"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(287, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "インポートするファイルを指定してください"
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(637, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "・チェックONにした項目をタブ区切りで左から順番に用意してください（請求先コードは必須です）"
        '
        'lblKoumokuSetumei
        '
        Me.lblKoumokuSetumei.BackColor = System.Drawing.Color.White
        Me.lblKoumokuSetumei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKoumokuSetumei.Location = New System.Drawing.Point(22, 195)
        Me.lblKoumokuSetumei.Name = "lblKoumokuSetumei"
        Me.lblKoumokuSetumei.Size = New System.Drawing.Size(676, 107)
        Me.lblKoumokuSetumei.TabIndex = 92
        Me.lblKoumokuSetumei.Text = "・買掛残高日は・・・"
        Me.lblKoumokuSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(343, 13)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "・タブ区切りのテキストファイルを指定してください"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Label13)
        Me.Panel8.Location = New System.Drawing.Point(12, 130)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(84, 20)
        Me.Panel8.TabIndex = 103
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "指定必須"
        '
        'pnlKaznKin
        '
        Me.pnlKaznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKaznKin.Controls.Add(Me.chkUrznKin)
        Me.pnlKaznKin.Location = New System.Drawing.Point(180, 130)
        Me.pnlKaznKin.Name = "pnlKaznKin"
        Me.pnlKaznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlKaznKin.TabIndex = 3
        '
        'chkUrznKin
        '
        Me.chkUrznKin.AutoSize = True
        Me.chkUrznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUrznKin.Checked = True
        Me.chkUrznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUrznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkUrznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkUrznKin.Name = "chkUrznKin"
        Me.chkUrznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkUrznKin.TabIndex = 0
        Me.chkUrznKin.UseVisualStyleBackColor = True
        '
        'pnlShznYmd
        '
        Me.pnlShznYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShznYmd.Controls.Add(Me.chkSeznYmd)
        Me.pnlShznYmd.Location = New System.Drawing.Point(264, 130)
        Me.pnlShznYmd.Name = "pnlShznYmd"
        Me.pnlShznYmd.Size = New System.Drawing.Size(84, 20)
        Me.pnlShznYmd.TabIndex = 6
        '
        'chkSeznYmd
        '
        Me.chkSeznYmd.AutoSize = True
        Me.chkSeznYmd.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSeznYmd.Checked = True
        Me.chkSeznYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSeznYmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkSeznYmd.Location = New System.Drawing.Point(0, 0)
        Me.chkSeznYmd.Name = "chkSeznYmd"
        Me.chkSeznYmd.Size = New System.Drawing.Size(82, 18)
        Me.chkSeznYmd.TabIndex = 0
        Me.chkSeznYmd.UseVisualStyleBackColor = True
        '
        'pnlShznKin
        '
        Me.pnlShznKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlShznKin.Controls.Add(Me.chkSeznKin)
        Me.pnlShznKin.Location = New System.Drawing.Point(348, 130)
        Me.pnlShznKin.Name = "pnlShznKin"
        Me.pnlShznKin.Size = New System.Drawing.Size(84, 20)
        Me.pnlShznKin.TabIndex = 7
        '
        'chkSeznKin
        '
        Me.chkSeznKin.AutoSize = True
        Me.chkSeznKin.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkSeznKin.Checked = True
        Me.chkSeznKin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSeznKin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkSeznKin.Location = New System.Drawing.Point(0, 0)
        Me.chkSeznKin.Name = "chkSeznKin"
        Me.chkSeznKin.Size = New System.Drawing.Size(82, 18)
        Me.chkSeznKin.TabIndex = 0
        Me.chkSeznKin.UseVisualStyleBackColor = True
        '
        'pnlKaznYmd
        '
        Me.pnlKaznYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKaznYmd.Controls.Add(Me.chkUrznYmd)
        Me.pnlKaznYmd.Location = New System.Drawing.Point(96, 130)
        Me.pnlKaznYmd.Name = "pnlKaznYmd"
        Me.pnlKaznYmd.Size = New System.Drawing.Size(84, 20)
        Me.pnlKaznYmd.TabIndex = 2
        '
        'chkUrznYmd
        '
        Me.chkUrznYmd.AutoSize = True
        Me.chkUrznYmd.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUrznYmd.Checked = True
        Me.chkUrznYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUrznYmd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkUrznYmd.Location = New System.Drawing.Point(0, 0)
        Me.chkUrznYmd.Name = "chkUrznYmd"
        Me.chkUrznYmd.Size = New System.Drawing.Size(82, 18)
        Me.chkUrznYmd.TabIndex = 0
        Me.chkUrznYmd.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(329, 13)
        Me.Label5.TabIndex = 89
        Me.Label5.Text = "インポートする項目のチェックをONにしてください"
        '
        'btnSeiq
        '
        Me.btnSeiq.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSeiq.ForeColor = System.Drawing.Color.White
        Me.btnSeiq.Location = New System.Drawing.Point(490, 81)
        Me.btnSeiq.Name = "btnSeiq"
        Me.btnSeiq.Size = New System.Drawing.Size(125, 26)
        Me.btnSeiq.TabIndex = 12
        Me.btnSeiq.Text = "請求残高のみON"
        Me.btnSeiq.UseVisualStyleBackColor = False
        '
        'btnUrikake
        '
        Me.btnUrikake.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUrikake.ForeColor = System.Drawing.Color.White
        Me.btnUrikake.Location = New System.Drawing.Point(359, 81)
        Me.btnUrikake.Name = "btnUrikake"
        Me.btnUrikake.Size = New System.Drawing.Size(125, 26)
        Me.btnUrikake.TabIndex = 11
        Me.btnUrikake.Text = "売掛残高のみON"
        Me.btnUrikake.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Location = New System.Drawing.Point(348, 111)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 19)
        Me.Label12.TabIndex = 97
        Me.Label12.Text = "請求残高"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Location = New System.Drawing.Point(264, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 19)
        Me.Label11.TabIndex = 98
        Me.Label11.Text = "請求残高日"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(180, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 19)
        Me.Label7.TabIndex = 101
        Me.Label7.Text = "売掛残高"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(96, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 19)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "売掛残高日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(12, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 19)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "請求先ｺｰﾄﾞ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkFrom2
        '
        Me.chkFrom2.AutoSize = True
        Me.chkFrom2.Location = New System.Drawing.Point(26, 57)
        Me.chkFrom2.Name = "chkFrom2"
        Me.chkFrom2.Size = New System.Drawing.Size(152, 17)
        Me.chkFrom2.TabIndex = 1
        Me.chkFrom2.Text = "２行目から取得する"
        Me.chkFrom2.UseVisualStyleBackColor = True
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtFilePath.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtFilePath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFilePath.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtFilePath.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.Location = New System.Drawing.Point(12, 34)
        Me.txtFilePath.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(449, 19)
        Me.txtFilePath.TabIndex = 0
        '
        'FRM_M63_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(711, 352)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblKoumokuSetumei)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.pnlKaznKin)
        Me.Controls.Add(Me.pnlShznYmd)
        Me.Controls.Add(Me.pnlShznKin)
        Me.Controls.Add(Me.pnlKaznYmd)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSeiq)
        Me.Controls.Add(Me.btnUrikake)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkFrom2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSansyo)
        Me.Controls.Add(Me.txtFilePath)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M63_003"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "インポート"
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.pnlKaznKin.ResumeLayout(False)
        Me.pnlKaznKin.PerformLayout()
        Me.pnlShznYmd.ResumeLayout(False)
        Me.pnlShznYmd.PerformLayout()
        Me.pnlShznKin.ResumeLayout(False)
        Me.pnlShznKin.PerformLayout()
        Me.pnlKaznYmd.ResumeLayout(False)
        Me.pnlKaznYmd.PerformLayout()
        CType(Me.txtFilePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtFilePath As Ctl_GcColorText
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFrom2 As Ctl_ColorCheck
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label2 As Label
    Friend WithEvents lblKoumokuSetumei As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents pnlKaznKin As Panel
    Friend WithEvents chkUrznKin As Ctl_ColorCheck
    Friend WithEvents pnlShznYmd As Panel
    Friend WithEvents chkSeznYmd As Ctl_ColorCheck
    Friend WithEvents pnlShznKin As Panel
    Friend WithEvents chkSeznKin As Ctl_ColorCheck
    Friend WithEvents pnlKaznYmd As Panel
    Friend WithEvents chkUrznYmd As Ctl_ColorCheck
    Friend WithEvents Label5 As Label
    Friend WithEvents btnSeiq As Button
    Friend WithEvents btnUrikake As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
End Class
