Public Module FK01
    Public gstrPgID As String = ""
End Module
