Imports Xunit

Public Class BuildTests
    <Fact>
    Public Sub CommonLoads()
        Assert.Equal("", MiteRio.FK01.gstrPgID)
    End Sub
End Class
