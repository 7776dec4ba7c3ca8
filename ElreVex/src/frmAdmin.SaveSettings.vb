Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32.TaskScheduler
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Deployment.Application
Imports HelperLibrary.BasicDialogBox
Imports HelperLibrary.EnumManager
Imports HelperLibrary.Convert
Imports HelperLibrary.SystemColors
Imports HelperLibrary.Utility
Imports HelperLibrary
Imports PrintingLabels
Imports DAEIOBoard
Imports PrintingLabels.PrintingLabels
Imports RelayFormApp.RelayForm
Imports RelayFormApp.CR5400
Imports EBInstaller.Installer
Imports EBInstaller.InstallerPrefs
Imports EBInstaller.TaskSchedulerServer
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Linq
Imports System.Threading.Tasks.Task
Imports Microsoft.Web.WebView2.Core
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Forms
Imports ElreVex.Main
Imports SystemColors = HelperLibrary.SystemColors
Imports HardwareAgentAdmin
Imports ElreVex.VisitorPhotoForm 'only because it has a method that conflicts with the NetworkService class included in the Callerid project
Imports System.ServiceModel
Imports WindowsFormsIntegration
Imports EBWpfLibrary
Imports TemperatureServiceHost
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.ServiceModel.Description
Imports Sytaria.IDCheck
Imports DevExpress.XtraEditors.Repository

