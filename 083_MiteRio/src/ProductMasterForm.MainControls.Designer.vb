Partial Class ProductMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents pnlItiran As Panel
    Friend WithEvents pnlKobetu As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblInpman As Label
    Friend WithEvents txtNm1 As Ctl_GcColorText
    Friend WithEvents Account As Ctl_GcColorText
    Friend WithEvents txtRm As Ctl_GcColorText
    Friend WithEvents txtNm2 As Ctl_GcColorText
    Friend WithEvents lblMode As Label
    Friend WithEvents txtTaniNm As Ctl_GcColorText
    Friend WithEvents Label24 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents MaintenanceDateLabel As Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents txtItiranMstCd As Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As Ctl_GcColorText
    Friend WithEvents txtItiranCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents pnlItiranHead As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents txtJoken As Ctl_GcColorText
    Friend WithEvents Label19 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnHyoji As Button
    Friend WithEvents lblCurrentName As Label
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As Ctl_GcColorText
    Friend WithEvents pnlSetumei As Panel
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm1 As Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label6 As Label
End Class
