<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductScheduleForm
    Inherits FRM_COM01_001

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim cultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductScheduleForm))
        Dim DefaultSkin1 As FarPoint.Win.Spread.SheetSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.Silver, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblColorSyuYoyaku = New System.Windows.Forms.Label()
        Me.txtKikanFr = New Ctl_GcColorDate(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblColorSyuSumi = New System.Windows.Forms.Label()
        Me.lblColorSyu = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblColorUriHen = New System.Windows.Forms.Label()
        Me.lblColorUri = New System.Windows.Forms.Label()
        Me.lblColorJyuZan = New System.Windows.Forms.Label()
        Me.lblColorJyuYoyaku = New System.Windows.Forms.Label()
        Me.lblColorMitumori = New System.Windows.Forms.Label()
        Me.chkHenYmd = New Ctl_ColorCheck()
        Me.chkHtuData = New Ctl_ColorCheck()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkMitData = New Ctl_ColorCheck()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radKikan1Week = New Ctl_ColorRadio()
        Me.radKikanSitei = New Ctl_ColorRadio()
        Me.radKikan1Year = New Ctl_ColorRadio()
        Me.radKikanHalfYear = New Ctl_ColorRadio()
        Me.radKikan3Month = New Ctl_ColorRadio()
        Me.radKikan1Month = New Ctl_ColorRadio()
        Me.txtKikanTo = New Ctl_GcColorDate(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSoukoRm = New System.Windows.Forms.Label()
        Me.lblHinRm = New System.Windows.Forms.Label()
        Me.txtSoukoCd = New Ctl_GcCdBox(Me.components)
        Me.txtHinCd = New Ctl_GcCdBox(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblKaisiZaiko = New System.Windows.Forms.Label()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(1048, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "エクセル"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(1048, 34)
        Me.lblFrmTitle.Text = "商品予定表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.pnl2)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1048, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.lblColorSyuYoyaku)
        Me.Panel1.Controls.Add(Me.txtKikanFr)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lblColorSyuSumi)
        Me.Panel1.Controls.Add(Me.lblColorSyu)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblColorUriHen)
        Me.Panel1.Controls.Add(Me.lblColorUri)
        Me.Panel1.Controls.Add(Me.lblColorJyuZan)
        Me.Panel1.Controls.Add(Me.lblColorJyuYoyaku)
        Me.Panel1.Controls.Add(Me.lblColorMitumori)
        Me.Panel1.Controls.Add(Me.chkHenYmd)
        Me.Panel1.Controls.Add(Me.chkHtuData)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkMitData)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lblSoukoRm)
        Me.Panel1.Controls.Add(Me.lblHinRm)
        Me.Panel1.Controls.Add(Me.txtSoukoCd)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1044, 122)
        Me.Panel1.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(969, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 13)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "修理予約"
        '
        'lblColorSyuYoyaku
        '
        Me.lblColorSyuYoyaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorSyuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyuYoyaku.Location = New System.Drawing.Point(921, 7)
        Me.lblColorSyuYoyaku.Name = "lblColorSyuYoyaku"
        Me.lblColorSyuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyuYoyaku.TabIndex = 80
        Me.lblColorSyuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKikanFr
        '
        Me.txtKikanFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtKikanFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanFr.Location = New System.Drawing.Point(114, 25)
        Me.txtKikanFr.Name = "txtKikanFr"
        Me.txtKikanFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetPrevious
        Me.txtKikanFr.orgMaxValue = "9999/12/31"
        Me.txtKikanFr.orgMinValue = "0001/01/01"
        Me.txtKikanFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanFr.TabIndex = 0
        Me.txtKikanFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 13)
        Me.Label9.TabIndex = 78
        Me.Label9.Text = "出力条件（固定）"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(969, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 74
        Me.Label5.Text = "修理済"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(969, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 75
        Me.Label8.Text = "修理中"
        '
        'lblColorSyuSumi
        '
        Me.lblColorSyuSumi.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorSyuSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyuSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyuSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyuSumi.Location = New System.Drawing.Point(921, 45)
        Me.lblColorSyuSumi.Name = "lblColorSyuSumi"
        Me.lblColorSyuSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyuSumi.TabIndex = 76
        Me.lblColorSyuSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorSyu
        '
        Me.lblColorSyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorSyu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyu.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyu.Location = New System.Drawing.Point(921, 26)
        Me.lblColorSyu.Name = "lblColorSyu"
        Me.lblColorSyu.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyu.TabIndex = 77
        Me.lblColorSyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(864, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 64
        Me.Label11.Text = "返却済"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(864, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 65
        Me.Label12.Text = "貸出中"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(864, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 66
        Me.Label13.Text = "受注残"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(999, 105)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 67
        Me.Label14.Text = "予約"
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(999, 86)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 68
        Me.Label15.Text = "見積"
        Me.Label15.Visible = False
        '
        'lblColorUriHen
        '
        Me.lblColorUriHen.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorUriHen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorUriHen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorUriHen.ForeColor = System.Drawing.Color.Black
        Me.lblColorUriHen.Location = New System.Drawing.Point(816, 45)
        Me.lblColorUriHen.Name = "lblColorUriHen"
        Me.lblColorUriHen.Size = New System.Drawing.Size(42, 19)
        Me.lblColorUriHen.TabIndex = 69
        Me.lblColorUriHen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorUri
        '
        Me.lblColorUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorUri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorUri.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorUri.ForeColor = System.Drawing.Color.Black
        Me.lblColorUri.Location = New System.Drawing.Point(816, 26)
        Me.lblColorUri.Name = "lblColorUri"
        Me.lblColorUri.Size = New System.Drawing.Size(42, 19)
        Me.lblColorUri.TabIndex = 70
        Me.lblColorUri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuZan
        '
        Me.lblColorJyuZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorJyuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuZan.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuZan.Location = New System.Drawing.Point(816, 7)
        Me.lblColorJyuZan.Name = "lblColorJyuZan"
        Me.lblColorJyuZan.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuZan.TabIndex = 71
        Me.lblColorJyuZan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuYoyaku
        '
        Me.lblColorJyuYoyaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorJyuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuYoyaku.Location = New System.Drawing.Point(951, 102)
        Me.lblColorJyuYoyaku.Name = "lblColorJyuYoyaku"
        Me.lblColorJyuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuYoyaku.TabIndex = 72
        Me.lblColorJyuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorJyuYoyaku.Visible = False
        '
        'lblColorMitumori
        '
        Me.lblColorMitumori.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorMitumori.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorMitumori.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorMitumori.ForeColor = System.Drawing.Color.Black
        Me.lblColorMitumori.Location = New System.Drawing.Point(951, 83)
        Me.lblColorMitumori.Name = "lblColorMitumori"
        Me.lblColorMitumori.Size = New System.Drawing.Size(42, 19)
        Me.lblColorMitumori.TabIndex = 73
        Me.lblColorMitumori.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorMitumori.Visible = False
        '
        'chkHenYmd
        '
        Me.chkHenYmd.Checked = True
        Me.chkHenYmd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHenYmd.Location = New System.Drawing.Point(255, 85)
        Me.chkHenYmd.Name = "chkHenYmd"
        Me.chkHenYmd.Size = New System.Drawing.Size(262, 19)
        Me.chkHenYmd.TabIndex = 6
        Me.chkHenYmd.Text = "本日以降の返却予定日を考慮する"
        Me.chkHenYmd.UseVisualStyleBackColor = True
        '
        'chkHtuData
        '
        Me.chkHtuData.Checked = True
        Me.chkHtuData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHtuData.Location = New System.Drawing.Point(120, 85)
        Me.chkHtuData.Name = "chkHtuData"
        Me.chkHtuData.Size = New System.Drawing.Size(146, 19)
        Me.chkHtuData.TabIndex = 5
        Me.chkHtuData.Text = "発注残を含める"
        Me.chkHtuData.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(37, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 19)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "予定在庫"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMitData
        '
        Me.chkMitData.Checked = True
        Me.chkMitData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMitData.Location = New System.Drawing.Point(842, 105)
        Me.chkMitData.Name = "chkMitData"
        Me.chkMitData.Size = New System.Drawing.Size(121, 19)
        Me.chkMitData.TabIndex = 4
        Me.chkMitData.Text = "見積を含める"
        Me.chkMitData.UseVisualStyleBackColor = True
        Me.chkMitData.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radKikan1Week)
        Me.Panel2.Controls.Add(Me.radKikanSitei)
        Me.Panel2.Controls.Add(Me.radKikan1Year)
        Me.Panel2.Controls.Add(Me.radKikanHalfYear)
        Me.Panel2.Controls.Add(Me.radKikan3Month)
        Me.Panel2.Controls.Add(Me.radKikan1Month)
        Me.Panel2.Controls.Add(Me.txtKikanTo)
        Me.Panel2.Location = New System.Drawing.Point(260, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(541, 22)
        Me.Panel2.TabIndex = 1
        '
        'radKikan1Week
        '
        Me.radKikan1Week.AutoSize = True
        Me.radKikan1Week.Location = New System.Drawing.Point(3, 1)
        Me.radKikan1Week.Name = "radKikan1Week"
        Me.radKikan1Week.Size = New System.Drawing.Size(60, 17)
        Me.radKikan1Week.TabIndex = 0
        Me.radKikan1Week.Text = "1週間"
        Me.radKikan1Week.UseVisualStyleBackColor = True
        '
        'radKikanSitei
        '
        Me.radKikanSitei.AutoSize = True
        Me.radKikanSitei.Checked = True
        Me.radKikanSitei.Location = New System.Drawing.Point(347, 1)
        Me.radKikanSitei.Name = "radKikanSitei"
        Me.radKikanSitei.Size = New System.Drawing.Size(53, 17)
        Me.radKikanSitei.TabIndex = 5
        Me.radKikanSitei.TabStop = True
        Me.radKikanSitei.Text = "指定"
        Me.radKikanSitei.UseVisualStyleBackColor = True
        '
        'radKikan1Year
        '
        Me.radKikan1Year.AutoSize = True
        Me.radKikan1Year.Location = New System.Drawing.Point(288, 1)
        Me.radKikan1Year.Name = "radKikan1Year"
        Me.radKikan1Year.Size = New System.Drawing.Size(46, 17)
        Me.radKikan1Year.TabIndex = 4
        Me.radKikan1Year.Text = "1年"
        Me.radKikan1Year.UseVisualStyleBackColor = True
        '
        'radKikanHalfYear
        '
        Me.radKikanHalfYear.AutoSize = True
        Me.radKikanHalfYear.Location = New System.Drawing.Point(222, 1)
        Me.radKikanHalfYear.Name = "radKikanHalfYear"
        Me.radKikanHalfYear.Size = New System.Drawing.Size(53, 17)
        Me.radKikanHalfYear.TabIndex = 3
        Me.radKikanHalfYear.Text = "半年"
        Me.radKikanHalfYear.UseVisualStyleBackColor = True
        '
        'radKikan3Month
        '
        Me.radKikan3Month.AutoSize = True
        Me.radKikan3Month.Location = New System.Drawing.Point(149, 1)
        Me.radKikan3Month.Name = "radKikan3Month"
        Me.radKikan3Month.Size = New System.Drawing.Size(60, 17)
        Me.radKikan3Month.TabIndex = 2
        Me.radKikan3Month.Text = "3ヵ月"
        Me.radKikan3Month.UseVisualStyleBackColor = True
        '
        'radKikan1Month
        '
        Me.radKikan1Month.AutoSize = True
        Me.radKikan1Month.Location = New System.Drawing.Point(76, 1)
        Me.radKikan1Month.Name = "radKikan1Month"
        Me.radKikan1Month.Size = New System.Drawing.Size(60, 17)
        Me.radKikan1Month.TabIndex = 1
        Me.radKikan1Month.Text = "1ヵ月"
        Me.radKikan1Month.UseVisualStyleBackColor = True
        '
        'txtKikanTo
        '
        Me.txtKikanTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKikanTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtKikanTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanTo.Location = New System.Drawing.Point(400, 0)
        Me.txtKikanTo.Name = "txtKikanTo"
        Me.txtKikanTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ResetPrevious
        Me.txtKikanTo.orgMaxValue = "9999/12/31"
        Me.txtKikanTo.orgMinValue = "0001/01/01"
        Me.txtKikanTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanTo.TabIndex = 6
        Me.txtKikanTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "から"
        '
        'lblSoukoRm
        '
        Me.lblSoukoRm.AutoSize = True
        Me.lblSoukoRm.Location = New System.Drawing.Point(539, 50)
        Me.lblSoukoRm.Name = "lblSoukoRm"
        Me.lblSoukoRm.Size = New System.Drawing.Size(77, 13)
        Me.lblSoukoRm.TabIndex = 18
        Me.lblSoukoRm.Text = "ＫＫＫＫＱ"
        '
        'lblHinRm
        '
        Me.lblHinRm.AutoSize = True
        Me.lblHinRm.Location = New System.Drawing.Point(246, 50)
        Me.lblHinRm.Name = "lblHinRm"
        Me.lblHinRm.Size = New System.Drawing.Size(147, 13)
        Me.lblHinRm.TabIndex = 18
        Me.lblHinRm.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'txtSoukoCd
        '
        Me.txtSoukoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSoukoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSoukoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSoukoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSoukoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSoukoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtSoukoCd.Format = "Aa9#"
        Me.txtSoukoCd.HighlightText = True
        Me.txtSoukoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSoukoCd.Location = New System.Drawing.Point(482, 47)
        Me.txtSoukoCd.MaxLength = 4
        Me.txtSoukoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSoukoCd.Name = "txtSoukoCd"
        Me.txtSoukoCd.orgHinBnrCd1Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd2Text = Nothing
        Me.txtSoukoCd.orgHinBnrCd3Text = Nothing
        Me.txtSoukoCd.orgInvalidCdClear = True
        Me.txtSoukoCd.orgLabelNm1 = Nothing
        Me.txtSoukoCd.orgLabelNm2 = Nothing
        Me.txtSoukoCd.orgLabelRm = Me.lblSoukoRm
        Me.txtSoukoCd.orgNeedHinKouseihinFl = -1
        Me.txtSoukoCd.orgNeedKeyDownSansyo = True
        Me.txtSoukoCd.orgNeedValidCheck = True
        Me.txtSoukoCd.orgNeedZaikoYou = False
        Me.txtSoukoCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSoukoCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
        Me.txtSoukoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSoukoCd.TabIndex = 3
        Me.txtSoukoCd.Text = "1234"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(114, 47)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgHinBnrCd1Text = Nothing
        Me.txtHinCd.orgHinBnrCd2Text = Nothing
        Me.txtHinCd.orgHinBnrCd3Text = Nothing
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.lblHinRm
        Me.txtHinCd.orgNeedHinKouseihinFl = -1
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 2
        Me.txtHinCd.Text = "12345678901234"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(660, 80)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(406, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "倉庫"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件（都度）"
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 22)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(1044, 342)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 8)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 10
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 3
        Me.spdMain_Sheet1.RowCount = 6
        Me.spdMain_Sheet1.ActiveSkin = DefaultSkin1
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "ＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXX999999"
        Me.spdMain_Sheet1.Cells.Get(0, 3).Value = "XXXXQXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫ"
        Me.spdMain_Sheet1.Cells.Get(0, 8).BackColor = System.Drawing.Color.Pink
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = 999
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(1, 4).Value = "貸出"
        Me.spdMain_Sheet1.Cells.Get(2, 4).Value = "販売"
        Me.spdMain_Sheet1.Cells.Get(3, 4).Value = "合計"
        Me.spdMain_Sheet1.Cells.Get(4, 4).Value = "その他"
        Me.spdMain_Sheet1.Cells.Get(5, 2).Value = "開始数"
        Me.spdMain_Sheet1.Cells.Get(5, 4).Note = "開始数-合計+その他"
        Me.spdMain_Sheet1.Cells.Get(5, 4).Value = "予定在庫"
        Me.spdMain_Sheet1.Cells.Get(5, 8).Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spdMain_Sheet1.Cells.Get(5, 8).ParseFormatInfo = CType(cultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spdMain_Sheet1.Cells.Get(5, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spdMain_Sheet1.Cells.Get(5, 8).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(5, 8).Value = 999
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "状況"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "伝票No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先,修理先"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "納品日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "返却予定日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "倉庫"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "9999年99月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "回収予定額"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "99"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "DataNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 8).Value = "月"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).Value = "火"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(1).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(2).Height = 21.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 41.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 100.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 154.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(6).Width = 80.0!
        Me.spdMain_Sheet1.Columns.Get(7).Width = 84.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "月"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 35.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "火"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 35.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.FrozenColumnCount = 8
        Me.spdMain_Sheet1.FrozenTrailingRowCount = 5
        Me.spdMain_Sheet1.NotesContainer.BottomRow = 6
        Me.spdMain_Sheet1.NotesContainer.ContainedObjects.AddRange(New Object() {resources.GetObject("resource.ContainedObjects")})
        Me.spdMain_Sheet1.NotesContainer.FlipHorizontal = False
        Me.spdMain_Sheet1.NotesContainer.FlipVertical = False
        Me.spdMain_Sheet1.NotesContainer.IgnoreUpdateShapeLocation = False
        Me.spdMain_Sheet1.NotesContainer.LeftColumn = 8
        Me.spdMain_Sheet1.NotesContainer.Name = "spreadNotesContainer"
        Me.spdMain_Sheet1.NotesContainer.RightColumn = 10
        Me.spdMain_Sheet1.NotesContainer.TopRow = 1
        Me.spdMain_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "RowHeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 17.0!
        Me.spdMain_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spdMain_Sheet1.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Row
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.SetNoteBounds(5, 4, 10, 10, 100, 31)
        '  return the reference style back to the default
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblKaisiZaiko
        '
        Me.lblKaisiZaiko.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKaisiZaiko.Location = New System.Drawing.Point(0, 0)
        Me.lblKaisiZaiko.Name = "lblKaisiZaiko"
        Me.lblKaisiZaiko.Size = New System.Drawing.Size(1044, 22)
        Me.lblKaisiZaiko.TabIndex = 1
        Me.lblKaisiZaiko.Text = "開始在庫数"
        Me.lblKaisiZaiko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKaisiZaiko.Visible = False
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.spdMain)
        Me.pnl2.Controls.Add(Me.lblKaisiZaiko)
        Me.pnl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2.Location = New System.Drawing.Point(0, 122)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(1044, 364)
        Me.pnl2.TabIndex = 2
        '
        'ProductScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1048, 566)
        Me.Name = "ProductScheduleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtKikanFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtKikanTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.Protect = True
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoRm As System.Windows.Forms.Label
    Friend WithEvents txtSoukoCd As Ctl_GcCdBox
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radKikanSitei As Ctl_ColorRadio
    Friend WithEvents radKikan1Year As Ctl_ColorRadio
    Friend WithEvents radKikanHalfYear As Ctl_ColorRadio
    Friend WithEvents radKikan3Month As Ctl_ColorRadio
    Friend WithEvents radKikan1Month As Ctl_ColorRadio
    Friend WithEvents Label6 As Label
    Friend WithEvents lblKaisiZaiko As Label
    Friend WithEvents pnl2 As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblColorSyuSumi As Label
    Friend WithEvents lblColorSyu As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblColorUriHen As Label
    Friend WithEvents lblColorUri As Label
    Friend WithEvents lblColorJyuZan As Label
    Friend WithEvents lblColorJyuYoyaku As Label
    Friend WithEvents lblColorMitumori As Label
    Friend WithEvents chkHenYmd As Ctl_ColorCheck
    Friend WithEvents chkHtuData As Ctl_ColorCheck
    Friend WithEvents Label7 As Label
    Friend WithEvents chkMitData As Ctl_ColorCheck
    Friend WithEvents Label9 As Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents radKikan1Week As Ctl_ColorRadio
    Friend WithEvents Label10 As Label
    Friend WithEvents lblColorSyuYoyaku As Label
End Class
