' Drives the screening settings tab of the admin form. It fills a question-profile combo from
' Main.g_GuestQuestionProfiles, loads the screening settings row linked to the chosen profile and
' shows it in the controls. It then writes edits back to the database, to module globals and to
' the current user's registry key. LoadScreeningSettingsTab and the profile combo's handler both
' go through LoadScreeningSettings and then FillScreeningSettings, which makes the loaded object
' editScreeningSettings; DoSaveScreeningSettings copies the controls into that object before
' saving it. currentScreeningSettings is the baseline that UpdatedScreeningSettings compares the
' controls against to ask whether to save before leaving. Combo positions are used as indexes into
' g_GuestQuestionProfiles, so the combo must keep that list's order; the rest handles the
' on-screen keyboard, sound choice and staff-question toggles.
Imports HelperLibrary
Imports System.ServiceModel
Imports System.IO.Ports
Imports AForge.Video.DirectShow
Imports System.Windows.Forms
Imports CefSharp
Imports EioboardAppUtilityService
Imports EioboardAppUtilityClientService
Imports RelayFormApp
Imports HardwareAgentAdmin
Imports Sytaria.IDCheck
Imports Microsoft.Win32

Partial Public Class frmAdmin
    Inherits frmBase

#Region "Declarations"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Populate the controls of the screening settings tab
    ''' </summary>
    Private Sub LoadScreeningSettingsTab()
        ' Detached while the items and selection are rebuilt, so that setting SelectedIndex below
        ' does not reload settings through the handler; it is reattached only once the combo has a
        ' selection.
        RemoveHandler cmbScreeningQuestionProfile.SelectedIndexChanged, AddressOf cmbScreeningQuestionProfile_SelectedIndexChanged

        ' An empty or missing profile list just clears the combo, leaving the settings controls as
        ' they were and the handler detached.
        If Not Main.g_GuestQuestionProfiles Is Nothing AndAlso Main.g_GuestQuestionProfiles.Count > 0 Then
            cmbScreeningQuestionProfile.Items.Clear()
            ' Items are added in the same order as g_GuestQuestionProfiles, so a combo index can
            ' be used directly on that list, as this method, the combo handler and the save all
            ' do.
            For Each questionProfile As DAEIOBoard.BasicData.BDQuestionProfile In Main.g_GuestQuestionProfiles
                Dim index As Integer = cmbScreeningQuestionProfile.Items.Add(questionProfile)
                ' Selects the active profile or, when no active profile is set (0), the one
                ' flagged as default; if several match, the later one wins because each match
                ' overwrites SelectedIndex.
                If questionProfile.QuestionProfileSys = Main.g_ActiveQuestionProfile OrElse (Main.g_ActiveQuestionProfile = 0 AndAlso questionProfile.DefaultProfile.GetValueOrDefault()) Then
                    cmbScreeningQuestionProfile.SelectedIndex = index
                End If
            Next

            ' No match, for example an active profile id that is not in the list, falls back to
            ' the first profile.
            If cmbScreeningQuestionProfile.SelectedIndex < 0 Then
                cmbScreeningQuestionProfile.SelectedIndex = 0
            End If

            ' The same object becomes both the baseline for the unsaved-changes check and the
            ' object being edited.
            currentScreeningSettings = LoadScreeningSettings(Main.g_GuestQuestionProfiles.Item(cmbScreeningQuestionProfile.SelectedIndex))
            FillScreeningSettings(currentScreeningSettings)

            AddHandler cmbScreeningQuestionProfile.SelectedIndexChanged, AddressOf cmbScreeningQuestionProfile_SelectedIndexChanged
        Else
            cmbScreeningQuestionProfile.Items.Clear()
        End If

        ' Only disables; enabling when the box is checked is left to
        ' chkPlaySoundOnFailedSignIn_CheckedChanged.
        If Not chkPlaySoundOnFailedSignIn.Checked Then
            btnSetSound.Enabled = False
            btnDefaultSound.Enabled = False
            lblCustomSoundPath.Enabled = False
            txtCustomSoundPath.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Covers the profile combo, units, temperature limits, manual entry, port, alert email and
    ''' save button, but not the sound, status, forwarding, hide or valid-range controls.
    ''' </summary>
    Private Sub SetScreeningControlsEnabled(enabled As Boolean)
        cmbScreeningQuestionProfile.Enabled = enabled
        chkUseCelsius.Enabled = enabled
        nudMinTemp.Enabled = enabled
        nudMaxTemp.Enabled = enabled
        chkAllowManualTempEntry.Enabled = enabled
        txtTempServicePort.Enabled = enabled
        txtScreeningAlertEmail.Enabled = enabled
        btnSaveScreeningSettingsToProfile.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Load the screening settings that belong to a question profile
    ''' </summary>
    Private Function LoadScreeningSettings(questionProfile As DAEIOBoard.BasicData.BDQuestionProfile) As DAEIOBoard.BasicData.BDScreeningSettings
        ' A missing or non-positive key means the profile has no saved settings yet, so an empty
        ' object is returned, which DoSaveScreeningSettings can later pass to
        ' InsertUpdateScreeningSetting.
        If questionProfile.ScreeningSettingSys.HasValue AndAlso questionProfile.ScreeningSettingSys.Value > 0 Then
            Dim ds As DataSet = Nothing
            ds = Main.daBoard.GetScreeningSetting(questionProfile.ScreeningSettingSys.Value)
            ' Only the first table is inspected; an empty result also yields a new object, so
            ' callers get an object to edit.
            If ds Is Nothing OrElse ds.Tables(0).Rows.Count < 1 Then
                Return New DAEIOBoard.BasicData.BDScreeningSettings()
            End If
            ' Maps the rows to settings objects and keeps the first.
            Return DataSetEx.ToList(Of DAEIOBoard.BasicData.BDScreeningSettings)(ds).FirstOrDefault()
        End If
        Return New DAEIOBoard.BasicData.BDScreeningSettings()
    End Function

    ''' <summary>
    ''' Show the screening settings in the controls
    ''' </summary>
    Private Sub FillScreeningSettings(screeningSettings As DAEIOBoard.BasicData.BDScreeningSettings)
        ' Kept as the object DoSaveScreeningSettings writes the control values into, so a save
        ' goes to the settings of whichever profile was last shown.
        editScreeningSettings = screeningSettings

        ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so
        ' stored values are clamped first; for example, a stored minimum below nudMinTemp.Minimum
        ' becomes that Minimum. The clamp changes the settings object itself, so a later save
        ' writes the clamped value.
        If screeningSettings.TemperatureMin < nudMinTemp.Minimum Then
            screeningSettings.TemperatureMin = nudMinTemp.Minimum
        End If
        If screeningSettings.TemperatureMin > nudMinTemp.Maximum Then
            screeningSettings.TemperatureMin = nudMinTemp.Maximum
        End If
        If screeningSettings.TemperatureMax < nudMaxTemp.Minimum Then
            screeningSettings.TemperatureMax = nudMaxTemp.Minimum
        End If
        If screeningSettings.TemperatureMax > nudMaxTemp.Maximum Then
            screeningSettings.TemperatureMax = nudMaxTemp.Maximum
        End If
        ' 8041 is used when no port is stored; the save applies the same default before writing
        ' the registry.
        If Not screeningSettings.TemperatureServicePort.HasValue Then
            screeningSettings.TemperatureServicePort = 8041
        End If

        chkUseCelsius.Checked = screeningSettings.ShowCelcius.GetValueOrDefault()
        nudMinTemp.Value = screeningSettings.TemperatureMin
        nudMaxTemp.Value = screeningSettings.TemperatureMax
        chkAllowManualTempEntry.Checked = screeningSettings.AllowManualTemperatureEntry.GetValueOrDefault()
        txtTempServicePort.Text = CStr(screeningSettings.TemperatureServicePort.Value)
        txtScreeningAlertEmail.Text = screeningSettings.AlertEmail
        txtForwardAddress.Text = screeningSettings.ForwardingAddress
        chkHideTemperature.Checked = screeningSettings.HideTemperature.GetValueOrDefault()
        ' The valid-temperature range comes from globals rather than from the profile, and it is
        ' assigned again after the status combos are filled.
        nudMinValidTemp.Value = Main.g_MinValidTemperature
        nudMaxValidTemp.Value = Main.g_MaxValidTemperature

        ' Each status combo is filled by passing the stored status key as text.
        Main.globalClass.FillStatusCombo(cmbPassStatusSysGuest, screeningSettings.PassStatusSysGuest.ToString(), True)
        Main.globalClass.FillStatusCombo(cmbPassStatusSysStaff, screeningSettings.PassStatusSysStaff.ToString(), True)
        Main.globalClass.FillStatusCombo(cmbFailStatusSysGuest, screeningSettings.FailStatusSysGuest.ToString(), True)
        Main.globalClass.FillStatusCombo(cmbFailStatusSysStaff, screeningSettings.FailStatusSysStaff.ToString(), True)

        nudMinValidTemp.Value = Main.g_MinValidTemperature
        nudMaxValidTemp.Value = Main.g_MaxValidTemperature
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Changed screening settings, chosen to use a different profile 
    ''' </summary>
    Private Sub cmbScreeningQuestionProfile_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        ' Loads and shows the chosen profile's settings but leaves currentScreeningSettings as it
        ' was, so the unsaved-changes check still compares against the settings loaded with the
        ' tab.
        If Me.cmbScreeningQuestionProfile.SelectedIndex > -1 Then
            If Not Main.g_GuestQuestionProfiles Is Nothing AndAlso Main.g_GuestQuestionProfiles.Count > 0 Then
                Dim questionProfile As DAEIOBoard.BasicData.BDQuestionProfile = Main.g_GuestQuestionProfiles.Item(cmbScreeningQuestionProfile.SelectedIndex)
                Dim screeningSettings As DAEIOBoard.BasicData.BDScreeningSettings = LoadScreeningSettings(questionProfile)
                FillScreeningSettings(screeningSettings)
            End If
        End If
    End Sub

    Private Sub btnSaveScreeningSettingsToProfile_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveScreeningSettingsToProfile.Click
        DoSaveScreeningSettings()
    End Sub

    Private Sub btnSetSound_Click(sender As Object, e As EventArgs) Handles btnSetSound.Click
        ' The local dialog variable shares the button's name and hides the field inside this
        ' block; the path is copied only when the user confirms with OK, and Using disposes the
        ' dialog.
        Using btnSetSound As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
            btnSetSound.Filter = "Sound Files|*.wav"

            If btnSetSound.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                txtCustomSoundPath.Text = btnSetSound.FileName
            End If
        End Using
    End Sub

    Private Sub btnDefaultSound_Click(sender As Object, e As EventArgs) Handles btnDefaultSound.Click
        ' Stores this literal text rather than a file path.
        txtCustomSoundPath.Text = "Default Sound"
    End Sub

    ''' <summary>
    ''' Wired to CheckStateChanged and mirrors the disabling done in LoadScreeningSettingsTab,
    ''' enabling the same four controls when checked.
    ''' </summary>
    Private Sub chkPlaySoundOnFailedSignIn_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlaySoundOnFailedSignIn.CheckStateChanged
        If chkPlaySoundOnFailedSignIn.Checked = True Then
            btnSetSound.Enabled = True
            btnDefaultSound.Enabled = True
            lblCustomSoundPath.Enabled = True
            txtCustomSoundPath.Enabled = True
        Else
            btnSetSound.Enabled = False
            btnDefaultSound.Enabled = False
            lblCustomSoundPath.Enabled = False
            txtCustomSoundPath.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Save the screening settings for the selected profile
    ''' </summary>
    Private Sub DoSaveScreeningSettings()

        Dim numKey As Object 'Integer, to remember new profile or screening setting sys.
        Dim questionProfile As DAEIOBoard.BasicData.BDQuestionProfile
        ' There is nothing to save until FillScreeningSettings has run and set the object being
        ' edited.
        If editScreeningSettings Is Nothing Then
            Exit Sub
        End If

        editScreeningSettings.AlertEmail = txtScreeningAlertEmail.Text
        editScreeningSettings.AllowManualTemperatureEntry = chkAllowManualTempEntry.Checked
        editScreeningSettings.CurrentValue = True
        editScreeningSettings.ShowCelcius = chkUseCelsius.Checked
        editScreeningSettings.TemperatureMax = nudMaxTemp.Value
        editScreeningSettings.TemperatureMin = nudMinTemp.Value
        editScreeningSettings.ForwardingAddress = txtForwardAddress.Text
        editScreeningSettings.HideTemperature = chkHideTemperature.Checked
        Dim ips As Integer
        ' An unparsable port leaves the previous value in place instead of failing; for example,
        ' "80a" keeps whatever was loaded, such as the 8041 default.
        If Integer.TryParse(txtTempServicePort.Text, ips) Then
            editScreeningSettings.TemperatureServicePort = CInt(txtTempServicePort.Text)
        End If
        ' -1 is written for each status combo with no selection; each later block resets
        ' statusSys, so a value from the previous combo cannot carry over.
        Dim statusSys As Integer = -1
        If cmbPassStatusSysGuest.SelectedItem IsNot Nothing Then
            statusSys = DirectCast(cmbPassStatusSysGuest.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
        End If
        editScreeningSettings.PassStatusSysGuest = statusSys

        If cmbFailStatusSysGuest.SelectedItem IsNot Nothing Then
            statusSys = DirectCast(cmbFailStatusSysGuest.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
        Else
            statusSys = -1
        End If
        editScreeningSettings.FailStatusSysGuest = statusSys

        If cmbPassStatusSysStaff.SelectedItem IsNot Nothing Then
            statusSys = DirectCast(cmbPassStatusSysStaff.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
        Else
            statusSys = -1
        End If
        editScreeningSettings.PassStatusSysStaff = statusSys

        If cmbFailStatusSysStaff.SelectedItem IsNot Nothing Then
            statusSys = DirectCast(cmbFailStatusSysStaff.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
        Else
            statusSys = -1
        End If
        editScreeningSettings.FailStatusSysStaff = statusSys

        ' Fail messages come from the globals rather than from controls on this tab.
        editScreeningSettings.FailMessageToGuest = Main.g_ScreeningFailMessageToGuest
        editScreeningSettings.FailMessageToStaff = Main.g_ScreeningFailMessageToStaff


        ' The returned key is stored as the selected profile's ScreeningSettingSys and saved with
        ' the profile below.
        numKey = Main.daBoard.InsertUpdateScreeningSetting(editScreeningSettings)

        ' Without a selected profile or a loaded profile list, the settings row is saved but no
        ' profile, global or registry value is updated.
        If Me.cmbScreeningQuestionProfile.SelectedIndex > -1 Then
            If Not Main.g_GuestQuestionProfiles Is Nothing AndAlso Main.g_GuestQuestionProfiles.Count > 0 Then
                questionProfile = Main.g_GuestQuestionProfiles.Item(cmbScreeningQuestionProfile.SelectedIndex)
                questionProfile.ScreeningSettingSys = numKey
                Main.daBoard.InsertUpdateQuestionProfile(questionProfile.QuestionProfileSys, CInt(g_OrganizationSys), questionProfile.ProfileName, questionProfile.ScreeningSettingSys.Value)
                ' The globals and registry follow the profile selected in cmbQuestionProfiles,
                ' which may differ from the one on this tab; when the saved settings are not that
                ' profile's, its own settings are reloaded instead of using the edited object.
                If editScreeningSettings.ScreeningSettingSys.Equals(g_GuestQuestionProfiles.Item(cmbQuestionProfiles.SelectedIndex).ScreeningSettingSys) = False Then
                    'User changed something on this window, different from the one they chose from profile selection combo.
                    currentScreeningSettings = LoadScreeningSettings(g_GuestQuestionProfiles.Item(cmbQuestionProfiles.SelectedIndex))
                Else
                    currentScreeningSettings = editScreeningSettings
                End If

                If currentScreeningSettings IsNot Nothing Then
                    ' Each value is written to the current user's registry key and mirrored in a
                    ' global, so both stay in step.
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningTemperatureMin", currentScreeningSettings.TemperatureMin)
                    g_TemperatureMin = currentScreeningSettings.TemperatureMin
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningTemperatureMax", currentScreeningSettings.TemperatureMax)
                    g_TemperatureMax = currentScreeningSettings.TemperatureMax
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningShowCelsius", currentScreeningSettings.ShowCelcius.GetValueOrDefault())
                    g_ShowCelsius = currentScreeningSettings.ShowCelcius.GetValueOrDefault()
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningAllowManualTempEntry", currentScreeningSettings.AllowManualTemperatureEntry.GetValueOrDefault())
                    g_AllowManualTempEntry = currentScreeningSettings.AllowManualTemperatureEntry.GetValueOrDefault()
                    ' A Nullable with no value boxes to Nothing, and Registry.SetValue throws
                    ' ArgumentNullException on a Nothing value, so the port gets the 8041 default
                    ' first; the empty-string defaults for AlertEmail and ForwardingAddress below
                    ' exist for the same reason.
                    If Not currentScreeningSettings.TemperatureServicePort.HasValue Then
                        currentScreeningSettings.TemperatureServicePort = 8041
                    End If
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningTemperatureServicePort", currentScreeningSettings.TemperatureServicePort)
                    g_TemperatureServicePort = currentScreeningSettings.TemperatureServicePort.Value

                    If currentScreeningSettings.AlertEmail Is Nothing Then
                        currentScreeningSettings.AlertEmail = String.Empty
                    End If
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningAlertEmail", currentScreeningSettings.AlertEmail)
                    g_ScreeningAlertEmail = currentScreeningSettings.AlertEmail

                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningPassStatusSysGuest", currentScreeningSettings.PassStatusSysGuest)
                    g_ScreeningPassStatusSysGuest = currentScreeningSettings.PassStatusSysGuest

                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningFailStatusSysGuest", currentScreeningSettings.FailStatusSysGuest)
                    g_ScreeningFailStatusSysGuest = currentScreeningSettings.FailStatusSysGuest
                    ' The fail message is re-read through GlobalMessages.GetRegistryText and
                    ' written back under a label key. This happens after the database save, so it
                    ' changes only the object, the global and the registry.
                    g_ScreeningFailMessageToGuest = GlobalMessages.GetRegistryText(GlobalMessages.LabelMessages.FailMessageToGuest)
                    currentScreeningSettings.FailMessageToGuest = g_ScreeningFailMessageToGuest
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFailMessageToGuest", currentScreeningSettings.FailMessageToGuest)

                    g_ScreeningFailStatusSysStaff = currentScreeningSettings.FailStatusSysStaff
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningFailStatusSysStaff", currentScreeningSettings.FailStatusSysStaff)

                    g_ScreeningPassStatusSysStaff = currentScreeningSettings.PassStatusSysStaff
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningPassStatusSysStaff", currentScreeningSettings.PassStatusSysStaff)

                    g_ScreeningFailMessageToStaff = GlobalMessages.GetRegistryText(GlobalMessages.LabelMessages.FailMessageToStaff)
                    currentScreeningSettings.FailMessageToStaff = g_ScreeningFailMessageToStaff
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelFailMessageToStaff", currentScreeningSettings.FailMessageToStaff)

                    If currentScreeningSettings.ForwardingAddress Is Nothing Then
                        currentScreeningSettings.ForwardingAddress = String.Empty
                    End If
                    g_ScreeningForwardAddress = currentScreeningSettings.ForwardingAddress
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningForwardingAddress", currentScreeningSettings.ForwardingAddress)

                    g_ScreeningHideTemperature = currentScreeningSettings.HideTemperature.GetValueOrDefault()
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningHideTemperature", currentScreeningSettings.HideTemperature.GetValueOrDefault())

                End If

                ' After a save the unsaved-changes prompt is no longer needed, so
                ' UpdatedScreeningSettings is detached from the tab switches and command buttons;
                ' RemoveHandler on a handler that is not attached does nothing.
                RemoveHandler TabControlVisitor.SelectedIndexChanged, AddressOf UpdatedScreeningSettings
                RemoveHandler tabAdmin.SelectedIndexChanged, AddressOf UpdatedScreeningSettings
                RemoveHandler cmdExitApplication.Click, AddressOf UpdatedScreeningSettings
                RemoveHandler cmdRegister.Click, AddressOf UpdatedScreeningSettings
                RemoveHandler cmdCancel.Click, AddressOf UpdatedScreeningSettings
                RemoveHandler cmdSave.Click, AddressOf UpdatedScreeningSettings

                ' A zero or negative entry leaves the current global unchanged.
                If nudMinValidTemp.Value > 0 Then g_MinValidTemperature = nudMinValidTemp.Value
                If nudMaxValidTemp.Value > 0 Then g_MaxValidTemperature = nudMaxValidTemp.Value

                ' Corrects a range left in the other unit; 90 and 108 Fahrenheit are about 32.2
                ' and 42.2 Celsius. For example, with Celsius shown and a minimum of 95, the
                ' minimum becomes 32.2; with Fahrenheit shown and a maximum of 42.2, the maximum
                ' becomes 108. The Celsius maximum is reset only above 80, so 60 stays.
                If g_ShowCelsius AndAlso g_MinValidTemperature > 50 Then
                    g_MinValidTemperature = 32.2D
                ElseIf Not g_ShowCelsius AndAlso g_MinValidTemperature < 50 Then
                    g_MinValidTemperature = 90
                End If
                If g_ShowCelsius AndAlso g_MaxValidTemperature > 80 Then
                    g_MaxValidTemperature = 42.2D
                ElseIf Not g_ShowCelsius AndAlso g_MaxValidTemperature < 50 Then
                    g_MaxValidTemperature = 108
                End If

                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "MinValidTemperature", g_MinValidTemperature)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "MaxValidTemperature", g_MaxValidTemperature)
                ' Rewrites the comm-error delay from its global, which this tab does not edit.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "TempScannerShowCommErrorMsgAfter_Minutes", g_TempScannerShowCommErrorMsgAfter_Minutes)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Compares the baseline settings with the controls and, if any value differs, asks whether to
    ''' save before the user moves away. Either answer detaches the handler from all six events,
    ''' while finding no change leaves it attached for the next check.
    ''' </summary>
    Private Sub UpdatedScreeningSettings(sender As Object, e As EventArgs)

        Dim Changed As Boolean = False
        If currentScreeningSettings IsNot Nothing Then

            If Not currentScreeningSettings.AlertEmail = txtScreeningAlertEmail.Text Then
                Changed = True
            End If
            ' Comparing a Nullable that holds Nothing gives Nothing, which If treats as False, so
            ' a field with no stored value never counts as changed. String = treats Nothing and an
            ' empty string as equal, so an empty text box against a Nothing email is not a change.
            If currentScreeningSettings.AllowManualTemperatureEntry <> chkAllowManualTempEntry.Checked Then
                Changed = True
            End If
            If currentScreeningSettings.ShowCelcius <> chkUseCelsius.Checked Then
                Changed = True
            End If
            If currentScreeningSettings.TemperatureMax <> nudMaxTemp.Value Then
                Changed = True
            End If
            If currentScreeningSettings.TemperatureMin <> nudMinTemp.Value Then
                Changed = True
            End If
            If Not currentScreeningSettings.ForwardingAddress = txtForwardAddress.Text Then
                Changed = True
            End If
            If currentScreeningSettings.HideTemperature <> chkHideTemperature.Checked Then
                Changed = True
            End If

            Dim ipport As Integer = -1
            ' TryParse sets ipport to 0 on failure, overwriting -1; for example, the text "abc"
            ' against a stored 8041 counts as a change.
            Integer.TryParse(txtTempServicePort.Text, ipport)
            If currentScreeningSettings.TemperatureServicePort <> ipport Then
                Changed = True
            End If

            Dim statusSys As Integer = -1
            If cmbPassStatusSysGuest.SelectedItem IsNot Nothing Then
                statusSys = DirectCast(cmbPassStatusSysGuest.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            End If
            ' Unlike the save, a combo with no selection is skipped instead of being compared as
            ' -1.
            If statusSys > -1 Then
                If currentScreeningSettings.PassStatusSysGuest <> statusSys Then
                    Changed = True
                End If
            End If


            If cmbFailStatusSysGuest.SelectedItem IsNot Nothing Then
                statusSys = DirectCast(cmbFailStatusSysGuest.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            Else
                statusSys = -1
            End If
            If statusSys > -1 Then
                If currentScreeningSettings.FailStatusSysGuest <> statusSys Then
                    Changed = True
                End If
            End If

            If cmbPassStatusSysStaff.SelectedItem IsNot Nothing Then
                statusSys = DirectCast(cmbPassStatusSysStaff.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            Else
                statusSys = -1
            End If
            If statusSys > -1 Then
                If currentScreeningSettings.PassStatusSysStaff <> statusSys Then
                    Changed = True
                End If
            End If

            If cmbFailStatusSysStaff.SelectedItem IsNot Nothing Then
                statusSys = DirectCast(cmbFailStatusSysStaff.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            Else
                statusSys = -1
            End If
            If statusSys > -1 Then
                If currentScreeningSettings.FailStatusSysStaff <> statusSys Then
                    Changed = True
                End If
            End If
        End If
        If Changed Then

            ' The prompt defaults to Yes, which saves through the same path as the save button.
            If MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ScreeningSettingChangedOnExit), "Save Screening Setting Changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                DoSaveScreeningSettings()
            Else
                ' Declining reloads the tab, which refills the controls from the active profile
                ' and so discards the edits.
                LoadScreeningSettingsTab()
            End If

            RemoveHandler TabControlVisitor.SelectedIndexChanged, AddressOf UpdatedScreeningSettings
            RemoveHandler tabAdmin.SelectedIndexChanged, AddressOf UpdatedScreeningSettings
            RemoveHandler cmdExitApplication.Click, AddressOf UpdatedScreeningSettings
            RemoveHandler cmdRegister.Click, AddressOf UpdatedScreeningSettings
            RemoveHandler cmdCancel.Click, AddressOf UpdatedScreeningSettings
            RemoveHandler cmdSave.Click, AddressOf UpdatedScreeningSettings

        End If

    End Sub

    Private Sub txtTempServicePort_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtTempServicePort.MouseClick
        Try
            ' Only one on-screen keyboard is created at a time; while KeyboardForm is set, clicks
            ' open nothing. It is limited to the text box's MaxLength, and errors are logged, not
            ' rethrown.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtTempServicePort.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Standard, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtScreeningAlertEmail_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtScreeningAlertEmail.MouseClick
        Try

            ' Same as the port box, but with the email keyboard layout.
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard()
                KeyboardForm.ShowKeyboard(CType(sender, TextBox), Me.txtScreeningAlertEmail.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Email, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Also handles chkSkipStatusUpdate, but the result depends only on chkAskStaffQuestions.
    ''' </summary>
    Private Sub chkAskStaffQuestions_CheckedChanged(sender As Object, e As EventArgs) Handles chkAskStaffQuestions.CheckedChanged, chkSkipStatusUpdate.CheckedChanged
        HandleAskStaffQuestions()
    End Sub

    ''' <summary>
    ''' Enables the staff question controls, including chkSkipStatusUpdate itself, only while staff
    ''' questions are asked.
    ''' </summary>
    Private Sub HandleAskStaffQuestions()
        If chkAskStaffQuestions.Checked Then
            cmbStaffQuestionProfile.Enabled = True
            chkAutoConfirmStaff.Enabled = True
            chkSkipStatusUpdate.Enabled = True
            chkOnlyAskForInStatuses.Enabled = True
        Else
            cmbStaffQuestionProfile.Enabled = False
            chkAutoConfirmStaff.Enabled = False
            chkSkipStatusUpdate.Enabled = False
            chkOnlyAskForInStatuses.Enabled = False
        End If
    End Sub

End Class
