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

    ' The question profile's migration, which the start runs while the registry's QuestionProfileMigrationVersion is
    ' below 1 (StartupScreen): the government ID question follows the government ID settings, not the date of birth's.
    <Fact>
    Public Sub MigrationLeavesTheGovernmentIDQuestionToTheGovernmentIDSettings()
        Dim saved = SaveKioskKey()
        Try
            OnUIThread(
                Sub()
                    Kiosk.Fresh()
                    Seed("INSERT INTO QuestionProfiles (QuestionProfileSys, OrganizationSys, ProfileName, DefaultProfile) VALUES (1, 1, 'Visitors', 1);" &
                         "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, MappedColumn) VALUES (1, 1, 'ID', @id);" &
                         "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayQuestion, Required) VALUES (1, 1, 1, 'Your ID?', 1, 1)",
                         "@id", CInt(DAEIOBoard.CustomColumnMappedColumn.VisitorID))
                    For Each kv In {("Server", CObj("http://127.0.0.1/")), ("OrganizationSys", 1), ("QuestionProfile", 1), ("QuestionProfileMigrationVersion", "0"),
                                    ("GuestDOBEnabled", True), ("GuestDOBRequired", True), ("collectGovernmentID", False), ("GuestUniqueVisitorFilter", CInt(UniqueVisitorFilters.Name))}
                        SetRegistrySetting(kv.Item1, kv.Item2, EBRegistryKey)
                    Next
                    If globalClass Is Nothing Then globalClass = New Globals
                    LoadEIOBoardSettings()
                    MigrateQuestionProfile()
                    Dim id = Store("SELECT DisplayQuestion, Required FROM Questions WHERE QuestionProfileSys = " & g_ActiveQuestionProfile).Rows(0)
                    Assert.NotEqual(1, g_ActiveQuestionProfile) ' the migrated clone is the active profile
                    Assert.Equal({False, False}, {CBool(id(0)), CBool(id(1))})
                End Sub)
        Finally
            PutBackKioskKey(saved)
        End Try
    End Sub

End Class
