Partial Class FRM_F34_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents spd_Syukka As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Syukka_Sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh_Syukka As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn As System.Windows.Forms.Button
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnDelete_Syukka As System.Windows.Forms.Button
    Friend WithEvents lblDeleteMeg_Syukka As System.Windows.Forms.Label
    Friend WithEvents spd_Henk As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Henk_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDeleteMeg_Henk As System.Windows.Forms.Label
    Friend WithEvents btnDelete_Henk As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Henk As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Henk As System.Windows.Forms.Button
    Friend WithEvents lblKenpinMsg_Henk As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents spd_Nyuka As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Nyuka_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Nyuka As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Nyuka As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Nyuka As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete_Tana As System.Windows.Forms.Button
    Friend WithEvents btnKenpinOn_Tana As System.Windows.Forms.Button
    Friend WithEvents btnRefresh_Tana As System.Windows.Forms.Button
    Friend WithEvents spd_Tana As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd_Tana_sheet As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblInputInfo As System.Windows.Forms.Label
    Friend WithEvents lblInputInfo_Tana As System.Windows.Forms.Label
    Friend WithEvents pnlInput_Nyuka As Panel
End Class
