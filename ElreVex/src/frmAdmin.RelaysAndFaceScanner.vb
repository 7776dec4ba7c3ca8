' Handles the relay and face scanner parts of the admin form. Each of the four relay combo boxes
' copies its selected device's port, IP address, device sys and device type into its own set of
' global slot values. The device manager button reloads the device list, lets a dialog edit it,
' saves the result and refills all four combos from those globals. SaveIoTDeviceSettingsToDatabase
' then matches each listed device to a slot by device sys, with IOTRuleSys 0 to 3 tying a device
' to slots one to four. Face scanner options move between checkboxes, globals and the registry,
' and the reboot and delete buttons send commands through the running web socket client.
Imports DAEIOBoard
Imports System.ComponentModel
Imports System.Globalization
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports AForge.Video.DirectShow
Imports AForge.Video

Partial Public Class frmAdmin : Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is true, so a finalizer-driven call
        ' leaves them alone; the base Dispose runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Private Sub CbRelayDevice2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRelayDevice2.SelectedIndexChanged
        Try
            ' Index -1 (a cleared combo) and changes raised while the combo is hidden leave the
            ' slot two globals as they were. SelectedItem is typed Object, so Port and the other
            ' members are bound at run time, and an item without them throws into the Catch, which
            ' only logs.
            If cbRelayDevice2.SelectedIndex >= 0 AndAlso cbRelayDevice2.Visible = True Then
                g_EthernetRelayPortNumber2 = cbRelayDevice2.SelectedItem.Port
                ' A missing IP becomes an empty string so the global never holds Nothing;
                ' SaveIoTDeviceSettingsToDatabase compares the device's IP with this string.
                If cbRelayDevice2.SelectedItem.IpAddress Is Nothing Then
                    g_EthernetRelayIpAddr2 = ""
                Else
                    g_EthernetRelayIpAddr2 = CStr(cbRelayDevice2.SelectedItem.IpAddress)
                End If
                ' This device sys is the key SaveIoTDeviceSettingsToDatabase uses to decide which
                ' devices belong to slot two.
                g_EthernetRelayDeviceSys2 = cbRelayDevice2.SelectedItem.IOTDeviceSys
                g_EthernetRelayDeviceType2 = cbRelayDevice2.SelectedItem.DeviceTypeId
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub CbRelayDevice3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRelayDevice3.SelectedIndexChanged
        Try
            ' Same mapping as slot two, writing the slot three globals, with the same guards and
            ' logging.
            If cbRelayDevice3.SelectedIndex >= 0 AndAlso cbRelayDevice3.Visible = True Then
                g_EthernetRelayPortNumber3 = cbRelayDevice3.SelectedItem.Port
                If cbRelayDevice3.SelectedItem.IpAddress Is Nothing Then
                    g_EthernetRelayIpAddr3 = ""
                Else
                    g_EthernetRelayIpAddr3 = CStr(cbRelayDevice3.SelectedItem.IpAddress)
                End If
                g_EthernetRelayDeviceSys3 = cbRelayDevice3.SelectedItem.IOTDeviceSys
                g_EthernetRelayDeviceType3 = cbRelayDevice3.SelectedItem.DeviceTypeId
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub CbRelayDevice4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRelayDevice4.SelectedIndexChanged
        Try
            ' Same mapping for slot four, with the same hidden and unselected guards.
            If cbRelayDevice4.SelectedIndex >= 0 AndAlso cbRelayDevice4.Visible = True Then
                g_EthernetRelayPortNumber4 = cbRelayDevice4.SelectedItem.Port
                If cbRelayDevice4.SelectedItem.IpAddress Is Nothing Then
                    g_EthernetRelayIpAddr4 = ""
                Else
                    g_EthernetRelayIpAddr4 = cbRelayDevice4.SelectedItem.IpAddress
                End If
                g_EthernetRelayDeviceSys4 = cbRelayDevice4.SelectedItem.IOTDeviceSys
                g_EthernetRelayDeviceType4 = cbRelayDevice4.SelectedItem.DeviceTypeId
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub Chk_UsingPeripheralModule_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles chk_UsingPeripheralModule.CheckedChanged
        ' The manager button follows the checkbox on every call, including direct calls that
        ' return early below.
        btn_RelayDeviceMgr.Enabled = chk_UsingPeripheralModule.Checked

        If chk_UsingPeripheralModule.Checked Then
            ' Only direct calls pass a Nothing sender. Such a call returns without refilling when
            ' Globals.RelayDevices is Nothing or holds fewer entries than the first combo already shows.
            ' Calls raised by the toggle itself always refill.
            If sender Is Nothing AndAlso Not (Globals.RelayDevices?.Count >= cbRelayDevice.Items.Count).GetValueOrDefault() Then Return

            ' Each combo is refilled from Globals.RelayDevices and preselects the device sys currently
            ' held for its slot.
            globalClass.FilliotDevicesCombo(cbRelayDevice, numRelayPort, g_EthernetRelayDeviceSys, True, Globals.RelayDevices)
            globalClass.FilliotDevicesCombo(cbRelayDevice2, numRelayPort2, g_EthernetRelayDeviceSys2, True, Globals.RelayDevices)
            globalClass.FilliotDevicesCombo(cbRelayDevice3, numRelayPort3, g_EthernetRelayDeviceSys3, True, Globals.RelayDevices)
            globalClass.FilliotDevicesCombo(cbRelayDevice4, numRelayPort4, g_EthernetRelayDeviceSys4, True, Globals.RelayDevices)
        End If
    End Sub

    Private Sub btn_RelayDeviceMgr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_RelayDeviceMgr.Click
        Try
            Cursor.Current = Cursors.AppStarting
            ' The admin user is refreshed only when one is held and its UserSys is 1 or less; for
            ' example UserSys 1 triggers a new login check, while UserSys 5 is kept as is.
            If g_adminUser IsNot Nothing AndAlso g_adminUser.UserSys <= 1 Then
                ' FirstOrDefault gives Nothing when the login check returns no rows, which makes
                ' the next line throw.
                g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck).FirstOrDefault
            End If

            ' The thrown message reaches the user through the AdvMessageBox in the Catch, so no
            ' relay dialog opens without a logged-in admin.
            If g_adminUser Is Nothing Then Throw New Exception("Invalid username and password, please validate your kiosk's credentials.")

            ' The dialog edits the same list object that is kept in Globals.RelayDevices.
            Dim relyDialog As RelayFormApp.frmRelay = New RelayFormApp.frmRelay
            ' The list is read fresh from the database for the organisation, so the dialog starts
            ' from stored rows rather than earlier in-memory state.
            Globals.RelayDevices = daBoard.GetIOTDevices(CInt(g_OrganizationSys))
            relyDialog.RelaySettings = Globals.RelayDevices

            ' Any result other than OK skips saving and refilling; only the cursor is reset.
            If relyDialog.ShowDialog = DialogResult.OK Then
                If relyDialog.RelaySettings IsNot Nothing Then
                    ' The first entry of the dialog's list is dropped before anything is saved or
                    ' kept. An empty list throws here, and the Catch below shows that exception.
                    relyDialog.RelaySettings.RemoveAt(0)
                    ' Distinct relies on the item type's equality, so entries it treats as equal
                    ' are kept and saved once.
                    Globals.RelayDevices = relyDialog.RelaySettings.Distinct.ToList
                    For Each item In relyDialog.RelaySettings.Distinct
                        ' Entries with IOTDeviceSys below zero are not written. IIf evaluates both
                        ' branches; with g_adminUser set, its UserSys is passed as the user id.
                        If item.IOTDeviceSys > -1 Then
                            Dim iInUser As Integer = CInt(IIf(g_adminUser Is Nothing, item.IOTDeviceSys, g_adminUser?.UserSys))
                            daBoard.InsertUpdateIOTDevice(item, iInUser, g_OrganizationSys)
                        End If
                    Next

                    ' Reloading after the writes gives the combos the database's view, including
                    ' rows the inserts just created.
                    Globals.RelayDevices = daBoard.GetIOTDevices(CInt(g_OrganizationSys))

                    For Each item In relyDialog.DeleteRelays?.Distinct
                        ' Deleted relays go through the same InsertUpdateIOTDevice call. Any slot
                        ' whose device sys matches a deleted one is set to Nothing, so the refill
                        ' below has no stored device to preselect for that slot.
                        If item.IOTDeviceSys > 0 Then
                            Dim iInUser As Integer = CInt(IIf(g_adminUser Is Nothing, item.IOTDeviceSys, g_adminUser?.UserSys))
                            daBoard.InsertUpdateIOTDevice(item, iInUser, g_OrganizationSys)

                            If g_EthernetRelayDeviceSys = item.IOTDeviceSys Then
                                g_EthernetRelayDeviceSys = Nothing
                            End If

                            If g_EthernetRelayDeviceSys2 = item.IOTDeviceSys Then
                                g_EthernetRelayDeviceSys2 = Nothing
                            End If

                            If g_EthernetRelayDeviceSys3 = item.IOTDeviceSys Then
                                g_EthernetRelayDeviceSys3 = Nothing
                            End If

                            If g_EthernetRelayDeviceSys4 = item.IOTDeviceSys Then
                                g_EthernetRelayDeviceSys4 = Nothing
                            End If
                        End If
                    Next

                    ' All four combos are refilled only after the deletion loop, so slots cleared
                    ' above are already cleared when the refill reads them.
                    globalClass.FilliotDevicesCombo(cbRelayDevice, numRelayPort, g_EthernetRelayDeviceSys, True, Globals.RelayDevices)
                    globalClass.FilliotDevicesCombo(cbRelayDevice2, numRelayPort2, g_EthernetRelayDeviceSys2, True, Globals.RelayDevices)
                    globalClass.FilliotDevicesCombo(cbRelayDevice3, numRelayPort3, g_EthernetRelayDeviceSys3, True, Globals.RelayDevices)
                    globalClass.FilliotDevicesCombo(cbRelayDevice4, numRelayPort4, g_EthernetRelayDeviceSys4, True, Globals.RelayDevices)
                End If
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' ex.ToString puts the full exception text, including the stack trace, into the
            ' message body.
            AdvMessageBox.Show("There was an exception", ex.ToString, AdvMessageBoxIcon.Error)
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping as the other slots, writing the slot one globals, but without a Try, so a
    ''' failure in the late-bound member access reaches the caller of the event.
    ''' </summary>
    Private Sub CbRelayDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRelayDevice.SelectedIndexChanged
        If cbRelayDevice.SelectedIndex >= 0 AndAlso cbRelayDevice.Visible = True Then
            g_EthernetRelayPortNumber = cbRelayDevice.SelectedItem.Port
            If cbRelayDevice.SelectedItem.IpAddress Is Nothing Then
                g_EthernetRelayIpAddr = ""
            Else
                g_EthernetRelayIpAddr = CStr(cbRelayDevice.SelectedItem.IpAddress)
            End If
            g_EthernetRelayDeviceSys = cbRelayDevice.SelectedItem.IOTDeviceSys
            g_EthernetRelayDeviceType = cbRelayDevice.SelectedItem.DeviceTypeId
        End If
    End Sub

    ''' <summary>
    ''' Reconciles every device in Globals.RelayDevices with the slot globals. A device with
    ''' IOTRuleSys below zero is unassigned: it takes the matching slot's rule number and values and
    ''' is written to the database. A device whose rule already equals the slot's number keeps its
    ''' stored IP, port and type, which are copied back into the globals before
    ''' SaveIoTDeviceSettings runs. A device holding another slot's rule is left untouched. The
    ''' ElseIf chain means a device sys held by two slots is matched only to the lower slot.
    ''' </summary>
    Private Sub SaveIoTDeviceSettingsToDatabase()
        Try
            ' Both flags are cleared right after an item is saved, so each item triggers at most
            ' one save, and a database write takes precedence over SaveIoTDeviceSettings.
            Dim bIsDirty As Boolean
            Dim isUSBRelayDirty As Boolean
            For Each item In Globals.RelayDevices
                ' Rules above 3 fall outside the four slots and are never matched.
                If item.IOTRuleSys <= 3 Then
                    If item.IOTDeviceSys = g_EthernetRelayDeviceSys Then
                        ' The endpoint is raised to at least 1: a stored 0 becomes 1, while 4
                        ' stays 4.
                        g_EthernetRelayEndpoint = CType(Math.Max(g_EthernetRelayEndpoint, 1US), UInteger)

                        ' Terminal is a string turned into a number by CDbl. Text that is not a
                        ' number throws, the Catch logs it, and the loop stops with later devices
                        ' unprocessed. Example: rule 0, Terminal "2", endpoint 2 and equal IP,
                        ' port and type means nothing changes.
                        If item.IOTRuleSys <> 0 OrElse CDbl(item.Terminal) <> g_EthernetRelayEndpoint OrElse
                       item.IpAddress <> g_EthernetRelayIpAddr OrElse CDbl(item.Port) <> g_EthernetRelayPortNumber OrElse
                       CDbl(item.DeviceTypeId) <> g_EthernetRelayDeviceType Then
                            ' An unassigned device is claimed for slot one and takes all of that
                            ' slot's current values, including the device type.
                            If item.IOTRuleSys < 0 Then
                                item.IOTRuleSys = 0
                                item.Terminal = CStr(g_EthernetRelayEndpoint)
                                item.IpAddress = g_EthernetRelayIpAddr
                                item.Port = g_EthernetRelayPortNumber
                                item.DeviceTypeId = g_EthernetRelayDeviceType
                                bIsDirty = True
                            ElseIf item.IOTRuleSys = 0 Then
                                item.Terminal = CStr(g_EthernetRelayEndpoint)
                                g_EthernetRelayIpAddr = CStr(item.IpAddress)
                                g_EthernetRelayPortNumber = CUShort(item.Port)
                                g_EthernetRelayDeviceType = CUShort(item.DeviceTypeId)
                                isUSBRelayDirty = True
                            End If
                        End If
                    ElseIf item.IOTDeviceSys = g_EthernetRelayDeviceSys2 Then
                        g_EthernetRelayEndpoint2 = CType(Math.Max(g_EthernetRelayEndpoint2, 1US), UInteger)

                        If item.IOTRuleSys <> 1 OrElse CDbl(item.Terminal) <> g_EthernetRelayEndpoint2 OrElse
                       item.IpAddress <> g_EthernetRelayIpAddr2 OrElse CDbl(item.Port) <> g_EthernetRelayPortNumber2 OrElse
                       CDbl(item.DeviceTypeId) <> g_EthernetRelayDeviceType2 Then
                            If item.IOTRuleSys < 0 Then
                                item.IOTRuleSys = 1
                                item.Terminal = CStr(g_EthernetRelayEndpoint2)
                                item.IpAddress = g_EthernetRelayIpAddr2
                                item.Port = g_EthernetRelayPortNumber2
                                bIsDirty = True
                            ElseIf item.IOTRuleSys = 1 Then
                                item.Terminal = CStr(g_EthernetRelayEndpoint2)
                                g_EthernetRelayIpAddr2 = CStr(item.IpAddress)
                                g_EthernetRelayPortNumber2 = CUShort(item.Port)
                                g_EthernetRelayDeviceType2 = CUShort(item.DeviceTypeId)
                                isUSBRelayDirty = True
                            End If
                        End If
                    ElseIf item.IOTDeviceSys = g_EthernetRelayDeviceSys3 Then
                        g_EthernetRelayEndpoint3 = CType(Math.Max(g_EthernetRelayEndpoint3, 1US), UInteger)

                        If item.IOTRuleSys <> 2 OrElse CDbl(item.Terminal) <> g_EthernetRelayEndpoint3 OrElse
                       item.IpAddress <> g_EthernetRelayIpAddr3 OrElse CDbl(item.Port) <> g_EthernetRelayPortNumber3 OrElse
                       CDbl(item.DeviceTypeId) <> g_EthernetRelayDeviceType3 Then
                            If item.IOTRuleSys < 0 Then
                                item.IOTRuleSys = 2
                                item.Terminal = CStr(g_EthernetRelayEndpoint3)
                                item.IpAddress = g_EthernetRelayIpAddr3
                                item.Port = g_EthernetRelayPortNumber3
                                bIsDirty = True
                            ElseIf item.IOTRuleSys = 2 Then
                                item.Terminal = CStr(g_EthernetRelayEndpoint3)
                                g_EthernetRelayIpAddr3 = CStr(item.IpAddress)
                                g_EthernetRelayPortNumber3 = CShort(item.Port)
                                g_EthernetRelayDeviceType3 = CUShort(item.DeviceTypeId)
                                isUSBRelayDirty = True
                            End If
                        End If
                    ElseIf item.IOTDeviceSys = g_EthernetRelayDeviceSys4 Then
                        g_EthernetRelayEndpoint4 = CType(Math.Max(g_EthernetRelayEndpoint4, 1US), UInteger)

                        If item.IOTRuleSys <> 3 OrElse CDbl(item.Terminal) <> g_EthernetRelayEndpoint4 OrElse
                            item.IpAddress <> g_EthernetRelayIpAddr4 OrElse CDbl(item.Port) <> g_EthernetRelayPortNumber4 OrElse
                            CDbl(item.DeviceTypeId) <> g_EthernetRelayDeviceType4 Then
                            If item.IOTRuleSys < 0 Then
                                item.IOTRuleSys = 3
                                item.Terminal = CStr(g_EthernetRelayEndpoint4)
                                item.IpAddress = g_EthernetRelayIpAddr4
                                item.Port = g_EthernetRelayPortNumber4
                                bIsDirty = True
                            ElseIf item.IOTRuleSys = 3 Then
                                item.Terminal = CStr(g_EthernetRelayEndpoint4)
                                g_EthernetRelayIpAddr4 = CStr(item.IpAddress)
                                g_EthernetRelayPortNumber4 = CUShort(item.Port)
                                g_EthernetRelayDeviceType4 = CUShort(item.DeviceTypeId)
                                isUSBRelayDirty = True
                            End If
                        End If
                    End If
                End If

                ' The save runs inside the loop, right after the device is matched, so devices are
                ' written one by one.
                If bIsDirty Then
                    bIsDirty = False
                    ' The login is refreshed only when an admin user is held. With none, IIf below
                    ' passes the device's own sys as the user id; for example IOTDeviceSys 7 gives
                    ' iInUser 7.
                    If g_adminUser IsNot Nothing Then
                        g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck).FirstOrDefault
                    End If

                    Dim iInUser As Integer = CInt(IIf(g_adminUser Is Nothing, item.IOTDeviceSys, g_adminUser?.UserSys))
                    daBoard.InsertUpdateIOTDevice(item, iInUser, g_OrganizationSys)
                ElseIf isUSBRelayDirty Then
                    isUSBRelayDirty = False
                    ' For a device that was already assigned, the updated globals are saved
                    ' through SaveIoTDeviceSettings instead of a database write.
                    SaveIoTDeviceSettings()
                End If
            Next

        Catch ex As Exception
            ' An exception ends the loop. Devices saved before it stay saved, and later ones keep
            ' their old values.
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Each option is copied from its control into its global and then written under the same
    ''' HKEY_CURRENT_USER key. Registry.SetValue creates the key if needed and stores the Boolean
    ''' values as the strings "True" or "False".
    ''' </summary>
    Public Sub SaveFaceScannerSettings()
        g_UseFaceEnrollmentAsContactPic = chkUseFaceEnrollmentAsContactPic.Checked
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UseFaceEnrollmentAsContactPic", g_UseFaceEnrollmentAsContactPic)

        g_DisableButtonsDuringFaceEnrollment = chkDisableButtonsDuringFaceEnrollment.Checked
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DisableButtonsDuringFaceEnrollment", g_DisableButtonsDuringFaceEnrollment)

        g_EnableAutoFaceSync = chkEnableAutoFaceSync.Checked
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableAutoFaceSync", g_EnableAutoFaceSync)

        ' The time is stored in the same "HH:mm" format that LoadFaceScannerSettings parses; for
        ' example 2:30 PM is stored as "14:30".
        g_TimeForFaceSyncString = dtpFaceSyncTime.Value.ToString("HH:mm")
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "TimeForFaceSyncString", g_TimeForFaceSyncString)

        g_IgnoreMultipleFaceScansReceived = chkIgnoreMultipleScansReceived.Checked
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IgnoreMultipleFaceScansReceived", g_IgnoreMultipleFaceScansReceived)
    End Sub

    ''' <summary>
    ''' Puts the global face scanner options into the controls and clears the status label.
    ''' </summary>
    Public Sub LoadFaceScannerSettings()
        lblFaceScannerStatus.Text = ""

        chkUseFaceEnrollmentAsContactPic.Checked = g_UseFaceEnrollmentAsContactPic
        chkDisableButtonsDuringFaceEnrollment.Checked = g_DisableButtonsDuringFaceEnrollment
        chkEnableAutoFaceSync.Checked = g_EnableAutoFaceSync
        chkIgnoreMultipleScansReceived.Checked = g_IgnoreMultipleFaceScansReceived
        Dim imported As DateTime
        ' If the text fails to parse, for example when it is empty or malformed, the picker keeps
        ' its current value. "07:05" parses to 07:05 on the current date, because the format has
        ' no date part.
        If (DateTime.TryParseExact(g_TimeForFaceSyncString, "HH:mm", CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, imported)) Then
            dtpFaceSyncTime.Value = imported
        End If
    End Sub

    Public Sub PerformFaceEnrollmentSync()
        lblFaceScannerStatus.ForeColor = Color.Black
    End Sub

    Public Sub CancellFaceEnrollmentSync()
    End Sub

    Public Sub FaceScannerSyncDoWork(ByVal FaceEventArgs As FaceSyncEventArgs)
    End Sub

    Private Sub btnSyncWithDevice_Click(sender As Object, e As EventArgs) Handles btnSyncWithDevice.Click
        ' The dialog is shown modally and its result is not read.
        Dim syncDialog As New FaceSyncDialog
        syncDialog.ShowDialog()
    End Sub

    Private Sub btnCancelFaceSync_Click(sender As Object, e As EventArgs) Handles btnCancelFaceSync.Click
    End Sub

    Private Sub bwFaceSync_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwFaceSync.DoWork
    End Sub

    Private Sub bwFaceSync_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bwFaceSync.ProgressChanged
    End Sub

    Private Sub bwFaceSync_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwFaceSync.RunWorkerCompleted
    End Sub

    Private Sub btnRebootScanner_Click(sender As Object, e As EventArgs) Handles btnRebootScanner.Click
        ' The command is sent only when the socket client exists and is running, but the
        ' confirmation below is shown in every case.
        If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.Running Then
            FaceScannerLog.WriteLine("Reboot command sent to device.")
            g_TempSensorWebSocket.reboot()
        End If
        AdvMessageBox.Show("Reboot command sent to device.")
    End Sub

    Private Sub btnDeleteBiometric_Click(sender As Object, e As EventArgs) Handles btnDeleteBiometric.Click
        ' strBioId is inferred as an Integer from the literal 0 and receives the parsed ID.
        Dim strBioId = 0
        ' Text that is not a 32-bit integer does nothing and shows no message.
        If Int32.TryParse(txtBiometricToDelete.Text, strBioId) Then
            If g_TempSensorWebSocket IsNot Nothing AndAlso g_TempSensorWebSocket.Running Then
                FaceScannerLog.WriteLine("Delete user command sent to device.")
                g_TempSensorWebSocket.deleteuser(strBioId, 13)
            End If
            ' The database flag is set whether or not the device received the delete command.
            daBoard.FlagBiometricForDelete(strBioId)
            FaceScannerLog.WriteLine($"BioID: {strBioId} flagged for deletion in DB.")
            AdvMessageBox.Show("Delete user command sent to device.")
        End If
    End Sub
End Class
