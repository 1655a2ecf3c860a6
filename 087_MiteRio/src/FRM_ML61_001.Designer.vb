Imports AdvanceSoftware.VBReport8
Imports GrapeCity.Win.Editors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_ML61_001
    Inherits MiteRio.FRM_COM01_001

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
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_ML61_001))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.txtTokskKbn1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskKbn3 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.lblKbn = New System.Windows.Forms.Label()
        Me.lblTokBnrNmTo = New System.Windows.Forms.Label()
        Me.txtTokBnrCdTo = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBnr_Between = New System.Windows.Forms.Label()
        Me.lblTokBnrNmFr = New System.Windows.Forms.Label()
        Me.txtTokBnrCdFr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblBnr = New System.Windows.Forms.Label()
        Me.lblTokskRm_To = New System.Windows.Forms.Label()
        Me.txtTokskCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm_Fr = New System.Windows.Forms.Label()
        Me.txtTokskCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.txtMaisuu = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblMaisuu = New System.Windows.Forms.Label()
        Me.txtNounyuCd_To = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuSakiNm_To = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtNounyuCd_Fr = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblNounyuSakiNm_Fr = New System.Windows.Forms.Label()
        Me.lblSirskNm_T = New System.Windows.Forms.Label()
        Me.txtSirskCd_T = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblSirskNm_F = New System.Windows.Forms.Label()
        Me.txtSirskCd_F = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.cboRow = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboCol = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboYousi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblJyuNo_Between = New System.Windows.Forms.Label()
        Me.lblJyoken = New System.Windows.Forms.Label()
        Me.rdoNounyu = New MiteRio.Ctl_ColorRadio()
        Me.rdoSirsk = New MiteRio.Ctl_ColorRadio()
        Me.rdoToksk = New MiteRio.Ctl_ColorRadio()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.chkPrintPrev = New MiteRio.Ctl_ColorCheck()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.lblDataCnt = New System.Windows.Forms.Label()
        Me.chkTokskOnly = New MiteRio.Ctl_ColorCheck()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaisuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd_To, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd_Fr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSirskCd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboYousi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlFoot.Location = New System.Drawing.Point(0, 350)
        Me.pnlFoot.Size = New System.Drawing.Size(825, 42)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 16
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
        Me.btnF10.TabIndex = 15
        Me.btnF10.Text = "発行"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(825, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Size = New System.Drawing.Size(468, 34)
        Me.lblFrmTitle.Text = "ラベル発行"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Location = New System.Drawing.Point(0, 40)
        Me.pnl1.Size = New System.Drawing.Size(825, 306)
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.txtTokskKbn1)
        Me.pnlHeader.Controls.Add(Me.txtTokskKbn2)
        Me.pnlHeader.Controls.Add(Me.txtTokskKbn3)
        Me.pnlHeader.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlHeader.Controls.Add(Me.txtTokskKbn4)
        Me.pnlHeader.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlHeader.Controls.Add(Me.txtTokskKbn5)
        Me.pnlHeader.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlHeader.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlHeader.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlHeader.Controls.Add(Me.lblKbn)
        Me.pnlHeader.Controls.Add(Me.lblTokBnrNmTo)
        Me.pnlHeader.Controls.Add(Me.txtTokBnrCdTo)
        Me.pnlHeader.Controls.Add(Me.lblBnr_Between)
        Me.pnlHeader.Controls.Add(Me.lblTokBnrNmFr)
        Me.pnlHeader.Controls.Add(Me.txtTokBnrCdFr)
        Me.pnlHeader.Controls.Add(Me.lblBnr)
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_To)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_To)
        Me.pnlHeader.Controls.Add(Me.lblTokskRm_Fr)
        Me.pnlHeader.Controls.Add(Me.txtTokskCd_Fr)
        Me.pnlHeader.Controls.Add(Me.txtMaisuu)
        Me.pnlHeader.Controls.Add(Me.lblMaisuu)
        Me.pnlHeader.Controls.Add(Me.txtNounyuCd_To)
        Me.pnlHeader.Controls.Add(Me.lblPrinter)
        Me.pnlHeader.Controls.Add(Me.lblNounyuSakiNm_To)
        Me.pnlHeader.Controls.Add(Me.cboPrinter)
        Me.pnlHeader.Controls.Add(Me.txtNounyuCd_Fr)
        Me.pnlHeader.Controls.Add(Me.lblNounyuSakiNm_Fr)
        Me.pnlHeader.Controls.Add(Me.lblSirskNm_T)
        Me.pnlHeader.Controls.Add(Me.txtSirskCd_T)
        Me.pnlHeader.Controls.Add(Me.lblSirskNm_F)
        Me.pnlHeader.Controls.Add(Me.txtSirskCd_F)
        Me.pnlHeader.Controls.Add(Me.cboRow)
        Me.pnlHeader.Controls.Add(Me.cboCol)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.Label4)
        Me.pnlHeader.Controls.Add(Me.Label3)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.cboYousi)
        Me.pnlHeader.Controls.Add(Me.lblJyuNo_Between)
        Me.pnlHeader.Controls.Add(Me.lblJyoken)
        Me.pnlHeader.Controls.Add(Me.rdoNounyu)
        Me.pnlHeader.Controls.Add(Me.rdoSirsk)
        Me.pnlHeader.Controls.Add(Me.rdoToksk)
        Me.pnlHeader.Controls.Add(Me.lblNoUsed14)
        Me.pnlHeader.Controls.Add(Me.chkPrintPrev)
        Me.pnlHeader.Controls.Add(Me.lblNoUsed01)
        Me.pnlHeader.Controls.Add(Me.lblDataCnt)
        Me.pnlHeader.Location = New System.Drawing.Point(0, -3)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(825, 308)
        Me.pnlHeader.TabIndex = 0
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(203, 131)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 11
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(313, 131)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 12
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(427, 131)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 13
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(585, 134)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
        Me.lblTokskKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm5.TabIndex = 82
        Me.lblTokskKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn4
        '
        Me.txtTokskKbn4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn4.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn4.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn4.Format = "H"
        Me.txtTokskKbn4.HighlightText = True
        Me.txtTokskKbn4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn4.Location = New System.Drawing.Point(546, 131)
        Me.txtTokskKbn4.MaxLength = 1
        Me.txtTokskKbn4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskKbn4.Name = "txtTokskKbn4"
        Me.txtTokskKbn4.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn4.TabIndex = 14
        '
        'lblTokskKbnNm4
        '
        Me.lblTokskKbnNm4.AutoSize = True
        Me.lblTokskKbnNm4.Location = New System.Drawing.Point(463, 134)
        Me.lblTokskKbnNm4.Name = "lblTokskKbnNm4"
        Me.lblTokskKbnNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm4.TabIndex = 83
        Me.lblTokskKbnNm4.Text = "ＫＫＫＫＱ"
        '
        'txtTokskKbn5
        '
        Me.txtTokskKbn5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskKbn5.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskKbn5.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskKbn5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn5.Format = "H"
        Me.txtTokskKbn5.HighlightText = True
        Me.txtTokskKbn5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn5.Location = New System.Drawing.Point(668, 131)
        Me.txtTokskKbn5.MaxLength = 1
        Me.txtTokskKbn5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskKbn5.Name = "txtTokskKbn5"
        Me.txtTokskKbn5.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn5.TabIndex = 15
        '
        'lblTokskKbnNm3
        '
        Me.lblTokskKbnNm3.AutoSize = True
        Me.lblTokskKbnNm3.Location = New System.Drawing.Point(348, 134)
        Me.lblTokskKbnNm3.Name = "lblTokskKbnNm3"
        Me.lblTokskKbnNm3.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm3.TabIndex = 84
        Me.lblTokskKbnNm3.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm2
        '
        Me.lblTokskKbnNm2.AutoSize = True
        Me.lblTokskKbnNm2.Location = New System.Drawing.Point(233, 134)
        Me.lblTokskKbnNm2.Name = "lblTokskKbnNm2"
        Me.lblTokskKbnNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm2.TabIndex = 85
        Me.lblTokskKbnNm2.Text = "ＫＫＫＫＱ"
        '
        'lblTokskKbnNm1
        '
        Me.lblTokskKbnNm1.AutoSize = True
        Me.lblTokskKbnNm1.Location = New System.Drawing.Point(125, 134)
        Me.lblTokskKbnNm1.Name = "lblTokskKbnNm1"
        Me.lblTokskKbnNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskKbnNm1.TabIndex = 81
        Me.lblTokskKbnNm1.Text = "ＫＫＫＫＱ"
        '
        'lblKbn
        '
        Me.lblKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKbn.Location = New System.Drawing.Point(26, 131)
        Me.lblKbn.Name = "lblKbn"
        Me.lblKbn.Size = New System.Drawing.Size(96, 19)
        Me.lblKbn.TabIndex = 78
        Me.lblKbn.Text = "得意先区分"
        Me.lblKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokBnrNmTo
        '
        Me.lblTokBnrNmTo.AutoSize = True
        Me.lblTokBnrNmTo.Location = New System.Drawing.Point(373, 105)
        Me.lblTokBnrNmTo.Name = "lblTokBnrNmTo"
        Me.lblTokBnrNmTo.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBnrNmTo.TabIndex = 74
        Me.lblTokBnrNmTo.Text = "分類名ＫＱ"
        '
        'txtTokBnrCdTo
        '
        Me.txtTokBnrCdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCdTo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCdTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCdTo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCdTo.Format = "Aa9#"
        Me.txtTokBnrCdTo.HighlightText = True
        Me.txtTokBnrCdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCdTo.Location = New System.Drawing.Point(312, 102)
        Me.txtTokBnrCdTo.MaxLength = 4
        Me.txtTokBnrCdTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokBnrCdTo.Name = "txtTokBnrCdTo"
        Me.txtTokBnrCdTo.orgHinBnrCd1Text = Nothing
        Me.txtTokBnrCdTo.orgHinBnrCd2Text = Nothing
        Me.txtTokBnrCdTo.orgHinBnrCd3Text = Nothing
        Me.txtTokBnrCdTo.orgInvalidCdClear = True
        Me.txtTokBnrCdTo.orgLabelNm1 = Nothing
        Me.txtTokBnrCdTo.orgLabelNm2 = Nothing
        Me.txtTokBnrCdTo.orgLabelRm = Me.lblTokBnrNmTo
        Me.txtTokBnrCdTo.orgNeedHinKouseihinFl = -1
        Me.txtTokBnrCdTo.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCdTo.orgNeedValidCheck = True
        Me.txtTokBnrCdTo.orgNeedZaikoYou = False
        Me.txtTokBnrCdTo.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCdTo.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokBnrCdTo.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCdTo.TabIndex = 10
        Me.txtTokBnrCdTo.Text = "1234"
        '
        'lblBnr_Between
        '
        Me.lblBnr_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblBnr_Between.ForeColor = System.Drawing.Color.Black
        Me.lblBnr_Between.Location = New System.Drawing.Point(273, 102)
        Me.lblBnr_Between.Name = "lblBnr_Between"
        Me.lblBnr_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblBnr_Between.TabIndex = 72
        Me.lblBnr_Between.Text = "～"
        Me.lblBnr_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokBnrNmFr
        '
        Me.lblTokBnrNmFr.AutoSize = True
        Me.lblTokBnrNmFr.Location = New System.Drawing.Point(184, 105)
        Me.lblTokBnrNmFr.Name = "lblTokBnrNmFr"
        Me.lblTokBnrNmFr.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBnrNmFr.TabIndex = 71
        Me.lblTokBnrNmFr.Text = "分類名ＫＱ"
        '
        'txtTokBnrCdFr
        '
        Me.txtTokBnrCdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokBnrCdFr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokBnrCdFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokBnrCdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCdFr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokBnrCdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCdFr.Format = "Aa9#"
        Me.txtTokBnrCdFr.HighlightText = True
        Me.txtTokBnrCdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCdFr.Location = New System.Drawing.Point(120, 102)
        Me.txtTokBnrCdFr.MaxLength = 4
        Me.txtTokBnrCdFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokBnrCdFr.Name = "txtTokBnrCdFr"
        Me.txtTokBnrCdFr.orgHinBnrCd1Text = Nothing
        Me.txtTokBnrCdFr.orgHinBnrCd2Text = Nothing
        Me.txtTokBnrCdFr.orgHinBnrCd3Text = Nothing
        Me.txtTokBnrCdFr.orgInvalidCdClear = True
        Me.txtTokBnrCdFr.orgLabelNm1 = Nothing
        Me.txtTokBnrCdFr.orgLabelNm2 = Nothing
        Me.txtTokBnrCdFr.orgLabelRm = Me.lblTokBnrNmFr
        Me.txtTokBnrCdFr.orgNeedHinKouseihinFl = -1
        Me.txtTokBnrCdFr.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCdFr.orgNeedValidCheck = True
        Me.txtTokBnrCdFr.orgNeedZaikoYou = False
        Me.txtTokBnrCdFr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCdFr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.TokskBnr
        Me.txtTokBnrCdFr.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCdFr.TabIndex = 9
        Me.txtTokBnrCdFr.Text = "1234"
        '
        'lblBnr
        '
        Me.lblBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBnr.Location = New System.Drawing.Point(26, 102)
        Me.lblBnr.Name = "lblBnr"
        Me.lblBnr.Size = New System.Drawing.Size(96, 19)
        Me.lblBnr.TabIndex = 69
        Me.lblBnr.Text = "得意先分類"
        Me.lblBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm_To
        '
        Me.lblTokskRm_To.Location = New System.Drawing.Point(582, 51)
        Me.lblTokskRm_To.Name = "lblTokskRm_To"
        Me.lblTokskRm_To.Size = New System.Drawing.Size(149, 19)
        Me.lblTokskRm_To.TabIndex = 68
        Me.lblTokskRm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_To
        '
        Me.txtTokskCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtTokskCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd_To.Format = "Aa9#"
        Me.txtTokskCd_To.HighlightText = True
        Me.txtTokskCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_To.Location = New System.Drawing.Point(451, 51)
        Me.txtTokskCd_To.MaxLength = 14
        Me.txtTokskCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd_To.Name = "txtTokskCd_To"
        Me.txtTokskCd_To.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd_To.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd_To.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd_To.orgInvalidCdClear = False
        Me.txtTokskCd_To.orgLabelNm1 = Nothing
        Me.txtTokskCd_To.orgLabelNm2 = Nothing
        Me.txtTokskCd_To.orgLabelRm = Me.lblTokskRm_To
        Me.txtTokskCd_To.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd_To.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_To.orgNeedValidCheck = True
        Me.txtTokskCd_To.orgNeedZaikoYou = False
        Me.txtTokskCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_To.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_To.TabIndex = 8
        Me.txtTokskCd_To.Text = "XXXXXXXXXXXXXQ"
        '
        'lblTokskRm_Fr
        '
        Me.lblTokskRm_Fr.Location = New System.Drawing.Point(255, 51)
        Me.lblTokskRm_Fr.Name = "lblTokskRm_Fr"
        Me.lblTokskRm_Fr.Size = New System.Drawing.Size(149, 19)
        Me.lblTokskRm_Fr.TabIndex = 67
        Me.lblTokskRm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskRm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd_Fr
        '
        Me.txtTokskCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtTokskCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd_Fr.Format = "Aa9#"
        Me.txtTokskCd_Fr.HighlightText = True
        Me.txtTokskCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd_Fr.Location = New System.Drawing.Point(122, 51)
        Me.txtTokskCd_Fr.MaxLength = 14
        Me.txtTokskCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtTokskCd_Fr.Name = "txtTokskCd_Fr"
        Me.txtTokskCd_Fr.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd_Fr.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd_Fr.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd_Fr.orgInvalidCdClear = False
        Me.txtTokskCd_Fr.orgLabelNm1 = Nothing
        Me.txtTokskCd_Fr.orgLabelNm2 = Nothing
        Me.txtTokskCd_Fr.orgLabelRm = Me.lblTokskRm_Fr
        Me.txtTokskCd_Fr.orgNeedHinKouseihinFl = -1
        Me.txtTokskCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtTokskCd_Fr.orgNeedValidCheck = True
        Me.txtTokskCd_Fr.orgNeedZaikoYou = False
        Me.txtTokskCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd_Fr.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd_Fr.TabIndex = 7
        Me.txtTokskCd_Fr.Text = "XXXXXXXXXXXXXQ"
        '
        'txtMaisuu
        '
        Me.txtMaisuu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtMaisuu.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtMaisuu.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtMaisuu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMaisuu.DropDown.AllowDrop = False
        Me.txtMaisuu.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtMaisuu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMaisuu.HighlightText = True
        Me.txtMaisuu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMaisuu.Location = New System.Drawing.Point(352, 205)
        Me.txtMaisuu.MaxLength = 3
        Me.txtMaisuu.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtMaisuu.Name = "txtMaisuu"
        Me.txtMaisuu.Size = New System.Drawing.Size(37, 19)
        Me.txtMaisuu.TabIndex = 18
        Me.txtMaisuu.Text = "XXX"
        '
        'lblMaisuu
        '
        Me.lblMaisuu.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMaisuu.ForeColor = System.Drawing.Color.Black
        Me.lblMaisuu.Location = New System.Drawing.Point(293, 205)
        Me.lblMaisuu.Name = "lblMaisuu"
        Me.lblMaisuu.Size = New System.Drawing.Size(63, 19)
        Me.lblMaisuu.TabIndex = 66
        Me.lblMaisuu.Text = "枚数"
        Me.lblMaisuu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCd_To
        '
        Me.txtNounyuCd_To.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuCd_To.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNounyuCd_To.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd_To.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd_To.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd_To.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuCd_To.Format = "Aa9#"
        Me.txtNounyuCd_To.HighlightText = True
        Me.txtNounyuCd_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd_To.Location = New System.Drawing.Point(451, 51)
        Me.txtNounyuCd_To.MaxLength = 14
        Me.txtNounyuCd_To.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuCd_To.Name = "txtNounyuCd_To"
        Me.txtNounyuCd_To.orgHinBnrCd1Text = Nothing
        Me.txtNounyuCd_To.orgHinBnrCd2Text = Nothing
        Me.txtNounyuCd_To.orgHinBnrCd3Text = Nothing
        Me.txtNounyuCd_To.orgInvalidCdClear = False
        Me.txtNounyuCd_To.orgLabelNm1 = Nothing
        Me.txtNounyuCd_To.orgLabelNm2 = Nothing
        Me.txtNounyuCd_To.orgLabelRm = Me.lblNounyuSakiNm_To
        Me.txtNounyuCd_To.orgNeedHinKouseihinFl = -1
        Me.txtNounyuCd_To.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd_To.orgNeedValidCheck = True
        Me.txtNounyuCd_To.orgNeedZaikoYou = False
        Me.txtNounyuCd_To.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtNounyuCd_To.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd_To.Size = New System.Drawing.Size(127, 19)
        Me.txtNounyuCd_To.TabIndex = 4
        Me.txtNounyuCd_To.Text = "XXXXXXXXXXXXXQ"
        '
        'lblNounyuSakiNm_To
        '
        Me.lblNounyuSakiNm_To.Location = New System.Drawing.Point(584, 51)
        Me.lblNounyuSakiNm_To.Name = "lblNounyuSakiNm_To"
        Me.lblNounyuSakiNm_To.Size = New System.Drawing.Size(147, 19)
        Me.lblNounyuSakiNm_To.TabIndex = 63
        Me.lblNounyuSakiNm_To.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuSakiNm_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(26, 270)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(96, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.cboPrinter.Location = New System.Drawing.Point(122, 270)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 21
        '
        'txtNounyuCd_Fr
        '
        Me.txtNounyuCd_Fr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtNounyuCd_Fr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtNounyuCd_Fr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtNounyuCd_Fr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd_Fr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtNounyuCd_Fr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuCd_Fr.Format = "Aa9#"
        Me.txtNounyuCd_Fr.HighlightText = True
        Me.txtNounyuCd_Fr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd_Fr.Location = New System.Drawing.Point(122, 51)
        Me.txtNounyuCd_Fr.MaxLength = 14
        Me.txtNounyuCd_Fr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtNounyuCd_Fr.Name = "txtNounyuCd_Fr"
        Me.txtNounyuCd_Fr.orgHinBnrCd1Text = Nothing
        Me.txtNounyuCd_Fr.orgHinBnrCd2Text = Nothing
        Me.txtNounyuCd_Fr.orgHinBnrCd3Text = Nothing
        Me.txtNounyuCd_Fr.orgInvalidCdClear = False
        Me.txtNounyuCd_Fr.orgLabelNm1 = Nothing
        Me.txtNounyuCd_Fr.orgLabelNm2 = Nothing
        Me.txtNounyuCd_Fr.orgLabelRm = Me.lblNounyuSakiNm_Fr
        Me.txtNounyuCd_Fr.orgNeedHinKouseihinFl = -1
        Me.txtNounyuCd_Fr.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd_Fr.orgNeedValidCheck = True
        Me.txtNounyuCd_Fr.orgNeedZaikoYou = False
        Me.txtNounyuCd_Fr.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtNounyuCd_Fr.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd_Fr.Size = New System.Drawing.Size(127, 19)
        Me.txtNounyuCd_Fr.TabIndex = 3
        Me.txtNounyuCd_Fr.Text = "XXXXXXXXXXXXXQ"
        '
        'lblNounyuSakiNm_Fr
        '
        Me.lblNounyuSakiNm_Fr.Location = New System.Drawing.Point(257, 51)
        Me.lblNounyuSakiNm_Fr.Name = "lblNounyuSakiNm_Fr"
        Me.lblNounyuSakiNm_Fr.Size = New System.Drawing.Size(147, 19)
        Me.lblNounyuSakiNm_Fr.TabIndex = 61
        Me.lblNounyuSakiNm_Fr.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuSakiNm_Fr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSirskNm_T
        '
        Me.lblSirskNm_T.Location = New System.Drawing.Point(584, 51)
        Me.lblSirskNm_T.Name = "lblSirskNm_T"
        Me.lblSirskNm_T.Size = New System.Drawing.Size(149, 19)
        Me.lblSirskNm_T.TabIndex = 58
        Me.lblSirskNm_T.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskCd_T
        '
        Me.txtSirskCd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd_T.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd_T.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtSirskCd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd_T.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd_T.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd_T.Format = "Aa9#"
        Me.txtSirskCd_T.HighlightText = True
        Me.txtSirskCd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd_T.Location = New System.Drawing.Point(451, 51)
        Me.txtSirskCd_T.MaxLength = 14
        Me.txtSirskCd_T.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskCd_T.Name = "txtSirskCd_T"
        Me.txtSirskCd_T.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd_T.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd_T.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd_T.orgInvalidCdClear = False
        Me.txtSirskCd_T.orgLabelNm1 = Nothing
        Me.txtSirskCd_T.orgLabelNm2 = Nothing
        Me.txtSirskCd_T.orgLabelRm = Me.lblSirskNm_T
        Me.txtSirskCd_T.orgNeedHinKouseihinFl = -1
        Me.txtSirskCd_T.orgNeedKeyDownSansyo = True
        Me.txtSirskCd_T.orgNeedValidCheck = True
        Me.txtSirskCd_T.orgNeedZaikoYou = False
        Me.txtSirskCd_T.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd_T.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd_T.Size = New System.Drawing.Size(127, 19)
        Me.txtSirskCd_T.TabIndex = 6
        Me.txtSirskCd_T.Text = "XXXXXXXXXXXXXQ"
        '
        'lblSirskNm_F
        '
        Me.lblSirskNm_F.Location = New System.Drawing.Point(257, 51)
        Me.lblSirskNm_F.Name = "lblSirskNm_F"
        Me.lblSirskNm_F.Size = New System.Drawing.Size(149, 19)
        Me.lblSirskNm_F.TabIndex = 57
        Me.lblSirskNm_F.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSirskNm_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSirskCd_F
        '
        Me.txtSirskCd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSirskCd_F.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.txtSirskCd_F.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSirskCd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSirskCd_F.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSirskCd_F.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtSirskCd_F.Format = "Aa9#"
        Me.txtSirskCd_F.HighlightText = True
        Me.txtSirskCd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSirskCd_F.Location = New System.Drawing.Point(122, 51)
        Me.txtSirskCd_F.MaxLength = 14
        Me.txtSirskCd_F.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtSirskCd_F.Name = "txtSirskCd_F"
        Me.txtSirskCd_F.orgHinBnrCd1Text = Nothing
        Me.txtSirskCd_F.orgHinBnrCd2Text = Nothing
        Me.txtSirskCd_F.orgHinBnrCd3Text = Nothing
        Me.txtSirskCd_F.orgInvalidCdClear = False
        Me.txtSirskCd_F.orgLabelNm1 = Nothing
        Me.txtSirskCd_F.orgLabelNm2 = Nothing
        Me.txtSirskCd_F.orgLabelRm = Me.lblSirskNm_F
        Me.txtSirskCd_F.orgNeedHinKouseihinFl = -1
        Me.txtSirskCd_F.orgNeedKeyDownSansyo = True
        Me.txtSirskCd_F.orgNeedValidCheck = True
        Me.txtSirskCd_F.orgNeedZaikoYou = False
        Me.txtSirskCd_F.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtSirskCd_F.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtSirskCd_F.Size = New System.Drawing.Size(127, 19)
        Me.txtSirskCd_F.TabIndex = 5
        Me.txtSirskCd_F.Text = "XXXXXXXXXXXXXQ"
        '
        'cboRow
        '
        Me.cboRow.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboRow.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboRow.DropDown.AllowResize = False
        Me.cboRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboRow.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "1"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "2"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        Me.cboRow.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2})
        Me.cboRow.ListHeaderPane.Visible = False
        Me.cboRow.Location = New System.Drawing.Point(224, 238)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboRow.Size = New System.Drawing.Size(56, 19)
        Me.cboRow.TabIndex = 20
        '
        'cboCol
        '
        Me.cboCol.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboCol.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboCol.DropDown.AllowResize = False
        Me.cboCol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCol.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboCol.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem3.Value = "1"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "2"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        Me.cboCol.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem3, ListItem4})
        Me.cboCol.ListHeaderPane.Visible = False
        Me.cboCol.Location = New System.Drawing.Point(144, 238)
        Me.cboCol.Name = "cboCol"
        Me.cboCol.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboCol.Size = New System.Drawing.Size(56, 19)
        Me.cboCol.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(200, 241)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "横"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(125, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = "縦"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(26, 238)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 19)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "印刷開始位置"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(26, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "用紙選択"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboYousi
        '
        Me.cboYousi.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboYousi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboYousi.DropDown.AllowResize = False
        Me.cboYousi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYousi.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboYousi.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem5.Value = "6×2"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "7×3"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        Me.cboYousi.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem5, ListItem6})
        Me.cboYousi.ListHeaderPane.Visible = False
        Me.cboYousi.Location = New System.Drawing.Point(122, 205)
        Me.cboYousi.Name = "cboYousi"
        Me.cboYousi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboYousi.Size = New System.Drawing.Size(158, 19)
        Me.cboYousi.TabIndex = 17
        '
        'lblJyuNo_Between
        '
        Me.lblJyuNo_Between.BackColor = System.Drawing.Color.Transparent
        Me.lblJyuNo_Between.ForeColor = System.Drawing.Color.Black
        Me.lblJyuNo_Between.Location = New System.Drawing.Point(419, 51)
        Me.lblJyuNo_Between.Name = "lblJyuNo_Between"
        Me.lblJyuNo_Between.Size = New System.Drawing.Size(20, 19)
        Me.lblJyuNo_Between.TabIndex = 46
        Me.lblJyuNo_Between.Text = "～"
        Me.lblJyuNo_Between.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJyoken
        '
        Me.lblJyoken.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJyoken.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJyoken.ForeColor = System.Drawing.Color.Black
        Me.lblJyoken.Location = New System.Drawing.Point(26, 51)
        Me.lblJyoken.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJyoken.Name = "lblJyoken"
        Me.lblJyoken.Size = New System.Drawing.Size(96, 19)
        Me.lblJyoken.TabIndex = 43
        Me.lblJyoken.Text = "得意先"
        Me.lblJyoken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoNounyu
        '
        Me.rdoNounyu.Location = New System.Drawing.Point(325, 30)
        Me.rdoNounyu.Name = "rdoNounyu"
        Me.rdoNounyu.Size = New System.Drawing.Size(130, 18)
        Me.rdoNounyu.TabIndex = 2
        Me.rdoNounyu.Text = "納入先ラベル"
        Me.rdoNounyu.UseVisualStyleBackColor = True
        '
        'rdoSirsk
        '
        Me.rdoSirsk.Location = New System.Drawing.Point(185, 30)
        Me.rdoSirsk.Name = "rdoSirsk"
        Me.rdoSirsk.Size = New System.Drawing.Size(130, 18)
        Me.rdoSirsk.TabIndex = 1
        Me.rdoSirsk.Text = "仕入先ラベル"
        Me.rdoSirsk.UseVisualStyleBackColor = True
        '
        'rdoToksk
        '
        Me.rdoToksk.Checked = True
        Me.rdoToksk.Location = New System.Drawing.Point(45, 30)
        Me.rdoToksk.Name = "rdoToksk"
        Me.rdoToksk.Size = New System.Drawing.Size(130, 18)
        Me.rdoToksk.TabIndex = 0
        Me.rdoToksk.TabStop = True
        Me.rdoToksk.Text = "得意先ラベル"
        Me.rdoToksk.UseVisualStyleBackColor = True
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(3, 164)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'chkPrintPrev
        '
        Me.chkPrintPrev.Location = New System.Drawing.Point(23, 180)
        Me.chkPrintPrev.Name = "chkPrintPrev"
        Me.chkPrintPrev.Size = New System.Drawing.Size(152, 19)
        Me.chkPrintPrev.TabIndex = 16
        Me.chkPrintPrev.Text = "印刷プレビュー表示"
        Me.chkPrintPrev.UseVisualStyleBackColor = True
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(11, 13)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed01.TabIndex = 28
        Me.lblNoUsed01.Text = "出力条件"
        '
        'lblDataCnt
        '
        Me.lblDataCnt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Location = New System.Drawing.Point(26, 71)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(108, 19)
        Me.lblDataCnt.TabIndex = 0
        Me.lblDataCnt.Text = "999,999,999 件"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkTokskOnly
        '
        Me.chkTokskOnly.Checked = True
        Me.chkTokskOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTokskOnly.Location = New System.Drawing.Point(29, 372)
        Me.chkTokskOnly.Name = "chkTokskOnly"
        Me.chkTokskOnly.Size = New System.Drawing.Size(338, 19)
        Me.chkTokskOnly.TabIndex = 69
        Me.chkTokskOnly.Text = "納入先を考慮しない"
        Me.chkTokskOnly.UseVisualStyleBackColor = True
        Me.chkTokskOnly.Visible = False
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'FRM_ML61_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(825, 392)
        Me.Controls.Add(Me.chkTokskOnly)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_ML61_001"
        Me.Text = "ラベル"
        Me.Controls.SetChildIndex(Me.chkTokskOnly, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaisuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd_To, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd_Fr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboYousi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents rdoSirsk As Ctl_ColorRadio
    Friend WithEvents rdoToksk As Ctl_ColorRadio
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed14 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents chkPrintPrev As Ctl_ColorCheck
    Friend WithEvents rdoNounyu As Ctl_ColorRadio
    Friend WithEvents lblJyuNo_Between As System.Windows.Forms.Label
    Friend WithEvents lblJyoken As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboYousi As Ctl_GcColorCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboRow As Ctl_GcColorCombo
    Friend WithEvents cboCol As Ctl_GcColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSirskNm_T As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd_T As Ctl_GcCdBox
    Friend WithEvents lblSirskNm_F As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd_F As Ctl_GcCdBox
    Friend WithEvents txtNounyuCd_Fr As Ctl_GcCdBox
    Friend WithEvents lblNounyuSakiNm_Fr As System.Windows.Forms.Label
    Friend WithEvents lblNounyuSakiNm_To As System.Windows.Forms.Label
    Friend WithEvents txtMaisuu As Ctl_GcColorText
    Friend WithEvents lblMaisuu As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm_To As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_To As Ctl_GcCdBox
    Friend WithEvents lblTokskRm_Fr As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd_Fr As Ctl_GcCdBox
    Friend WithEvents txtNounyuCd_To As Ctl_GcCdBox
    Friend WithEvents chkTokskOnly As Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblTokBnrNmTo As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCdTo As Ctl_GcCdBox
    Friend WithEvents lblBnr_Between As System.Windows.Forms.Label
    Friend WithEvents lblTokBnrNmFr As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCdFr As Ctl_GcCdBox
    Friend WithEvents lblBnr As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents lblKbn As System.Windows.Forms.Label
End Class
