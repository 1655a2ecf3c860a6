Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents Label4 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents lblHinKbn5 As Label
    Friend WithEvents lblHinKbn4 As Label
    Friend WithEvents lblHinKbn3 As Label
    Friend WithEvents lblHinKbn2 As Label
    Friend WithEvents lblHinKbn1 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents lblHinBnr1Title As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblKikakuTitle As Label
    Friend WithEvents txtItiranNum As Ctl_GcColorNum
    Friend WithEvents txtItiranDate As Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As Ctl_GcColorCombo
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents txtLeadTime As Ctl_GcColorNum
    Friend WithEvents txtHiriSur As Ctl_GcColorNum
    Friend WithEvents cboKazeiUricd As Ctl_GcColorCombo
    Friend WithEvents cboHinSyuCd As Ctl_GcColorCombo
    Friend WithEvents cboKazeiSircd As Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents cboKakerituYouhi As Ctl_GcColorCombo
    Friend WithEvents Label10 As Label
    Friend WithEvents cboZaikoYouhi As Ctl_GcColorCombo
    Friend WithEvents Label5 As Label
    Friend WithEvents cboTanaHou As Ctl_GcColorCombo
    Friend WithEvents Label23 As Label
    Friend WithEvents cboGenkaHou As Ctl_GcColorCombo
    Friend WithEvents Label33 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents txtHgenTnkNuki As Ctl_GcColorNum
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtHsirTnkKomi As Ctl_GcColorNum
    Friend WithEvents txtUriTnk4_Komi As Ctl_GcColorNum
    Friend WithEvents txtUriTnk3_Komi As Ctl_GcColorNum
    Friend WithEvents txtUriTnk2_Komi As Ctl_GcColorNum
    Friend WithEvents txtUriTnk1_Komi As Ctl_GcColorNum
End Class
