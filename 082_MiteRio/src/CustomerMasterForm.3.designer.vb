Partial Class CustomerMasterForm
    Inherits BaseForm

    Friend WithEvents cboItiranKeisyoNm As Ctl_GcColorCombo
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents cboChuketM As Ctl_GcColorCombo
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboChuketD As Ctl_GcColorCombo
    Friend WithEvents cboHonketD As Ctl_GcColorCombo
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents cboHonketM As Ctl_GcColorCombo
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtItiranYayoiHjo As Ctl_GcColorText
    Friend WithEvents txtBugyoTorisk As Ctl_GcColorText
    Friend WithEvents lblBugyoTorisk As System.Windows.Forms.Label
    Friend WithEvents txtItiranBugyoTorisk As Ctl_GcColorText
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txtSousaiSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSousaiSirskRm As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtHonketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtChuketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents btnYoteiKakunin As System.Windows.Forms.Button
    Friend WithEvents txtYsn_t_gak As Ctl_GcColorNum
    Friend WithEvents txtYsn_r_gak As Ctl_GcColorNum
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtYsn_r_day As Ctl_GcColorDate
    Friend WithEvents txtYsn_t_day As Ctl_GcColorDate
    Friend WithEvents txtItiranYmd As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents DropDownButton8 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents parentFlagCheck As Ctl_ColorCheck
    Friend WithEvents collectionDayCodeBox As Ctl_GcCdBox
    Friend WithEvents cboTkaSyuruiRent As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
End Class
