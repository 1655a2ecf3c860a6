<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C01_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblKaisyaCd = New System.Windows.Forms.Label()
        Me.txtKaisyaCd = New System.Windows.Forms.TextBox()
        Me.lblKaisyaNm = New System.Windows.Forms.Label()
        Me.txtKaisyaNm = New System.Windows.Forms.TextBox()
        Me.lblKaisyaRyk = New System.Windows.Forms.Label()
        Me.txtKaisyaRyk = New System.Windows.Forms.TextBox()
        Me.lblKessan = New System.Windows.Forms.Label()
        Me.cboKessanMM = New System.Windows.Forms.ComboBox()
        Me.lblSyosu = New System.Windows.Forms.Label()
        Me.cboTankaSyosu = New System.Windows.Forms.ComboBox()
        Me.cboSurSyosu = New System.Windows.Forms.ComboBox()
        Me.cboJurSyosu = New System.Windows.Forms.ComboBox()
        Me.lblMoto = New System.Windows.Forms.Label()
        Me.cboMotoKaisya = New System.Windows.Forms.ComboBox()
        Me.lblCopyMst = New System.Windows.Forms.Label()
        Me.lstCopyMst = New System.Windows.Forms.CheckedListBox()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "会社データ新規追加"
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        Me.btnF6.Text = ""
        Me.btnF7.Text = ""
        Me.btnF8.Text = ""
        Me.btnF9.Text = ""
        Me.btnF10.Text = ""
        Me.btnF11.Text = ""
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblKaisyaCd)
        Me.pnl1.Controls.Add(Me.txtKaisyaCd)
        Me.pnl1.Controls.Add(Me.lblKaisyaNm)
        Me.pnl1.Controls.Add(Me.txtKaisyaNm)
        Me.pnl1.Controls.Add(Me.lblKaisyaRyk)
        Me.pnl1.Controls.Add(Me.txtKaisyaRyk)
        Me.pnl1.Controls.Add(Me.lblKessan)
        Me.pnl1.Controls.Add(Me.cboKessanMM)
        Me.pnl1.Controls.Add(Me.lblSyosu)
        Me.pnl1.Controls.Add(Me.cboTankaSyosu)
        Me.pnl1.Controls.Add(Me.cboSurSyosu)
        Me.pnl1.Controls.Add(Me.cboJurSyosu)
        Me.pnl1.Controls.Add(Me.lblMoto)
        Me.pnl1.Controls.Add(Me.cboMotoKaisya)
        Me.pnl1.Controls.Add(Me.lblCopyMst)
        Me.pnl1.Controls.Add(Me.lstCopyMst)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        Me.lblKaisyaCd.Location = New System.Drawing.Point(24, 20)
        Me.lblKaisyaCd.Size = New System.Drawing.Size(150, 20)
        Me.lblKaisyaCd.Text = "新しい会社コード"
        Me.txtKaisyaCd.Location = New System.Drawing.Point(180, 18)
        Me.txtKaisyaCd.MaxLength = 4
        Me.txtKaisyaCd.Name = "txtKaisyaCd"
        Me.txtKaisyaCd.Size = New System.Drawing.Size(60, 20)
        Me.txtKaisyaCd.TabIndex = 0
        Me.lblKaisyaNm.Location = New System.Drawing.Point(24, 48)
        Me.lblKaisyaNm.Size = New System.Drawing.Size(150, 20)
        Me.lblKaisyaNm.Text = "会社名"
        Me.txtKaisyaNm.Location = New System.Drawing.Point(180, 46)
        Me.txtKaisyaNm.MaxLength = 40
        Me.txtKaisyaNm.Name = "txtKaisyaNm"
        Me.txtKaisyaNm.Size = New System.Drawing.Size(300, 20)
        Me.txtKaisyaNm.TabIndex = 1
        Me.lblKaisyaRyk.Location = New System.Drawing.Point(24, 76)
        Me.lblKaisyaRyk.Size = New System.Drawing.Size(150, 20)
        Me.lblKaisyaRyk.Text = "会社略称"
        Me.txtKaisyaRyk.Location = New System.Drawing.Point(180, 74)
        Me.txtKaisyaRyk.MaxLength = 10
        Me.txtKaisyaRyk.Name = "txtKaisyaRyk"
        Me.txtKaisyaRyk.Size = New System.Drawing.Size(120, 20)
        Me.txtKaisyaRyk.TabIndex = 2
        Me.lblKessan.Location = New System.Drawing.Point(24, 104)
        Me.lblKessan.Size = New System.Drawing.Size(150, 20)
        Me.lblKessan.Text = "決算月（月末締め）"
        Me.cboKessanMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKessanMM.Location = New System.Drawing.Point(180, 102)
        Me.cboKessanMM.Name = "cboKessanMM"
        Me.cboKessanMM.Size = New System.Drawing.Size(60, 20)
        Me.cboKessanMM.TabIndex = 3
        Me.lblSyosu.Location = New System.Drawing.Point(24, 132)
        Me.lblSyosu.Size = New System.Drawing.Size(150, 20)
        Me.lblSyosu.Text = "小数桁 単価/数量/重量"
        Me.cboTankaSyosu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTankaSyosu.Location = New System.Drawing.Point(180, 130)
        Me.cboTankaSyosu.Name = "cboTankaSyosu"
        Me.cboTankaSyosu.Size = New System.Drawing.Size(50, 20)
        Me.cboTankaSyosu.TabIndex = 4
        Me.cboSurSyosu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurSyosu.Location = New System.Drawing.Point(240, 130)
        Me.cboSurSyosu.Name = "cboSurSyosu"
        Me.cboSurSyosu.Size = New System.Drawing.Size(50, 20)
        Me.cboSurSyosu.TabIndex = 5
        Me.cboJurSyosu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJurSyosu.Location = New System.Drawing.Point(300, 130)
        Me.cboJurSyosu.Name = "cboJurSyosu"
        Me.cboJurSyosu.Size = New System.Drawing.Size(50, 20)
        Me.cboJurSyosu.TabIndex = 6
        Me.lblMoto.Location = New System.Drawing.Point(24, 160)
        Me.lblMoto.Size = New System.Drawing.Size(150, 20)
        Me.lblMoto.Text = "複写元の会社"
        Me.cboMotoKaisya.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotoKaisya.Location = New System.Drawing.Point(180, 158)
        Me.cboMotoKaisya.Name = "cboMotoKaisya"
        Me.cboMotoKaisya.Size = New System.Drawing.Size(300, 20)
        Me.cboMotoKaisya.TabIndex = 7
        Me.lblCopyMst.Location = New System.Drawing.Point(24, 188)
        Me.lblCopyMst.Size = New System.Drawing.Size(150, 20)
        Me.lblCopyMst.Text = "複写するマスタ"
        Me.lstCopyMst.CheckOnClick = True
        Me.lstCopyMst.Location = New System.Drawing.Point(180, 186)
        Me.lstCopyMst.MultiColumn = True
        Me.lstCopyMst.ColumnWidth = 190
        Me.lstCopyMst.Name = "lstCopyMst"
        Me.lstCopyMst.Size = New System.Drawing.Size(590, 290)
        Me.lstCopyMst.TabIndex = 8
        '
        'FRM_C01_001
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_C01_001"
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblKaisyaCd As System.Windows.Forms.Label
    Friend WithEvents txtKaisyaCd As System.Windows.Forms.TextBox
    Friend WithEvents lblKaisyaNm As System.Windows.Forms.Label
    Friend WithEvents txtKaisyaNm As System.Windows.Forms.TextBox
    Friend WithEvents lblKaisyaRyk As System.Windows.Forms.Label
    Friend WithEvents txtKaisyaRyk As System.Windows.Forms.TextBox
    Friend WithEvents lblKessan As System.Windows.Forms.Label
    Friend WithEvents cboKessanMM As System.Windows.Forms.ComboBox
    Friend WithEvents lblSyosu As System.Windows.Forms.Label
    Friend WithEvents cboTankaSyosu As System.Windows.Forms.ComboBox
    Friend WithEvents cboSurSyosu As System.Windows.Forms.ComboBox
    Friend WithEvents cboJurSyosu As System.Windows.Forms.ComboBox
    Friend WithEvents lblMoto As System.Windows.Forms.Label
    Friend WithEvents cboMotoKaisya As System.Windows.Forms.ComboBox
    Friend WithEvents lblCopyMst As System.Windows.Forms.Label
    Friend WithEvents lstCopyMst As System.Windows.Forms.CheckedListBox
End Class
