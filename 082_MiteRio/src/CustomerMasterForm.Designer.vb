Partial Class CustomerMasterForm
    Inherits BaseForm

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents FaxNumberBox As Ctl_GcColorText
    Friend WithEvents txtTelno As Ctl_GcColorText
    Friend WithEvents txtAdr2 As Ctl_GcColorText
    Friend WithEvents txtAdr1 As Ctl_GcColorText
    Friend WithEvents txtPostNo As Ctl_GcColorText
    Friend WithEvents KanaNameBox As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents areaRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents txtUrl As Ctl_GcColorText
    Friend WithEvents txtMail As Ctl_GcColorText
    Friend WithEvents txtEigTntCd As Ctl_GcCdBox
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents maintenanceDateLabel As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents displayButton As System.Windows.Forms.Button
    Friend WithEvents lblCurrentName As System.Windows.Forms.Label
End Class