Partial Public Class frmAdmin
    Inherits frmBase

    ''' <summary>
    ''' Retrieves all the TextBox values and saves them in the registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SaveSettings() As Boolean
        ' This holds the result of SaveDBSettings and becomes the return value. It stays False if
        ' validation fails or an exception ends the save early.
        Dim continueFlushToRegistry As Boolean = False


        ' Update repaints the label at once, so the saving message shows while the rest of this
        ' method runs on the UI thread.
        lblMessage.Visible = True
        lblMessage.Text = GlobalMessages.GetText(GlobalMessages.LabelMessages.SavingSettings)
        lblMessage.Update()

        'Make sure that the auto logoff period is valid
        Try
            ' The check runs before any registry write, so a rejected value leaves the registry
            ' and globals untouched. Values below 5 are refused; for example "4" is refused and
            ' "5" passes. Empty, non-numeric or out-of-range text makes Integer.Parse throw, which
            ' shows a different message below.
            If Integer.Parse(txtAutoLogOff.Text.Trim) < 5 Then
                Me.tabAdmin.SelectedIndex = Me.tabAdmin.TabPages.IndexOf(Me.tabStatus)
                txtAutoLogOff.Focus()
                AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.AutomaticLogoffPeriodLimit), "Error", AdvMessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            tabAdmin.SelectedTab = tabStatus
            txtAutoLogOff.Focus()
            AdvMessageBox.Show(GlobalMessages.GetText(GlobalMessages.PromptMessages.EnterValidAutomaticLogoffPeriod), "Error", AdvMessageBoxIcon.Error)
            Return False
        End Try

        ' An exception anywhere in this block stops the save partway. Values written before it
        ' stay in the registry and globals, and later ones keep their previous values.
        Try
            Dim e As Encryption = New Encryption()
            ' The normalized address is written back into the text box, so the form shows exactly
            ' what is stored.
            txtServer.Text = o.DataAccess.FormatServerAddress(txtServer.Text)
            g_strEIOBoardServer = txtServer.Text
            'Save the server address in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Server", g_strEIOBoardServer)
            g_UserName = txtUserName.Text
            'Save the user name in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AdminUserName", g_UserName)
            ' The global keeps the plain text, and only the registry copy is encrypted.
            g_Password = txtPassword.Text
            'Save the password in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AdminPassword", e.Encrypt(g_Password))
            ' The master password comes from the global, not from a control. It is encrypted again
            ' on every save.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AdminMasterPassword", e.Encrypt(g_adminMasterPassword))
            ' OrganizationSys comes from the global and is copied both to the current user and to
            ' the registry.
            o.CurrentUser.OrganizationSys = g_OrganizationSys.ToString()
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "OrganizationSys", g_OrganizationSys.ToString())
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "OrganizationHealthCareEnabled", g_OrganizationHealthCareEnabled)
            ' Registry.SetValue stores a Boolean as REG_SZ text "True"/"False", not as a number.
            ' Only Int32 values become REG_DWORD, so readers of these keys must parse text.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowOpenAppButton", chkShowOpenApp.Checked)
            g_ShowOpenAppButton = chkShowOpenApp.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowOpenMusteringButton", chkShowOpenMustering.Checked)
            g_ShowOpenMusteringButton = chkShowOpenMustering.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowMainScreenWindowed", chkMainWindowed.Checked)
            g_ShowMainScreenWindowed = chkMainWindowed.Checked
            ' SelectedItem must not be Nothing, or the outer Catch aborts the rest of the save.
            ' "Patient Check In" is stored as "Visitor Login", so both captions map to the same
            ' startup form value.
            Dim strStartUp = cboStartupScreen.SelectedItem.ToString.Replace("Patient Check In", "Visitor Login")
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StartUpForm", strStartUp)
            g_StartUpForm = strStartUp

            'Save the default view value in the registry
            For i As Integer = 0 To lstViews.Items.Count - 1
                If lstViews.Items(i).Checked Then
                    g_DefaultView = Integer.Parse(lstViews.Items(i).Tag.ToString)
                    Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DefaultView", g_DefaultView)
                    Exit For
                End If
            Next

            'Save the show developer settings in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "HTMLDeveloper", chkHTMLDeveloper.Checked)
            g_HTMLDeveloper = chkHTMLDeveloper.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ValidateUserLoginAgainstUserPINOnly", chkValidateUserLoginAgainstUserPINOnly.Checked)
            g_blnValidateUserLoginAgainstUserPINOnly = chkValidateUserLoginAgainstUserPINOnly.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "PINRequired", chkRequirePINwithUserID.Checked)
            g_blnPINRequiredWithUserID = chkRequirePINwithUserID.Checked
            ' PIN-only login and PIN-with-badge cannot both be on. The badge checkbox is cleared
            ' on the form before it is read, so the registry, the global and the screen all end up
            ' False.
            If chkValidateUserLoginAgainstUserPINOnly.Checked AndAlso chkRequirePINwithBadge.Checked Then
                chkRequirePINwithBadge.Checked = False
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "PINRequiredForBadge", chkRequirePINwithBadge.Checked)
            g_blnPINRequiredWithBadge = chkRequirePINwithBadge.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "PINRequiredForStatusViewUpdate", chkRequirePINwithStatusViewUpdate.Checked)
            g_blnPINRequiredWithStatusViewUpdate = chkRequirePINwithStatusViewUpdate.Checked


            'Save the show keyboard setting for user ID and PIN entry on user log in in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowFullKeyboardForID", chkShowFullKeyboardForID.Checked)
            g_ShowFullKeyboardForID = chkShowFullKeyboardForID.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowFullKeyboardForPIN", chkShowFullKeyboardForPIN.Checked)
            g_ShowFullKeyboardForPIN = chkShowFullKeyboardForPIN.Checked


            'Save the show customer selection value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowCustomerSelection", chkShowCustomerSelection.Checked)
            g_ShowCustomerSelection = chkShowCustomerSelection.Checked

            'Save the Default Location value in the registry
            If cmbShowLocationSelection.SelectedItem IsNot Nothing Then
                ' Nothing is written when no location is selected, so the previous value is kept.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowLocationSelection", CType(cmbShowLocationSelection.SelectedItem, Location).LocationSys)
                g_ShowLocationSelection = CType(cmbShowLocationSelection.SelectedItem, Location).LocationSys
            End If

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "PromptLocationForStatusUpdate", chkPromptLocationForStatusUpdate.Checked)
            g_PromptLocationForStatusUpdate = chkPromptLocationForStatusUpdate.Checked

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "RequireLocationForStatusUpdate", chkRequireLocationForStatusUpdate.Checked)
            g_RequireLocationForStatusUpdate = chkRequireLocationForStatusUpdate.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ClearLocationIfStatusIsSetToClear", chkClearLocationIfStatusIsSetToClear.Checked)
            g_ClearLocationIfStatusIsSetToClear = chkClearLocationIfStatusIsSetToClear.Checked

            'Save the Show User Picture Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowUserPicture", chkShowUserPicture.Checked)
            g_ShowUserPicture = chkShowUserPicture.Checked

            'Save the Show Time Records Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowTimeRecords", chkShowTimeRecords.Checked)
            g_ShowTimeRecords = chkShowTimeRecords.Checked

            'Save the Show Status View Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableStatusView", chkEnableStatusView.Checked)
            g_EnableStatusView = chkEnableStatusView.Checked

            'Save the Show Marquee Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableMarquee", chkEnableMarquee.Checked)
            g_EnableMarquee = chkEnableMarquee.Checked

            'Save the Mask User ID value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "MaskUserId", chkMaskUserId.Checked)
            g_MaskUserId = chkMaskUserId.Checked

            'Save the Show Help Button Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowHelpButton", chkShowHelpButton.Checked)
            g_ShowHelpButton = chkShowHelpButton.Checked

            'Save the Show Event Log Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableLog", chkEnableLog.Checked)
            ' InitLog runs only when the setting actually changes, not on every save.
            If g_EnableLog <> chkEnableLog.Checked Then
                g_EnableLog = chkEnableLog.Checked
                InitLog()
            End If
            'Save the Enable Punch Software to Refresh Status View Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowPunchSoftwareToRefreshStatusView", chkAllowPunchSoftwareToRefreshStatusView.Checked)
            g_AllowPunchSoftwareToRefreshStatusView = chkAllowPunchSoftwareToRefreshStatusView.Checked
            'Save the Enable Status Changes from the Status View Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowStatusChangesFromTheStatusView", chkAllowStatusChangesFromTheStatusView.Checked)
            g_AllowStatusChangesFromTheStatusView = chkAllowStatusChangesFromTheStatusView.Checked

            'Save the Show Time Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowTime", chkShowServerTime.Checked)
            g_ShowServerTime = chkShowServerTime.Checked

            ' This check must run after g_StartUpForm is assigned above and before the meeting
            ' room flag is written below. A "Resource Availability" startup screen, matched
            ' case-insensitively, forces the meeting room display on.
            If g_StartUpForm.ToLower = "resource availability" AndAlso chkMeetingRoomDisplayEnabled.Checked = False Then chkMeetingRoomDisplayEnabled.Checked = True

            'Save the Meeting Room Display Enabled Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "MeetingRoomDisplayEnabled", chkMeetingRoomDisplayEnabled.Checked)
            g_MeetingRoomDisplayEnabled = chkMeetingRoomDisplayEnabled.Checked
            'Save the Meeting Room Display Resource Id Value in the Registry
            If cmbMeetingRoomResource.SelectedItem IsNot Nothing Then
                ' Nothing is written when no resource is selected, so the previous value is kept.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "MeetingRoomDisplayResourceSys", CType(cmbMeetingRoomResource.SelectedItem, DAEIOBoard.BasicData.BDResource).ResourceSys)
                g_MeetingRoomDisplayResourceSys = CType(cmbMeetingRoomResource.SelectedItem, DAEIOBoard.BasicData.BDResource).ResourceSys
            End If

            'ID Card Scanner settings
            g_EnableIDCardScanner = chkEnableIdCardScanner.Checked
            'Save the Enable ID Card Scanner Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableIDCardScanner", g_EnableIDCardScanner)
            ' CType of Nothing to String gives Nothing, and Registry.SetValue throws
            ' ArgumentNullException for a null value. An unselected source is therefore saved as
            ' an empty string.
            g_IDCardScannerSourceName = CType(cmbIDCardScannerSource.SelectedItem, String)
            If g_IDCardScannerSourceName Is Nothing Then
                g_IDCardScannerSourceName = ""
            End If
            'Save the ID Card Scanner Source Name Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IDCardScannerSourceName", g_IDCardScannerSourceName)
            ' The value is cast to Integer so the registry stores a DWORD.
            g_IDCardScannerColorSetting = cmbIdCardScannerColor.SelectedItemTag
            'Save the ID Card Scanner Color Setting Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IDCardScannerColorSetting", CType(g_IDCardScannerColorSetting, Integer))
            ' With no selection, CType(Nothing, Integer) yields 0, so 0 is saved as the DPI.
            g_IDCardScannerDpi = CType(cmbIdCardScannerDpi.SelectedItem, Integer)
            'Save the ID Card Scanner Dpi Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IDCardScannerDpi", g_IDCardScannerDpi)
            'Save the Screen Locking Enabled Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingEnabled", chkScreenLockingEnabled.Checked)
            g_ScreenLockingEnabled = chkScreenLockingEnabled.Checked
            'Save the Screen Locking Show On Startup Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingShowOnStartup", chkScreenLockingShowOnStartup.Checked)
            g_ScreenLockingShowOnStartup = chkScreenLockingShowOnStartup.Checked
            'Save the Screen Locking Use Auth User For Audit Trail Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail", chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Checked)
            g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail = chkScreenLockingUponUnlockScreenUseAuthUserForAuditTrail.Checked
            'Save the Screen Locking Unlock Sequence Ctrl Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingUnlockSeqCtrl", chkScreenLockingUnlockSeqCtrl.Checked)
            g_ScreenLockingUnlockSeqCtrl = chkScreenLockingUnlockSeqCtrl.Checked
            'Save the Screen Locking Unlock Sequence Alt Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingUnlockSeqAlt", chkScreenLockingUnlockSeqAlt.Checked)
            g_ScreenLockingUnlockSeqAlt = chkScreenLockingUnlockSeqAlt.Checked
            'Save the Screen Locking Unlock Sequence Shift Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingUnlockSeqShift", chkScreenLockingUnlockSeqShift.Checked)
            g_ScreenLockingUnlockSeqShift = chkScreenLockingUnlockSeqShift.Checked
            'Save the Screen Locking Unlock Sequence Key Value in the Registry
            If cmbScreenLockingUnlockSeqKey.SelectedItem IsNot Nothing Then
                ' The unlock key is stored only when one is selected; otherwise the previous key
                ' stays.
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreenLockingUnlockSeqKey", Convert.ToString(cmbScreenLockingUnlockSeqKey.SelectedItem))
                g_ScreenLockingUnlockSeqKey = Convert.ToString(cmbScreenLockingUnlockSeqKey.SelectedItem)
            End If
            'Save the Status Comment Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StatusComment", chkStatusComment.Checked)
            g_StatusComment = chkStatusComment.Checked

            'Save the Comment Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "Comment", txtComment.Text.Trim)
            g_Comment = txtComment.Text.Trim()

            'Save the Auto LogOff Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AutoLogOffAfter", Integer.Parse(txtAutoLogOff.Text.Trim))
            ' This parse repeats the one in the check at the top of the function, on the same
            ' trimmed text.
            g_AutoLogOffAfter = Integer.Parse(txtAutoLogOff.Text.Trim)

            'Save the Show Comment in Logged In Form Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowCommentInLoggedInForm", chkShowCommentInLoggedIn.Checked)
            g_ShowCommentInLoggedInForm = chkShowCommentInLoggedIn.Checked

            'Save the Show Last Updated Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowLastUpdatedInLoggedInForm", chkShowLastUpdatedInLoggedIn.Checked)
            g_ShowLastUpdatedInLoggedInForm = chkShowLastUpdatedInLoggedIn.Checked

            'Save the Show Paid UnPaid Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowPaidUnPaid", chkShowPaidUnPaid.Checked)
            g_ShowPaidUnPaid = chkShowPaidUnPaid.Checked
            'Save the Require Comment Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "RequireComment", chkRequireComment.Checked)
            g_RequireComment = chkRequireComment.Checked
            'Save the Enable Notes Button Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowNotesButton", chkShowNotes.Checked)
            g_ShowNotesButton = chkShowNotes.Checked

            'only save comms settings if it had actually loaded
            'in other words the tab was clicked and it was validated and it was loaded once,
            'if it hasn't been clicked or validated then it wouldn't have been refreshed from the db,
            'we moved the save to db to being immediate upon control change, this now created some problems when the controls are simulateously updated
            If commsSettingsLoaded Then
                SaveCommsSettings()
            End If

            'only save Door settings if it had actually loaded
            If doorSettingsLoaded Then
                SaveDoorSettings()
            End If

            'Save the Active Question Profile in the Registry
            If cmbQuestionProfiles.SelectedItem IsNot Nothing Then
                ' SelectedItem is an Object, so QuestionProfileSys is resolved by late binding. An
                ' item without that member throws, and the outer Catch ends the save.
                g_ActiveQuestionProfile = cmbQuestionProfiles.SelectedItem.QuestionProfileSys
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "QuestionProfile", g_ActiveQuestionProfile)
            End If


            'Save the Secondary Language in the Registry
            ' - Default to "None"
            If cmbSecondLanguage.SelectedItem IsNot Nothing Then
                ' A selected item that is not a BDLocale saves -1. With nothing selected, the
                ' previous setting is kept.
                Dim pendingSecondaryLanguageId As Integer = -1
                If TypeOf cmbSecondLanguage.SelectedItem Is DAEIOBoard.BasicData.BDLocale Then
                    pendingSecondaryLanguageId = cmbSecondLanguage.SelectedItem.LocaleSys
                End If
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "SecondaryLanguage", pendingSecondaryLanguageId)
                g_SecondaryLanguage = pendingSecondaryLanguageId
            End If


            If cmbDefaultLocale.SelectedItem IsNot Nothing Then
                ' As with the secondary language, a non-BDLocale item saves -1 and no selection
                ' keeps the previous value.
                Dim pendingDefaultLocalization As Integer = -1
                If TypeOf cmbDefaultLocale.SelectedItem Is DAEIOBoard.BasicData.BDLocale Then
                    pendingDefaultLocalization = cmbDefaultLocale.SelectedItem.LocaleSys
                End If
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DefaultLocalization", pendingDefaultLocalization)
                g_DefaultLocalization = pendingDefaultLocalization
            End If


            ''Save the Doc Scanner Store Image Settings
            SaveDocScannerStoreImageSettings()

            'save the settings that have been changed to the cr5400
            CheckCR5400SettingsForUpdates()

            'Save the 2D only barcode settings to the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "2DBarcodesOnly", chk2DOnly.Checked)
            g_2DBarcodesOnly = chk2DOnly.Checked


            'Save the collect government ID to the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "collectGovernmentID", collectGovernmentID.Checked)
            g_collectGovernmentID = collectGovernmentID.Checked


            'Save the relay form settings in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "enableCR5400", chkEnableCR5400.Checked)
            g_enableCR5400 = chkEnableCR5400.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "enableCR5400SendImage", chkCR5400SendImage.Checked)
            g_enableCR5400SendImage = chkCR5400SendImage.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "enableCR5400Logging", chkEnableCR5400Logging.Checked)
            g_enableCR5400Logging = chkEnableCR5400Logging.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "startCR5400OnStartup", chkStartCR5400OnStartup.Checked)
            g_startCR5400OnStartup = chkStartCR5400OnStartup.Checked

            'Save the Play Buzzer On Failed Sign In
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "PlaySoundOnFailedSignIn", chkPlaySoundOnFailedSignIn.Checked)
            g_playSoundOnFailedSignIn = chkPlaySoundOnFailedSignIn.Checked
            'visitor login
            'Save the Visitor Login Enabled value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestLoginEnabled", chkGuestLoginEnabled.Checked)
            g_GuestLoginEnabled = chkGuestLoginEnabled.Checked
            'Save the Visitor Sign Out Enabled value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSignOutEnabled", chkSignOutEnabled.Checked)
            g_GuestSignOutEnabled = chkSignOutEnabled.Checked
            'Save the Visitor Watchlist enabled Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WatchlistEnabled", chkWatchlistEnabled.Checked)
            g_WatchlistEnabled = chkWatchlistEnabled.Checked
            'Save the Visitor Watchlist Email in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WatchlistEmail", txtWatchlistEmail.Text.Trim)
            g_WatchlistEmail = txtWatchlistEmail.Text.Trim

            'Save the Anonymous Visitor Name Setting in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AnonymousVisitorNameEnabled", chkAnonymousVisitorName.Checked)
            g_AnonymousVisitorName = chkAnonymousVisitorName.Checked
            'Save the Anonymous Visitor Name Setting in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AnonymousVisitorName", txtAnonymousVisitorName.Text.Trim)
            g_strAnonymousVisitorName = txtAnonymousVisitorName.Text.Trim
            'Save the Show Language Button On Guest Forms value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestShowLanguageButton", chkShowLanguageButton.Checked)
            g_GuestShowLanguageButton = chkShowLanguageButton.Checked
            'Save the Show Language Button For Staff value in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffShowLanguageSelect", chkShowLanguageForStaff.Checked)
            g_StaffShowLanguageSelect = chkShowLanguageForStaff.Checked

            'Save the unique visitor check options to the registry
            Dim guestUniqueVisitorFilter As Main.UniqueVisitorFilters = Main.UniqueVisitorFilters.Name

            ' The first checked option wins in this order. With none checked, Name is saved.
            If rbtnGuestUniqueVisitorNameAndDOB.Checked Then
                guestUniqueVisitorFilter = Main.UniqueVisitorFilters.NameAndDOB
            ElseIf rbtnGuestUniqueVisitorNameAndCompany.Checked Then
                guestUniqueVisitorFilter = Main.UniqueVisitorFilters.NameAndCompany
            ElseIf rbtnGuestUniqueVisitorNameAndPhone.Checked Then
                guestUniqueVisitorFilter = Main.UniqueVisitorFilters.NameAndPhone
            ElseIf rbtnGuestUniqueVisitorNameAndGovernmentID.Checked Then
                guestUniqueVisitorFilter = Main.UniqueVisitorFilters.NameAndGovernmentID
            End If

            ' The enum is converted with CInt so it is stored as a DWORD.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestUniqueVisitorFilter", CInt(guestUniqueVisitorFilter))
            g_GuestUniqueVisitorFilter = guestUniqueVisitorFilter

            'Save the Guest Summary Enabled Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSummaryEnabled", chkGuestSummaryEnabled.Checked)
            g_GuestSummaryEnabled = chkGuestSummaryEnabled.Checked

            'Save the Guest Summary Page Location
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSummaryPageLocation", txtGuestSummaryPageLocation.Text)
            g_GuestSummaryPageLocation = txtGuestSummaryPageLocation.Text

            'Save the Custom Sound on failed sign in path in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "CustomSoundOnFailedSignInPath", txtCustomSoundPath.Text)
            g_CustomSoundOnFailedSignInPath = txtCustomSoundPath.Text

            'Save the User Type selected for Guests in the Registry
            Dim selectedUt As UserTypes = CType(cmbUserTypes.SelectedItemTag, UserTypes)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestUserTypeOption", CInt(selectedUt))
            g_GuestUserTypeOption = selectedUt

            'Save the Status selected for Guests in the Registry
            Dim selectedStatus As Integer = -1
            ' No selected tag saves -1.
            If cmbGuestStatuses.SelectedItemTag IsNot Nothing Then
                selectedStatus = CType(cmbGuestStatuses.SelectedItemTag, DAEIOBoard.BasicData.BDStatus).StatusSys
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestStatusOption", selectedStatus)
            g_GuestStatusOption = selectedStatus

            Dim selectedAfterPreregStatus As Integer = -1
            ' This reads SelectedItem, not SelectedItemTag, so this combo's items must themselves
            ' be BDStatus objects. No selection saves -1.
            If cmbGuestStatusesAfterPreregistered.SelectedItem IsNot Nothing Then
                selectedAfterPreregStatus = CType(cmbGuestStatusesAfterPreregistered.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            End If
            g_GuestStatusAfterPreregisteredOption = selectedAfterPreregStatus
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestStatusesAfterPreregisteredOption", g_GuestStatusAfterPreregisteredOption)

            'Save the Group selected for Guests in the Registry
            Dim selectedGroup As Integer = -1
            ' No selected tag saves -1.
            If cmbGuestGroups.SelectedItemTag IsNot Nothing Then
                selectedGroup = CType(cmbGuestGroups.SelectedItemTag, Group).GroupSys
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestGroupOption", selectedGroup)
            g_GuestGroupOption = selectedGroup

            'Save the Location selected for Guests in the Registry
            Dim selectedLocation As Integer = -1
            ' No selected tag saves -1.
            If cmbGuestLocations.SelectedItemTag IsNot Nothing Then
                selectedLocation = CType(cmbGuestLocations.SelectedItemTag, Location).LocationSys
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestLocationOption", selectedLocation)
            g_GuestLocationOption = selectedLocation
            'Reset the selected Here to See List for Guests
            g_GuestHereToSeeList = Nothing
            'Reset the selected Here to See Profile for Guests
            g_GuestHereToSeeProfile = Nothing
            'save the Hide Back Button ON Cancel Sign In option to the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "HideBackOnCancelSignIn", chkHideBackButtonOnCancel.Checked)
            g_GuestHideBackOnCancel = chkHideBackButtonOnCancel.Checked

            'Save the guest assign badge setting in the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestAssignBadgeEnabled", chkGuestAssignBadgeEnabled.Checked)
            g_GuestAssignBadgeEnabled = chkGuestAssignBadgeEnabled.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestRequirePasswordToAssignBadge", chkGuestRequirePasswordToAssignBadge.Checked)
            g_GuestRequirePasswordToAssignBadge = chkGuestRequirePasswordToAssignBadge.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSignInHideBackButton", chkGuestSignInHideBackButton.Checked)
            g_GuestSignInHideBackButton = chkGuestSignInHideBackButton.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSignInHiddenBackClickable", chkGuestSignInHiddenBackClickable.Checked)
            g_GuestSignInHiddenBackClickable = chkGuestSignInHiddenBackClickable.Checked

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestKeyStroketoOpenMainScreen", chkGuestKeyStroketoOpenMainScreen.Checked)
            g_GuestKeyStroketoOpenMainScreen = chkGuestKeyStroketoOpenMainScreen.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestUseUserLogin", chkGuestUseUserLogin.Checked)
            g_GuestUseUserLogin = chkGuestUseUserLogin.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestShowStatusButtons", radioGuestShowStatusButtons.Checked)
            g_GuestShowStatusButtons = radioGuestShowStatusButtons.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSignInAutoConfirmEnabled", chkGuestSignInAutoConfirmEnabled.Checked)
            g_GuestSignInAutoConfirmEnabled = chkGuestSignInAutoConfirmEnabled.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestSignOutAutoConfirmEnabled", chkGuestSignOutAutoConfirmEnabled.Checked)
            g_GuestSignOutAutoConfirmEnabled = chkGuestSignOutAutoConfirmEnabled.Checked
            ' The three timeouts are written as REG_SZ text from the Decimal value, and the
            ' globals receive strings.
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestQuestionTimeout", numGuestQuestionTimeout.Value.ToString)
            g_GuestQuestionTimeout = numGuestQuestionTimeout.Value.ToString
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestConfirmTimeout", numGuestConfirmTimeout.Value.ToString)
            g_GuestConfirmTimeout = numGuestConfirmTimeout.Value.ToString
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "GuestCancelTimeout", numGuestCancelTimeout.Value.ToString)
            g_GuestCancelTimeout = numGuestCancelTimeout.Value.ToString
            'save the filter sign out by location to the registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "FilterSignOutByLocation", chkFilterSignOutByLocation.Checked)
            g_FilterSignOutByLocation = chkFilterSignOutByLocation.Checked

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowUsersHereToSeeAfterSearch", chkShowHereListOnSearch.Checked)
            g_ShowHereToSeeAfterSearch = chkShowHereListOnSearch.Checked

            Dim intHereToSeeMinSearchChars As Object = 3
            ' The parsed result is copied back as a boxed Integer, so the registry stores a DWORD.
            ' CStr of the control's Decimal must be whole-number text to parse; for example 3
            ' gives "3".
            Integer.TryParse(CStr(nudHereToSeeMinSearchChars.Value), intHereToSeeMinSearchChars)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "HereToSeeMinSearchChars", intHereToSeeMinSearchChars)
            g_HereToSeeMinSearchChars = intHereToSeeMinSearchChars

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ShowUsersSignOutAfterSearch", chkShowSignOutListOnSearch.Checked)
            g_ShowSignOutAfterSearch = chkShowSignOutListOnSearch.Checked

            Dim intGuestSignOutMinSearchChars As Object = 3
            ' This follows the same conversion as the here-to-see minimum, stored as a DWORD.
            Integer.TryParse(CStr(nudSignOutMinSearchChars.Value), intGuestSignOutMinSearchChars)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "SignOutMinSearchChars", intGuestSignOutMinSearchChars)
            g_SignOutMinSearchChars = intGuestSignOutMinSearchChars
            g_SendWelcomeMessageVisitor = chkSendWelcomeMessageVisitor.Checked
            'Save the Send Welcome Message Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "SendWelcomeMessageVisitor", g_SendWelcomeMessageVisitor)

            g_SendWelcomeMessageStaff = chkSendWelcomeMessageStaff.Checked
            'Save the Send Welcome Message Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "SendWelcomeMessageStaff", g_SendWelcomeMessageStaff)

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "UseStartsWithSearch", chkUseStartsWithSearch.Checked)
            g_UseStartsWithSearch = chkUseStartsWithSearch.Checked

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowOnlyAlphabetsInVisitorNameSearch", chkAllowOnlyAlphabetsInVisitorNameSearch.Checked)
            g_AllowOnlyAlphabetsInVisitorNameSearch = chkAllowOnlyAlphabetsInVisitorNameSearch.Checked

            'Save the screening settings to the registry
            DoSaveScreeningSettings()


            'Save the Screening Auto Credentialing Option in the Registry
            g_ScreeningAutoCredentialManagement = chkAutoCredentialManagement.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningAutoCredentialManagement", g_ScreeningAutoCredentialManagement)

            g_ScreeningAutoCredentialManagementStaff = chkAutoCredentialManagementStaff.Checked
            'Save the Screening Auto Credentialing Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ScreeningAutoCredentialManagementStaff", g_ScreeningAutoCredentialManagementStaff)

            g_DeactivateOnSignOut = chkDeactivateOnSignOut.Checked
            'Save the Option to Deactivate All Badges on Visitor Sign Out in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "DeactivateOnSignOut", g_DeactivateOnSignOut)
            'save the Allow Non-Numeric IDs (keypad/user badges) option to the registry
            g_AllowNonNumericIDs = chkAllowNonNumericIDs.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowNonNumericIDs", g_AllowNonNumericIDs)
            'Save the Option to Send Debug Messages to console from TempScanner in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "TempScannerDebug", chkTempScannerDebug.Checked)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "TempScannerLogging", chkTempScannerLogging.Checked)
            g_TempScannerDebug = chkTempScannerDebug.Checked
            ' This pushes the debug flag into the running temperature sensor service at once; the
            ' logging flag below is only stored. g_TemperatureSensorService must not be Nothing
            ' here, or the save aborts.
            g_TemperatureSensorService.IsInDebug = g_TempScannerDebug
            g_TempScannerLogging = chkTempScannerLogging.Checked

            'Save the Enable Third Party Watchlist Check option to the registry
            g_EnableThirdPartyWatchlistCheck = chkEnableThirdPartyWatchlistCheck.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableThirdPartyWatchlistCheck", g_EnableThirdPartyWatchlistCheck)

            ' Label printing values are written only when their tab has been loaded. The flag is
            ' reset here, so the next save skips this block until the tab loads again.
            If blnTabLabelPrintingLoaded = True Then
                blnTabLabelPrintingLoaded = False
                'Save the Label Printing Enabled Value in the Registry
                g_LabelPrintingEnabled = chkEnablePrinting.Checked
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingEnabled", g_LabelPrintingEnabled)
                'Save the Label Printing Print Preview Value in the Registry
                g_LabelPrintingShowPrintPreview = chkPrintPreview.Checked
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingShowPrintPreview", g_LabelPrintingShowPrintPreview)
                'Save the Label Printing Close Print Preview Value in the Registry
                g_LabelPrintingClosePrintPreview = chkClosePrintPreview.Checked
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingClosePrintPreview", g_LabelPrintingClosePrintPreview)
                'Save the Label Printing Not For Staff Value in the Registry
                g_LabelPrintingNotForStaff = chkDontPrintForStaff.Checked
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingNotForStaff", g_LabelPrintingNotForStaff)
                'Save the Label Printing Printer Name Value in the Registry
                g_LabelPrintingPrinterName = Convert.ToString(cmbPrinter.SelectedItem)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingPrinterName", g_LabelPrintingPrinterName)
                'Save the Label Template Path Value in the Registry
                'only pull from the combo if the user didn't type in a custom path
                'it should automatically fill in the path when selected
                If String.IsNullOrEmpty(txtTemplatePath.Text) Then
                    Dim selectedTemplate As BasicData.BDTemplate = Nothing
                    ' A failed cast is logged and leaves g_LabelPrintingTemplatePath at its
                    ' previous value.
                    Try
                        selectedTemplate = CType(cmbPrintTemplates.SelectedItem, BasicData.BDTemplate)
                    Catch ex As Exception
                        Log.WriteLine("[Save Settings] Exception Validating Template Path or Template Name: " & g_LabelPrintingTemplatePath)
                        Log.WriteLine(ex)
                    End Try

                    If selectedTemplate IsNot Nothing Then
                        g_LabelPrintingTemplatePath = selectedTemplate.Name
                    End If
                Else
                    g_LabelPrintingTemplatePath = txtTemplatePath.Text
                End If

                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelPrintingTemplatePath", g_LabelPrintingTemplatePath)
                'Save the Label Printing Label Alerts Enabled Value in the Registry
                g_LabelAlertsEnabled = chkSendLabelAlerts.Checked
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelAlertsEnabled", g_LabelAlertsEnabled)
                'Save the Label Printing Initial Label Count Value in the Registry
                g_LabelAlertsInitialLabelCount = Convert.ToInt32(nudInitialLabelCount.Value)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelAlertsInitialLabelCount", g_LabelAlertsInitialLabelCount)
                'Save the Label Printing Low Label Warning Value in the Registry
                g_LabelAlertsLowLabelWarning = Convert.ToInt32(nudLowLabelWarning.Value)
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelAlertsLowLabelWarning", g_LabelAlertsLowLabelWarning)
                'Save the Label Printing Email Address Value in the Registry
                g_LabelAlertsEmailAddress = txtLabelAlertEmail.Text
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LabelAlertsEmailAddress", g_LabelAlertsEmailAddress)
                SaveLabelPrintingTemplate()
            End If

            'Save the Resource Reservation Enabled Value in the Registry
            g_ResourceReservationEnabled = chkResourceReservationEnabled.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ResourceReservationEnabled", g_ResourceReservationEnabled)
            'Save the Resource Reservation Require Authentication Value in the Registry
            g_ResourceReservationReqAuth = chkResourceReservationReqAuth.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ResourceReservationReqAuth", g_ResourceReservationReqAuth)
            'Save the Resource Event Edit Enabled Value in the Registry
            g_ResourceEventEditEnabled = chkResourceEventEditEnabled.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ResourceEventEditEnabled", g_ResourceEventEditEnabled)
            'Save the Resource Event Edit Require Authentication Value in the Registry
            g_ResourceEventEditReqAuth = chkResourceEventEditReqAuth.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ResourceEventEditReqAuth", g_ResourceEventEditReqAuth)
            'Save the Room View Refresh Interval Value in the Registry
            If IsNumeric(txtRoomViewRefreshInterval.Text) AndAlso Convert.ToInt32(txtRoomViewRefreshInterval.Text) > 0 Then
                g_RoomViewRefreshInterval = CInt(txtRoomViewRefreshInterval.Text)
            Else
                g_RoomViewRefreshInterval = 5
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "RoomViewRefreshInterval", g_RoomViewRefreshInterval)
            'Save the Resource Schedule Days Value in the Registry
            If IsNumeric(txtResourceScheduleDays.Text) AndAlso Convert.ToInt32(txtResourceScheduleDays.Text) > 0 Then
                g_ResourceScheduleDays = CInt(txtResourceScheduleDays.Text)
            Else
                g_ResourceScheduleDays = 2
            End If
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "ResourceScheduleDays", g_ResourceScheduleDays)

            'Save the Webcam Name Value in the Registry
            g_WebcamName = Convert.ToString(cmbWebcam.SelectedItem)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamName", g_WebcamName)
            'Save the Webcam Take Pic At Login Beginning Value in the Registry
            g_WebcamTakePicAtLoginBeginning = chkTakePictureAtLoginBeginning.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamTakePicAtLoginBeginning", g_WebcamTakePicAtLoginBeginning)
            'Save the Webcam Take Pic At Login End Value in the Registry
            g_WebcamTakePicAtLoginEnd = chkTakePictureAtLoginEnd.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamTakePicAtLoginEnd", g_WebcamTakePicAtLoginEnd)
            'Save the Webcam Take Pic After Login Value in the Registry
            g_WebcamTakePicAfterLogin = chkTakePicturesAfterLogin.Checked
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamTakePicAfterLogin", g_WebcamTakePicAfterLogin)
            'Save the Webcam Number of Auto Pics Value in the Registry
            g_WebcamNumberOfAutoPics = Convert.ToInt32(numNumberOfPics.Value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamNumberOfAutoPics", g_WebcamNumberOfAutoPics)
            'Save the Webcam Interval Between Auto Pics Value in the Registry
            g_WebcamIntervalOfAutoPics = Convert.ToInt32(numTimeBetweenPics.Value)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamIntervalOfAutoPics", g_WebcamIntervalOfAutoPics)
            'Save the Webcam Auto Pic Save Location Value in the Registry
            g_WebcamAutoPicSaveLocation = txtWebcamFolderLocation.Text
            ' An empty or whitespace path falls back to a WebcamPictures folder under the user's
            ' Pictures folder.
            If String.IsNullOrWhiteSpace(g_WebcamAutoPicSaveLocation) Then g_WebcamAutoPicSaveLocation = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), "WebcamPictures")
            ' Only the parent directory of the configured path is checked and created; for
            ' D:\Pics\Cam that is D:\Pics.
            Dim dir As New DirectoryInfo(Path.GetDirectoryName(g_WebcamAutoPicSaveLocation))
            If Not dir.Exists() Then dir.Create()
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "WebcamAutoPicSaveLocation", g_WebcamAutoPicSaveLocation)

            'Save the Enable Offline Caching Value in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableOfflineCaching", chkEnableOfflineCaching.Checked)
            g_EnableOfflineCaching = chkEnableOfflineCaching.Checked
            'Save the Load From Cache Timeout
            Dim intLoadFromCacheTimeout As Object = 5
            ' Under late binding, TryParse writes through a temporary Integer into this Object, so
            ' the registry receives an Int32 and stores a DWORD. The text is in seconds and is
            ' saved in milliseconds; for example "5" becomes 5000.
            Integer.TryParse(txtAsyncTimeout.Text, intLoadFromCacheTimeout)
            intLoadFromCacheTimeout *= 1000
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LoadFromCacheTimeout", intLoadFromCacheTimeout)
            g_LoadAsyncTimeout = intLoadFromCacheTimeout
            'Save the Time that Kiosk will check for a DB Connection
            Dim intOfflineCacheCheck As Object = 10
            ' The interval is entered in seconds and saved in milliseconds; for example "10"
            ' becomes 10000.
            Integer.TryParse(txtOfflineCacheCheck.Text, intOfflineCacheCheck)
            intOfflineCacheCheck *= 1000
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "OfflineCheckInterval", intOfflineCacheCheck)
            g_CheckConnectionInterval = intOfflineCacheCheck

            If g_EnableOfflineCaching Then
                ' The cache refresh depends on the PIN flags and the offline caching flag assigned
                ' earlier in this function, so it must stay after them. g_blnDisableKeypadLogin is
                ' not set here and keeps whatever value it already had. With caching on and any
                ' PIN or keypad login path active, the organization user list is fetched on every
                ' save.
                If g_blnPINRequiredWithBadge OrElse g_blnPINRequiredWithStatusViewUpdate OrElse (Not g_blnDisableKeypadLogin) Then
                    Dim sql As String = "EXEC eb_GetOrganizationUsers @OrganizationSys = " & g_OrganizationSys
                    Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(sql)
                    ' The cache is written only when the load returned at least one table. A
                    ' Nothing or empty result leaves the previously cached user list in place.
                    If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
                        Main.SaveToCache(DSName.GroupUsers, ds)
                    End If
                End If
            End If

            'Save the Load From Cache Timeout
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "LoadFromCacheTimeout", g_LoadAsyncTimeout)
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "EnableAutoUpdates", chkEnableAutoUpdates.Checked)
            g_EnableAutoUpdates = chkEnableAutoUpdates.Checked

            'save the time the kiosk will wait before refreshing the screen back to the start form
            Dim intIdleWaitPeriod As Integer
            ' Unlike the auto logoff period, this value is not rejected. Non-numeric text leaves
            ' the previous setting unchanged, and values under 5 are raised to 5; for example "2"
            ' saves 5.
            If Integer.TryParse(txtIdleWaitPeriod.Text, intIdleWaitPeriod) Then
                If intIdleWaitPeriod < 5 Then
                    intIdleWaitPeriod = 5
                End If
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IdleWaitPeriod", intIdleWaitPeriod)
                g_IdleWaitPeriod = intIdleWaitPeriod
            End If

            ' "HH:mm" gives 24-hour time, for example 2:30 PM becomes "14:30". In a custom format
            ' the ":" is replaced by the current culture's time separator.
            g_IdleWindowStart = dtpIdleWindowStart.Value.ToString("HH:mm")
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IdleWindowStart", g_IdleWindowStart)
            g_IdleWindowEnd = dtpIdleWindowEnd.Value.ToString("HH:mm")
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "IdleWindowEnd", g_IdleWindowEnd)

            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "AllowFaceID", chkAllowFaceID.Checked)
            g_AllowFaceID = chkAllowFaceID.Checked

            SaveFaceScannerSettings()

            g_StaffAskQuestions = chkAskStaffQuestions.Checked
            'Save the Staff Ask Questions Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffAskQuestions", g_StaffAskQuestions)
            'Save the Staff Question Profile in the Registry
            If cmbStaffQuestionProfile.SelectedIndex >= 0 Then
                ' QuestionProfileSys is late-bound here as well, guarded by SelectedIndex rather
                ' than by a Nothing check.
                g_StaffQuestionProfile = cmbStaffQuestionProfile.SelectedItem.QuestionProfileSys
                Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffQuestionProfile", g_StaffQuestionProfile)
            End If
            g_StaffSignInAutoConfirmEnabled = chkAutoConfirmStaff.Checked
            'Save the Staff Auto Confirm Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffSignInAutoConfirmEnabled", g_StaffSignInAutoConfirmEnabled)
            g_StaffSkipStatusUpdate = chkSkipStatusUpdate.Checked
            'Save the Skip Status Update Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffSkipStatusUpdate", g_StaffSkipStatusUpdate)
            g_StaffOnlyAskForInStatuses = chkOnlyAskForInStatuses.Checked
            'Save the Statuses To Ask Option in the Registry
            Registry.SetValue("HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk", "StaffOnlyAskForInStatuses", g_StaffOnlyAskForInStatuses)

            'save the customization grid view info to the registry
            SaveCustomizationsTabGrids()
            'Sync Customizations with Database
            ModifyQuestionsBasedOnCurrentSettings()

            ' Everything above has already been written to the registry and globals, whatever
            ' SaveDBSettings returns.
            continueFlushToRegistry = SaveDBSettings()
            ' The sensor WebSocket is started on a separate long-running task, so this method does
            ' not wait for it. Exceptions inside that task are not caught by the Catch below.
            System.Threading.Tasks.Task.Factory.StartNew(Sub() InitializeTempSensorServiceWebSocket(), TaskCreationOptions.LongRunning)
        Catch ex As Exception
            Log.WriteLine(ex)
            ' The type is matched by its full name. A denied registry write raises
            ' UnauthorizedAccessException.
            If ex.GetType().FullName = "System.UnauthorizedAccessException" Then
                AdvMessageBox.Show("The Kiosk must be run as an Administrator to save changes. Please exit the program and restart it as an Administrator. If you need assistance, please contact Sytaria at support@vendor.example or 555-0100.", "Error", AdvMessageBoxIcon.Error)
            Else
                AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
            End If
            ' Returning here skips FlushRegistry. Values written before the exception remain set.
            Return False
        End Try

        ' FlushRegistry runs even when SaveDBSettings returned False.
        FlushRegistry()

        ' True only when validation passed, no exception occurred and SaveDBSettings succeeded.
        Return continueFlushToRegistry
    End Function

End Class
