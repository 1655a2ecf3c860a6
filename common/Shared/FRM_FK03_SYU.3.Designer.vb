Partial Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form

End Class
