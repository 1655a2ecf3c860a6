<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL16_002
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpJoken1 = New System.Windows.Forms.GroupBox() With {.Name = "grpJoken1", .Text = "共有設定", .Location = New System.Drawing.Point(8, 8), .Size = New System.Drawing.Size(560, 56)}
        Me.btnKyouyu = New System.Windows.Forms.Button() With {.Name = "btnKyouyu", .Text = "表示", .Location = New System.Drawing.Point(490, 0), .Size = New System.Drawing.Size(64, 20)}
        Me.lblSur = New System.Windows.Forms.Label() With {.Name = "lblSur", .Text = "数量端数の印字", .Location = New System.Drawing.Point(12, 27), .Size = New System.Drawing.Size(110, 19)}
        Me.rdoSurNasi = New Ctl_ColorRadio() With {.Name = "rdoSurNasi", .Text = "指定なし", .Location = New System.Drawing.Point(125, 25), .Size = New System.Drawing.Size(100, 22)}
        Me.rdoSurZero = New Ctl_ColorRadio() With {.Name = "rdoSurZero", .Text = "ゼロを印字", .Location = New System.Drawing.Point(230, 25), .Size = New System.Drawing.Size(110, 22)}
        Me.rdoSurSpace = New Ctl_ColorRadio() With {.Name = "rdoSurSpace", .Text = "ゼロは空白", .Location = New System.Drawing.Point(345, 25), .Size = New System.Drawing.Size(110, 22)}
        Me.grpJoken1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnKyouyu, Me.lblSur, Me.rdoSurNasi, Me.rdoSurZero, Me.rdoSurSpace})
        Me.grpJoken2 = New System.Windows.Forms.GroupBox() With {.Name = "grpJoken2", .Text = "検索条件", .Location = New System.Drawing.Point(8, 70), .Size = New System.Drawing.Size(560, 286)}
        Me.lblJoken1 = New System.Windows.Forms.Label() With {.Name = "lblJoken1", .Text = "売上No", .Location = New System.Drawing.Point(12, 23), .Size = New System.Drawing.Size(100, 19)}
        Me.txtDenNoFr = New Ctl_GcColorText(Me.components) With {.Name = "txtDenNoFr", .Location = New System.Drawing.Point(115, 20), .Size = New System.Drawing.Size(90, 19), .MaxLength = 9}
        Me.lblKara0 = New System.Windows.Forms.Label() With {.Name = "lblKara0", .Text = "～", .Location = New System.Drawing.Point(209, 23), .Size = New System.Drawing.Size(20, 19)}
        Me.txtDenNoTo = New Ctl_GcColorText(Me.components) With {.Name = "txtDenNoTo", .Location = New System.Drawing.Point(231, 20), .Size = New System.Drawing.Size(90, 19), .MaxLength = 9}
        Me.lblJoken2 = New System.Windows.Forms.Label() With {.Name = "lblJoken2", .Text = "受注No", .Location = New System.Drawing.Point(12, 49), .Size = New System.Drawing.Size(100, 19)}
        Me.txtJyuNoFr = New Ctl_GcColorText(Me.components) With {.Name = "txtJyuNoFr", .Location = New System.Drawing.Point(115, 46), .Size = New System.Drawing.Size(90, 19), .MaxLength = 9}
        Me.lblKara1 = New System.Windows.Forms.Label() With {.Name = "lblKara1", .Text = "～", .Location = New System.Drawing.Point(209, 49), .Size = New System.Drawing.Size(20, 19)}
        Me.txtJyuNoTo = New Ctl_GcColorText(Me.components) With {.Name = "txtJyuNoTo", .Location = New System.Drawing.Point(231, 46), .Size = New System.Drawing.Size(90, 19), .MaxLength = 9}
        Me.lblJoken3 = New System.Windows.Forms.Label() With {.Name = "lblJoken3", .Text = "営業担当者", .Location = New System.Drawing.Point(12, 75), .Size = New System.Drawing.Size(100, 19)}
        Me.lblTantoNm = New System.Windows.Forms.Label() With {.Name = "lblTantoNm", .Location = New System.Drawing.Point(181, 75), .Size = New System.Drawing.Size(200, 19)}
        Me.txtTantoCd = New Ctl_GcCdBox(Me.components) With {.Name = "txtTantoCd", .Location = New System.Drawing.Point(115, 72), .Size = New System.Drawing.Size(60, 19), .MaxLength = 4, .Format = "Aa9#"}
        Me.txtTantoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTantoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTantoCd.orgLabelRm = Me.lblTantoNm
        Me.txtTantoCd.orgNeedKeyDownSansyo = True
        Me.txtTantoCd.orgNeedValidCheck = True
        Me.lblJoken4 = New System.Windows.Forms.Label() With {.Name = "lblJoken4", .Text = "摘要", .Location = New System.Drawing.Point(12, 101), .Size = New System.Drawing.Size(100, 19)}
        Me.txtTekiyo = New Ctl_GcColorText(Me.components) With {.Name = "txtTekiyo", .Location = New System.Drawing.Point(115, 98), .Size = New System.Drawing.Size(260, 19), .MaxLength = 40}
        Me.lblJoken5 = New System.Windows.Forms.Label() With {.Name = "lblJoken5", .Text = "得意先伝票No", .Location = New System.Drawing.Point(12, 127), .Size = New System.Drawing.Size(100, 19)}
        Me.txtTokskTno = New Ctl_GcColorText(Me.components) With {.Name = "txtTokskTno", .Location = New System.Drawing.Point(115, 124), .Size = New System.Drawing.Size(160, 19), .MaxLength = 20}
        Me.lblJoken6 = New System.Windows.Forms.Label() With {.Name = "lblJoken6", .Text = "商品", .Location = New System.Drawing.Point(12, 153), .Size = New System.Drawing.Size(100, 19)}
        Me.lblShohinNm = New System.Windows.Forms.Label() With {.Name = "lblShohinNm", .Location = New System.Drawing.Point(241, 153), .Size = New System.Drawing.Size(200, 19)}
        Me.txtHinCd = New Ctl_GcCdBox(Me.components) With {.Name = "txtHinCd", .Location = New System.Drawing.Point(115, 150), .Size = New System.Drawing.Size(120, 19), .MaxLength = 14, .Format = "Aa9#"}
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinCd.orgLabelRm = Me.lblShohinNm
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.lblJoken7 = New System.Windows.Forms.Label() With {.Name = "lblJoken7", .Text = "品名", .Location = New System.Drawing.Point(12, 179), .Size = New System.Drawing.Size(100, 19)}
        Me.txtHinNm = New Ctl_GcColorText(Me.components) With {.Name = "txtHinNm", .Location = New System.Drawing.Point(115, 176), .Size = New System.Drawing.Size(260, 19), .MaxLength = 40}
        Me.lblJoken8 = New System.Windows.Forms.Label() With {.Name = "lblJoken8", .Text = "件名", .Location = New System.Drawing.Point(12, 205), .Size = New System.Drawing.Size(100, 19)}
        Me.txtKenmei = New Ctl_GcColorText(Me.components) With {.Name = "txtKenmei", .Location = New System.Drawing.Point(115, 202), .Size = New System.Drawing.Size(260, 19), .MaxLength = 40}
        Me.lblJoken9 = New System.Windows.Forms.Label() With {.Name = "lblJoken9", .Text = "備考", .Location = New System.Drawing.Point(12, 231), .Size = New System.Drawing.Size(100, 19)}
        Me.txtBikou = New Ctl_GcColorText(Me.components) With {.Name = "txtBikou", .Location = New System.Drawing.Point(115, 228), .Size = New System.Drawing.Size(260, 19), .MaxLength = 40}
        Me.lblJoken10 = New System.Windows.Forms.Label() With {.Name = "lblJoken10", .Text = "入力担当者", .Location = New System.Drawing.Point(12, 257), .Size = New System.Drawing.Size(100, 19)}
        Me.lblInputNm = New System.Windows.Forms.Label() With {.Name = "lblInputNm", .Location = New System.Drawing.Point(181, 257), .Size = New System.Drawing.Size(200, 19)}
        Me.txtInpman = New Ctl_GcCdBox(Me.components) With {.Name = "txtInpman", .Location = New System.Drawing.Point(115, 254), .Size = New System.Drawing.Size(60, 19), .MaxLength = 4, .Format = "Aa9#"}
        Me.txtInpman.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtInpman.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtInpman.orgLabelRm = Me.lblInputNm
        Me.txtInpman.orgNeedKeyDownSansyo = True
        Me.txtInpman.orgNeedValidCheck = True
        Me.grpJoken2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblJoken1, Me.txtDenNoFr, Me.lblKara0, Me.txtDenNoTo, Me.lblJoken2, Me.txtJyuNoFr, Me.lblKara1, Me.txtJyuNoTo, Me.lblJoken3, Me.lblTantoNm, Me.txtTantoCd, Me.lblJoken4, Me.txtTekiyo, Me.lblJoken5, Me.txtTokskTno, Me.lblJoken6, Me.lblShohinNm, Me.txtHinCd, Me.lblJoken7, Me.txtHinNm, Me.lblJoken8, Me.txtKenmei, Me.lblJoken9, Me.txtBikou, Me.lblJoken10, Me.lblInputNm, Me.txtInpman})
        Me.grpJoken4 = New System.Windows.Forms.GroupBox() With {.Name = "grpJoken4", .Text = "出力条件", .Location = New System.Drawing.Point(8, 362), .Size = New System.Drawing.Size(560, 50)}
        Me.lblPrinter = New System.Windows.Forms.Label() With {.Name = "lblPrinter", .Text = "プリンタ", .Location = New System.Drawing.Point(12, 23), .Size = New System.Drawing.Size(100, 19)}
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components) With {.Name = "cboPrinter", .Location = New System.Drawing.Point(115, 20), .Size = New System.Drawing.Size(300, 19)}
        Me.grpJoken4.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPrinter, Me.cboPrinter})
        Me.Panel1 = New System.Windows.Forms.Panel() With {.Name = "Panel1", .Location = New System.Drawing.Point(8, 418), .Size = New System.Drawing.Size(560, 36)}
        Me.btnOk = New System.Windows.Forms.Button() With {.Name = "btnOk", .Text = "OK(F5)", .Location = New System.Drawing.Point(340, 4), .Size = New System.Drawing.Size(100, 28)}
        Me.btnCancel = New System.Windows.Forms.Button() With {.Name = "btnCancel", .Text = "キャンセル", .Location = New System.Drawing.Point(450, 4), .Size = New System.Drawing.Size(100, 28)}
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOk, Me.btnCancel})
        '
        'FRM_DL16_002
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(576, 462)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpJoken1, Me.grpJoken2, Me.grpJoken4, Me.Panel1})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL16_002"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "詳細設定"
    End Sub

    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnKyouyu As System.Windows.Forms.Button
    Friend WithEvents lblSur As System.Windows.Forms.Label
    Friend WithEvents rdoSurNasi As Ctl_ColorRadio
    Friend WithEvents rdoSurZero As Ctl_ColorRadio
    Friend WithEvents rdoSurSpace As Ctl_ColorRadio
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblJoken1 As System.Windows.Forms.Label
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents lblKara0 As System.Windows.Forms.Label
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents lblJoken2 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNoFr As Ctl_GcColorText
    Friend WithEvents lblKara1 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNoTo As Ctl_GcColorText
    Friend WithEvents lblJoken3 As System.Windows.Forms.Label
    Friend WithEvents txtTantoCd As Ctl_GcCdBox
    Friend WithEvents lblTantoNm As System.Windows.Forms.Label
    Friend WithEvents lblJoken4 As System.Windows.Forms.Label
    Friend WithEvents txtTekiyo As Ctl_GcColorText
    Friend WithEvents lblJoken5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblJoken6 As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblShohinNm As System.Windows.Forms.Label
    Friend WithEvents lblJoken7 As System.Windows.Forms.Label
    Friend WithEvents txtHinNm As Ctl_GcColorText
    Friend WithEvents lblJoken8 As System.Windows.Forms.Label
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblJoken9 As System.Windows.Forms.Label
    Friend WithEvents txtBikou As Ctl_GcColorText
    Friend WithEvents lblJoken10 As System.Windows.Forms.Label
    Friend WithEvents txtInpman As Ctl_GcCdBox
    Friend WithEvents lblInputNm As System.Windows.Forms.Label
    Friend WithEvents grpJoken4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
