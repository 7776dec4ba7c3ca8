' Keeps three photo-default settings in step with a combo box, builds the shared list of relay
' devices for up to four doors, and fills the door-control tab of the admin form from global
' settings. The combo handler and LoadDefaultImageSettingIntoControl convert in opposite
' directions: one writes the three MakeDefault flags from the selected text, the other picks the
' text from the flags. LoadDoorControlSettingsFromRegistry trims Globals.RelayDevices back to one
' entry per device and then has LoadIoTDeviceSettingsFromRegistry append one clone per configured
' door. LoadDoorSettings reads the same globals and that device list into the controls, and sets
' doorSettingsLoaded only when every step up to the relay combos has run.
Imports Sytaria.Core.Classes
Imports DAEIOBoard.BasicData
Imports System.Net
Imports HelperLibrary

Partial Public Class frmAdmin
    Inherits frmBase

    ''' <summary>
    ''' Writes the combo's choice back into the three ID image settings, so that at most one of them
    ''' is the default.
    ''' </summary>
    Sub cmbPicFromIdImage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPicFromIdImage.SelectedIndexChanged
        Try
            ' Acts only while the tab showing has the same caption as the ID scanner tab, so
            ' selection changes made while another tab is showing leave the flags alone. An empty
            ' tab control gives SelectedIndex -1, which throws here and is only logged.
            If TabControlVisitor.TabPages(TabControlVisitor.SelectedIndex).Text = tabIDScanner.Text Then

                ' No selection makes SelectedItem Nothing, so ToString throws and the exception is
                ' logged, leaving all flags unchanged.
                Dim strPictureSetting As String = Me.cmbPicFromIdImage.SelectedItem.ToString
                ' Each known text sets one flag and clears the other two, and "None of these"
                ' clears all three. Text matching none of the cases leaves the flags as they were.
                Select Case strPictureSetting
                    Case "None of these"
                        g_croppedIDSettings.MakeDefault = False
                        g_frontIDSettings.MakeDefault = False
                        g_backIDSettings.MakeDefault = False
                    Case "Cropped photo"
                        g_croppedIDSettings.MakeDefault = True
                        g_frontIDSettings.MakeDefault = False
                        g_backIDSettings.MakeDefault = False
                    Case "Entire front"
                        g_frontIDSettings.MakeDefault = True
                        g_croppedIDSettings.MakeDefault = False
                        g_backIDSettings.MakeDefault = False
                    Case "Entire back"
                        g_backIDSettings.MakeDefault = True
                        g_frontIDSettings.MakeDefault = False
                        g_croppedIDSettings.MakeDefault = False
                End Select

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the combo text from the three flags. If more than one flag is set, cropped wins over
    ''' front and front wins over back, so cropped plus back shows "Cropped photo".
    ''' </summary>
    Private Sub LoadDefaultImageSettingIntoControl()
        Try
            Dim defaultSetting As String
            If g_croppedIDSettings.MakeDefault = True Then
                defaultSetting = "Cropped photo"
            ElseIf g_frontIDSettings.MakeDefault = True Then
                defaultSetting = "Entire front"
            ElseIf g_backIDSettings.MakeDefault = True Then
                defaultSetting = "Entire back"
            Else
                defaultSetting = "None of these"
            End If

            ' Setting SelectedItem can fire cmbPicFromIdImage_SelectedIndexChanged. If the ID
            ' scanner tab is showing, that handler writes the chosen text back and clears any
            ' lower-priority flag that was also set.
            Me.cmbPicFromIdImage.SelectedItem = defaultSetting
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Globals.RelayDevices so it holds each device once, with the neutral rule, plus one
    ''' clone for each door whose device can be used. Calling it again gives the same list, because
    ''' the dedupe drops the clones of the previous run before new ones are appended.
    ''' </summary>
    Public Shared Sub LoadDoorControlSettingsFromRegistry()

        Try
            Log.WriteLine("[Startup] Loading Door Settings")

            ' The devices are fetched only when the list is missing or empty; otherwise the list
            ' already in memory is reused.
            If Globals.RelayDevices Is Nothing OrElse Globals.RelayDevices.Count < 1 Then Globals.RelayDevices = daBoard.GetIOTDevices(g_OrganizationSys)
            ' The clones of earlier calls follow their devices in the list and are dropped.
            Globals.RelayDevices = Globals.RelayDevices.GroupBy(Function(d) d.IOTDeviceSys).Select(Function(g) g.First).ToList

            For Each d In Globals.RelayDevices
                ' Every device in the list is reset to this rule first. Only the clones appended
                ' below carry a per-door rule.
                d.IOTRuleSys = 4000000
            Next

            ' The four calls run in door order A to D, so clones appear in that order after the
            ' originals. If two doors name the same device, that device gets two clones with
            ' different rules and terminals.
            LoadIoTDeviceSettingsFromRegistry(BDIOTDevice.SelectByDeviceSys(Globals.RelayDevices, g_EthernetRelayDeviceSys), DoorAccessRule.AccessRuleA)
            LoadIoTDeviceSettingsFromRegistry(BDIOTDevice.SelectByDeviceSys(Globals.RelayDevices, g_EthernetRelayDeviceSys2), DoorAccessRule.AccessRuleB)
            LoadIoTDeviceSettingsFromRegistry(BDIOTDevice.SelectByDeviceSys(Globals.RelayDevices, g_EthernetRelayDeviceSys3), DoorAccessRule.AccessRuleC)
            LoadIoTDeviceSettingsFromRegistry(BDIOTDevice.SelectByDeviceSys(Globals.RelayDevices, g_EthernetRelayDeviceSys4), DoorAccessRule.AccessRuleD)

        Catch ex As Exception
            ' Only the message is logged. A failure before the appends can leave the list fetched
            ' but not deduplicated or reset.
            Log.WriteLine("[Startup] Error Loading Door Settings: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a copy of the device tagged for one door: its Terminal becomes that door's relay
    ''' endpoint and its IOTRuleSys becomes the door's rule code. The device passed in is not
    ''' changed.
    ''' </summary>
    Public Shared Sub LoadIoTDeviceSettingsFromRegistry(device As BDIOTDevice, rule As DoorAccessRule)

        Try
            Log.WriteLine("[Startup] Loading IoT Device Settings From Registry")

            ' Devices that are missing, have a blank IP address or are not current get no clone,
            ' so that door has no per-door entry in the list.
            If device IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(device.IpAddress) AndAlso device.CurrentValue = True Then
                ' The clone, not the shared device object, gets the door's terminal, so one device
                ' can carry a different endpoint for each door.
                Dim clone = BDIOTDevice.Clone(device)

                ' The branch is chosen by the rule's hash code, which for an Int32-backed enum is
                ' its numeric value. A rule whose code is not 0 to 3 matches no branch, and its
                ' clone is still appended with whatever Terminal and IOTRuleSys the clone
                ' received.
                If rule.GetHashCode = 0 Then
                    clone.Terminal = g_EthernetRelayEndpoint
                    clone.IOTRuleSys = DoorAccessRule.AccessRuleA.GetHashCode
                ElseIf rule.GetHashCode = 1 Then
                    clone.Terminal = g_EthernetRelayEndpoint2
                    clone.IOTRuleSys = DoorAccessRule.AccessRuleB.GetHashCode
                ElseIf rule.GetHashCode = 2 Then
                    clone.Terminal = g_EthernetRelayEndpoint3
                    clone.IOTRuleSys = DoorAccessRule.AccessRuleC.GetHashCode
                ElseIf rule.GetHashCode = 3 Then
                    clone.Terminal = g_EthernetRelayEndpoint4
                    clone.IOTRuleSys = DoorAccessRule.AccessRuleD.GetHashCode
                End If

                ' Appended at the end of the shared list. This is why the GroupBy in
                ' LoadDoorControlSettingsFromRegistry, which keeps the first entry per device,
                ' drops these clones on the next run.
                Globals.RelayDevices.Add(clone)

            End If
        Catch ex As Exception
            Log.WriteLine("[Startup] Error Loading IoT Device Settings From Registry: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills every door-control control for doors 1 to 4 from the global settings. Separate Try
    ''' blocks keep a failure in the groups, statuses or simple fields from stopping the later
    ''' sections, but within one block a failure skips the rest of that block.
    ''' </summary>
    Private Sub LoadDoorSettings()
        Try
            Log.WriteLine("[Admin] Loading Door Settings")
            lblMessage.Text = "Loading Door Settings..."
            ' Update repaints the label at once, so the message shows while the rest of this
            ' method still blocks the UI thread.
            lblMessage.Update()

            Try
                ' With no available groups, each combo is filled and left on its first item
                ' without searching for the stored group.
                If colAvailableGroups.Count > 0 Then
                    globalClass.FillGroupCombo(Me.cmbGroups, g_DoorLimitAccessToGroup.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups.Refresh()
                    ' The first item is the fallback when no item's GroupSys equals the stored
                    ' group; the loop stops at the first match.
                    Me.cmbGroups.SelectedIndex = 0
                    For intIndex As Integer = 0 To cmbGroups.Items.Count - 1
                        If DirectCast(cmbGroups.Items(intIndex), Group).GroupSys = g_DoorLimitAccessToGroup Then
                            Me.cmbGroups.SelectedIndex = intIndex
                            Exit For
                        End If
                    Next

                    globalClass.FillGroupCombo(Me.cmbGroups2, g_DoorLimitAccessToGroup2.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups2.Refresh()
                    Me.cmbGroups2.SelectedIndex = 0
                    For intIndex As Integer = 0 To cmbGroups2.Items.Count - 1
                        If DirectCast(cmbGroups2.Items(intIndex), Group).GroupSys = g_DoorLimitAccessToGroup2 Then
                            Me.cmbGroups2.SelectedIndex = intIndex
                            Exit For
                        End If
                    Next


                    globalClass.FillGroupCombo(Me.cmbGroups3, g_DoorLimitAccessToGroup3.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups3.Refresh()
                    Me.cmbGroups3.SelectedIndex = 0
                    For intIndex As Integer = 0 To cmbGroups3.Items.Count - 1
                        If DirectCast(cmbGroups3.Items(intIndex), Group).GroupSys = g_DoorLimitAccessToGroup3 Then
                            Me.cmbGroups3.SelectedIndex = intIndex
                            Exit For
                        End If
                    Next

                    globalClass.FillGroupCombo(Me.cmbGroups4, g_DoorLimitAccessToGroup4.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups4.Refresh()
                    Me.cmbGroups4.SelectedIndex = 0
                    For intIndex As Integer = 0 To cmbGroups4.Items.Count - 1
                        If DirectCast(cmbGroups4.Items(intIndex), Group).GroupSys = g_DoorLimitAccessToGroup4 Then
                            Me.cmbGroups4.SelectedIndex = intIndex
                            Exit For
                        End If
                    Next
                Else
                    ' This branch never compares items with the stored group, so the combos show
                    ' their first item even if a group limit is stored.
                    globalClass.FillGroupCombo(Me.cmbGroups, g_DoorLimitAccessToGroup.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups.Refresh()
                    Me.cmbGroups.SelectedIndex = 0

                    globalClass.FillGroupCombo(Me.cmbGroups2, g_DoorLimitAccessToGroup2.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups2.Refresh()
                    Me.cmbGroups2.SelectedIndex = 0

                    globalClass.FillGroupCombo(Me.cmbGroups3, g_DoorLimitAccessToGroup3.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups3.Refresh()
                    Me.cmbGroups3.SelectedIndex = 0

                    globalClass.FillGroupCombo(Me.cmbGroups4, g_DoorLimitAccessToGroup4.ToString, True, "[DO NOT LIMIT]")
                    cmbGroups4.Refresh()
                    Me.cmbGroups4.SelectedIndex = 0
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' Each door has two status combos: one for g_DoorLimitAccessToStatus* and one for
            ' g_DoorLimitAccessToNewStatus*. Each is filled, set to its first item, and then moved
            ' to the first item whose StatusSys matches the stored value.
            Try
                globalClass.FillStatusCombo(Me.cbDoorControlStatus, g_DoorLimitAccessToStatus.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatus.Refresh()
                Me.cbDoorControlStatus.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatus.Items.Count - 1
                    If DirectCast(cbDoorControlStatus.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToStatus Then
                        Me.cbDoorControlStatus.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatusNew, g_DoorLimitAccessToNewStatus.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatusNew.Refresh()
                Me.cbDoorControlStatusNew.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatusNew.Items.Count - 1
                    If DirectCast(cbDoorControlStatusNew.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToNewStatus Then
                        Me.cbDoorControlStatusNew.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatus2, g_DoorLimitAccessToStatus2.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatus2.Refresh()
                Me.cbDoorControlStatus2.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatus2.Items.Count - 1
                    If DirectCast(cbDoorControlStatus2.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToStatus2 Then
                        Me.cbDoorControlStatus2.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatusNew2, g_DoorLimitAccessToNewStatus2.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatusNew2.Refresh()
                Me.cbDoorControlStatusNew2.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatusNew2.Items.Count - 1
                    If DirectCast(cbDoorControlStatusNew2.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToNewStatus2 Then
                        Me.cbDoorControlStatusNew2.SelectedIndex = intIndex
                        Exit For
                    End If
                Next


                globalClass.FillStatusCombo(Me.cbDoorControlStatus3, g_DoorLimitAccessToStatus3.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatus3.Refresh()
                Me.cbDoorControlStatus3.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatus3.Items.Count - 1
                    If DirectCast(cbDoorControlStatus3.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToStatus3 Then
                        Me.cbDoorControlStatus3.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatusNew3, g_DoorLimitAccessToNewStatus3.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatusNew3.Refresh()
                Me.cbDoorControlStatusNew3.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatusNew3.Items.Count - 1
                    If DirectCast(cbDoorControlStatusNew3.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToNewStatus3 Then
                        Me.cbDoorControlStatusNew3.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatus4, g_DoorLimitAccessToStatus4.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatus4.Refresh()
                Me.cbDoorControlStatus4.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatus4.Items.Count - 1
                    If DirectCast(cbDoorControlStatus4.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToStatus4 Then
                        Me.cbDoorControlStatus4.SelectedIndex = intIndex
                        Exit For
                    End If
                Next

                globalClass.FillStatusCombo(Me.cbDoorControlStatusNew4, g_DoorLimitAccessToNewStatus4.ToString, True, "[DO NOT LIMIT]")
                cbDoorControlStatusNew4.Refresh()
                Me.cbDoorControlStatusNew4.SelectedIndex = 0
                For intIndex As Integer = 0 To cbDoorControlStatusNew4.Items.Count - 1
                    If DirectCast(cbDoorControlStatusNew4.Items(intIndex), BDStatus).StatusSys = g_DoorLimitAccessToNewStatus4 Then
                        Me.cbDoorControlStatusNew4.SelectedIndex = intIndex
                        Exit For
                    End If
                Next


            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Try
                ' The stored values are used directly as indexes, so a value outside a combo's
                ' item range throws, and every field after it in this block is left unset.
                cmbLimitCommA.SelectedIndex = g_DoorLimitAccessToComm
                cmbLimitCommB.SelectedIndex = g_DoorLimitAccessToComm2
                cmbLimitCommC.SelectedIndex = g_DoorLimitAccessToComm3
                cmbLimitCommD.SelectedIndex = g_DoorLimitAccessToComm4
                chkDoorControl.Checked = g_DoorControl
                chkDoorOpenBeep.Checked = g_DoorOpenBeep
                chkDoorKeypadControl.Checked = g_DoorKeypadControl
                Me.chk_UsingPeripheralModule.Checked = g_EthernetRelayDoorCtlEnabled
                ' The relay device manager button is usable only while Ethernet relay door control
                ' is on.
                Me.btn_RelayDeviceMgr.Enabled = g_EthernetRelayDoorCtlEnabled

                lblMessage.Text = "Loading Door Control Settings..."
                lblMessage.Update()

                ' The fields from here to the end of the block repeat one pattern for doors 1 to
                ' 4: open time, trigger checkboxes, integration open time and integration door.
                txtDoorOpenTime.Text = g_DoorOpenTime
                chkDoorControlAfterGuestLogin.Checked = g_DoorControlAfterGuestLogin
                chkDoorControlForSignOut.Checked = g_DoorControlAfterGuestLogout
                chkDoorControlAllowPreRegVisitors.Checked = g_DoorControlAllowPreRegVisitors
                chkDoorControlAfterStaffLogin.Checked = g_DoorControlAfterStaffLogin
                chkDoorControlForStaffFail.Checked = g_DoorControlAfterStaffFail
                chkDoorControlForVisitorFail.Checked = g_DoorControlAfterVisitorFail
                txtIntegrationDoorOpenTime.Text = g_DoorOpenTimeAPI

                txtIntegrationDoor.Text = g_UserIntegrationDoor

                txtDoorOpenTime2.Text = g_DoorOpenTime2
                chkDoorControlAfterGuestLogin2.Checked = g_DoorControlAfterGuestLogin2
                chkDoorControlForSignOut2.Checked = g_DoorControlAfterGuestLogout2
                chkDoorControlAllowPreRegVisitors2.Checked = g_DoorControlAllowPreRegVisitors2
                chkDoorControlAfterStaffLogin2.Checked = g_DoorControlAfterStaffLogin2
                chkDoorControlForStaffFail2.Checked = g_DoorControlAfterStaffFail2
                chkDoorControlForVisitorFail2.Checked = g_DoorControlAfterVisitorFail2
                txtIntegrationDoorOpenTime2.Text = g_DoorOpenTimeAPI2

                txtIntegrationDoor2.Text = g_UserIntegrationDoor2

                txtDoorOpenTime3.Text = g_DoorOpenTime3
                chkDoorControlAfterGuestLogin3.Checked = g_DoorControlAfterGuestLogin3
                chkDoorControlForSignOut3.Checked = g_DoorControlAfterGuestLogout3
                chkDoorControlAllowPreRegVisitors3.Checked = g_DoorControlAllowPreRegVisitors3
                chkDoorControlAfterStaffLogin3.Checked = g_DoorControlAfterStaffLogin3
                chkDoorControlForStaffFail3.Checked = g_DoorControlAfterStaffFail3
                chkDoorControlForVisitorFail3.Checked = g_DoorControlAfterVisitorFail3
                txtIntegrationDoorOpenTime3.Text = g_DoorOpenTimeAPI3

                txtIntegrationDoor3.Text = g_UserIntegrationDoor3

                txtDoorOpenTime4.Text = g_DoorOpenTime4
                chkDoorControlAfterGuestLogin4.Checked = g_DoorControlAfterGuestLogin4
                chkDoorControlForSignOut4.Checked = g_DoorControlAfterGuestLogout4
                chkDoorControlAllowPreRegVisitors4.Checked = g_DoorControlAllowPreRegVisitors4
                chkDoorControlAfterStaffLogin4.Checked = g_DoorControlAfterStaffLogin4
                chkDoorControlForStaffFail4.Checked = g_DoorControlAfterStaffFail4
                chkDoorControlForVisitorFail4.Checked = g_DoorControlAfterVisitorFail4
                txtIntegrationDoorOpenTime4.Text = g_DoorOpenTimeAPI4

                txtIntegrationDoor4.Text = g_UserIntegrationDoor4

            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

            ' The integrations query runs only while dsUserIntegrations is Nothing, so later calls
            ' reuse the first result.
            If dsUserIntegrations Is Nothing Then

                ' A missing admin user, or one whose UserSys is 1 or less, triggers a fresh login
                ' with the stored kiosk credentials, and the first result becomes the admin user.
                If g_adminUser Is Nothing OrElse g_adminUser.UserSys <= 1 Then
                    g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck).FirstOrDefault
                End If

                ' This throw lands in the outer Catch, skipping the integration and relay combos
                ' and leaving doorSettingsLoaded unset.
                If g_adminUser Is Nothing Then Throw New Exception("Invalid username and password, please validate your kiosk's credentials.")

                ' Only current integrations of the admin user's organization are selected; their
                ' names and IDs fill all four integration combos below.
                Dim strSQL = String.Format("SELECT IntegrationName, IntegrationID FROM UserIntegrations WHERE OrganizationSys = {0} AND CurrentValue = 1", g_adminUser.OrganizationSys)
                dsUserIntegrations = o.DataAccess.LoadSQLFromWeb(strSQL)
            End If

            globalClass.FillUserIntegrationsCombo(Me.cbAccessIntegration, g_UserIntegrationID, True, dsUserIntegrations)
            globalClass.FillUserIntegrationsCombo(Me.cbAccessIntegration2, g_UserIntegrationID2, True, dsUserIntegrations)
            globalClass.FillUserIntegrationsCombo(Me.cbAccessIntegration3, g_UserIntegrationID3, True, dsUserIntegrations)
            globalClass.FillUserIntegrationsCombo(Me.cbAccessIntegration4, g_UserIntegrationID4, True, dsUserIntegrations)

            Try
                ' The login check and the device fetch run only with relay door control on. When
                ' it is off, the combos below get whatever Globals.RelayDevices already holds.
                If g_EthernetRelayDoorCtlEnabled Then
                    If g_adminUser Is Nothing OrElse g_adminUser.UserSys <= 1 Then
                        g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck).FirstOrDefault
                    End If

                    If g_adminUser Is Nothing Then Throw New Exception("Invalid username and password, please validate your kiosk's credentials.")

                    If Globals.RelayDevices Is Nothing OrElse Globals.RelayDevices.Count < 1 Then Globals.RelayDevices = daBoard.GetIOTDevices(g_OrganizationSys)
                End If

                ' If LoadDoorControlSettingsFromRegistry ran earlier, the list passed here holds
                ' the original devices plus the per-door clones.
                globalClass.FilliotDevicesCombo(Me.cbRelayDevice, numRelayPort, g_EthernetRelayDeviceSys, True, Globals.RelayDevices)
                globalClass.FilliotDevicesCombo(Me.cbRelayDevice2, numRelayPort2, g_EthernetRelayDeviceSys2, True, Globals.RelayDevices)
                globalClass.FilliotDevicesCombo(Me.cbRelayDevice3, numRelayPort3, g_EthernetRelayDeviceSys3, True, Globals.RelayDevices)
                globalClass.FilliotDevicesCombo(Me.cbRelayDevice4, numRelayPort4, g_EthernetRelayDeviceSys4, True, Globals.RelayDevices)
                If g_EthernetRelayDoorCtlEnabled Then
                    ' A stored endpoint of 0 or less is shown as 1, so the stored value 0 displays
                    ' as port 1. Set after the combos, whose fill puts the device's own terminal there.
                    numRelayPort.Value = Math.Max(g_EthernetRelayEndpoint, 1)
                    numRelayPort2.Value = Math.Max(g_EthernetRelayEndpoint2, 1)
                    numRelayPort3.Value = Math.Max(g_EthernetRelayEndpoint3, 1)
                    numRelayPort4.Value = Math.Max(g_EthernetRelayEndpoint4, 1)
                End If
                tabDoorControl.Refresh()
                ' Set only when this block finishes without an exception, so any code that checks
                ' the flag can tell whether the relay section loaded.
                doorSettingsLoaded = True
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        Catch ex As Exception
            ' Catches exceptions from outside the inner blocks, such as the credential checks and
            ' the integrations load, and logs them.
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
