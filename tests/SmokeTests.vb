Imports Xunit

Public Class SmokeTests
    <Fact>
    Public Sub Placeholder_Runs()
        Assert.True(True)
    End Sub
End Class
