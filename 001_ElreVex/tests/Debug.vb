Imports ElreVex
Public Class DebugTests
    <Fact>
    Public Sub Dbg()
        Kiosk.Fresh()
        Dim sql = "EXEC eb_GetAvailableStatuses @OrganizationSys = 1" & Environment.NewLine & " EXECUTE eb_GetOrganizationLocations 1" & Environment.NewLine & " SELECT datediff(mi,getdate(),GetUTCDate())AS ServerTimeZoneOffset , GetDate() As ServerTime" & Environment.NewLine & " EXEC eb_GetLocales " & Environment.NewLine & "EXEC eb_GetDeviceInfo @BiosID = 'x', @OrganizationSys = 1" & Environment.NewLine
        Dim ds = o.DataAccess.LoadSQLFromWeb_Async(sql)
        Dim s = String.Join(";", ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName & ":" & t.Rows.Count))
        Assert.Equal("", s & " ex=" & If(o.DataAccess.exFromLoadSQL Is Nothing, "", o.DataAccess.exFromLoadSQL.ToString()))
    End Sub
End Class
