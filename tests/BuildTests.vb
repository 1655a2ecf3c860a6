Imports Xunit

Public Class BuildTests
    <Fact>
    Public Sub CommonLoads()
        ' Checks that the FK01 type is loaded from the assembly named MiteRio.Common.
        Assert.Equal("MiteRio.Common", GetType(MiteRio.FK01).Assembly.GetName().Name)
    End Sub
End Class
