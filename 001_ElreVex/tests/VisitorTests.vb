Public Class VisitorTests
    <Fact>
    Public Sub Probe()
        Dim f As New ElreVex.frmGuestConfirmation()
        Assert.NotNull(f)
        Dim ds As DataSet = ElreVex.Main.o.DataAccess.LoadSQLFromWeb("EXEC eb_GetGuestsSignedIn 1")
        Assert.Null(ElreVex.Main.o.DataAccess.exFromLoadSQL)
        Assert.Equal(1, ds.Tables.Count)
    End Sub
End Class
