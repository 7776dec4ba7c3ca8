Imports HelperLibrary
Imports DAEIOBoard.BasicData

''' <summary>
''' The load of the admin screen: the settings the kiosk holds (globals read from its registry key)
''' are put into the controls, the way SaveSettings reads them back, and the server-backed lists
''' are loaded by bwLoadTabSettings. Changing a setting marks the screen changed, so closing it
''' asks whether to save.
''' </summary>
Partial Public Class frmAdmin
    Inherits frmBase

    ''' <summary>
    ''' Runs the loaders in order, and LoadSettings also calls LoadListSettings. Writing stored
    ''' values into controls raises the change handlers wired to them, so adminChanged gets set
    ''' while the form is opening. tabAdmin stays disabled until
    ''' bwLoadTabSettings_RunWorkerCompleted re-enables it in its Finally block, so the tabs whose
    ''' lists come from the server cannot be edited half-filled.
    ''' </summary>
    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lblMessage.Visible = False
            lblVersion.Text = Application.ProductVersion
            LoadSettings()
            LoadCommsSettings()
            LoadDoorSettings()
            LoadFaceScannerSettings()
            LoadDocScannerStoreImageSettings()
            ' Re-enabled only in bwLoadTabSettings_RunWorkerCompleted, so the worker started on
            ' the next line must reach its completion handler for the tabs to become usable.
            tabAdmin.Enabled = False
            ' BackgroundWorker.RunWorkerAsync throws InvalidOperationException while the worker is
            ' already running, so the start is guarded. btnProfile_Click and
            ' btnProfileDelete_Click start it the same way.
            If Not bwLoadTabSettings.IsBusy Then bwLoadTabSettings.RunWorkerAsync()
        Catch ex As Exception
            ' A failing loader is only logged; controls it did not reach keep their designer
            ' values and the form still opens.
            Log.WriteLine(ex)
        End Try
        ' Outside the Try, so it runs even after a logged failure. It clears the flag raised by
        ' the change events fired while the loaders filled the controls, so opening and closing
        ' the form without edits does not prompt to save. The completion handler clears the flag
        ' again after the server lists arrive.
        adminChanged = False
    End Sub

    ''' <summary>
    ''' Puts the kiosk's settings into the controls; SaveSettings writes them back.
    ''' </summary>
    Private Sub LoadSettings()
        ' Each control is set from its global in sequence. A control whose value changes raises
        ' the handlers below, such as Setting_Changed and the CheckedChanged handlers that enable
        ' dependent boxes, so those dependent boxes end up matching the stored toggles.
        Try
            ' txtServer, txtUserName and txtPassword are trimmed by txtServer_LostFocus when left,
            ' and their TextChanged events mark the screen changed.
            txtServer.Text = g_strEIOBoardServer
            txtUserName.Text = g_UserName
            txtPassword.Text = g_Password
            chkShowOpenApp.Checked = g_ShowOpenAppButton
            chkShowOpenMustering.Checked = g_ShowOpenMusteringButton
            chkMainWindowed.Checked = g_ShowMainScreenWindowed
            chkHTMLDeveloper.Checked = g_HTMLDeveloper
            chkValidateUserLoginAgainstUserPINOnly.Checked = g_blnValidateUserLoginAgainstUserPINOnly
            chkRequirePINwithUserID.Checked = g_blnPINRequiredWithUserID
            chkRequirePINwithBadge.Checked = g_blnPINRequiredWithBadge
            chkRequirePINwithStatusViewUpdate.Checked = g_blnPINRequiredWithStatusViewUpdate
            chkShowFullKeyboardForID.Checked = g_ShowFullKeyboardForID
            chkShowFullKeyboardForPIN.Checked = g_ShowFullKeyboardForPIN
            chkShowCustomerSelection.Checked = g_ShowCustomerSelection
            chkPromptLocationForStatusUpdate.Checked = g_PromptLocationForStatusUpdate
            chkRequireLocationForStatusUpdate.Checked = g_RequireLocationForStatusUpdate
            chkClearLocationIfStatusIsSetToClear.Checked = g_ClearLocationIfStatusIsSetToClear
            chkShowUserPicture.Checked = g_ShowUserPicture
            chkShowTimeRecords.Checked = g_ShowTimeRecords
            chkEnableStatusView.Checked = g_EnableStatusView
            chkEnableMarquee.Checked = g_EnableMarquee
            chkMaskUserId.Checked = g_MaskUserId
            chkShowHelpButton.Checked = g_ShowHelpButton
            chkEnableLog.Checked = g_EnableLog
            chkAllowPunchSoftwareToRefreshStatusView.Checked = g_AllowPunchSoftwareToRefreshStatusView
            chkAllowStatusChangesFromTheStatusView.Checked = g_AllowStatusChangesFromTheStatusView
            chkShowServerTime.Checked = g_ShowServerTime
            chkMeetingRoomDisplayEnabled.Checked = g_MeetingRoomDisplayEnabled
            chkEnableIdCardScanner.Checked = g_EnableIDCardScanner
            chkScreenLockingEnabled.Checked = g_ScreenLockingEnabled
            chkScreenLockingShowOnStartup.Checked = g_ScreenLockingShowOnStartup
            chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Checked = g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail
            chkScreenLockingUnlockSeqCtrl.Checked = g_ScreenLockingUnlockSeqCtrl
            chkScreenLockingUnlockSeqAlt.Checked = g_ScreenLockingUnlockSeqAlt
            chkScreenLockingUnlockSeqShift.Checked = g_ScreenLockingUnlockSeqShift
            chkStatusComment.Checked = g_StatusComment
            chkShowCommentInLoggedIn.Checked = g_ShowCommentInLoggedInForm
            chkShowLastUpdatedInLoggedIn.Checked = g_ShowLastUpdatedInLoggedInForm
            chkShowPaidUnPaid.Checked = g_ShowPaidUnPaid
            chkRequireComment.Checked = g_RequireComment
            chkShowNotes.Checked = g_ShowNotesButton
            chk2DOnly.Checked = g_2DBarcodesOnly
            collectGovernmentID.Checked = g_collectGovernmentID
            chkEnableCR5400.Checked = g_enableCR5400
            chkCR5400SendImage.Checked = g_enableCR5400SendImage
            chkEnableCR5400Logging.Checked = g_enableCR5400Logging
            chkStartCR5400OnStartup.Checked = g_startCR5400OnStartup
            chkPlaySoundOnFailedSignIn.Checked = g_playSoundOnFailedSignIn
            chkGuestLoginEnabled.Checked = g_GuestLoginEnabled
            chkSignOutEnabled.Checked = g_GuestSignOutEnabled
            chkWatchlistEnabled.Checked = g_WatchlistEnabled
            chkAnonymousVisitorName.Checked = g_AnonymousVisitorName
            chkShowLanguageButton.Checked = g_GuestShowLanguageButton
            chkShowLanguageForStaff.Checked = g_StaffShowLanguageSelect
            chkGuestSummaryEnabled.Checked = g_GuestSummaryEnabled
            txtGuestSummaryPageLocation.Text = g_GuestSummaryPageLocation
            txtCustomSoundPath.Text = g_CustomSoundOnFailedSignInPath
            chkHideBackButtonOnCancel.Checked = g_GuestHideBackOnCancel
            chkGuestAssignBadgeEnabled.Checked = g_GuestAssignBadgeEnabled
            chkGuestRequirePasswordToAssignBadge.Checked = g_GuestRequirePasswordToAssignBadge
            chkGuestSignInHideBackButton.Checked = g_GuestSignInHideBackButton
            chkGuestSignInHiddenBackClickable.Checked = g_GuestSignInHiddenBackClickable
            chkGuestKeyStroketoOpenMainScreen.Checked = g_GuestKeyStroketoOpenMainScreen
            chkGuestUseUserLogin.Checked = g_GuestUseUserLogin
            radioGuestShowStatusButtons.Checked = g_GuestShowStatusButtons
            chkGuestSignInAutoConfirmEnabled.Checked = g_GuestSignInAutoConfirmEnabled
            chkGuestSignOutAutoConfirmEnabled.Checked = g_GuestSignOutAutoConfirmEnabled
            chkFilterSignOutByLocation.Checked = g_FilterSignOutByLocation
            chkShowHereListOnSearch.Checked = g_ShowHereToSeeAfterSearch
            chkShowSignOutListOnSearch.Checked = g_ShowSignOutAfterSearch
            chkSendWelcomeMessageVisitor.Checked = g_SendWelcomeMessageVisitor
            chkSendWelcomeMessageStaff.Checked = g_SendWelcomeMessageStaff
            chkUseStartsWithSearch.Checked = g_UseStartsWithSearch
            chkAllowOnlyAlphabetsInVisitorNameSearch.Checked = g_AllowOnlyAlphabetsInVisitorNameSearch
            chkAutoCredentialManagement.Checked = g_ScreeningAutoCredentialManagement
            chkAutoCredentialManagementStaff.Checked = g_ScreeningAutoCredentialManagementStaff
            chkDeactivateOnSignOut.Checked = g_DeactivateOnSignOut
            chkAllowNonNumericIDs.Checked = g_AllowNonNumericIDs
            chkTempScannerDebug.Checked = g_TempScannerDebug
            chkTempScannerLogging.Checked = g_TempScannerLogging
            chkEnableThirdPartyWatchlistCheck.Checked = g_EnableThirdPartyWatchlistCheck
            chkEnablePrinting.Checked = g_LabelPrintingEnabled
            chkPrintPreview.Checked = g_LabelPrintingShowPrintPreview
            chkClosePrintPreview.Checked = g_LabelPrintingClosePrintPreview
            chkDontPrintForStaff.Checked = g_LabelPrintingNotForStaff
            chkSendLabelAlerts.Checked = g_LabelAlertsEnabled
            txtLabelAlertEmail.Text = g_LabelAlertsEmailAddress
            chkResourceReservationEnabled.Checked = g_ResourceReservationEnabled
            chkResourceReservationReqAuth.Checked = g_ResourceReservationReqAuth
            chkResourceEventEditEnabled.Checked = g_ResourceEventEditEnabled
            chkResourceEventEditReqAuth.Checked = g_ResourceEventEditReqAuth
            chkTakePictureAtLoginBeginning.Checked = g_WebcamTakePicAtLoginBeginning
            chkTakePictureAtLoginEnd.Checked = g_WebcamTakePicAtLoginEnd
            chkTakePicturesAfterLogin.Checked = g_WebcamTakePicAfterLogin
            txtWebcamFolderLocation.Text = g_WebcamAutoPicSaveLocation
            chkEnableOfflineCaching.Checked = g_EnableOfflineCaching
            chkEnableAutoUpdates.Checked = g_EnableAutoUpdates
            chkAllowFaceID.Checked = g_AllowFaceID
            chkAskStaffQuestions.Checked = g_StaffAskQuestions
            chkAutoConfirmStaff.Checked = g_StaffSignInAutoConfirmEnabled
            chkSkipStatusUpdate.Checked = g_StaffSkipStatusUpdate
            chkOnlyAskForInStatuses.Checked = g_StaffOnlyAskForInStatuses
            txtComment.Text = g_Comment
            ' Shown as plain text, so whatever the global holds is displayed without range checks,
            ' unlike the clamped numeric boxes further down.
            txtAutoLogOff.Text = g_AutoLogOffAfter.ToString
            txtWatchlistEmail.Text = g_WatchlistEmail
            txtAnonymousVisitorName.Text = g_strAnonymousVisitorName
            ' Integer division by 1000 drops any remainder: a stored 30000 shows as 30 and 2500
            ' shows as 2. The same global is passed as the timeout to GetResourceList_Async in
            ' LoadListSettings.
            txtAsyncTimeout.Text = (g_LoadAsyncTimeout \ 1000).ToString
            ' Same conversion as the line above: a stored 60000 shows as 60.
            txtOfflineCacheCheck.Text = (g_CheckConnectionInterval \ 1000).ToString
            txtIdleWaitPeriod.Text = g_IdleWaitPeriod.ToString
            ' Date.Parse uses the current culture. A stored "22:00" becomes today's date at 22:00.
            ' An unparseable or empty value throws FormatException, and a null one throws
            ' ArgumentNullException. Either goes to the Catch at the end, so every line after it
            ' is skipped, including the start screen list and LoadListSettings.
            dtpIdleWindowStart.Value = Date.Parse(g_IdleWindowStart)
            dtpIdleWindowEnd.Value = Date.Parse(g_IdleWindowEnd)
            txtRoomViewRefreshInterval.Text = g_RoomViewRefreshInterval.ToString
            txtResourceScheduleDays.Text = g_ResourceScheduleDays.ToString
            ' Assigning NumericUpDown.Value outside Minimum..Maximum throws
            ' ArgumentOutOfRangeException, so the stored value is clamped first. With Minimum 5
            ' and Maximum 120, a stored 300 gives Min(120, 300) = 120 and then Max(5, 120) = 120.
            ' A stored 0 gives Min(120, 0) = 0 and then Max(5, 0) = 5. The same clamp is used for
            ' each numeric box below.
            numGuestQuestionTimeout.Value = Math.Max(numGuestQuestionTimeout.Minimum, Math.Min(numGuestQuestionTimeout.Maximum, g_GuestQuestionTimeout))
            numGuestConfirmTimeout.Value = Math.Max(numGuestConfirmTimeout.Minimum, Math.Min(numGuestConfirmTimeout.Maximum, g_GuestConfirmTimeout))
            numGuestCancelTimeout.Value = Math.Max(numGuestCancelTimeout.Minimum, Math.Min(numGuestCancelTimeout.Maximum, g_GuestCancelTimeout))
            nudHereToSeeMinSearchChars.Value = Math.Max(nudHereToSeeMinSearchChars.Minimum, Math.Min(nudHereToSeeMinSearchChars.Maximum, g_HereToSeeMinSearchChars))
            nudSignOutMinSearchChars.Value = Math.Max(nudSignOutMinSearchChars.Minimum, Math.Min(nudSignOutMinSearchChars.Maximum, g_SignOutMinSearchChars))
            numNumberOfPics.Value = Math.Max(numNumberOfPics.Minimum, Math.Min(numNumberOfPics.Maximum, g_WebcamNumberOfAutoPics))
            numTimeBetweenPics.Value = Math.Max(numTimeBetweenPics.Minimum, Math.Min(numTimeBetweenPics.Maximum, g_WebcamIntervalOfAutoPics))
            nudInitialLabelCount.Value = Math.Max(nudInitialLabelCount.Minimum, Math.Min(nudInitialLabelCount.Maximum, g_LabelAlertsInitialLabelCount))
            nudLowLabelWarning.Value = Math.Max(nudLowLabelWarning.Minimum, Math.Min(nudLowLabelWarning.Maximum, g_LabelAlertsLowLabelWarning))
            ' Each of these four radios is checked only when the stored filter equals its enum
            ' member, so at most one of them is checked.
            rbtnGuestUniqueVisitorNameAndDOB.Checked = g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndDOB
            rbtnGuestUniqueVisitorNameAndCompany.Checked = g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndCompany
            rbtnGuestUniqueVisitorNameAndPhone.Checked = g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndPhone
            rbtnGuestUniqueVisitorNameAndGovernmentID.Checked = g_GuestUniqueVisitorFilter = UniqueVisitorFilters.NameAndGovernmentID
            ' Name-only is the fallback. It is checked when none of the four matched, which covers
            ' NameOnly itself and any other value the global may hold.
            rbtnGuestUniqueVisitorNameOnly.Checked = Not (rbtnGuestUniqueVisitorNameAndDOB.Checked OrElse rbtnGuestUniqueVisitorNameAndCompany.Checked OrElse rbtnGuestUniqueVisitorNameAndPhone.Checked OrElse rbtnGuestUniqueVisitorNameAndGovernmentID.Checked)
            ' Cleared before filling so a repeated call does not add the five names twice.
            cboStartupScreen.Items.Clear()
            cboStartupScreen.Items.AddRange(New Object() {"Main", "Employee Login", "Visitor Login", "Status Board", "Resource Availability"})
            ' Contains compares strings exactly and case-sensitively. A stored "Status Board" is
            ' selected, while "status board" or a name not in the list selects "Main".
            cboStartupScreen.SelectedItem = If(cboStartupScreen.Items.Contains(g_StartUpForm), g_StartUpForm, "Main")
            globalClass.FillLocationCombo(cmbShowLocationSelection, g_ShowLocationSelection.ToString, True)
            ' Inside the Try, so an exception on any earlier line skips the list loading, and an
            ' exception inside LoadListSettings is logged by the same Catch.
            LoadListSettings()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the lists SaveSettings reads the visitor defaults, languages, printer, ID scanner, unlock
    ''' key and meeting room from, and selects the kiosk's current choices.
    ''' </summary>
    Private Sub LoadListSettings()
        ' FillWithEnum is given the stored user type option along with the UserTypes enum to fill
        ' cmbUserTypes from.
        cmbUserTypes.FillWithEnum(Of UserTypes)(g_GuestUserTypeOption)
        ' globalClass's fill helpers fill a combo box, so this unshown ComboBox serves as a
        ' buffer. Its items are copied into the real combos, wrapped or filtered. The buffer is
        ' reused for statuses, groups and locations, cleared between uses, and disposed once
        ' locations are copied.
        Dim source As New ComboBox
        globalClass.FillStatusCombo(source, "", False)
        cmbGuestStatuses.Items.Clear()
        cmbGuestStatusesAfterPreregistered.Items.Clear()
        For Each status As DAEIOBoard.BasicData.BDStatus In source.Items
            ' The two status combos hold different item types: cmbGuestStatuses gets Item wrappers
            ' and cmbGuestStatusesAfterPreregistered gets the BDStatus objects themselves. Code
            ' reading their selections must expect each type.
            cmbGuestStatuses.Items.Add(New Item(status.ToString, status))
            ' The item just added sits at Count - 1, so that index selects it. Items.Clear left
            ' SelectedIndex at -1, so if no status matches, the combo has no selection. If two
            ' statuses share a StatusSys, the later one wins.
            If status.StatusSys = g_GuestStatusOption Then cmbGuestStatuses.SelectedIndex = cmbGuestStatuses.Items.Count - 1
            cmbGuestStatusesAfterPreregistered.Items.Add(status)
            If status.StatusSys = g_GuestStatusAfterPreregisteredOption Then cmbGuestStatusesAfterPreregistered.SelectedItem = status
        Next
        source.Items.Clear()
        globalClass.FillGroupCombo(source, "", False)
        cmbGuestGroups.Items.Clear()
        For Each grp As Object In source.Items
            ' Anything the helper added that is not a Group is skipped. This keeps the list to
            ' real groups and ensures the CType on the next check cannot fail.
            If TypeOf grp IsNot Group Then Continue For
            cmbGuestGroups.Items.Add(New Item(grp.ToString, grp))
            If CType(grp, Group).GroupSys = g_GuestGroupOption Then cmbGuestGroups.SelectedIndex = cmbGuestGroups.Items.Count - 1
        Next
        source.Items.Clear()
        globalClass.FillLocationCombo(source, "", False)
        cmbGuestLocations.Items.Clear()
        For Each loc As Object In source.Items
            If TypeOf loc IsNot Location Then Continue For
            cmbGuestLocations.Items.Add(New Item(loc.ToString, loc))
            ' Both sides are compared as text, so a LocationSys of 12 matches a stored option
            ' whose ToString is "12", whatever numeric types they hold.
            If Convert.ToString(CType(loc, Location).LocationSys) = g_GuestLocationOption.ToString Then cmbGuestLocations.SelectedIndex = cmbGuestLocations.Items.Count - 1
        Next
        ' The buffer combo was never placed on the form, so nothing else disposes it.
        source.Dispose()
        cmbDefaultLocale.Items.Clear()
        cmbSecondLanguage.Items.Clear()
        ' "None" goes in at index 0 and is selected first, so the second language stays None
        ' unless a locale matches. Index 0 is a String while every other item is a BDLocale, so
        ' code reading the selection must handle both.
        cmbSecondLanguage.Items.Add("None")
        cmbSecondLanguage.SelectedIndex = 0
        ' If colAvailableLocales is empty, cmbDefaultLocale has no items and no selection, and
        ' cmbSecondLanguage holds only "None".
        For Each locale As DAEIOBoard.BasicData.BDLocale In colAvailableLocales
            cmbDefaultLocale.Items.Add(locale)
            If locale.LocaleSys = g_DefaultLocalization Then cmbDefaultLocale.SelectedItem = locale
            cmbSecondLanguage.Items.Add(locale)
            If locale.LocaleSys = g_SecondaryLanguage Then cmbSecondLanguage.SelectedItem = locale
        Next
        cmbPrinter.Items.Clear()
        For Each printer As String In PrintingLabels.PrintingLabel.GetPrinterNames()
            cmbPrinter.Items.Add(printer)
        Next
        ' The stored printer is selected only if it is still installed. A printer that has gone is
        ' not added back, so the combo is left without a selection.
        If g_LabelPrintingPrinterName <> "" AndAlso cmbPrinter.Items.Contains(g_LabelPrintingPrinterName) Then cmbPrinter.SelectedItem = g_LabelPrintingPrinterName
        blnTabLabelPrintingLoaded = True
        ' The colour options come from the TwainDotNet ColourSetting enum, with the stored setting
        ' passed along.
        cmbIdCardScannerColor.FillWithEnum(Of TwainDotNet.ColourSetting)(g_IDCardScannerColorSetting)
        ' The DPI combo is not filled here. The stored DPI text is selected only if the
        ' designer-filled list holds exactly that text, such as "300".
        cmbIdCardScannerDpi.SelectedItem = g_IDCardScannerDpi.ToString
        ' Only the stored source name is added, so it can show as selected without listing the
        ' scanner's sources here. An empty name leaves the combo untouched.
        If g_IDCardScannerSourceName <> "" Then
            cmbIDCardScannerSource.Items.Add(g_IDCardScannerSourceName)
            cmbIDCardScannerSource.SelectedItem = g_IDCardScannerSourceName
        End If
        cmbScreenLockingUnlockSeqKey.Items.Clear()
        ' Asc("A") to Asc("Z") is 65 to 90, which gives the 26 capital letters A to Z as strings.
        For key As Integer = Asc("A") To Asc("Z")
            cmbScreenLockingUnlockSeqKey.Items.Add(Chr(key).ToString)
        Next
        ' A stored key such as "L" is selected. A lowercase or non-letter value matches nothing
        ' and leaves the combo without a selection.
        If cmbScreenLockingUnlockSeqKey.Items.Contains(g_ScreenLockingUnlockSeqKey) Then cmbScreenLockingUnlockSeqKey.SelectedItem = g_ScreenLockingUnlockSeqKey
        ' As with the scanner source, only the stored webcam name is put in so that it shows
        ' selected.
        If g_WebcamName <> "" Then
            cmbWebcam.Items.Add(g_WebcamName)
            cmbWebcam.SelectedItem = g_WebcamName
        End If
        ' The meeting room resources and label templates come from the server for the
        ' organization, so they are loaded only when an organization number above zero is set.
        If g_OrganizationSys > 0 Then
            cmbMeetingRoomResource.Items.Clear()
            ' The resource list result is turned into BDResource objects and consumed right here,
            ' so the form waits for it. g_LoadAsyncTimeout is passed as the timeout. The stored
            ' meeting room resource is selected by ResourceSys.
            For Each resource As DAEIOBoard.BasicData.BDResource In DataSetEx.ToList(Of DAEIOBoard.BasicData.BDResource)(daBoard.GetResourceList_Async(CInt(g_OrganizationSys), Nothing, g_LoadAsyncTimeout))
                cmbMeetingRoomResource.Items.Add(resource)
                If resource.ResourceSys = g_MeetingRoomDisplayResourceSys Then cmbMeetingRoomResource.SelectedItem = resource
            Next
            ' Calls the refresh handler directly, with no sender, to fill cmbPrintTemplates and
            ' select the template whose Name equals the stored template value.
            btnRefreshTemplates_Click(Nothing, EventArgs.Empty)
        End If
        ' When no server template was selected, because none matched or no organization is set,
        ' the stored value is shown as a file path. For example, a stored "badge.label" that
        ' matches no template Name appears in txtTemplatePath, which btnPreviewTemplate_Click then
        ' prefers over the combo.
        If cmbPrintTemplates.SelectedIndex < 0 Then txtTemplatePath.Text = g_LabelPrintingTemplatePath
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so it touches no controls and only fetches the question
    ''' profiles into the global. With no organization the global keeps whatever it held. An
    ''' exception here reaches the completion handler as e.Error.
    ''' </summary>
    Private Sub bwLoadTabSettings_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTabSettings.DoWork
        If g_OrganizationSys > 0 Then g_GuestQuestionProfiles = daBoard.GetQuestionProfilesEx(g_OrganizationSys, Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Fills the lists that come from the server: question profiles, views, status and returning
    ''' buttons, visitor questions and screening settings.
    ''' </summary>
    Private Sub bwLoadTabSettings_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTabSettings.RunWorkerCompleted
        Try
            ' FormClosed only calls CancelAsync, and DoWork never checks for cancellation, so the
            ' work can finish after the form is gone. Touching the disposed controls would then
            ' throw, so the handler returns instead.
            If IsDisposed Then Return
            ' The error is logged but filling goes on with whatever g_GuestQuestionProfiles
            ' already held, which may be a list from an earlier load.
            If e.Error IsNot Nothing Then Log.WriteLine(e.Error)
            cmbQuestionProfiles.Items.Clear()
            cmbStaffQuestionProfile.Items.Clear()
            If g_GuestQuestionProfiles IsNot Nothing Then
                For Each profile As BDQuestionProfile In g_GuestQuestionProfiles
                    ' Both combos were cleared and receive the same profiles in the same order, so
                    ' the index returned here is also the profile's index in
                    ' cmbStaffQuestionProfile.
                    Dim index As Integer = cmbQuestionProfiles.Items.Add(profile)
                    cmbStaffQuestionProfile.Items.Add(profile)
                    ' Setting SelectedIndex can raise cmbQuestionProfiles_SelectedIndexChanged,
                    ' which may load the profile's questions and mark the screen changed. The
                    ' Finally block below clears adminChanged again.
                    If profile.QuestionProfileSys = g_ActiveQuestionProfile Then cmbQuestionProfiles.SelectedIndex = index
                    If profile.QuestionProfileSys = g_StaffQuestionProfile Then cmbStaffQuestionProfile.SelectedIndex = index
                Next
                ' When the stored active profile is not among the loaded ones, the first profile
                ' is chosen, so the guest combo has a selection whenever any profile exists. The
                ' staff combo gets no such fallback and may stay unselected.
                If cmbQuestionProfiles.SelectedIndex < 0 AndAlso cmbQuestionProfiles.Items.Count > 0 Then cmbQuestionProfiles.SelectedIndex = 0
            End If
            ' The tab loaders and the new-item buttons depend on an organization. Without one they
            ' are skipped and the buttons keep their designer state.
            If g_OrganizationSys > 0 Then
                LoadViewsTabForServerChange()
                LoadStatusButtonsTab(Nothing)
                LoadReturningButtonsTab(Nothing)
                LoadQuestionProfile()
                LoadScreeningSettingsTab()
                ' The lists have loaded, so items can be added to them.
                cmdNewView.Enabled = True
                cmdNewStatusButton.Enabled = True
                cmdNewReturningButton.Enabled = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            ' In Finally so the tabs become usable even when loading failed. adminChanged is
            ' cleared because the fills above raised change handlers that set it.
            tabAdmin.Enabled = True
            adminChanged = False
        End Try
    End Sub

    ''' <summary>
    ''' btnNewQuestion follows whether a profile is selected. While the worker is reloading, the
    ''' handler stops there, so selection changes caused by a pending reload neither load questions
    ''' nor mark the screen changed.
    ''' </summary>
    Private Sub cmbQuestionProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbQuestionProfiles.SelectedIndexChanged
        btnNewQuestion.Enabled = cmbQuestionProfiles.SelectedItem IsNot Nothing
        If bwLoadTabSettings.IsBusy Then Return
        ' Shows the questions of the newly chosen profile. Choosing a profile is itself a setting,
        ' so the screen is then marked changed.
        LoadQuestionProfile()
        Setting_Changed(sender, e)
    End Sub

    ''' <summary>
    ''' A setting changed on the screen, so closing it asks whether to save.
    ''' </summary>
    Private Sub Setting_Changed(sender As Object, e As EventArgs) Handles cboGuestStatusIn.SelectedIndexChanged, cboGuestStatusOut.SelectedIndexChanged,
            cboStartupScreen.SelectedIndexChanged, cboStartupScreen.TextChanged, chkAllowKeypadLogin.CheckStateChanged,
            chkAllowLoginWithUserNameAndPassword.CheckedChanged, chkAllowStatusChangesFromTheStatusView.CheckStateChanged, chkEnableIdCardScanner.CheckedChanged,
            chkEnableLog.CheckStateChanged, chkEnableMarquee.CheckStateChanged, chkEnableStatusView.CheckStateChanged, chkGuestAssignBadgeEnabled.CheckedChanged,
            chkGuestLoginEnabled.CheckStateChanged, chkGuestLoginEnabled.CheckedChanged, chkGuestSignInHideBackButton.CheckedChanged, chkGuestUseUserLogin.CheckStateChanged,
            chkMaskUserId.CheckStateChanged, chkPromptLocationForStatusUpdate.CheckedChanged, chkRequirePINwithBadge.CheckStateChanged,
            chkRequirePINwithStatusViewUpdate.CheckStateChanged, chkRequirePINwithUserID.CheckStateChanged, chkScreenLockingShowOnStartup.CheckStateChanged,
            chkScreenLockingUnlockSeqAlt.CheckStateChanged, chkScreenLockingUnlockSeqCtrl.CheckStateChanged, chkScreenLockingUnlockSeqShift.CheckStateChanged,
            chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.CheckStateChanged, chkShowFullKeyboardForID.CheckStateChanged, chkShowFullKeyboardForPIN.CheckStateChanged,
            chkShowServerTime.CheckStateChanged, chkSignOutEnabled.CheckStateChanged, chkStatusComment.CheckedChanged, chkValidateUserLoginAgainstUserPINOnly.CheckStateChanged,
            chkWatchlistEnabled.CheckStateChanged, cmbLocaleList.SelectedIndexChanged, cmbPreferredEmployeeLoginMode.SelectedIndexChanged, cmbPrinter.SelectedIndexChanged,
            cmbScreenLockingUnlockSeqKey.SelectedIndexChanged, cmbShowLocationSelection.SelectedIndexChanged, cmbWebcam.SelectedIndexChanged, cmboFingerSamples.SelectedIndexChanged,
            cobStartupScreen.SelectedIndexChanged, cobStartupScreen.TextChanged, lstViews.ItemCheck, optCom1BioScript.CheckedChanged, optCom1HIDModule.CheckedChanged,
            optCom1MagneticStrip.CheckedChanged, optCom1PCProx.CheckedChanged, optCom2BioScript.CheckedChanged, optCom2HIDModule.CheckedChanged, optCom2MagneticStrip.CheckedChanged,
            optCom2None.CheckedChanged, optCom2PCProx.CheckedChanged, optComm1None.CheckedChanged, radioGuestShowSignInOutButtons.CheckedChanged,
            radioGuestShowStatusButtons.CheckedChanged, txtPassword.TextChanged, txtResourceScheduleDays.TextChanged, txtRoomViewRefreshInterval.TextChanged,
            txtScreenLockingTimeout.TextChanged, txtServer.TextChanged, txtUserName.TextChanged, numTextBoxSize.ValueChanged
        ' This handler only raises the flag. Because the loaders also trigger it while filling
        ' controls, frmAdmin_Load and bwLoadTabSettings_RunWorkerCompleted clear the flag after
        ' filling, and frmAdmin_Closing prompts only when it is still set.
        adminChanged = True
    End Sub

    ''' <summary>
    ''' Only one view is the default: checking one unchecks the others.
    ''' </summary>
    Private Sub lstViews_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstViews.ItemCheck
        ' ListView.ItemCheck fires before the change takes effect, so e.NewValue is the coming
        ' state. Only a check acts. Unchecking the others raises ItemCheck for them with NewValue
        ' Unchecked, which returns here at once, so the handler does not cascade.
        If e.NewValue <> CheckState.Checked Then Return
        For Each item As ListViewItem In lstViews.Items
            ' The item being checked is skipped by index. Its Checked is still False at this point
            ' in any case, because the change has not been applied yet.
            If item.Index <> e.Index AndAlso item.Checked Then item.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' The address, user name and password are trimmed when the box is left.
    ''' </summary>
    Private Sub txtServer_LostFocus(sender As Object, e As EventArgs) Handles txtServer.LostFocus, txtUserName.LostFocus, txtPassword.LostFocus
        ' Shared by the three boxes named in Handles, so the sender is always one of those
        ' TextBoxes.
        Dim box As TextBox = CType(sender, TextBox)
        ' Assigning only when trimming changes the text avoids raising TextChanged, and so
        ' Setting_Changed, for no reason. For example, " srv " becomes "srv" and marks the screen
        ' changed, while "srv" is left alone.
        If box.Text <> box.Text.Trim Then box.Text = box.Text.Trim
    End Sub

    ''' <summary>
    ''' Wired to both CheckedChanged and CheckStateChanged, so it can run twice per click, which is
    ''' harmless. Every direct child of TabScreenLocking except the toggle follows its state.
    ''' Controls nested inside a container on that tab follow through their container.
    ''' </summary>
    Private Sub chkScreenLockingEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkScreenLockingEnabled.CheckedChanged, chkScreenLockingEnabled.CheckStateChanged
        For Each c As Control In TabScreenLocking.Controls
            If c IsNot chkScreenLockingEnabled Then c.Enabled = chkScreenLockingEnabled.Checked
        Next
        adminChanged = True
    End Sub

    Private Sub chkWatchlistEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkWatchlistEnabled.CheckedChanged
        ' The watchlist email and its label are usable only while the watchlist is on, and setting
        ' the toggle also marks the screen changed.
        txtWatchlistEmail.Enabled = chkWatchlistEnabled.Checked
        lblWatchlistEmail.Enabled = chkWatchlistEnabled.Checked
        adminChanged = True
    End Sub

    Private Sub chkAnonymousVisitorName_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnonymousVisitorName.CheckedChanged
        ' The anonymous name box and its label follow the anonymous visitor toggle.
        txtAnonymousVisitorName.Enabled = chkAnonymousVisitorName.Checked
        lblAnonymousEmployee.Enabled = chkAnonymousVisitorName.Checked
        adminChanged = True
    End Sub

    Private Sub chkGuestSummaryEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestSummaryEnabled.CheckedChanged
        ' The summary page path and its browse button are usable only while the guest summary is
        ' on.
        txtGuestSummaryPageLocation.Enabled = chkGuestSummaryEnabled.Checked
        btnGuestBrowseForSummaryPage.Enabled = chkGuestSummaryEnabled.Checked
        adminChanged = True
    End Sub

    Private Sub chkEnablePrinting_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePrinting.CheckedChanged, chkPrintPreview.CheckedChanged
        ' Shared by both printing toggles. With printing off, preview and close-preview are both
        ' disabled. With printing on but preview off, only close-preview is disabled. With both
        ' on, all three are available.
        chkPrintPreview.Enabled = chkEnablePrinting.Checked
        chkClosePrintPreview.Enabled = chkEnablePrinting.Checked AndAlso chkPrintPreview.Checked
        adminChanged = True
    End Sub

    ''' <summary>
    ''' The labels beside the printing toggles switch them too.
    ''' </summary>
    Private Sub lblEnablePrinting_Click(sender As Object, e As EventArgs) Handles lblEnablePrinting.Click, lblPrintPreview.Click
        ' Any sender other than lblEnablePrinting maps to the preview toggle. Flipping Checked
        ' raises chkEnablePrinting_CheckedChanged, which marks the screen changed.
        Dim toggle As YesNoToggle = If(sender Is lblEnablePrinting, chkEnablePrinting, chkPrintPreview)
        ' A disabled toggle ignores clicks on its label, so preview cannot be switched through its
        ' label while printing is off.
        If toggle.Enabled Then toggle.Checked = Not toggle.Checked
    End Sub

    Private Sub chkGuestAlertOverrideEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkGuestAlertOverrideEnabled.CheckedChanged,
            rbtnGuestCustomAlertOverrideOptions.CheckedChanged, rbtnGuestDefaultAlertOverrideOptions.CheckedChanged
        rbtnGuestCustomAlertOverrideOptions.Enabled = chkGuestAlertOverrideEnabled.Checked
        rbtnGuestDefaultAlertOverrideOptions.Enabled = chkGuestAlertOverrideEnabled.Checked
        ' The custom list button is usable only when the override is on and the Custom option is
        ' chosen; unchecking either disables it.
        btnGuestSignInAlertCustomList.Enabled = chkGuestAlertOverrideEnabled.Checked AndAlso rbtnGuestCustomAlertOverrideOptions.Checked
        ' Raised here and by btnGuestSignInAlertCustomList_Click whenever the override settings
        ' change.
        saveGuestAlertOverrideSettings = True
        adminChanged = True
    End Sub

    Private Sub chkTakePicturesAfterLogin_CheckedChanged(sender As Object, e As EventArgs) Handles chkTakePicturesAfterLogin.CheckedChanged
        numNumberOfPics.Enabled = chkTakePicturesAfterLogin.Checked
        numTimeBetweenPics.Enabled = chkTakePicturesAfterLogin.Checked
        adminChanged = True
    End Sub

    Private Sub chkResourceReservationEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkResourceReservationEnabled.CheckedChanged,
            chkResourceEventEditEnabled.CheckedChanged, chkMeetingRoomDisplayEnabled.CheckedChanged
        ' Three toggles are wired here, but only the meeting room toggle drives enabling. The two
        ' resource toggles only mark the screen changed.
        cmbMeetingRoomResource.Enabled = chkMeetingRoomDisplayEnabled.Checked
        txtRoomViewRefreshInterval.Enabled = chkMeetingRoomDisplayEnabled.Checked
        adminChanged = True
    End Sub

    ''' <summary>
    ''' A custom acceptance threshold takes its value from txtValue.
    ''' </summary>
    Private Sub cmbAcceptanceThreshold_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAcceptanceThreshold.SelectedIndexChanged
        ' Convert.ToString of no selection gives an empty string, so with nothing chosen txtValue
        ' is disabled. Only the exact text "Custom" enables it.
        txtValue.Enabled = Convert.ToString(cmbAcceptanceThreshold.SelectedItem) = "Custom"
        adminChanged = True
    End Sub

    ''' <summary>
    ''' Also wired to Enter, so entering the tab control runs the same check as switching tabs.
    ''' </summary>
    Private Sub TabControlVisitor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControlVisitor.SelectedIndexChanged, TabControlVisitor.Enter
        Try
            ' Questions are loaded lazily, only when the list is still empty. The ID scanner
            ' settings are reloaded every time that tab is selected.
            If TabControlVisitor.SelectedTab Is tabGuestQuestions AndAlso lstGuestQuestions.Items.Count = 0 Then
                LoadQuestionProfile()
            ElseIf TabControlVisitor.SelectedTab Is tabIDScanner Then
                LoadDocScannerStoreImageSettings()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAdmin_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' A hidden form closes without asking. Yes runs Save, and if Save returns False,
            ' e.Cancel keeps the form open. No closes the form and drops the edits.
            If adminChanged AndAlso Visible Then
                If MessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.SettingChangedOnExit), "Save Changes?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    e.Cancel = Not Save()
                End If
            End If
        Catch ex As Exception
            ' An exception during the prompt or save is only logged, and the close goes ahead.
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmAdmin_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' CancelAsync only requests cancellation. The completion handler still runs later and
        ' returns early through its IsDisposed check.
        If bwLoadTabSettings.IsBusy Then bwLoadTabSettings.CancelAsync()
        ' The shared AdminForm reference is cleared only if it points at this instance, so a
        ' reference to a different instance is left in place.
        If AdminForm Is Me Then AdminForm = Nothing
    End Sub

    Private Sub btnBrowseWebcamFolder_Click(sender As Object, e As EventArgs) Handles btnBrowseWebcamFolder.Click
        Using dlg As New FolderBrowserDialog
            ' Browsing starts at the folder already in the box. Cancel leaves the box unchanged.
            dlg.SelectedPath = txtWebcamFolderLocation.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtWebcamFolderLocation.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub btnGuestBrowseForSummaryPage_Click(sender As Object, e As EventArgs) Handles btnGuestBrowseForSummaryPage.Click, btnBrowseTemplate.Click
        ' Shared by two buttons: the sender picks the target box and the filter, and any other
        ' sender falls to the summary page. Each filter is a description and pattern list, with
        ' pairs separated by "|".
        Dim target As TextBox = If(sender Is btnBrowseTemplate, txtTemplatePath, txtGuestSummaryPageLocation)
        ofdUpload.Filter = If(sender Is btnBrowseTemplate, "Label Templates|*.label;*.lbl;*.repx|All Files (*.*)|*.*", "Web Pages|*.htm;*.html|All Files (*.*)|*.*")
        ofdUpload.FileName = target.Text
        If ofdUpload.ShowDialog(Me) = DialogResult.OK Then
            target.Text = ofdUpload.FileName
            ' Only an OK marks the screen changed. A chosen template file then takes precedence
            ' over the server template in btnPreviewTemplate_Click.
            adminChanged = True
        End If
    End Sub

    Private Sub btnResetLabelCount_Click(sender As Object, e As EventArgs) Handles btnResetLabelCount.Click
        ' Puts back the stored initial label count, with the same clamp used by LoadSettings,
        ' rather than setting the box to zero.
        nudInitialLabelCount.Value = Math.Max(nudInitialLabelCount.Minimum, Math.Min(nudInitialLabelCount.Maximum, g_LabelAlertsInitialLabelCount))
        adminChanged = True
    End Sub

    Private Sub cmdStartStopCR5400_Click(sender As Object, e As EventArgs) Handles cmdStartStopCR5400.Click
        Try
            ' When the scanner object has not been created, the button does nothing. Otherwise it
            ' stops or starts the scanner according to IsRunning.
            If GemaltoScannerCR5400 Is Nothing Then Return
            If GemaltoScannerCR5400.IsRunning Then
                StopGemaltoCR5400()
            Else
                StartGemaltoCR5400()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub imgValidTempHelp_Click(sender As Object, e As EventArgs) Handles imgValidTempHelp.Click
        AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ValidTempHelp), "Help", AdvMessageBoxIcon.Information)
    End Sub

    Private Sub dgvTemplateFields_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvTemplateFields.DataError
        ' A stored user field that is no longer in the combo column is shown empty, not as an error.
        e.ThrowException = False
        ' The error is still written to the log so the mismatch can be traced.
        Log.WriteLine(e.Exception)
    End Sub

    ''' <summary>
    ''' Moves the selected status or returning button one place up or down and stores the new
    ''' display order of both buttons.
    ''' </summary>
    Private Sub cmdUpStatus_Click(sender As Object, e As EventArgs) Handles cmdUpStatus.Click, cmdDownStatus.Click, cmdUpReturning.Click, cmdDownReturning.Click
        ' Up and down for both lists share this handler. The sender decides which list is used and
        ' which direction to move.
        Dim statusButtons As Boolean = sender Is cmdUpStatus OrElse sender Is cmdDownStatus
        Dim lst As ListView = If(statusButtons, lstStatusButtons, lstReturningButtons)
        If lst.SelectedItems.Count = 0 Then Return
        Dim index As Integer = lst.SelectedItems(0).Index
        ' Up swaps with the previous item and down with the next. The new orders come from list
        ' positions plus one, not from the rows' stored DisplayOrder. For example, moving index 2
        ' up gives the moved row order 2 and the row from index 1 order 3.
        Dim other As Integer = If(sender Is cmdUpStatus OrElse sender Is cmdUpReturning, index - 1, index + 1)
        ' Moving the top item up gives -1 and moving the bottom item down gives Count, so either
        ' does nothing.
        If other < 0 OrElse other >= lst.Items.Count Then Return
        Dim keyColumn As String = If(statusButtons, "StatusButtonSys", "ReturningButtonSys")
        Dim moved As DataRow = CType(lst.Items(index).Tag, DataRow)
        Dim swapped As DataRow = CType(lst.Items(other).Tag, DataRow)
        ' OrElse stops after the first failure: if the moved row is not stored, the other row is
        ' not tried. If only the second store fails, the first stays written.
        If Not StoreDisplayOrder(statusButtons, moved, other + 1) OrElse Not StoreDisplayOrder(statusButtons, swapped, index + 1) Then
            AdvMessageBox.Show(If(statusButtons, "Error saving Status Button.", Globals.ErrorSavingReturningButton), "Error", AdvMessageBoxIcon.Exclamation)
        End If
        ' The list is reloaded from the server even after an error, so it shows what is actually
        ' stored. The moved button's key is passed to the loader.
        If statusButtons Then LoadStatusButtonsTab(Convert.ToInt32(moved(keyColumn))) Else LoadReturningButtonsTab(Convert.ToInt32(moved(keyColumn)))
    End Sub

    ''' <summary>
    ''' The update procedures take every field of a button, so the whole call is rebuilt from the
    ''' row's own columns and only DisplayOrder is new. The result of ExecuteSQLFromWeb is returned
    ''' as the success value that cmdUpStatus_Click checks.
    ''' </summary>
    Private Function StoreDisplayOrder(ByVal statusButton As Boolean, ByVal row As DataRow, ByVal displayOrder As Integer) As Boolean
        Dim t As DataColumnCollection = row.Table.Columns
        ' Returns Nothing when the column is absent or holds DBNull, otherwise the value as text.
        ' For example, a row without an "AtHour" column gives Nothing.
        Dim v = Function(column As String) If(t.Contains(column) AndAlso Not IsDBNull(row(column)), row(column).ToString, Nothing)
        Dim sql As String
        If statusButton Then
            sql = "EXEC eb_StatusButtons_Update @StatusButtonSys = " & o.DataAccess.DBInNum(v("StatusButtonSys"), False)
            sql &= ", @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
            sql &= ", @ButtonCaption = " & o.DataAccess.DBIn(v("ButtonCaption"), False, False, False, False)
            sql &= ", @MappingStatusSys = " & o.DataAccess.DBInNum(v("MappingStatusSys"), True)
            ' Missing or null flag columns are sent as "0", so the two flags always carry a value.
            sql &= ", @UseStatusColor = " & o.DataAccess.DBInNum(If(v("UseStatusColor"), "0"), False)
            sql &= ", @UseUnknownReturningTime = " & o.DataAccess.DBInNum(If(v("UseUnknownReturningTime"), "0"), False)
        Else
            sql = "EXEC eb_ReturningButtons_Update @ReturningButtonSys = " & o.DataAccess.DBInNum(v("ReturningButtonSys"), False)
            sql &= ", @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False)
            sql &= ", @ButtonCaption = " & o.DataAccess.DBIn(v("ButtonCaption"), False, False, False, False)
            sql &= ", @AmountOfTime = " & o.DataAccess.DBInNum(v("AmountOfTime"), True)
            ' A missing unit of time is written as a literal NULL instead of being passed to DBIn.
            sql &= ", @UnitOfTime = " & If(v("UnitOfTime") Is Nothing, "NULL", o.DataAccess.DBIn(v("UnitOfTime"), False, False, False, False))
            sql &= ", @AtHour = " & o.DataAccess.DBInNum(v("AtHour"), True)
            ' As with the status flags, absent values default to "0".
            sql &= ", @IsUnknown = " & o.DataAccess.DBInNum(If(v("IsUnknown"), "0"), False)
            sql &= ", @IsCustom = " & o.DataAccess.DBInNum(If(v("IsCustom"), "0"), False)
        End If
        sql &= ", @DisplayOrder = " & o.DataAccess.DBInNum(displayOrder, False)
        Return o.DataAccess.ExecuteSQLFromWeb(sql)
    End Function

    ''' <summary>
    ''' The edit, delete and move buttons of a list act on its selected item, so they follow the
    ''' selection.
    ''' </summary>
    Private Sub lst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstStatusButtons.SelectedIndexChanged, lstReturningButtons.SelectedIndexChanged,
            lstViews.SelectedIndexChanged, lstGuestQuestions.SelectedIndexChanged
        ' Shared by four lists. The buttons that act on a selected item are enabled only while
        ' that list has a selection, and the last branch covers lstGuestQuestions.
        Dim selected As Boolean = CType(sender, ListView).SelectedItems.Count > 0
        If sender Is lstStatusButtons Then
            cmdEditStatusButton.Enabled = selected : cmdDeleteStatusButton.Enabled = selected : cmdUpStatus.Enabled = selected : cmdDownStatus.Enabled = selected
        ElseIf sender Is lstReturningButtons Then
            cmdEditReturningButton.Enabled = selected : cmdDeleteReturningButton.Enabled = selected : cmdUpReturning.Enabled = selected : cmdDownReturning.Enabled = selected
        ElseIf sender Is lstViews Then
            cmdEditView.Enabled = selected : cmdDeleteView.Enabled = selected
        Else
            btnEditQuestion.Enabled = selected : btnDeleteQuestion.Enabled = selected : btnUpQuestion.Enabled = selected : btnDownQuestion.Enabled = selected
        End If
    End Sub

    Private Sub lst_GotFocus(sender As Object, e As EventArgs) Handles lstStatusButtons.GotFocus, lstReturningButtons.GotFocus, lstViews.GotFocus
        Dim lst As ListView = CType(sender, ListView)
        ' On focus, the first item is selected when there is no selection. This runs
        ' lst_SelectedIndexChanged, which enables that list's edit and delete buttons.
        If lst.SelectedItems.Count = 0 AndAlso lst.Items.Count > 0 Then lst.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Deletes the selected status button, returning button or view on the server after asking.
    ''' </summary>
    Private Sub cmdDeleteStatusButton_Click(sender As Object, e As EventArgs) Handles cmdDeleteStatusButton.Click, cmdDeleteReturningButton.Click, cmdDeleteView.Click
        Try
            Dim sql As String
            ' Each branch returns before asking when nothing is selected. A view's Tag holds its
            ' key, while SelectedSys reads the key column of the selected button row, and a
            ' negative result means no selection.
            If sender Is cmdDeleteView Then
                If lstViews.SelectedItems.Count = 0 Then Return
                sql = "EXEC eb_Views_Delete @ViewSys = " & o.DataAccess.DBInNum(lstViews.SelectedItems(0).Tag.ToString, False)
            ElseIf sender Is cmdDeleteStatusButton Then
                If SelectedSys(lstStatusButtons, "StatusButtonSys") < 0 Then Return
                sql = "EXEC eb_StatusButtons_Delete @StatusButtonSys = " & o.DataAccess.DBInNum(SelectedSys(lstStatusButtons, "StatusButtonSys"), False)
            Else
                If SelectedSys(lstReturningButtons, "ReturningButtonSys") < 0 Then Return
                sql = "EXEC eb_ReturningButtons_Delete @ReturningButtonSys = " & o.DataAccess.DBInNum(SelectedSys(lstReturningButtons, "ReturningButtonSys"), False)
            End If
            ' The question is asked only after the command is built. Its default button is No, so
            ' pressing Enter does not delete.
            If MessageBox.Show("Delete the selected item?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
            ' A failed delete shows an error, but the list is still reloaded below, so it shows
            ' what the server holds.
            If Not o.DataAccess.ExecuteSQLFromWeb(sql) Then
                AdvMessageBox.Show("The item could not be deleted.", "Error", AdvMessageBoxIcon.Error)
            End If
            If sender Is cmdDeleteView Then
                LoadViewsTabForServerChange()
            ElseIf sender Is cmdDeleteStatusButton Then
                LoadStatusButtonsTab(Nothing)
            Else
                LoadReturningButtonsTab(Nothing)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A visitor question is removed by making it no longer current; system questions stay.
    ''' </summary>
    Private Sub btnDeleteQuestion_Click(sender As Object, e As EventArgs) Handles btnDeleteQuestion.Click
        Try
            If lstGuestQuestions.SelectedItems.Count = 0 Then Return
            ' The list items carry their BDQuestion objects in Tag.
            Dim question As BDQuestion = CType(lstGuestQuestions.SelectedItems(0).Tag, BDQuestion)
            If question.IsSystem Then
                AdvMessageBox.Show("A system question cannot be deleted; it can be hidden instead.", "Delete", AdvMessageBoxIcon.Information)
                Return
            End If
            If MessageBox.Show("Delete the question """ & question.QuestionText & """?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
            ' The question is written back with CurrentValue False rather than removed. The list
            ' is then reloaded to show the change.
            question.CurrentValue = False
            daBoard.InsertUpdateQuestions({question})
            LoadQuestionProfile(Nothing, True)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' New, Edit (rename) and Clone act on the question profile chosen in cmbQuestionProfiles
    ''' with the name typed in txtProfileName: the first press shows that box over the list, the
    ''' next one acts; the profile lists are then reloaded.
    ''' </summary>
    Private Sub btnProfile_Click(sender As Object, e As EventArgs) Handles btnProfileNew.Click, btnProfileEdit.Click, btnProfileClone.Click
        Try
            Dim name As String = txtProfileName.Text.Trim
            Dim profile As BDQuestionProfile = TryCast(cmbQuestionProfiles.SelectedItem, BDQuestionProfile)
            ' The first press only opens txtProfileName. Edit pre-fills it with the selected
            ' profile's name, while New and Clone start empty. The next press, with the box
            ' visible, performs the action.
            If Not txtProfileName.Visible Then
                txtProfileName.Text = If(sender Is btnProfileEdit AndAlso profile IsNot Nothing, profile.ProfileName, String.Empty)
                txtProfileName.Visible = True
                txtProfileName.Focus()
                Return
            End If
            ' An empty or all-blank name shows a message and keeps the box open.
            If name = String.Empty Then
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.ValueRequired), "Error", AdvMessageBoxIcon.Error)
                Return
            End If
            ' New needs no selected profile. Edit and Clone return quietly when none is selected,
            ' leaving the box visible.
            If sender Is btnProfileNew Then
                mQuestionProfileMode = QuestionProfileMode.NEW_
                daBoard.InsertUpdateQuestionProfile(Nothing, CInt(g_OrganizationSys), name, Nothing)
            ElseIf profile Is Nothing Then
                Return
            ElseIf sender Is btnProfileEdit Then
                mQuestionProfileMode = QuestionProfileMode.EDIT
                daBoard.InsertUpdateQuestionProfile(profile.QuestionProfileSys, CInt(g_OrganizationSys), name, profile.ScreeningSettingSys)
            Else
                mQuestionProfileMode = QuestionProfileMode.CLONE
                daBoard.CloneQuestionProfile(CInt(g_OrganizationSys), name, profile.QuestionProfileSys)
            End If
            ' mQuestionProfileMode names the action only while its server call runs. If a call
            ' throws, the Catch logs it, and the mode and the visible box stay as they were.
            mQuestionProfileMode = QuestionProfileMode.NORMAL
            txtProfileName.Text = String.Empty
            txtProfileName.Visible = False
            ' The profile lists are reloaded through the worker. If it is already busy, this press
            ' starts no reload.
            If Not bwLoadTabSettings.IsBusy Then bwLoadTabSettings.RunWorkerAsync()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the question profile chosen in cmbQuestionProfiles after asking; the kiosk's active
    ''' profile is kept.
    ''' </summary>
    Private Sub btnProfileDelete_Click(sender As Object, e As EventArgs) Handles btnProfileDelete.Click
        Try
            Dim profile As BDQuestionProfile = TryCast(cmbQuestionProfiles.SelectedItem, BDQuestionProfile)
            If profile Is Nothing Then Return
            ' The check uses the stored active profile, not the combo's selection, so the profile
            ' the kiosk currently uses cannot be deleted from here.
            If profile.QuestionProfileSys = g_ActiveQuestionProfile Then
                AdvMessageBox.Show("The active question profile cannot be deleted.", "Delete", AdvMessageBoxIcon.Information)
                Return
            End If
            If MessageBox.Show("Delete the question profile """ & profile.ProfileName & """?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return
            If Not o.DataAccess.ExecuteSQLFromWeb("EXEC eb_QuestionProfiles_Delete @QuestionProfileSys = " & o.DataAccess.DBInNum(profile.QuestionProfileSys, False)) Then
                AdvMessageBox.Show("The question profile could not be deleted.", "Error", AdvMessageBoxIcon.Error)
            End If
            ' Reloaded even after a failed delete so the combos show what the server holds.
            If Not bwLoadTabSettings.IsBusy Then bwLoadTabSettings.RunWorkerAsync()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnGuestSignInAlertCustomList_Click(sender As Object, e As EventArgs) Handles btnGuestSignInAlertCustomList.Click
        ' The dialog starts from the current list. On OK, the new list replaces the global at
        ' once, before any save, so the global already holds it even if the user later declines
        ' saving.
        Using alertList As New frmGuestSignInAlertList(g_GuestAlertCustomUserList)
            If alertList.ShowDialog(Me) = DialogResult.OK Then
                g_GuestAlertCustomUserList = alertList.ContactToSeeList
                saveGuestAlertOverrideSettings = True
                adminChanged = True
            End If
        End Using
    End Sub

    Private Sub cmdRegister_Click(sender As Object, e As EventArgs) Handles cmdRegister.Click
        Using registration As New frmRegistration
            registration.ShowDialog(Me)
        End Using
    End Sub

    Private Sub cmdAssignCard_Click(sender As Object, e As EventArgs) Handles cmdAssignCard.Click
        Main.o.LoadForm.CardEnrollment()
    End Sub

    Private Sub cmdRegisterFingerprint_Click(sender As Object, e As EventArgs) Handles cmdRegisterFingerprint.Click
        Main.o.LoadForm.FingerPrintEnrollment(True)
    End Sub

    ''' <summary>
    ''' The label templates of the organization, as the designer stores them on the server.
    ''' </summary>
    Private Sub btnRefreshTemplates_Click(sender As Object, e As EventArgs) Handles btnRefreshTemplates.Click
        Try
            ' The fetched templates are kept in PrintTemplates. The combo is cleared and refilled,
            ' and the template whose Name equals the stored template value is selected. If the
            ' fetch throws, the combo keeps its previous items.
            PrintTemplates = DataSetEx.ToList(Of BDTemplate)(daBoard.GetReportTemplateList(CInt(g_OrganizationSys), Nothing))
            cmbPrintTemplates.Items.Clear()
            For Each template As BDTemplate In PrintTemplates
                Dim index As Integer = cmbPrintTemplates.Items.Add(template)
                If template.Name = g_LabelPrintingTemplatePath Then cmbPrintTemplates.SelectedIndex = index
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub btnDesignerTemplates_Click(sender As Object, e As EventArgs) Handles btnDesignerTemplates.Click
        Try
            ' After the designer closes, the list is refreshed so templates added or removed in it
            ' appear.
            Using designer As New PrintingLabels.Forms.TemplateSelector(CInt(g_OrganizationSys), 0)
                designer.ShowDialog(Me)
            End Using
            btnRefreshTemplates_Click(sender, e)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renders the chosen template (a file typed in txtTemplatePath, else the selected server
    ''' template) into PictureBoxTemplate and lists its fields with the user field linked to each.
    ''' </summary>
    Private Sub btnPreviewTemplate_Click(sender As Object, e As EventArgs) Handles btnPreviewTemplate.Click
        Try
            ' A path in txtTemplatePath wins. Otherwise the selected server template's bytes are
            ' written to the temp folder under the template's name, overwriting any file of that
            ' name, and previewed from there.
            Dim fileName As String = txtTemplatePath.Text.Trim
            Dim template As BDTemplate = TryCast(cmbPrintTemplates.SelectedItem, BDTemplate)
            If fileName = String.Empty AndAlso template IsNot Nothing AndAlso template.TemplateData IsNot Nothing Then
                fileName = IO.Path.Combine(IO.Path.GetTempPath(), template.Name)
                IO.File.WriteAllBytes(fileName, template.TemplateData)
            End If
            ' With no file to show, the current preview is left as it was.
            If fileName = String.Empty OrElse Not IO.File.Exists(fileName) Then Return
            ' One PrintingLabel is created on first use and re-initialized for each preview.
            If m_PrintingLabel Is Nothing Then m_PrintingLabel = New PrintingLabels.PrintingLabel
            m_PrintingLabel.Initialize(fileName)
            ' The previous rendering is disposed before it is replaced. The null-conditional call
            ' covers the first preview, when there is no previous image yet.
            m_templateImage?.Dispose()
            m_templateImage = m_PrintingLabel.RenderToPngImage()
            PictureBoxTemplate.Image = m_templateImage
            dgvTemplateFields.Rows.Clear()
            ' The user-field choices are built only once per form. A first row with Sys 0 and an
            ' empty name gives fields with no linked user field a blank choice.
            If ColumnUserField.DataSource Is Nothing Then
                Dim userFields As New DataTable
                userFields.Columns.Add("Sys", GetType(Integer))
                userFields.Columns.Add("Name", GetType(String))
                userFields.Rows.Add(0, String.Empty)
                ' Each custom column of the organization becomes a choice, keyed by
                ' CustomColumnSys and shown by its ToString.
                For Each cc As BDCustomColumns In DataSetEx.ToList(Of BDCustomColumns)(daBoard.SearchCustomColumns(Nothing, , , True, , , , , g_OrganizationSys, , , , True))
                    userFields.Rows.Add(cc.CustomColumnSys, cc.ToString)
                Next
                ColumnUserField.DataSource = userFields
                ColumnUserField.ValueMember = "Sys"
                ColumnUserField.DisplayMember = "Name"
            End If
            For Each objectName As String In m_PrintingLabel.ObjectNames
                ' Each template object becomes a row holding its name, its linked user field from
                ' GetLabelTemplateUserField, and its name again. A linked key missing from the
                ' choices raises DataError, which dgvTemplateFields_DataError absorbs.
                dgvTemplateFields.Rows.Add(objectName, GetLabelTemplateUserField(fileName, objectName), objectName)
            Next
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
