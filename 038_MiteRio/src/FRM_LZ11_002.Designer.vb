<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LZ11_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LZ11_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKotei = New System.Windows.Forms.Panel()
        Me.chkJogai_All0 = New Ctl_ColorCheck()
        Me.chkJogai_EndZan0 = New Ctl_ColorCheck()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radZaikoWare = New Ctl_ColorRadio()
        Me.radZaikoNoCheck = New Ctl_ColorRadio()
        Me.radZaikoKoe = New Ctl_ColorRadio()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblKotei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkJogai_StartZan0 = New Ctl_ColorCheck()
        Me.chkFukumu_ZaikoYouhi_NotNeed = New Ctl_ColorCheck()
        Me.chkJogai_Hassei0 = New Ctl_ColorCheck()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.chkSoukoKbn_NotChokuso = New Ctl_ColorCheck()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLastUriYmd = New Ctl_GcColorDate(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLastSirYmd = New Ctl_GcColorDate(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtKeta = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn1 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn2 = New Ctl_GcColorText(Me.components)
        Me.txtHinKbn3 = New Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New Ctl_GcColorText(Me.components)
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKotei.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtLastUriYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastSirYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 246)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 87)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 55)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 55)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 33)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKotei
        '
        Me.pnlKotei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKotei.Controls.Add(Me.chkJogai_All0)
        Me.pnlKotei.Controls.Add(Me.chkJogai_EndZan0)
        Me.pnlKotei.Controls.Add(Me.Panel1)
        Me.pnlKotei.Controls.Add(Me.Label4)
        Me.pnlKotei.Controls.Add(Me.lblKotei)
        Me.pnlKotei.Controls.Add(Me.Label1)
        Me.pnlKotei.Controls.Add(Me.chkJogai_StartZan0)
        Me.pnlKotei.Controls.Add(Me.chkFukumu_ZaikoYouhi_NotNeed)
        Me.pnlKotei.Controls.Add(Me.chkJogai_Hassei0)
        Me.pnlKotei.Location = New System.Drawing.Point(2, 137)
        Me.pnlKotei.Name = "pnlKotei"
        Me.pnlKotei.Size = New System.Drawing.Size(687, 103)
        Me.pnlKotei.TabIndex = 1
        Me.pnlKotei.TabStop = True
        '
        'chkJogai_All0
        '
        Me.chkJogai_All0.AutoSize = True
        Me.chkJogai_All0.Location = New System.Drawing.Point(537, 54)
        Me.chkJogai_All0.Name = "chkJogai_All0"
        Me.chkJogai_All0.Size = New System.Drawing.Size(138, 17)
        Me.chkJogai_All0.TabIndex = 6
        Me.chkJogai_All0.Text = "同時に全て０除外"
        Me.chkJogai_All0.UseVisualStyleBackColor = True
        '
        'chkJogai_EndZan0
        '
        Me.chkJogai_EndZan0.AutoSize = True
        Me.chkJogai_EndZan0.Location = New System.Drawing.Point(407, 54)
        Me.chkJogai_EndZan0.Name = "chkJogai_EndZan0"
        Me.chkJogai_EndZan0.Size = New System.Drawing.Size(124, 17)
        Me.chkJogai_EndZan0.TabIndex = 5
        Me.chkJogai_EndZan0.Text = "残高数量０除外"
        Me.chkJogai_EndZan0.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radZaikoWare)
        Me.Panel1.Controls.Add(Me.radZaikoNoCheck)
        Me.Panel1.Controls.Add(Me.radZaikoKoe)
        Me.Panel1.Location = New System.Drawing.Point(147, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(415, 19)
        Me.Panel1.TabIndex = 2
        '
        'radZaikoWare
        '
        Me.radZaikoWare.AutoSize = True
        Me.radZaikoWare.Location = New System.Drawing.Point(16, 1)
        Me.radZaikoWare.Name = "radZaikoWare"
        Me.radZaikoWare.Size = New System.Drawing.Size(137, 17)
        Me.radZaikoWare.TabIndex = 0
        Me.radZaikoWare.TabStop = True
        Me.radZaikoWare.Text = "最低在庫割れのみ"
        Me.radZaikoWare.UseVisualStyleBackColor = True
        '
        'radZaikoNoCheck
        '
        Me.radZaikoNoCheck.AutoSize = True
        Me.radZaikoNoCheck.Location = New System.Drawing.Point(288, 1)
        Me.radZaikoNoCheck.Name = "radZaikoNoCheck"
        Me.radZaikoNoCheck.Size = New System.Drawing.Size(67, 17)
        Me.radZaikoNoCheck.TabIndex = 2
        Me.radZaikoNoCheck.TabStop = True
        Me.radZaikoNoCheck.Text = "無条件"
        Me.radZaikoNoCheck.UseVisualStyleBackColor = True
        '
        'radZaikoKoe
        '
        Me.radZaikoKoe.AutoSize = True
        Me.radZaikoKoe.Location = New System.Drawing.Point(159, 1)
        Me.radZaikoKoe.Name = "radZaikoKoe"
        Me.radZaikoKoe.Size = New System.Drawing.Size(123, 17)
        Me.radZaikoKoe.TabIndex = 1
        Me.radZaikoKoe.TabStop = True
        Me.radZaikoKoe.Text = "最大在庫超のみ"
        Me.radZaikoKoe.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(21, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 19)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "在庫状態"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKotei
        '
        Me.lblKotei.AutoSize = True
        Me.lblKotei.Location = New System.Drawing.Point(6, 7)
        Me.lblKotei.Name = "lblKotei"
        Me.lblKotei.Size = New System.Drawing.Size(63, 13)
        Me.lblKotei.TabIndex = 0
        Me.lblKotei.Text = "固定条件"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "除外項目"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkJogai_StartZan0
        '
        Me.chkJogai_StartZan0.AutoSize = True
        Me.chkJogai_StartZan0.Location = New System.Drawing.Point(277, 54)
        Me.chkJogai_StartZan0.Name = "chkJogai_StartZan0"
        Me.chkJogai_StartZan0.Size = New System.Drawing.Size(124, 17)
        Me.chkJogai_StartZan0.TabIndex = 4
        Me.chkJogai_StartZan0.Text = "繰越数量０除外"
        Me.chkJogai_StartZan0.UseVisualStyleBackColor = True
        '
        'chkFukumu_ZaikoYouhi_NotNeed
        '
        Me.chkFukumu_ZaikoYouhi_NotNeed.AutoSize = True
        Me.chkFukumu_ZaikoYouhi_NotNeed.Location = New System.Drawing.Point(147, 77)
        Me.chkFukumu_ZaikoYouhi_NotNeed.Name = "chkFukumu_ZaikoYouhi_NotNeed"
        Me.chkFukumu_ZaikoYouhi_NotNeed.Size = New System.Drawing.Size(208, 17)
        Me.chkFukumu_ZaikoYouhi_NotNeed.TabIndex = 7
        Me.chkFukumu_ZaikoYouhi_NotNeed.Text = "在庫管理不要商品も出力する"
        Me.chkFukumu_ZaikoYouhi_NotNeed.UseVisualStyleBackColor = True
        '
        'chkJogai_Hassei0
        '
        Me.chkJogai_Hassei0.AutoSize = True
        Me.chkJogai_Hassei0.Location = New System.Drawing.Point(147, 54)
        Me.chkJogai_Hassei0.Name = "chkJogai_Hassei0"
        Me.chkJogai_Hassei0.Size = New System.Drawing.Size(124, 17)
        Me.chkJogai_Hassei0.TabIndex = 3
        Me.chkJogai_Hassei0.Text = "発生数量０除外"
        Me.chkJogai_Hassei0.UseVisualStyleBackColor = True
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.chkSoukoKbn_NotChokuso)
        Me.pnlTudo.Controls.Add(Me.Label6)
        Me.pnlTudo.Controls.Add(Me.txtLastUriYmd)
        Me.pnlTudo.Controls.Add(Me.Label3)
        Me.pnlTudo.Controls.Add(Me.txtLastSirYmd)
        Me.pnlTudo.Controls.Add(Me.Label2)
        Me.pnlTudo.Controls.Add(Me.cboJigyou)
        Me.pnlTudo.Controls.Add(Me.Label8)
        Me.pnlTudo.Controls.Add(Me.Label5)
        Me.pnlTudo.Controls.Add(Me.Label10)
        Me.pnlTudo.Controls.Add(Me.txtKeta)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn1)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn2)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn4)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTudo.Controls.Add(Me.txtHinKbn5)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTudo.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTudo.Controls.Add(Me.Label39)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 128)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'chkSoukoKbn_NotChokuso
        '
        Me.chkSoukoKbn_NotChokuso.AutoSize = True
        Me.chkSoukoKbn_NotChokuso.Location = New System.Drawing.Point(328, 33)
        Me.chkSoukoKbn_NotChokuso.Name = "chkSoukoKbn_NotChokuso"
        Me.chkSoukoKbn_NotChokuso.Size = New System.Drawing.Size(292, 17)
        Me.chkSoukoKbn_NotChokuso.TabIndex = 2
        Me.chkSoukoKbn_NotChokuso.Text = "倉庫区分が「直送等在庫管理不要」は除外"
        Me.chkSoukoKbn_NotChokuso.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(253, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "以前"
        '
        'txtLastUriYmd
        '
        Me.txtLastUriYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLastUriYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLastUriYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLastUriYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtLastUriYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLastUriYmd.Location = New System.Drawing.Point(451, 98)
        Me.txtLastUriYmd.Name = "txtLastUriYmd"
        Me.txtLastUriYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Nullify
        Me.txtLastUriYmd.orgMaxValue = "9999/12/31"
        Me.txtLastUriYmd.orgMinValue = "0001/01/01"
        Me.txtLastUriYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLastUriYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtLastUriYmd.TabIndex = 10
        Me.txtLastUriYmd.Value = New Date(2010, 7, 5, 14, 3, 52, 0)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(326, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 19)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "最終売上日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtLastSirYmd
        '
        Me.txtLastSirYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtLastSirYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLastSirYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtLastSirYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtLastSirYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLastSirYmd.Location = New System.Drawing.Point(148, 98)
        Me.txtLastSirYmd.Name = "txtLastSirYmd"
        Me.txtLastSirYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Nullify
        Me.txtLastSirYmd.orgMaxValue = "9999/12/31"
        Me.txtLastSirYmd.orgMinValue = "0001/01/01"
        Me.txtLastSirYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLastSirYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtLastSirYmd.TabIndex = 9
        Me.txtLastSirYmd.Value = New Date(2010, 7, 5, 14, 3, 52, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(23, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 19)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "最終仕入日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(146, 31)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(22, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 19)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "商品コードの頭"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(556, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "以前"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(179, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "桁集計出力"
        '
        'txtKeta
        '
        Me.txtKeta.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKeta.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtKeta.BackColor = System.Drawing.Color.White
        Me.txtKeta.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtKeta.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKeta.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKeta.ForeColor = System.Drawing.Color.Black
        Me.txtKeta.Format = "9"
        Me.txtKeta.HighlightText = True
        Me.txtKeta.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeta.Location = New System.Drawing.Point(147, 76)
        Me.txtKeta.MaxLength = 2
        Me.txtKeta.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKeta.Name = "txtKeta"
        Me.txtKeta.Size = New System.Drawing.Size(20, 19)
        Me.txtKeta.TabIndex = 8
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(181, 54)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 3
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(291, 54)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 4
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(405, 54)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 5
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(563, 57)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 20
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn4
        '
        Me.txtHinKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn4.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn4.Format = "H"
        Me.txtHinKbn4.HighlightText = True
        Me.txtHinKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn4.Location = New System.Drawing.Point(524, 54)
        Me.txtHinKbn4.MaxLength = 1
        Me.txtHinKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn4.Name = "txtHinKbn4"
        Me.txtHinKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn4.TabIndex = 6
        '
        'lblHinKbnNm4
        '
        Me.lblHinKbnNm4.AutoSize = True
        Me.lblHinKbnNm4.Location = New System.Drawing.Point(441, 57)
        Me.lblHinKbnNm4.Name = "lblHinKbnNm4"
        Me.lblHinKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm4.TabIndex = 22
        Me.lblHinKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn5
        '
        Me.txtHinKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinKbn5.ContentAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.txtHinKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn5.Format = "H"
        Me.txtHinKbn5.HighlightText = True
        Me.txtHinKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn5.Location = New System.Drawing.Point(646, 54)
        Me.txtHinKbn5.MaxLength = 1
        Me.txtHinKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn5.Name = "txtHinKbn5"
        Me.txtHinKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn5.TabIndex = 7
        '
        'lblHinKbnNm3
        '
        Me.lblHinKbnNm3.AutoSize = True
        Me.lblHinKbnNm3.Location = New System.Drawing.Point(326, 57)
        Me.lblHinKbnNm3.Name = "lblHinKbnNm3"
        Me.lblHinKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm3.TabIndex = 23
        Me.lblHinKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm2
        '
        Me.lblHinKbnNm2.AutoSize = True
        Me.lblHinKbnNm2.Location = New System.Drawing.Point(211, 57)
        Me.lblHinKbnNm2.Name = "lblHinKbnNm2"
        Me.lblHinKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm2.TabIndex = 21
        Me.lblHinKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblHinKbnNm1
        '
        Me.lblHinKbnNm1.AutoSize = True
        Me.lblHinKbnNm1.Location = New System.Drawing.Point(103, 57)
        Me.lblHinKbnNm1.Name = "lblHinKbnNm1"
        Me.lblHinKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm1.TabIndex = 19
        Me.lblHinKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(22, 54)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 15
        Me.Label39.Text = "商品区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(21, 31)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(125, 19)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "倉庫の事業所"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'FRM_LZ11_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 342)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlKotei)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LZ11_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "帳簿在庫一覧表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKotei.ResumeLayout(False)
        Me.pnlKotei.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtLastUriYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastSirYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents pnlPrinter As Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents lblNoUsed14 As Label
    Friend WithEvents lblPrinter As Label
    Friend WithEvents pnlKotei As Panel
    Friend WithEvents lblKotei As Label
    Friend WithEvents pnlTudo As Panel
    Friend WithEvents lblTudoSitei As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As Label
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As Label
    Friend WithEvents lblHinKbnNm2 As Label
    Friend WithEvents lblHinKbnNm1 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents chkJogai_StartZan0 As Ctl_ColorCheck
    Friend WithEvents Panel1 As Panel
    Friend WithEvents radZaikoWare As Ctl_ColorRadio
    Friend WithEvents radZaikoNoCheck As Ctl_ColorRadio
    Friend WithEvents radZaikoKoe As Ctl_ColorRadio
    Friend WithEvents Label4 As Label
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtKeta As Ctl_GcColorText
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents Label6 As Label
    Friend WithEvents txtLastUriYmd As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents txtLastSirYmd As Ctl_GcColorDate
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkSoukoKbn_NotChokuso As Ctl_ColorCheck
    Friend WithEvents chkFukumu_ZaikoYouhi_NotNeed As Ctl_ColorCheck
End Class
