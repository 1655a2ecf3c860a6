<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_D61_001
    Inherits FRM_COM01_001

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

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblRepDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblNounyu_Title As System.Windows.Forms.Label
    Friend WithEvents lblAdr_Title As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRowIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlBd As System.Windows.Forms.Panel
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuZaiko As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtUriDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblUriDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents lblGotantou_Sama As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFaxNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTelNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtPostNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNounyuNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNounyuNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents lblGotan_Title As System.Windows.Forms.Label
    Friend WithEvents lblFax_Title As System.Windows.Forms.Label
    Friend WithEvents lblTel_Title As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton4 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTan_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblHin_Title As System.Windows.Forms.Label
    Friend WithEvents lblSitu_Title As System.Windows.Forms.Label
    Friend WithEvents pnlJoukyoFl As System.Windows.Forms.Panel
    Friend WithEvents radRepMaint_End As MiteRio.Ctl_ColorRadio
    Friend WithEvents radMaint As MiteRio.Ctl_ColorRadio
    Friend WithEvents radRepair As MiteRio.Ctl_ColorRadio
    Friend WithEvents radReserve As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblRepResu_Title As System.Windows.Forms.Label
    Friend WithEvents lblRepCont_Title As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblKeisyo As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents lblRepGotan_Title As System.Windows.Forms.Label
    Friend WithEvents txtFaxNo_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTelNo_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents lblRepFax_Title As System.Windows.Forms.Label
    Friend WithEvents lblRepTel_Title As System.Windows.Forms.Label
    Friend WithEvents txtPostNo_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr2_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr1_Rep As MiteRio.Ctl_GcColorText
    Friend WithEvents lblRepAdr_Title As System.Windows.Forms.Label
    Friend WithEvents lblRepSaki_Title As System.Windows.Forms.Label
    Friend WithEvents lblRentKikan_Title As System.Windows.Forms.Label
    Friend WithEvents lblRepKikan_Title As System.Windows.Forms.Label
    Friend WithEvents lblSouko_Title As System.Windows.Forms.Label
    Friend WithEvents lblSur_Title As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtRepNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtRepNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents txtRepYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtRepYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtRenYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtRenYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents lblSoukoNm As System.Windows.Forms.Label
    Friend WithEvents txtSur As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblHinNm2 As System.Windows.Forms.Label
    Friend WithEvents lblHinNm1 As System.Windows.Forms.Label
    Friend WithEvents txtRepairContent As MiteRio.Ctl_GcColorText
    Friend WithEvents txtRepairCost As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtRepairResult As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton3 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtNounyuCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtSoukoCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton9 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents PnlRen As System.Windows.Forms.Panel
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents lblDenpyoInfo As System.Windows.Forms.Label
End Class
