Imports System.ComponentModel
Imports System.Windows.Forms
Imports DAEIOBoard.BasicData
Imports ElreVex

Public Class DoorTests

    ' Door control: the main screen opens a door by switching that door's relay on a network relay board
    ' (RelayFormApp's NetworkComm), found among the devices the kiosk fetches from the server by the door's settings, and
    ' switches it off again when the door's open time is up. Two doors on one board: rule B opens door B's relay only.
    <Fact>
    Public Sub OpenDoorSwitchesItsOwnRelayOnAndOffAfterItsOpenTime()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                Using board As New RelayBoard.Board(0), f As New frmMainScreen
                    For Each terminal In {"3", "5"}
                        daBoard.InsertUpdateIOTDevice(New BDIOTDevice With {.IOTDeviceName = "Door " & terminal, .IpAddress = "127.0.0.1", .Port = CStr(board.Port),
                                                                           .Terminal = terminal, .DeviceTypeId = "1", .CurrentValue = True}, Nothing, 1)
                    Next
                    Globals.RelayDevices = daBoard.GetIOTDevices(CInt(g_OrganizationSys)) ' as CheckDoorAccess fetches them
                    g_DoorControl = True
                    g_EthernetRelayDoorCtlEnabled = True
                    g_EthernetRelayDeviceSys = Globals.RelayDevices(0).IOTDeviceSys
                    g_EthernetRelayIpAddr = "127.0.0.1"
                    g_EthernetRelayPortNumber = board.Port
                    g_EthernetRelayEndpoint = 3
                    g_EthernetRelayDeviceSys2 = Globals.RelayDevices(1).IOTDeviceSys
                    g_EthernetRelayIpAddr2 = "127.0.0.1"
                    g_EthernetRelayPortNumber2 = board.Port
                    g_EthernetRelayEndpoint2 = 5
                    g_DoorOpenTime2 = 1

                    f.OpenDoor(DoorAccessRule.AccessRuleB)

                    Assert.True(PumpUntil(Function() board.Relays(4)), "door B's relay 5 switched on; dialogs: " & String.Join(", ", DialogsClosed))
                    Assert.False(board.Relays(2), "door A's relay 3 stays off")
                    Assert.True(PumpUntil(Function() Not board.Relays(4) AndAlso Not g_SendingDoorControl), "relay 5 switched off after door B's open time")

                    ' Saved in Settings (the Door Control tab, which the admin account opens): door B moved to relay 2 of its
                    ' device switches that relay at once; Saved again, the devices are still the two and doors A's and B's; opened
                    ' again, each device is listed once and door B keeps relay 2.
                    SeedAdmin()
                    If globalClass Is Nothing Then globalClass = New Globals
                    Dim saved = SaveKioskKey()
                    Try
                        Using admin As New frmAdmin
                            admin.Show()
                            PumpUntil(Function() Not Member(Of BackgroundWorker)(admin, "bwLoadTabSettings").IsBusy)
                            CallPrivate(admin, "LoadDoorSettings") ' as its Load does; a Save follows only a load that passed the login check
                            Member(Of NumericUpDown)(admin, "numRelayPort2").Value = 2
                            CallPrivate(admin, "SaveDoorSettings")

                            f.OpenDoor(DoorAccessRule.AccessRuleB)

                            Assert.True(PumpUntil(Function() board.Relays(1)), "door B's saved relay 2 switched on; dialogs: " & String.Join(", ", DialogsClosed))
                            Assert.True(PumpUntil(Function() Not board.Relays(1) AndAlso Not g_SendingDoorControl), "relay 2 switched off after door B's open time")
                            CallPrivate(admin, "SaveDoorSettings")
                            Assert.Equal(4, Globals.RelayDevices.Count)
                        End Using
                        Using admin As New frmAdmin
                            admin.Show()
                            PumpUntil(Function() Not Member(Of BackgroundWorker)(admin, "bwLoadTabSettings").IsBusy)
                            CallPrivate(admin, "LoadDoorSettings") ' as its Load does, which stops before it without the kiosk's main screen
                            Assert.Equal(3, Member(Of ComboBox)(admin, "cbRelayDevice2").Items.Count)
                            CallPrivate(admin, "SaveDoorSettings")
                            f.OpenDoor(DoorAccessRule.AccessRuleB)
                            Assert.True(PumpUntil(Function() board.Relays(1)), "door B's relay 2 switched on after Settings was saved again")
                            PumpUntil(Function() Not board.Relays(1) AndAlso Not g_SendingDoorControl)
                        End Using
                    Finally ' the kiosk's settings as they were
                        PutBackKioskKey(saved)
                    End Try
                End Using
            End Sub)
    End Sub

    ' The board out of reach when the door's open time is up (its relay stays on): the off command fails, and is sent
    ' again on the next ticks until the board answers, which switches the relay off.
    <Fact>
    Public Sub FailedCloseIsRetriedUntilTheBoardAnswers()
        OnUIThread(
            Sub()
                Kiosk.Fresh()
                Dim board As New RelayBoard.Board(0)
                Dim port = board.Port
                Try
                    Using f As New frmMainScreen
                        daBoard.InsertUpdateIOTDevice(New BDIOTDevice With {.IOTDeviceName = "Door", .IpAddress = "127.0.0.1", .Port = CStr(port),
                                                                           .Terminal = "3", .DeviceTypeId = "1", .CurrentValue = True}, Nothing, 1)
                        Globals.RelayDevices = daBoard.GetIOTDevices(CInt(g_OrganizationSys))
                        g_DoorControl = True
                        g_EthernetRelayDoorCtlEnabled = True
                        g_EthernetRelayDeviceSys = Globals.RelayDevices(0).IOTDeviceSys
                        g_EthernetRelayIpAddr = "127.0.0.1"
                        g_EthernetRelayPortNumber = port
                        g_EthernetRelayEndpoint = 3
                        g_DoorOpenTime = 1

                        f.OpenDoor(DoorAccessRule.AccessRuleA)
                        Assert.True(PumpUntil(Function() board.Relays(2)), "relay 3 switched on; dialogs: " & String.Join(", ", DialogsClosed))
                        board.Dispose()
                        PumpUntil(Function() False, 2500) ' the open time is up: the off command finds no board

                        ' The board back, its relay 3 still on (the stand-in starts with all off: switched on as it was).
                        board = New RelayBoard.Board(port)
                        Assert.False((New RelayFormApp.NetworkComm().FireRelay("on", Globals.RelayDevices(0))).Result.Error)
                        Assert.True(PumpUntil(Function() Not board.Relays(2)), "relay 3 stays on: the off command was not sent again")
                    End Using
                Finally
                    board.Dispose()
                    g_SendingDoorControl = False
                End Try
            End Sub)
    End Sub

End Class
