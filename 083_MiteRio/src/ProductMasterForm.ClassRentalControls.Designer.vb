Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm3 As Label
    Friend WithEvents lblHinBnr2Title As Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As Label
    Friend WithEvents SpinButton4 As GrapeCity.Win.Editors.SpinButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents radSearchKm As Ctl_ColorRadio
    Friend WithEvents radSearchNm As Ctl_ColorRadio
    Friend WithEvents radSearchCd As Ctl_ColorRadio
    Friend WithEvents txtComment As Ctl_GcColorText
    Friend WithEvents Label9 As Label
    Friend WithEvents picHinGazo As PictureBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtHsirTnkKomiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk4_KomiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk3_KomiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk2_KomiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk1_KomiRent As Ctl_GcColorNum
    Friend WithEvents txtHuriTnkKomiRent As Ctl_GcColorNum
    Friend WithEvents txtHgenTnkKomiRent As Ctl_GcColorNum
    Friend WithEvents txtHsirTnkNukiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk4_NukiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk3_NukiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk2_NukiRent As Ctl_GcColorNum
    Friend WithEvents txtUriTnk1_NukiRent As Ctl_GcColorNum
    Friend WithEvents txtHuriTnkNukiRent As Ctl_GcColorNum
    Friend WithEvents txtHgenTnkNukiRent As Ctl_GcColorNum
    Friend WithEvents Label46 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents txtTaiyoNensu As Ctl_GcColorNum
    Friend WithEvents txtSyutokuKin As Ctl_GcColorNum
    Friend WithEvents txtSyutokuYmd As Ctl_GcColorDate
    Friend WithEvents Label52 As Label
    Friend WithEvents Label49 As Label
End Class
