Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents pnlMenu As Panel
    Friend WithEvents pnlflowMenu As FlowLayoutPanel
    Friend WithEvents btnMenuRen As Button
    Friend WithEvents btnMenuSir As Button
    Friend WithEvents btnMenuZai As Button
    Friend WithEvents btnMenuKai As Button
    Friend WithEvents btnMenuMst As Button
    Friend WithEvents btnMenuRireki As Button
    Friend WithEvents btnMenuSys As Button
    Friend WithEvents pnlDoc As Panel
    Friend WithEvents TabTyouhyou As TabControl
    Friend WithEvents TabPageTyohyoRen As TabPage
    Friend WithEvents lblUriDoc_21 As LinkLabel
    Friend WithEvents lblUriDoc_9 As LinkLabel
    Friend WithEvents lblUriDoc_20 As LinkLabel
    Friend WithEvents lblUriDoc_19 As LinkLabel
    Friend WithEvents lblUriDoc_18 As LinkLabel
    Friend WithEvents lblUriDoc_17 As LinkLabel
    Friend WithEvents lblUriDoc_16 As LinkLabel
    Friend WithEvents lblUriDoc_14 As LinkLabel
    Friend WithEvents lblUriDoc_13 As LinkLabel
    Friend WithEvents lblUriDoc_12 As LinkLabel
    Friend WithEvents lblUriDoc_11 As LinkLabel
    Friend WithEvents lblUriDoc_10 As LinkLabel
    Friend WithEvents lblUriDoc_8 As LinkLabel
    Friend WithEvents lblUriDoc_7 As LinkLabel
    Friend WithEvents lblUriDoc_6 As LinkLabel
    Friend WithEvents lblUriDoc_5 As LinkLabel
    Friend WithEvents lblUriDoc_4 As LinkLabel
    Friend WithEvents lblUriDoc_3 As LinkLabel
    Friend WithEvents lblUriDoc_2 As LinkLabel
    Friend WithEvents lblUriDoc_1 As LinkLabel
    Friend WithEvents TabPageTyohyoSir As TabPage
    Friend WithEvents lblSirDoc_7 As LinkLabel
    Friend WithEvents lblSirDoc_8 As LinkLabel
    Friend WithEvents lblSirDoc_6 As LinkLabel
End Class
