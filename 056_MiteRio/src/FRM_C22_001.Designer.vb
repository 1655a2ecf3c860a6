<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C22_001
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
        Me.grpTaisyo = New System.Windows.Forms.GroupBox
        Me.radJyu = New System.Windows.Forms.RadioButton
        Me.radUri = New System.Windows.Forms.RadioButton
        Me.radHtu = New System.Windows.Forms.RadioButton
        Me.radSir = New System.Windows.Forms.RadioButton
        Me.grpFile = New System.Windows.Forms.GroupBox
        Me.lblFilePath = New System.Windows.Forms.Label
        Me.txtFilePath = New System.Windows.Forms.TextBox
        Me.btnFile = New System.Windows.Forms.Button
        Me.chkHeader = New System.Windows.Forms.CheckBox
        Me.lblCharCode = New System.Windows.Forms.Label
        Me.cmbCharCode = New System.Windows.Forms.ComboBox
        Me.lblSeparator = New System.Windows.Forms.Label
        Me.cmbSeparator = New System.Windows.Forms.ComboBox
        Me.lblErrType = New System.Windows.Forms.Label
        Me.cmbErrType = New System.Windows.Forms.ComboBox
        Me.grpKoumoku = New System.Windows.Forms.GroupBox
        Me.clbKoumoku = New System.Windows.Forms.CheckedListBox
        Me.grpDelete = New System.Windows.Forms.GroupBox
        Me.lblTrkYmd = New System.Windows.Forms.Label
        Me.txtTrkYmdFr = New System.Windows.Forms.TextBox
        Me.lblKara = New System.Windows.Forms.Label
        Me.txtTrkYmdTo = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        Me.btnF5.Text = "取込"
        Me.btnF9.Text = "一括削除"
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
        Me.lblFrmTitle.Text = "伝票インポート"
        '
        'grpTaisyo
        '
        Me.grpTaisyo.Controls.Add(Me.radJyu)
        Me.grpTaisyo.Controls.Add(Me.radUri)
        Me.grpTaisyo.Controls.Add(Me.radHtu)
        Me.grpTaisyo.Controls.Add(Me.radSir)
        Me.grpTaisyo.Location = New System.Drawing.Point(8, 4)
        Me.grpTaisyo.Name = "grpTaisyo"
        Me.grpTaisyo.Size = New System.Drawing.Size(776, 44)
        Me.grpTaisyo.Text = "伝票の種類"
        Me.radJyu.Size = New System.Drawing.Size(70, 20)
        Me.radJyu.Location = New System.Drawing.Point(16, 18)
        Me.radJyu.Name = "radJyu"
        Me.radJyu.Text = "受注"
        Me.radUri.Size = New System.Drawing.Size(70, 20)
        Me.radUri.Location = New System.Drawing.Point(96, 18)
        Me.radUri.Name = "radUri"
        Me.radUri.Text = "売上"
        Me.radHtu.Size = New System.Drawing.Size(70, 20)
        Me.radHtu.Location = New System.Drawing.Point(176, 18)
        Me.radHtu.Name = "radHtu"
        Me.radHtu.Text = "発注"
        Me.radSir.Size = New System.Drawing.Size(70, 20)
        Me.radSir.Location = New System.Drawing.Point(256, 18)
        Me.radSir.Name = "radSir"
        Me.radSir.Text = "仕入"
        '
        'grpFile
        '
        Me.grpFile.Controls.Add(Me.lblFilePath)
        Me.grpFile.Controls.Add(Me.txtFilePath)
        Me.grpFile.Controls.Add(Me.btnFile)
        Me.grpFile.Controls.Add(Me.chkHeader)
        Me.grpFile.Controls.Add(Me.lblCharCode)
        Me.grpFile.Controls.Add(Me.cmbCharCode)
        Me.grpFile.Controls.Add(Me.lblSeparator)
        Me.grpFile.Controls.Add(Me.cmbSeparator)
        Me.grpFile.Controls.Add(Me.lblErrType)
        Me.grpFile.Controls.Add(Me.cmbErrType)
        Me.grpFile.Location = New System.Drawing.Point(8, 52)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(776, 76)
        Me.grpFile.Text = "取込ファイル"
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(12, 22)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Text = "ファイル"
        Me.txtFilePath.Location = New System.Drawing.Point(72, 18)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(560, 20)
        Me.btnFile.Location = New System.Drawing.Point(640, 16)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(60, 24)
        Me.btnFile.Text = "参照"
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Checked = True
        Me.chkHeader.Location = New System.Drawing.Point(12, 48)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Text = "1行目は見出し"
        Me.lblCharCode.AutoSize = True
        Me.lblCharCode.Location = New System.Drawing.Point(150, 50)
        Me.lblCharCode.Name = "lblCharCode"
        Me.lblCharCode.Text = "文字コード"
        Me.cmbCharCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCharCode.Items.AddRange(New Object() {"Shift-JIS", "UTF-8"})
        Me.cmbCharCode.Location = New System.Drawing.Point(216, 46)
        Me.cmbCharCode.Name = "cmbCharCode"
        Me.cmbCharCode.Size = New System.Drawing.Size(90, 21)
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(320, 50)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Text = "区切り"
        Me.cmbSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeparator.Items.AddRange(New Object() {"カンマ", "タブ"})
        Me.cmbSeparator.Location = New System.Drawing.Point(364, 46)
        Me.cmbSeparator.Name = "cmbSeparator"
        Me.cmbSeparator.Size = New System.Drawing.Size(80, 21)
        Me.lblErrType.AutoSize = True
        Me.lblErrType.Location = New System.Drawing.Point(458, 50)
        Me.lblErrType.Name = "lblErrType"
        Me.lblErrType.Text = "エラー時"
        Me.cmbErrType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbErrType.Items.AddRange(New Object() {"全件取り込まない", "エラーの伝票だけ取り込まない"})
        Me.cmbErrType.Location = New System.Drawing.Point(512, 46)
        Me.cmbErrType.Name = "cmbErrType"
        Me.cmbErrType.Size = New System.Drawing.Size(200, 21)
        '
        'grpKoumoku
        '
        Me.grpKoumoku.Controls.Add(Me.clbKoumoku)
        Me.grpKoumoku.Location = New System.Drawing.Point(8, 132)
        Me.grpKoumoku.Name = "grpKoumoku"
        Me.grpKoumoku.Size = New System.Drawing.Size(776, 290)
        Me.grpKoumoku.Text = "ファイルの項目（チェックした項目が、この順にファイルの列になります）"
        Me.clbKoumoku.CheckOnClick = True
        Me.clbKoumoku.IntegralHeight = False
        Me.clbKoumoku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbKoumoku.MultiColumn = True
        Me.clbKoumoku.ColumnWidth = 180
        Me.clbKoumoku.Name = "clbKoumoku"
        '
        'grpDelete
        '
        Me.grpDelete.Controls.Add(Me.lblTrkYmd)
        Me.grpDelete.Controls.Add(Me.txtTrkYmdFr)
        Me.grpDelete.Controls.Add(Me.lblKara)
        Me.grpDelete.Controls.Add(Me.txtTrkYmdTo)
        Me.grpDelete.Location = New System.Drawing.Point(8, 426)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(776, 52)
        Me.grpDelete.Text = "一括削除（取り込んだ伝票）"
        Me.lblTrkYmd.AutoSize = True
        Me.lblTrkYmd.Location = New System.Drawing.Point(12, 24)
        Me.lblTrkYmd.Name = "lblTrkYmd"
        Me.lblTrkYmd.Text = "登録日"
        Me.txtTrkYmdFr.Location = New System.Drawing.Point(72, 20)
        Me.txtTrkYmdFr.Name = "txtTrkYmdFr"
        Me.txtTrkYmdFr.Size = New System.Drawing.Size(90, 20)
        Me.lblKara.AutoSize = True
        Me.lblKara.Location = New System.Drawing.Point(168, 24)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Text = "～"
        Me.txtTrkYmdTo.Location = New System.Drawing.Point(190, 20)
        Me.txtTrkYmdTo.Name = "txtTrkYmdTo"
        Me.txtTrkYmdTo.Size = New System.Drawing.Size(90, 20)
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpTaisyo)
        Me.pnl1.Controls.Add(Me.grpFile)
        Me.pnl1.Controls.Add(Me.grpKoumoku)
        Me.pnl1.Controls.Add(Me.grpDelete)
        '
        'FRM_C22_001
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_C22_001"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTaisyo As System.Windows.Forms.GroupBox
    Friend WithEvents radJyu As System.Windows.Forms.RadioButton
    Friend WithEvents radUri As System.Windows.Forms.RadioButton
    Friend WithEvents radHtu As System.Windows.Forms.RadioButton
    Friend WithEvents radSir As System.Windows.Forms.RadioButton
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents chkHeader As System.Windows.Forms.CheckBox
    Friend WithEvents lblCharCode As System.Windows.Forms.Label
    Friend WithEvents cmbCharCode As System.Windows.Forms.ComboBox
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents cmbSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents lblErrType As System.Windows.Forms.Label
    Friend WithEvents cmbErrType As System.Windows.Forms.ComboBox
    Friend WithEvents grpKoumoku As System.Windows.Forms.GroupBox
    Friend WithEvents clbKoumoku As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpDelete As System.Windows.Forms.GroupBox
    Friend WithEvents lblTrkYmd As System.Windows.Forms.Label
    Friend WithEvents txtTrkYmdFr As System.Windows.Forms.TextBox
    Friend WithEvents lblKara As System.Windows.Forms.Label
    Friend WithEvents txtTrkYmdTo As System.Windows.Forms.TextBox
End Class
