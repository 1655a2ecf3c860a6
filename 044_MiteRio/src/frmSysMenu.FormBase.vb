Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

End Class
