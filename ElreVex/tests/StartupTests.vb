Imports System.ComponentModel
Imports ElreVex
Imports DAEIOBoard.BasicData

Public Class StartupTests

    ' The start-up data load: frmMainScreen's bwLoadEIOBoardDBSettings against the DAEIOBoard stand-in.
    <Fact>
    Public Sub DBSettingsLoadFillsStatusesAndLocationsOfTheStore()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                colAvailableStatuses.Clear()
                colAvailableLocations.Clear()
                Using f As New frmMainScreen
                    RunWorker(Member(Of BackgroundWorker)(f, "bwLoadEIOBoardDBSettings"))
                End Using

                Assert.Equal({"In", "Out"}, colAvailableStatuses.Cast(Of BDStatus).Select(Function(s) s.Status).ToArray())
                Assert.Equal({"Main"}, colAvailableLocations.Cast(Of Location).Select(Function(l) l.LocationName).ToArray())
                Assert.NotEqual(0, g_DeviceInfoSys)
                Assert.Empty(Anomalies()) ' the server ran every statement of the load
            End Sub)
    End Sub

    ' With offline caching on, the load keeps what the server sent: the locations are those of the store, and they
    ' stay available from the cache once the connection is lost.
    <Fact>
    Public Sub WithOfflineCachingTheLoadKeepsTheLocationsForOfflineUse()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                g_EnableOfflineCaching = True
                Using f As New frmMainScreen
                    RunWorker(Member(Of BackgroundWorker)(f, "bwLoadEIOBoardDBSettings"))
                End Using
                Assert.Equal({"Main"}, colAvailableLocations.Cast(Of Location).Select(Function(l) l.LocationName).ToArray())

                g_ConnectionInteruption = True
                LoadAvailableLocations()
                Assert.Equal({"Main"}, colAvailableLocations.Cast(Of Location).Select(Function(l) l.LocationName).ToArray())
                Assert.Empty(DialogsClosed)
            End Sub)
    End Sub

End Class
