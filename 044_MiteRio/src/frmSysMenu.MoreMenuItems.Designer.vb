Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem_OP_WebReport As ToolStripMenuItem
    Friend WithEvents ToolStrip_F92 As ToolStripMenuItem
    Friend WithEvents ToolStrip_F93 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStrip_LU54 As ToolStripMenuItem
    Friend WithEvents LinkLabel23 As LinkLabel
End Class
