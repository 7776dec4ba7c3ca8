' Copies the admin form's door-control settings for four doors into shared fields on Main and
' stores each one as a named value under a single HKEY_CURRENT_USER registry key. SaveDoorSettings
' first checks that an admin session exists, refreshing it through a login check when needed, and
' stops if none is found. It then saves the global door flags and each door's settings, each door
' in its own Try block, so a bad entry for one door does not stop the other doors from being
' saved. The relay device fields for all four doors are written by SaveIoTDeviceSettings on a
' background task, which the door 4 block starts once the door 4 endpoint is set. Finally, when
' the peripheral-module flag is on, the door control settings are loaded back from the registry.
Imports DAEIOBoard.BasicData
Imports HelperLibrary

Partial Public Class frmAdmin
    Inherits ElreVex.frmBase
    ''' <summary>
    ''' Writes the twenty relay device fields (device sys, endpoint, port number, IP address and
    ''' device type for doors 1 to 4) from Main to the registry. It has no parameters, so it
    ''' persists whatever the shared fields hold, including endpoints assigned in memory by
    ''' SaveDoorSettings that no other line there writes (doors 1 and 4).
    ''' </summary>
    Private Shared Sub SaveIoTDeviceSettings()
        ' The Task is neither awaited nor kept, so the caller continues at once. The lambda reads
        ' the Main fields when the pool thread runs it, not when Task.Run is called. An exception
        ' thrown inside it does not reach SaveDoorSettings' Catch blocks.
        Task.Run(New Action(Sub()
                            ' Registry.SetValue creates the key if it is missing and infers the
                            ' value kind: an Int32 becomes a DWORD and most other values,
                            ' including Boolean and UShort, are stored as their string form. For
                            ' example, True is stored as "True" and an endpoint of 5 as "5".
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceSys", Main.g_EthernetRelayDeviceSys)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint", Main.g_EthernetRelayEndpoint)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayPortNumber", Main.g_EthernetRelayPortNumber)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayIpAddr", Main.g_EthernetRelayIpAddr)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceType", Main.g_EthernetRelayDeviceType)

                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceSys2", Main.g_EthernetRelayDeviceSys2)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint2", Main.g_EthernetRelayEndpoint2)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayPortNumber2", Main.g_EthernetRelayPortNumber2)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayIpAddr2", Main.g_EthernetRelayIpAddr2)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceType2", Main.g_EthernetRelayDeviceType2)

                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceSys3", Main.g_EthernetRelayDeviceSys3)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint3", Main.g_EthernetRelayEndpoint3)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayPortNumber3", Main.g_EthernetRelayPortNumber3)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayIpAddr3", Main.g_EthernetRelayIpAddr3)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceType3", Main.g_EthernetRelayDeviceType3)

                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceSys4", Main.g_EthernetRelayDeviceSys4)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint4", Main.g_EthernetRelayEndpoint4)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayPortNumber4", Main.g_EthernetRelayPortNumber4)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayIpAddr4", Main.g_EthernetRelayIpAddr4)
                            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceType4", Main.g_EthernetRelayDeviceType4)
                        End Sub))
    End Sub
    ''' <summary>
    ''' Reads form controls, so it must run on the UI thread. The steps run in order: session check,
    ''' global flags, door 1, door 2, door 3, door 4, and then an optional reload. Each step updates
    ''' a Main field before writing the registry value, so a failure between the two leaves the
    ''' field changed and the stored value unchanged.
    ''' </summary>
    Private Sub SaveDoorSettings()
        Try
            'Loading flag for Door Settings
            doorSettingsLoaded = False

            'Just make sure the session is not updated. Online case only.
            If Main.g_adminUser IsNot Nothing AndAlso Main.g_adminUser.UserSys <= 1 Then 'Not updated, this is for the online update.
                ' The refresh runs only when a session already exists and its UserSys is 0 or 1.
                ' For example, UserSys 1 triggers a new LoginCheck, while UserSys 5 keeps the
                ' current session. FirstOrDefault yields Nothing when the returned rows are empty,
                ' which the next check turns into an exit. If LoginCheck itself throws, the
                ' assignment never happens and the previous session stays.
                Main.g_adminUser = DataSetEx.ToList(Of BDLoginCheck)(Main.daBoard.LoginCheck(Main.g_UserName, Main.g_Password, 0)).FirstOrDefault 'Update session.
            End If
            'This is important. If wrong credentials, program will crash.
            If (Main.g_adminUser Is Nothing) Then
                ' This throw ends the first Try block, and its Catch then returns, so the door 1 to
                ' 4 blocks below do not run. The message is logged, not shown to the user.
                Throw New Exception("Invalid username and password, please validate your kiosk's credentials.")
            End If
            ' These global flags and the peripheral flag are saved only after the session check
            ' passes. An exception among them skips the remaining flags but does not end the
            ' method.
            Main.g_DoorControl = chkDoorControl.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControl", Main.g_DoorControl)
            Main.g_DoorOpenBeep = chkDoorOpenBeep.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenBeep", Main.g_DoorOpenBeep)
            Main.g_DoorKeypadControl = chkDoorKeypadControl.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorKeypadControl", Main.g_DoorKeypadControl)

            ' This value later decides whether the settings are reloaded at the end of the method.
            Main.g_EthernetRelayDoorCtlEnabled = chk_UsingPeripheralModule.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDoorCtlEnabled", Main.g_EthernetRelayDoorCtlEnabled)
        Catch ex As Exception
            ' Any failure in this block is logged, including the credentials exception thrown
            ' above.
            Main.Log.WriteLine(ex)
            ' The method returns only when there is still no session. Any other exception here,
            ' such as a registry write failure, falls through so that the door blocks still run.
            If Main.g_adminUser Is Nothing Then Return
        End Try

        ' Door 1 block. A failure on any line skips the rest of door 1 only. Values saved before
        ' the failing line remain in both Main and the registry.
        Try
            ' An empty selection leaves the stored group untouched rather than clearing it. The
            ' same applies to each status, integration and comm list below.
            If cmbGroups.SelectedItem IsNot Nothing Then
                ' DirectCast throws InvalidCastException if the combo holds an item that is not a
                ' Group, and the Catch then abandons the rest of door 1.
                Main.g_DoorLimitAccessToGroup = CInt(DirectCast(cmbGroups.SelectedItem, Group).GroupSys)
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToGroup", Main.g_DoorLimitAccessToGroup)
            End If
            If cbDoorControlStatus.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToStatus = DirectCast(cbDoorControlStatus.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToStatus", Main.g_DoorLimitAccessToStatus)
            End If
            If cbDoorControlStatusNew.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToNewStatus = DirectCast(cbDoorControlStatusNew.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToNewStatus", Main.g_DoorLimitAccessToNewStatus)
            End If
            ' SelectedIndex is -1 when nothing is chosen, so only 0 or higher is stored. The saved
            ' value is the list position, not the item text, so reordering the list items changes
            ' what a stored number means.
            If cmbLimitCommA.SelectedIndex >= 0 Then
                Main.g_DoorLimitAccessToComm = cmbLimitCommA.SelectedIndex
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToComm", Main.g_DoorLimitAccessToComm)
            End If

            ' CUShort parses the text. Non-numeric text throws InvalidCastException, and values
            ' below 0 or above 65535 throw OverflowException; in both cases the checkboxes and
            ' integration settings that follow are not saved for this door. For example, "5" is
            ' stored as 5 and "70000" overflows.
            Main.g_DoorOpenTime = CUShort(txtDoorOpenTime.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTime", Main.g_DoorOpenTime)
            Main.g_DoorControlAllowPreRegVisitors = chkDoorControlAllowPreRegVisitors.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAllowPreRegVisitors", Main.g_DoorControlAllowPreRegVisitors)
            Main.g_DoorControlAfterGuestLogin = chkDoorControlAfterGuestLogin.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogin", Main.g_DoorControlAfterGuestLogin)
            Main.g_DoorControlAfterGuestLogout = chkDoorControlForSignOut.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogout", Main.g_DoorControlAfterGuestLogout)
            Main.g_DoorControlAfterStaffLogin = chkDoorControlAfterStaffLogin.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffLogin", Main.g_DoorControlAfterStaffLogin)
            Main.g_DoorControlAfterStaffFail = chkDoorControlForStaffFail.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffFail", Main.g_DoorControlAfterStaffFail)
            Main.g_DoorControlAfterVisitorFail = chkDoorControlForVisitorFail.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterVisitorFail", Main.g_DoorControlAfterVisitorFail)

            ' NumericUpDown.Value is a Decimal. Convert.ToInt16 rounds it to the nearest even
            ' integer (2.5 becomes 2) and throws outside -32768..32767, and CUShort then throws
            ' for a negative result, so 0..32767 succeeds. This endpoint is kept in memory only;
            ' it reaches the registry through SaveIoTDeviceSettings in the door 4 block.
            Main.g_EthernetRelayEndpoint = CUShort(Convert.ToInt16(numRelayPort.Value))

            ' The selected item must be a RelayFormApp.UserIntegration for the cast to succeed;
            ' its IntegrationID is what is stored.
            If cbAccessIntegration.SelectedItem IsNot Nothing Then
                Main.g_UserIntegrationID = DirectCast(cbAccessIntegration.SelectedItem, RelayFormApp.UserIntegration).IntegrationID
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationID", Main.g_UserIntegrationID)
            End If

            ' The door text is stored as typed, with no trimming or validation.
            Main.g_UserIntegrationDoor = txtIntegrationDoor.Text
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationDoor", Main.g_UserIntegrationDoor)

            ' This uses the same CUShort parsing and range as the door open time above. Because it
            ' is the block's last step, a failure here loses only this value.
            Main.g_DoorOpenTimeAPI = CUShort(txtIntegrationDoorOpenTime.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTimeAPI", Main.g_DoorOpenTimeAPI)
        Catch ex As Exception
            ' Door 1 errors are only logged, and the door 2 block runs next.
            Main.Log.WriteLine(ex)
        End Try

        ' Door 2 block. It has the same structure and failure rules as door 1, using controls and
        ' Main fields suffixed with 2.
        Try
            If cmbGroups2.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToGroup2 = CInt(DirectCast(cmbGroups2.SelectedItem, Group).GroupSys)
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToGroup2", Main.g_DoorLimitAccessToGroup2)
            End If
            If cbDoorControlStatus2.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToStatus2 = DirectCast(cbDoorControlStatus2.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToStatus2", Main.g_DoorLimitAccessToStatus2)
            End If
            If cbDoorControlStatusNew2.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToNewStatus2 = DirectCast(cbDoorControlStatusNew2.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToNewStatus2", Main.g_DoorLimitAccessToNewStatus2)
            End If
            If cmbLimitCommB.SelectedIndex >= 0 Then
                Main.g_DoorLimitAccessToComm2 = cmbLimitCommB.SelectedIndex
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToComm2", Main.g_DoorLimitAccessToComm2)
            End If

            ' If this text fails to parse, door 2's group, status and comm selections are already
            ' saved, but its checkboxes, relay values and integration settings are not.
            Main.g_DoorOpenTime2 = CUShort(txtDoorOpenTime2.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTime2", Main.g_DoorOpenTime2)
            Main.g_DoorControlAllowPreRegVisitors2 = chkDoorControlAllowPreRegVisitors2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAllowPreRegVisitors2", Main.g_DoorControlAllowPreRegVisitors2)
            Main.g_DoorControlAfterGuestLogin2 = chkDoorControlAfterGuestLogin2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogin2", Main.g_DoorControlAfterGuestLogin2)
            Main.g_DoorControlAfterGuestLogout2 = chkDoorControlForSignOut2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogout2", Main.g_DoorControlAfterGuestLogout2)
            Main.g_DoorControlAfterStaffLogin2 = chkDoorControlAfterStaffLogin2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffLogin2", Main.g_DoorControlAfterStaffLogin2)
            Main.g_DoorControlAfterStaffFail2 = chkDoorControlForStaffFail2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffFail2", Main.g_DoorControlAfterStaffFail2)
            Main.g_DoorControlAfterVisitorFail2 = chkDoorControlForVisitorFail2.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterVisitorFail2", Main.g_DoorControlAfterVisitorFail2)

            ' Same Decimal-to-UShort conversion as door 1, so 0..32767 succeeds.
            Main.g_EthernetRelayEndpoint2 = CUShort(Convert.ToInt16(numRelayPort2.Value))
            ' The five door 2 relay values are written directly here. Only the endpoint comes from
            ' this form; the other four are persisted as Main already holds them.
            ' SaveIoTDeviceSettings writes all five again later.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceSys2", Main.g_EthernetRelayDeviceSys2)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint2", Main.g_EthernetRelayEndpoint2)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayPortNumber2", Main.g_EthernetRelayPortNumber2)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayIpAddr2", Main.g_EthernetRelayIpAddr2)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayDeviceType2", Main.g_EthernetRelayDeviceType2)
            ' This is only reached if the relay writes above succeed.
            If cbAccessIntegration2.SelectedItem IsNot Nothing Then
                Main.g_UserIntegrationID2 = DirectCast(cbAccessIntegration2.SelectedItem, RelayFormApp.UserIntegration).IntegrationID
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationID2", Main.g_UserIntegrationID2)
            End If

            Main.g_UserIntegrationDoor2 = txtIntegrationDoor2.Text
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationDoor2", Main.g_UserIntegrationDoor2)

            Main.g_DoorOpenTimeAPI2 = CUShort(txtIntegrationDoorOpenTime2.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTimeAPI2", Main.g_DoorOpenTimeAPI2)
        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

        ' Door 3 block. Unlike doors 1 and 2, its endpoint is written to the registry right after
        ' the open time.
        Try
            If cmbGroups3.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToGroup3 = CInt(DirectCast(cmbGroups3.SelectedItem, Group).GroupSys)
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToGroup3", Main.g_DoorLimitAccessToGroup3)
            End If
            If cbDoorControlStatus3.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToStatus3 = DirectCast(cbDoorControlStatus3.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToStatus3", Main.g_DoorLimitAccessToStatus3)
            End If
            If cbDoorControlStatusNew3.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToNewStatus3 = DirectCast(cbDoorControlStatusNew3.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToNewStatus3", Main.g_DoorLimitAccessToNewStatus3)
            End If
            If cmbLimitCommC.SelectedIndex >= 0 Then
                Main.g_DoorLimitAccessToComm3 = cmbLimitCommC.SelectedIndex
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToComm3", Main.g_DoorLimitAccessToComm3)
            End If

            ' A parse failure here also skips door 3's endpoint, which comes next.
            Main.g_DoorOpenTime3 = CUShort(txtDoorOpenTime3.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTime3", Main.g_DoorOpenTime3)

            ' 0..32767 succeeds. This is the only direct registry write of door 3's endpoint in
            ' this method.
            Main.g_EthernetRelayEndpoint3 = CUShort(Convert.ToInt16(numRelayPort3.Value))
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EthernetRelayEndpoint3", Main.g_EthernetRelayEndpoint3)

            Main.g_DoorControlAllowPreRegVisitors3 = chkDoorControlAllowPreRegVisitors3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAllowPreRegVisitors3", Main.g_DoorControlAllowPreRegVisitors3)

            Main.g_DoorControlAfterGuestLogin3 = chkDoorControlAfterGuestLogin3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogin3", Main.g_DoorControlAfterGuestLogin3)

            Main.g_DoorControlAfterGuestLogout3 = chkDoorControlForSignOut3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogout3", Main.g_DoorControlAfterGuestLogout3)

            Main.g_DoorControlAfterStaffLogin3 = chkDoorControlAfterStaffLogin3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffLogin3", Main.g_DoorControlAfterStaffLogin3)

            Main.g_DoorControlAfterStaffFail3 = chkDoorControlForStaffFail3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffFail3", Main.g_DoorControlAfterStaffFail3)

            Main.g_DoorControlAfterVisitorFail3 = chkDoorControlForVisitorFail3.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterVisitorFail3", Main.g_DoorControlAfterVisitorFail3)

            ' Door 3's endpoint is written above and again by SaveIoTDeviceSettings in the door 4
            ' block.
            Main.g_EthernetRelayEndpoint3 = CUShort(Convert.ToInt16(numRelayPort3.Value))

            ' If the endpoint assignment above throws, the integration ID, integration door and
            ' API open time for door 3 are left as they were.
            If cbAccessIntegration3.SelectedItem IsNot Nothing Then
                Main.g_UserIntegrationID3 = DirectCast(cbAccessIntegration3.SelectedItem, RelayFormApp.UserIntegration).IntegrationID
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationID3", Main.g_UserIntegrationID3)
            End If

            Main.g_UserIntegrationDoor3 = txtIntegrationDoor3.Text
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationDoor3", Main.g_UserIntegrationDoor3)

            ' Same parsing and range as the other open times: 0..65535 as text.
            Main.g_DoorOpenTimeAPI3 = CUShort(txtIntegrationDoorOpenTime3.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTimeAPI3", Main.g_DoorOpenTimeAPI3)

        Catch ex As Exception
            Main.Log.WriteLine(ex)
        End Try

        ' Door 4 block. It is the only block that starts the background relay save for all four
        ' doors.
        Try
            If cmbGroups4.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToGroup4 = CInt(DirectCast(cmbGroups4.SelectedItem, Group).GroupSys)
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToGroup4", Main.g_DoorLimitAccessToGroup4)
            End If
            If cbDoorControlStatus4.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToStatus4 = DirectCast(cbDoorControlStatus4.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToStatus4", Main.g_DoorLimitAccessToStatus4)
            End If
            If cbDoorControlStatusNew4.SelectedItem IsNot Nothing Then
                Main.g_DoorLimitAccessToNewStatus4 = DirectCast(cbDoorControlStatusNew4.SelectedItem, BDStatus).StatusSys
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToNewStatus4", Main.g_DoorLimitAccessToNewStatus4)
            End If
            If cmbLimitCommD.SelectedIndex >= 0 Then
                Main.g_DoorLimitAccessToComm4 = cmbLimitCommD.SelectedIndex
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorLimitAccessToComm4", Main.g_DoorLimitAccessToComm4)
            End If

            ' A parse failure here skips SaveIoTDeviceSettings as well, so in that call the door 1
            ' and door 4 endpoints stay in memory only and are not written to the registry.
            Main.g_DoorOpenTime4 = CUShort(txtDoorOpenTime4.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTime4", Main.g_DoorOpenTime4)

            Main.g_DoorControlAllowPreRegVisitors4 = chkDoorControlAllowPreRegVisitors4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAllowPreRegVisitors4", Main.g_DoorControlAllowPreRegVisitors4)

            Main.g_DoorControlAfterGuestLogin4 = chkDoorControlAfterGuestLogin4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogin4", Main.g_DoorControlAfterGuestLogin4)

            Main.g_DoorControlAfterGuestLogout4 = chkDoorControlForSignOut4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterGuestLogout4", Main.g_DoorControlAfterGuestLogout4)

            Main.g_DoorControlAfterStaffLogin4 = chkDoorControlAfterStaffLogin4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffLogin4", Main.g_DoorControlAfterStaffLogin4)

            Main.g_DoorControlAfterStaffFail4 = chkDoorControlForStaffFail4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterStaffFail4", Main.g_DoorControlAfterStaffFail4)

            Main.g_DoorControlAfterVisitorFail4 = chkDoorControlForVisitorFail4.Checked
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorControlAfterVisitorFail4", Main.g_DoorControlAfterVisitorFail4)

            ' This must be assigned before SaveIoTDeviceSettings is called; otherwise the task
            ' would write the previous door 4 endpoint.
            Main.g_EthernetRelayEndpoint4 = CUShort(Convert.ToInt16(numRelayPort4.Value))

            ' Starts the background write of all twenty relay values and returns immediately. The
            ' integration settings below are saved while that task may still be running.
            SaveIoTDeviceSettings()

            ' The integration steps for door 4 run only if everything above in this block
            ' succeeded.
            If cbAccessIntegration4.SelectedItem IsNot Nothing Then
                Main.g_UserIntegrationID4 = DirectCast(cbAccessIntegration4.SelectedItem, RelayFormApp.UserIntegration).IntegrationID
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationID4", Main.g_UserIntegrationID4)
            End If

            Main.g_UserIntegrationDoor4 = txtIntegrationDoor4.Text
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UserIntegrationDoor4", Main.g_UserIntegrationDoor4)

            ' This is the last setting saved before the optional reload.
            Main.g_DoorOpenTimeAPI4 = CUShort(txtIntegrationDoorOpenTime4.Text)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DoorOpenTimeAPI4", Main.g_DoorOpenTimeAPI4)
        Catch ex As Exception
            ' Door 4 errors are logged like the others and do not stop the reload check.
            Main.Log.WriteLine(ex)
        End Try

        'If Peripheral module is used, the doors' devices are rebuilt with the endpoints saved above.
        If Main.g_EthernetRelayDoorCtlEnabled Then LoadDoorControlSettingsFromRegistry()
    End Sub
End Class
