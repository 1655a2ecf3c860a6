Partial Class ReturnInputForm
    Inherits FRM_COM01_001

    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpJoken As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblMeiEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpDenpyo As System.Windows.Forms.GroupBox
    Friend WithEvents pnlDenpyo_Footer As System.Windows.Forms.Panel
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlDenpyo_Spd As System.Windows.Forms.Panel
    Friend WithEvents ResultSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents chkHenkZanOnly As MiteRio.Ctl_ColorCheck
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlDenpyo_Header As System.Windows.Forms.Panel
    Friend WithEvents btnAllHenkyak As System.Windows.Forms.Button
    Friend WithEvents btnAllClear As System.Windows.Forms.Button
    Friend WithEvents lblMeiEndYmd_Between As System.Windows.Forms.Label
    Friend WithEvents txtMeiEndYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtMeiEndYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblHenkTanRm As System.Windows.Forms.Label
    Friend WithEvents txtHenkTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTanHenk_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As MiteRio.Ctl_GcColorText
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents ItemNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHin_Title As System.Windows.Forms.Label
    Friend WithEvents txtEditorYmd As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtEditorNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DetailSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd2_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents BannerItemNameLabel As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnr1_Title As System.Windows.Forms.Label
    Friend WithEvents txtHenYmdSet As MiteRio.Ctl_GcColorDate
End Class
