Partial Class AuxClassificationForm
    Inherits MiteRio.BaseForm

    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtItiranNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ItemBannerRadio1 As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioSk As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioTk As System.Windows.Forms.RadioButton
    Friend WithEvents radTani As System.Windows.Forms.RadioButton
    Friend WithEvents DeliveryRadio As System.Windows.Forms.RadioButton
    Friend WithEvents BannerRadioSo As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents radKeisyo As System.Windows.Forms.RadioButton
    Friend WithEvents txtDummy As MiteRio.Ctl_GcColorText
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents ItemBannerRadio3 As System.Windows.Forms.RadioButton
    Friend WithEvents ItemBannerRadio2 As System.Windows.Forms.RadioButton
    Friend WithEvents ReturnSirRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radHaitatuSir As System.Windows.Forms.RadioButton
    Friend WithEvents ReturnRadio As System.Windows.Forms.RadioButton
    Friend WithEvents radHaitatu As System.Windows.Forms.RadioButton
    Friend WithEvents txtItiranTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents spdMaster_SheetView1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblHinBnr2Title As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents ItemBanner1NameLabel As System.Windows.Forms.Label
    Friend WithEvents ItemBanner2NameLabel As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr1Title As System.Windows.Forms.Label
    Friend WithEvents ItemBanner2Panel As System.Windows.Forms.Panel
    Friend WithEvents ItemBanner1Panel As System.Windows.Forms.Panel
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents DisplayButton As System.Windows.Forms.Button
    Friend WithEvents radMokuteki As System.Windows.Forms.RadioButton
    Friend WithEvents radSiharai As System.Windows.Forms.RadioButton

End Class
