Imports System.ComponentModel
Imports ElreVex
Imports DAEIOBoard.BasicData

Public Class StartupTests

    <Fact>
    Public Sub DBSettingsLoadFillsStatusesAndLocationsOfTheStore()
        Kiosk.Fresh()
        colAvailableStatuses.Clear()
        colAvailableLocations.Clear()
        Using f As New frmMainScreen
            RunWorker(Member(Of BackgroundWorker)(f, "bwLoadEIOBoardDBSettings"))
        End Using

        Assert.Equal({"In", "Out"}, colAvailableStatuses.Cast(Of BDStatus).Select(Function(s) s.Status).ToArray())
        Assert.Equal({"Main"}, colAvailableLocations.Cast(Of Location).Select(Function(l) l.LocationName).ToArray())
        Assert.NotEqual(0, CInt(g_DeviceInfoSys))
    End Sub

End Class
