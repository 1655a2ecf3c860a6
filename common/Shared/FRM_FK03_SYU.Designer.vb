<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK03_SYU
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

    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken1 As System.Windows.Forms.Panel
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtStartYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStartYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlSortField As System.Windows.Forms.Panel
    Friend WithEvents pnlSortOrder As System.Windows.Forms.Panel
    Friend WithEvents btnSyousai As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents btnNone As System.Windows.Forms.Button
    Friend WithEvents btnDenpyo As System.Windows.Forms.Button
    Friend WithEvents grpKekka As System.Windows.Forms.GroupBox
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlJoken2Line_2 As System.Windows.Forms.Panel
    Friend WithEvents pnlJoken2Line_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_6 As System.Windows.Forms.Panel
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents txtInpmanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_5 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtNaiyou_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_4 As System.Windows.Forms.Panel
    Friend WithEvents pnlJoken2Line_3 As System.Windows.Forms.Panel
    Friend WithEvents txtUriDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTekiNm_Title As System.Windows.Forms.Label
    Friend WithEvents radSortOrder_Desc As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As MiteRio.Ctl_ColorRadio
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDenNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDenNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtEndYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEndYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlJyuState As System.Windows.Forms.Panel
    Friend WithEvents chkSyuState_Maint As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuState_RepMaint As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuState_Rep As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyuState_Res As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents lblNounyuRm As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblNounyu_Title As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtKekka_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtSyuNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtHinNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblSrsrchTop As System.Windows.Forms.Label
End Class
