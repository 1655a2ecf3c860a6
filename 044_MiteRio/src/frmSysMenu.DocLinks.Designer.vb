Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSirDoc_5 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_4 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSirDoc_1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPageTyohyoZai As System.Windows.Forms.TabPage
    Friend WithEvents lblZaiDoc_3 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblZaiDoc_1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabPageTyohyoNone As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlInfoMain As System.Windows.Forms.Panel
    Friend WithEvents btnMenuHandy As System.Windows.Forms.Button
    Friend WithEvents btnMenuSeq As System.Windows.Forms.Button
    Friend WithEvents btnRenDoc As System.Windows.Forms.Button
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSeqDoc As System.Windows.Forms.Button
    Friend WithEvents TabPageTyohyoHandy As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTyohyoSeq As System.Windows.Forms.TabPage
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel13 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel12 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel15 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnHandyDoc As System.Windows.Forms.Button
    Friend WithEvents LinkLabel17 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel16 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel18 As System.Windows.Forms.LinkLabel
    Friend WithEvents btnSirDoc As System.Windows.Forms.Button
End Class
