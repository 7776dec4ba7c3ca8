Imports ElreVex

Public Class StartupTests
    <Fact>
    Public Sub Probe()
        Dim f As New frmMainScreen
        Assert.NotNull(f)
    End Sub
End Class
