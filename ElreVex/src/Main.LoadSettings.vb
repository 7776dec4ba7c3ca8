' Loads the kiosk's configuration from the registry key EBRegistryKey into module-wide g_ globals,
' prepares the web service proxy, rebuilds a few shared helper objects and wires up the CR5400
' document reader. LoadEIOBoardSettings reads the settings group by group, and each group has its
' own Try block. A failure in one group is logged and the next group still loads, but the rest of
' the failing group keeps whatever values its globals already held. Some reads also migrate stored
' data: a plain-text admin password is encrypted and written back, old label template paths and
' printer names are rewritten, and a misspelled screening key is moved to its corrected name.
' Order matters: healthcare mode is read first because later defaults depend on it, and the
' scanner flags are read before the scanner is started.
Option Explicit On

Imports AForge.Video
Imports KioskKeypadLib
Imports System.Web
Imports System.Web.Helpers
Imports daBoard.EventAPI
Imports Microsoft.office.interop
Imports System.Threading
Imports TwainDotNet
Imports eBadgeWalkUp.SignIn
Imports eBadgeWalkUp
Imports Microsoft.Win32

Imports Newtonsoft.Json.Linq
Imports KioskGemalto
Imports daBoard.WS

Partial Module Main

  ''' <summary>
  ''' Returns nothing; every result is a change to globals or to the registry. It can run more than
  ''' once. Each call re-reads every value and replaces ReportError, globalClass and the Gemalto
  ''' connector with new instances. It also reruns the migrations, which find nothing left to
  ''' rewrite once they have updated their keys. An exception that escapes the inner blocks, such as
  ''' one from the healthcare-mode read, reaches the outer handler and ends the load early.
  ''' </summary>
  Public Sub LoadEIOBoardSettings()

    ' This outer Try only catches what the inner blocks leave uncovered: the healthcare-mode read,
    ' the Encryption constructor and the face scan reads at the end. An exception in the first two
    ' skips every group after it.
    Try

      ' preauthenticate the webservice call
      Try
        ' These are set before any web service call, so the proxy presents the Windows credentials
        ' of the account running this process. A failure here is logged and the registry reads
        ' below still go ahead.
        With daBoard.WS.MyService

          .PreAuthenticate = True
          .Credentials = Net.CredentialCache.DefaultCredentials

        End With
      Catch ex As Exception
        Log.WriteLine("Exception in Load Service Settings")
        Log.WriteLine(ex)
      End Try

      ' EIOBoard Setting

      ' Load General HealthCare Mode
      g_HealthCareMode = GetRegistrySettingValue("HealthcareMode", False, EBRegistryKey) Or GetRegistrySettingValue("Healthcare", False, EBRegistryKey)

      ' Load an encryption object
      Dim objEncryption As New Encryption()

      ' Load General Settings
      Try

        ' The server address passes through three steps in this order: formatting, removal of the
        ' service endpoint path, and conversion of old addresses. ConvertOldWebAddress therefore
        ' always sees the address without the endpoint path.
        g_strEIOBoardServer = GetRegistrySettingValue("Server", "", EBRegistryKey)
        g_strEIOBoardServer = daBoard.WS.DataAccess.FormatServerAddress(g_strEIOBoardServer) ' Format the server address.
        g_strEIOBoardServer = g_strEIOBoardServer.Replace("webservice/service.asmx", "")
        g_strEIOBoardServer = ConvertOldWebAddress(g_strEIOBoardServer)

        'Load OrganizationSys
        g_OrganizationSys = Val(GetRegistrySettingValue("OrganizationSys", 0, EBRegistryKey))

        g_OrganizationHealthCareEnabled = GetRegistrySettingValue("OrganizationHealthCareEnabled", False, EBRegistryKey)

        g_DeviceInfoSys = GetRegistrySettingValue("DeviceInfoSys", 0, EBRegistryKey)
        ' Logs the value just read, with a timestamp and a verbose tag, so the log shows which
        ' device id this start-up used.
        Log.WriteLine("[VERBOSE]: " & Date.Now.ToString & " - Main.LoadEIOBoardSettings - g_DeviceInfoSys set to: " & g_DeviceInfoSys)
        g_UserName = GetRegistrySettingValue("AdminUserName", "", EBRegistryKey)

        ' The admin password can be stored in two forms. A String is treated as plain text: it is
        ' kept in g_Password and at once written back encrypted, so from the next load on the
        ' stored value is a Byte() and takes the decrypt branch. A value of any other kind,
        ' including Nothing, matches neither branch and leaves g_Password unchanged.
        Dim objPassword = GetRegistrySettingValue("AdminPassword", "", EBRegistryKey)

        If TypeOf objPassword Is String Then
          g_Password = CType(objPassword, String) 'convert the registry value to string.
          ' Encrypt receives the original object rather than the converted string. Its result
          ' overwrites AdminPassword in the same key, which is what moves later loads onto the
          ' Byte() path.
          SetRegistrySetting("AdminPassword", objEncryption.Encrypt(objPassword), EBRegistryKey) 'encrypt and save so it's more secure going forward.
        ElseIf TypeOf objPassword Is Byte() Then
          g_Password = objEncryption.Decrypt(objPassword) 'if it's an encrypted byte() decrypt it.
        End If

        g_BackColor = GetRegistrySettingValue("GuestBackColor", "-1", EBRegistryKey)
        g_ForeColor = GetRegistrySettingValue("GuestForeColor", "-16777216", EBRegistryKey)
        g_blnOneClickOut = GetRegistrySettingValue("OneClickOut", False, EBRegistryKey)
        g_blnPINRequiredWithUserID = GetRegistrySettingValue("PINRequired", False, EBRegistryKey)
        g_blnValidateUserLoginAgainstUserPINOnly = GetRegistrySettingValue("ValidateUserLoginAgainstUserPINOnly", False, EBRegistryKey)
        g_blnPINRequiredWithBadge = GetRegistrySettingValue("PINRequiredForBadge", False, EBRegistryKey)
        g_blnPINRequiredWithStatusViewUpdate = GetRegistrySettingValue("PINRequiredForStatusViewUpdate", False, EBRegistryKey)
        g_ShowFullKeyboardForID = GetRegistrySettingValue("ShowFullKeyboardForID", False, EBRegistryKey)
        g_ShowFullKeyboardForPIN = GetRegistrySettingValue("ShowFullKeyboardForPIN", False, EBRegistryKey)
        g_ShowCustomerSelection = GetRegistrySettingValue("ShowCustomerSelection", False, EBRegistryKey)
        ' Val reads the leading number from the text and returns 0 when the text does not start
        ' with one. So "5" gives 5, "abc" gives 0, and the default -1 passes through as -1.
        g_ShowLocationSelection = Val(GetRegistrySettingValue("ShowLocationSelection", -1, EBRegistryKey))
        g_PromptLocationForStatusUpdate = GetRegistrySettingValue("PromptLocationForStatusUpdate", False, EBRegistryKey)
        g_RequireLocationForStatusUpdate = GetRegistrySettingValue("RequireLocationForStatusUpdate", False, EBRegistryKey)
        g_ClearLocationIfStatusIsSetToClear = GetRegistrySettingValue("ClearLocationIfStatusIsSetToClear", True, EBRegistryKey)

        ' Settings in this style are read twice. The value is assigned first, then read again, and
        ' if that second read comes back Nothing the global is forced to the default in code. The
        ' global therefore holds True rather than Nothing when the read is empty. The same guard
        ' recurs throughout the visitor group.
        g_ShowUserPicture = GetRegistrySettingValue("ShowUserPicture", True, EBRegistryKey)
        If GetRegistrySettingValue("ShowUserPicture", True, EBRegistryKey) Is Nothing Then g_ShowUserPicture = True

        g_ShowTimeRecords = GetRegistrySettingValue("ShowTimeRecords", True, EBRegistryKey)
        If GetRegistrySettingValue("ShowTimeRecords", True, EBRegistryKey) Is Nothing Then g_ShowTimeRecords = True

        g_EnableStatusView = GetRegistrySettingValue("EnableStatusView", True, EBRegistryKey)
        ' The If/Else form of the same guard: the stored EnableMarquee value is used only when the
        ' read is not Nothing; otherwise the marquee is enabled.
        If GetRegistrySettingValue("EnableMarquee", True, EBRegistryKey) Is Nothing Then
          g_EnableMarquee = True
        Else
          g_EnableMarquee = GetRegistrySettingValue("EnableMarquee", True, EBRegistryKey)
        End If

        If GetRegistrySettingValue("EnableMarquee", True, EBRegistryKey) Is Nothing Then g_EnableMarquee = True
        g_MaskUserId = GetRegistrySettingValue("MaskUserId", False, EBRegistryKey)
        g_ManualTexBoxSize = GetRegistrySettingValue("ManualTexBoxSize", 16, EBRegistryKey)
        g_EnableLog = GetRegistrySettingValue("EnableLog", True, EBRegistryKey)
        g_ShowHelpButton = GetRegistrySettingValue("ShowHelpButton", False, EBRegistryKey)
        g_AllowPunchSoftwareToRefreshStatusView = GetRegistrySettingValue("AllowPunchSoftwareToRefreshStatusView", False, EBRegistryKey)
        g_AllowStatusChangesFromTheStatusView = GetRegistrySettingValue("AllowStatusChangesFromTheStatusView", False, EBRegistryKey)
        g_StatusComment = GetRegistrySettingValue("StatusComment", True, EBRegistryKey)
        ' IIf is an ordinary function, so both of its arguments are evaluated and the Comment key
        ' is read even when StatusComment is False. With StatusComment False, g_Comment is the
        ' empty string whatever Comment holds. With it True and no stored text, the default "Kiosk
        ' Punch" is used.
        g_Comment = IIf(g_StatusComment, GetRegistrySettingValue("Comment", "Kiosk Punch", EBRegistryKey), "")
        g_WatchlistEmail = GetRegistrySettingValue("WatchlistEmail", "", EBRegistryKey)
        g_AutoLogOffAfter = GetRegistrySettingValue("AutoLogOffAfter", 60, EBRegistryKey)
        g_DefaultView = GetRegistrySettingValue("DefaultView", -1, EBRegistryKey)
        g_strAnonymousVisitorName = GetRegistrySettingValue("AnonymousVisitorName", "Anonymous Visitor", EBRegistryKey)
        g_BoardType = GetRegistrySettingValue("BoardType", 0, EBRegistryKey)
        g_HTMLDeveloper = GetRegistrySettingValue("HTMLDeveloper", False, EBRegistryKey)

        ' Zero or negative values are replaced after the read, so a stored 0 or -5 becomes 60
        ' before any other code sees the timeout.
        If g_AutoLogOffAfter <= 0 Then g_AutoLogOffAfter = 60
        g_ShowCommentInLoggedInForm = GetRegistrySettingValue("ShowCommentInLoggedInForm", False, EBRegistryKey)
        g_ShowLastUpdatedInLoggedInForm = GetRegistrySettingValue("ShowLastUpdatedInLoggedInForm", False, EBRegistryKey)
        g_ShowPaidUnPaid = GetRegistrySettingValue("ShowPaidUnPaid", False, EBRegistryKey)
        g_RequireComment = GetRegistrySettingValue("RequireComment", False, EBRegistryKey)
        If GetRegistrySettingValue("ShowNotesButton", True, EBRegistryKey) Is Nothing Then
          g_ShowNotesButton = True
        Else
          g_ShowNotesButton = GetRegistrySettingValue("ShowNotesButton", True, EBRegistryKey)
        End If

        g_StartUpForm = GetRegistrySettingValue("StartUpForm", "", EBRegistryKey)
        ' "Guest Login" is renamed to "Visitor Login" in memory only. The registry keeps the old
        ' text, so this rename runs on every load, and code that picks the start-up form needs to
        ' know only the new name.
        If g_StartUpForm = "Guest Login" Then g_StartUpForm = "Visitor Login"
        g_ShowServerTime = GetRegistrySettingValue("ShowTime", True, EBRegistryKey)

        If GetRegistrySettingValue("ShowTime", True, EBRegistryKey) Is Nothing Then g_ShowServerTime = True
        g_EnableAutoUpdates = GetRegistrySettingValue("EnableAutoUpdates", False, EBRegistryKey)
        ' The idle period defaults to 180. The window bounds default to the text "1:00" and "4:00"
        ' rather than to time values.
        g_IdleWaitPeriod = GetRegistrySettingValue("IdleWaitPeriod", 180, EBRegistryKey)
        g_IdleWindowStart = GetRegistrySettingValue("IdleWindowStart", "1:00", EBRegistryKey)
        g_IdleWindowEnd = GetRegistrySettingValue("IdleWindowEnd", "4:00", EBRegistryKey)

        g_MeetingRoomDisplayEnabled = GetRegistrySettingValue("MeetingRoomDisplayEnabled", False, EBRegistryKey)
        g_MeetingRoomDisplayResourceSys = GetRegistrySettingValue("MeetingRoomDisplayResourceSys", -1, EBRegistryKey)
        g_ShowOpenAppButton = GetRegistrySettingValue("ShowOpenAppButton", False, EBRegistryKey)
        g_ShowOpenMusteringButton = GetRegistrySettingValue("ShowOpenMusteringButton", False, EBRegistryKey)
        g_ShowMainScreenWindowed = GetRegistrySettingValue("ShowMainScreenWindowed", False, EBRegistryKey)

      Catch ex As Exception
        ' Each group's handler writes a line naming the group and then the exception. Settings
        ' after the failing line in that group keep the values they had before this call.
        Log.WriteLine("Exception in Load General Settings")
        Log.WriteLine(ex)
      End Try



      'Admin Master Password
      Try
        ' The master password is read with Nothing as the default and decrypted only when
        ' something comes back. Only a non-blank result replaces g_adminMasterPassword; a blank or
        ' whitespace result, or a failed decrypt, leaves the earlier value in place. Its own Try
        ' stops a decrypt error from blocking screen locking and the later groups.
        Dim adminMasterPasswordByteArray = GetRegistrySettingValue("AdminMasterPassword", Nothing, EBRegistryKey)
        If adminMasterPasswordByteArray IsNot Nothing Then
          Dim adminMasterPassword = objEncryption.Decrypt(adminMasterPasswordByteArray)
          If adminMasterPassword IsNot Nothing AndAlso adminMasterPassword.Trim().Length > 0 Then
            g_adminMasterPassword = adminMasterPassword
          End If
        End If
      Catch ex As Exception
        Log.WriteLine(ex)
      End Try

      'Screen Locking
      Try
        ' The unlock sequence is stored as three modifier flags, each defaulting to True, plus a
        ' key name read on the last line of this group.
        g_ScreenLockingEnabled = GetRegistrySettingValue("ScreenLockingEnabled", False, EBRegistryKey)
        g_ScreenLockingShowOnStartup = GetRegistrySettingValue("ScreenLockingShowOnStartup", False, EBRegistryKey)
        g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail = GetRegistrySettingValue("ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail", True, EBRegistryKey)
        g_ScreenLockingUnlockSeqCtrl = GetRegistrySettingValue("ScreenLockingUnlockSeqCtrl", True, EBRegistryKey)
        g_ScreenLockingUnlockSeqAlt = GetRegistrySettingValue("ScreenLockingUnlockSeqAlt", True, EBRegistryKey)
        g_ScreenLockingUnlockSeqShift = GetRegistrySettingValue("ScreenLockingUnlockSeqShift", True, EBRegistryKey)
        ' The default key name is the text of Keys.None ("None"), so the key is stored as an enum
        ' name, not a number.
        g_ScreenLockingUnlockSeqKey = GetRegistrySettingValue("ScreenLockingUnlockSeqKey", Keys.None.ToString, EBRegistryKey)
      Catch ex As Exception
        Log.WriteLine(ex)
      End Try

      'Misc other
      Try
        ' ID card scanner settings have their own Try. Defaults are greyscale colour, 300 dpi and
        ' a timeout of 20; the colour default comes from the TWAIN library's ColourSetting enum.
        g_EnableIDCardScanner = GetRegistrySettingValue("EnableIDCardScanner", False, EBRegistryKey)
        g_IDCardScannerSourceName = GetRegistrySettingValue("IDCardScannerSourceName", "", EBRegistryKey)
        g_IDCardScannerColorSetting = GetRegistrySettingValue("IDCardScannerColorSetting", ColourSetting.GreyScale, EBRegistryKey)
        g_IDCardScannerDpi = GetRegistrySettingValue("IDCardScannerDpi", 300, EBRegistryKey)
        g_IDCardScannerTimeout = GetRegistrySettingValue("IDCardScannerTimeout", 20, EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine(ex)
      End Try

      ' Load Visitor Settings
      Try

        ' Load Questionnaire Settings
        g_ActiveQuestionProfile = GetRegistrySettingValue("QuestionProfile", 0, EBRegistryKey)
        ' The question profile falls back to 0 both as the read default and when the read comes
        ' back Nothing.
        If GetRegistrySettingValue("QuestionProfile", 0, EBRegistryKey) Is Nothing Then g_ActiveQuestionProfile = 0

        g_2DBarcodesOnly = GetRegistrySettingValue("2DBarcodesOnly", 0, EBRegistryKey)
        ' These flags pass 0 as the read default but assign False when the read is Nothing. VB
        ' converts an integer 0 to False when it is assigned to a Boolean, so the two defaults
        ' agree for Boolean globals.
        If GetRegistrySettingValue("2DBarcodesOnly", 0, EBRegistryKey) Is Nothing Then g_2DBarcodesOnly = False
        g_playSoundOnFailedSignIn = GetRegistrySettingValue("PlaySoundOnFailedSignIN", 0, EBRegistryKey)
        If GetRegistrySettingValue("PlaySoundOnFailedSignIN", 0, EBRegistryKey) Is Nothing Then g_playSoundOnFailedSignIn = False
        g_collectGovernmentID = GetRegistrySettingValue("collectGovernmentID", 0, EBRegistryKey)
        If GetRegistrySettingValue("collectGovernmentID", 0, EBRegistryKey) Is Nothing Then g_collectGovernmentID = False
        g_enableCR5400 = GetRegistrySettingValue("enableCR5400", 0, EBRegistryKey)
        If GetRegistrySettingValue("enableCR5400", 0, EBRegistryKey) Is Nothing Then g_enableCR5400 = False
        g_enableCR5400SendImage = GetRegistrySettingValue("enableCR5400SendImage", 0, EBRegistryKey)
        If GetRegistrySettingValue("enableCR5400SendImage", 0, EBRegistryKey) Is Nothing Then g_enableCR5400SendImage = False
        ' Runs in the middle of the visitor group. An exception from it skips every visitor
        ' setting after it, including the CR5400 logging and start-up flags that the scanner block
        ' near the end checks.
        LoadDocScannerStoreImageSettings()
        g_enableCR5400Logging = GetRegistrySettingValue("enableCR5400Logging", 0, EBRegistryKey)
        If GetRegistrySettingValue("enableCR5400Logging", 0, EBRegistryKey) Is Nothing Then g_enableCR5400Logging = False
        g_startCR5400OnStartup = GetRegistrySettingValue("startCR5400OnStartup", 0, EBRegistryKey)
        If GetRegistrySettingValue("startCR5400OnStartup", 0, EBRegistryKey) Is Nothing Then g_startCR5400OnStartup = False
        ' The secondary language and default localization both fall back to 0 through the read
        ' default and the Nothing guard.
        g_SecondaryLanguage = GetRegistrySettingValue("SecondaryLanguage", 0, EBRegistryKey)
        If GetRegistrySettingValue("SecondaryLanguage", 0, EBRegistryKey) Is Nothing Then g_SecondaryLanguage = 0
        g_DefaultLocalization = GetRegistrySettingValue("DefaultLocalization", 0, EBRegistryKey)
        If GetRegistrySettingValue("DefaultLocalization", 0, EBRegistryKey) Is Nothing Then g_DefaultLocalization = 0

        g_GuestLoginEnabled = GetRegistrySettingValue("GuestLoginEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestLoginEnabled", True, EBRegistryKey) Is Nothing Then g_GuestLoginEnabled = True
        g_GuestSignOutEnabled = GetRegistrySettingValue("GuestSignOutEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestSignOutEnabled", True, EBRegistryKey) Is Nothing Then g_GuestSignOutEnabled = True
        g_WatchlistEnabled = GetRegistrySettingValue("WatchlistEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("WatchlistEnabled", True, EBRegistryKey) Is Nothing Then g_WatchlistEnabled = True
        ' This flag comes from "AnonymousVisitorNameEnabled". It is separate from
        ' g_strAnonymousVisitorName, which was read earlier from "AnonymousVisitorName" and holds
        ' the display text.
        g_AnonymousVisitorName = GetRegistrySettingValue("AnonymousVisitorNameEnabled", False, EBRegistryKey)
        g_GuestNameSearchTypeAheadEnabled = GetRegistrySettingValue("GuestNameSearchEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestNameSearchEnabled", True, EBRegistryKey) Is Nothing Then g_GuestNameSearchTypeAheadEnabled = True
        g_GuestCompanySearchTypeAheadEnabled = GetRegistrySettingValue("GuestCompanySearchEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestCompanySearchEnabled", True, EBRegistryKey) Is Nothing Then g_GuestCompanySearchTypeAheadEnabled = True
        g_GuestShowLanguageButton = GetRegistrySettingValue("GuestShowLanguageButton", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestShowLanguageButton", True, EBRegistryKey) Is Nothing Then g_GuestShowLanguageButton = False
        g_StaffShowLanguageSelect = GetRegistrySettingValue("StaffShowLanguageSelect", False, EBRegistryKey)
        If GetRegistrySettingValue("StaffShowLanguageSelect", True, EBRegistryKey) Is Nothing Then g_StaffShowLanguageSelect = False
        g_GuestNameSplitEnabled = GetRegistrySettingValue("GuestNameSplitEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestNameSplitEnabled", False, EBRegistryKey) Is Nothing Then g_GuestNameSplitEnabled = False

        ' The date-of-birth flags default to the healthcare mode read at the start. With no stored
        ' values, a healthcare kiosk both shows and requires a date of birth, and other kiosks do
        ' neither.
        g_GuestDOBEnabled = GetRegistrySettingValue("GuestDOBEnabled", g_HealthCareMode, EBRegistryKey)
        If GetRegistrySettingValue("GuestDOBEnabled", g_HealthCareMode, EBRegistryKey) Is Nothing Then g_GuestDOBEnabled = g_HealthCareMode
        g_GuestDOBRequired = GetRegistrySettingValue("GuestDOBRequired", g_HealthCareMode, EBRegistryKey)
        If GetRegistrySettingValue("GuestDOBRequired", g_HealthCareMode, EBRegistryKey) Is Nothing Then g_GuestDOBRequired = g_HealthCareMode

        Dim intDefaultUniqueVisitorFilter As Object = 1
        ' The filter default depends on healthcare mode: 3 when it is on, 1 otherwise. That
        ' default feeds both the read and the Nothing branch, and either result is cast to
        ' UniqueVisitorFilters.
        If g_HealthCareMode = True Then intDefaultUniqueVisitorFilter = 3
        Dim slUniqueVisitorFilter As Object = GetRegistrySettingValue("GuestUniqueVisitorFilter", intDefaultUniqueVisitorFilter, EBRegistryKey)
        If slUniqueVisitorFilter Is Nothing Then
          g_GuestUniqueVisitorFilter = CType(intDefaultUniqueVisitorFilter, UniqueVisitorFilters)
        Else
          g_GuestUniqueVisitorFilter = CType(slUniqueVisitorFilter, UniqueVisitorFilters)
        End If

        g_GuestSignatureEnabled = GetRegistrySettingValue("GuestSignatureEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestSignatureEnabled", False, EBRegistryKey) Is Nothing Then g_GuestSignatureEnabled = False
        g_GuestSignatureRequired = GetRegistrySettingValue("GuestSignatureRequired", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestSignatureRequired", False, EBRegistryKey) Is Nothing Then g_GuestSignatureRequired = False
        g_GuestWebPageEnabled = GetRegistrySettingValue("GuestWebPageEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestWebPageEnabled", False, EBRegistryKey) Is Nothing Then g_GuestWebPageEnabled = False
        g_GuestVideoEnabled = GetRegistrySettingValue("GuestVideoEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoEnabled", False, EBRegistryKey) Is Nothing Then g_GuestVideoEnabled = False
        g_GuestVideoAllowMediaControl = GetRegistrySettingValue("GuestVideoAllowMediaControl", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoAllowMediaControl", True, EBRegistryKey) Is Nothing Then g_GuestVideoAllowMediaControl = True
        g_GuestVideoForceWatch = GetRegistrySettingValue("GuestVideoForceWatch", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoForceWatch", True, EBRegistryKey) Is Nothing Then g_GuestVideoForceWatch = True
        ' The global's name differs from its key, "GuestVideoAllowSkipIfJustWatched"; search by
        ' the key when tracing stored values. The minutes threshold comes from
        ' GuestVideoMinutesToAllowSkip, which defaults to 30.
        g_GuestVideoAllowSkipIfWatchedXMinutes = GetRegistrySettingValue("GuestVideoAllowSkipIfJustWatched", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoAllowSkipIfJustWatched", True, EBRegistryKey) Is Nothing Then g_GuestVideoAllowSkipIfWatchedXMinutes = True
        g_GuestVideoAllowSkipIfAlreadyWatched = GetRegistrySettingValue("GuestVideoAllowSkipIfAlreadyWatched", False, EBRegistryKey)
        g_GuestVideoAutoProgressPageOnCompletion = GetRegistrySettingValue("GuestVideoAutoProgressPageOnCompletion", False, EBRegistryKey)
        g_GuestVideoMinutesToAllowSkip = GetRegistrySettingValue("GuestVideoMinutesToAllowSkip", 30, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoMinutesToAllowSkip", 30, EBRegistryKey) Is Nothing Then g_GuestVideoMinutesToAllowSkip = 30
        g_GuestVideoPlayImmediately = GetRegistrySettingValue("GuestVideoPlayImmediately", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoPlayImmediately", True, EBRegistryKey) Is Nothing Then g_GuestVideoPlayImmediately = True
        g_GuestVideoDontShowIfWatchedRecently = GetRegistrySettingValue("GuestVideoDontShowIfWatchedRecently", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoDontShowIfWatchedRecently", True, EBRegistryKey) Is Nothing Then g_GuestVideoDontShowIfWatchedRecently = True
        ' Days until the video is shown again defaults to 30 and is guarded against Nothing like
        ' the flags above.
        g_GuestVideoDaysUntilShownAgain = GetRegistrySettingValue("GuestVideoDaysUntilShownAgain", 30, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoDaysUntilShownAgain", 30, EBRegistryKey) Is Nothing Then g_GuestVideoDaysUntilShownAgain = 30
        g_GuestVideoPlayFullscreen = GetRegistrySettingValue("GuestVideoPlayFullscreen", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestVideoPlayFullscreen", False, EBRegistryKey) Is Nothing Then g_GuestVideoPlayFullscreen = False
        g_GuestSummaryEnabled = GetRegistrySettingValue("GuestSummaryEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestSummaryEnabled", False, EBRegistryKey) Is Nothing Then g_GuestSummaryEnabled = False
        g_GuestSummaryPageLocation = GetRegistrySettingValue("GuestSummaryPageLocation", "", EBRegistryKey)
        If GetRegistrySettingValue("GuestSummaryPageLocation", "", EBRegistryKey) Is Nothing Then g_GuestSummaryPageLocation = ""
        g_CustomSoundOnFailedSignInPath = GetRegistrySettingValue("CustomSoundOnFailedSignInPath", "", EBRegistryKey)
        If GetRegistrySettingValue("CustomSoundOnFailedSignInPath", "", EBRegistryKey) Is Nothing Then g_CustomSoundOnFailedSignInPath = ""
        ' The stored number is cast to SignatureExistOptions. When the read is Nothing, the enum
        ' member LoadIfOnFile is assigned directly instead. The file-accepted option below follows
        ' the same pattern with RequireEachTime.
        Dim objSignatureExistOption = GetRegistrySettingValue("GuestSignatureExistOption", 1, EBRegistryKey)
        If objSignatureExistOption Is Nothing Then
          g_GuestSignatureExistOption = SignatureExistOptions.LoadIfOnFile
        Else
          g_GuestSignatureExistOption = CType(objSignatureExistOption, SignatureExistOptions)
        End If
        Dim objFileOption = GetRegistrySettingValue("GuestFileAcceptedOption", 1, EBRegistryKey)
        If objFileOption Is Nothing Then
          g_GuestFileAcceptedOption = FileAcceptedOptions.RequireEachTime
        Else
          g_GuestFileAcceptedOption = CType(objFileOption, FileAcceptedOptions)
        End If

        ' The user type default is 2, or 3 in healthcare mode. In the Nothing branch that integer
        ' is assigned without a cast; otherwise the stored value is cast to UserTypes.
        Dim intDefaultValue As Integer = 2
        If g_HealthCareMode = True Then intDefaultValue = 3
        Dim objUserTypeOption = GetRegistrySettingValue("GuestUserTypeOption", intDefaultValue, EBRegistryKey)
        If objUserTypeOption Is Nothing Then
          g_GuestUserTypeOption = intDefaultValue
        Else
          g_GuestUserTypeOption = CType(objUserTypeOption, UserTypes)
        End If


        ' The status, post-preregistration status, location and group options all use -1 both as
        ' the read default and for the Nothing case, and a stored value is cast to Integer. A
        ' value that cannot convert throws, which ends the rest of the visitor group.
        Dim objStatusOption = GetRegistrySettingValue("GuestStatusOption", -1, EBRegistryKey)
        If objStatusOption Is Nothing Then
          g_GuestStatusOption = -1
        Else
          g_GuestStatusOption = CType(objStatusOption, Integer)
        End If

        Dim objStatusAfterPreregisteredOption = GetRegistrySettingValue("GuestStatusesAfterPreregisteredOption", -1, EBRegistryKey)
        If objStatusAfterPreregisteredOption Is Nothing Then
          g_GuestStatusAfterPreregisteredOption = -1
        Else
          g_GuestStatusAfterPreregisteredOption = CType(objStatusAfterPreregisteredOption, Integer)
        End If

        Dim objLocationOption = GetRegistrySettingValue("GuestLocationOption", -1, EBRegistryKey)
        If objLocationOption Is Nothing Then
          g_GuestLocationOption = -1
        Else
          g_GuestLocationOption = CType(objLocationOption, Integer)
        End If

        Dim objGroupOption = GetRegistrySettingValue("GuestGroupOption", -1, EBRegistryKey)
        If objGroupOption Is Nothing Then
          g_GuestGroupOption = -1
        Else
          g_GuestGroupOption = CType(objGroupOption, Integer)
        End If
        g_GuestSignInAutoConfirmEnabled = GetRegistrySettingValue("GuestSignInAutoConfirmEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestSignInAutoConfirmEnabled", True, EBRegistryKey) Is Nothing Then g_GuestSignInAutoConfirmEnabled = False
        g_GuestSignOutAutoConfirmEnabled = GetRegistrySettingValue("GuestSignOutAutoConfirmEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestSignOutAutoConfirmEnabled", True, EBRegistryKey) Is Nothing Then g_GuestSignOutAutoConfirmEnabled = False
        g_GuestCompanyEnabled = GetRegistrySettingValue("GuestCompanyEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestCompanyEnabled", True, EBRegistryKey) Is Nothing Then g_GuestCompanyEnabled = True
        g_GuestCompanyRequired = GetRegistrySettingValue("GuestCompanyRequired", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestCompanyRequired", False, EBRegistryKey) Is Nothing Then g_GuestCompanyRequired = False
        g_GuestLocationEnabled = GetRegistrySettingValue("GuestLocationEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestLocationEnabled", False, EBRegistryKey) Is Nothing Then g_GuestLocationEnabled = False
        g_GuestLocationRequired = GetRegistrySettingValue("GuestLocationRequired", False, EBRegistryKey)
        If GetRegistrySettingValue("GuestLocationRequired", False, EBRegistryKey) Is Nothing Then g_GuestLocationRequired = False
        ' The here-to-see flag is read from the key "GuestContactEnabled", and its profile id
        ' defaults to 0.
        g_GuestHereToSeeEnabled = GetRegistrySettingValue("GuestContactEnabled", True, EBRegistryKey)
        If GetRegistrySettingValue("GuestContactEnabled", True, EBRegistryKey) Is Nothing Then g_GuestHereToSeeEnabled = True
        g_GuestHereToSeeProfileSys = GetRegistrySettingValue("GuestHereToSeeProfileSys", 0, EBRegistryKey)
        If GetRegistrySettingValue("GuestHereToSeeProfileSys", 0, EBRegistryKey) Is Nothing Then g_GuestHereToSeeProfileSys = 0
        g_GuestAssignIDEnabled = GetRegistrySettingValue("GuestAssignIDEnabled", False, EBRegistryKey)
        g_GuestAssignBadgeEnabled = GetRegistrySettingValue("GuestAssignBadgeEnabled", False, EBRegistryKey)
        g_GuestRequirePasswordToAssignBadge = GetRegistrySettingValue("GuestRequirePasswordToAssignBadge", False, EBRegistryKey)
        g_GuestSignInHideBackButton = GetRegistrySettingValue("GuestSignInHideBackButton", False, EBRegistryKey)
        g_GuestSignInHiddenBackClickable = GetRegistrySettingValue("GuestSignInHiddenBackClickable", False, EBRegistryKey)
        g_GuestKeyStroketoOpenMainScreen = GetRegistrySettingValue("GuestKeyStroketoOpenMainScreen", False, EBRegistryKey)
        g_GuestUseUserLogin = GetRegistrySettingValue("GuestUseUserLogin", False, EBRegistryKey)
        g_GuestShowStatusButtons = GetRegistrySettingValue("GuestShowStatusButtons", False, EBRegistryKey)
        g_GuestStatusIn = GetRegistrySettingValue("GuestStatusIn", 0, EBRegistryKey)
        g_GuestStatusOut = GetRegistrySettingValue("GuestStatusOut", 0, EBRegistryKey)
        ' The question, confirm and cancel timeouts each default to 60.
        g_GuestQuestionTimeout = GetRegistrySettingValue("GuestQuestionTimeout", 60, EBRegistryKey)
        g_GuestConfirmTimeout = GetRegistrySettingValue("GuestConfirmTimeout", 60, EBRegistryKey)
        g_GuestCancelTimeout = GetRegistrySettingValue("GuestCancelTimeout", 60, EBRegistryKey)

        g_LabelPrintingEnabled = GetRegistrySettingValue("LabelPrintingEnabled", False, EBRegistryKey)
        g_LabelPrintingShowPrintPreview = GetRegistrySettingValue("LabelPrintingShowPrintPreview", False, EBRegistryKey)
        ' The close-preview default is the show-preview value read just above. With nothing
        ' stored, the preview is closed exactly when it is shown, so this read must stay after
        ' that one.
        g_LabelPrintingClosePrintPreview = GetRegistrySettingValue("LabelPrintingClosePrintPreview", g_LabelPrintingShowPrintPreview, EBRegistryKey)
        g_LabelPrintingPrinterName = GetRegistrySettingValue("LabelPrintingPrinterName", String.Empty, EBRegistryKey)

        ' The template path and printer name are both read before the two rewrites below, which
        ' test them with EndsWith and Contains.
        g_LabelPrintingTemplatePath = GetRegistrySettingValue("LabelPrintingTemplatePath", String.Empty, EBRegistryKey)

        ' this could be due to old default paths which we shipped in 2023
        If (g_LabelPrintingTemplatePath.EndsWith("Visitor Name and Company.label") OrElse
            g_LabelPrintingTemplatePath.EndsWith("Visitor Name and Picture.label")) AndAlso
          Not My.Computer.FileSystem.FileExists(g_LabelPrintingTemplatePath) Then
          ' file doesn't exist here, try to see if it exists in same folder here but as dymo app
          Dim possibleDymoNativeLabelPath As Object = g_LabelPrintingTemplatePath.Replace(".label", ".dymo")
          ' For a missing template with one of the two checked file names, the same folder is
          ' tried with ".dymo" in place of ".label". For example, "C:\Program Files
          ' (x86)\Labels\Visitor Name and Company.label" is tried as "...Visitor Name and
          ' Company.dymo". Replace swaps every ".label" in the path, not only the extension.
          If Not My.Computer.FileSystem.FileExists(possibleDymoNativeLabelPath) Then
            ' file doesn't exist in same folder as dymo web app, so look in similar folder
            possibleDymoNativeLabelPath = possibleDymoNativeLabelPath.Replace("Program Files (x86)", "Program Files")
            ' The second attempt swaps "Program Files (x86)" for "Program Files", so the example
            ' becomes "C:\Program Files\Labels\Visitor Name and Company.dymo". If that file is
            ' also absent, the path is set to the empty string.
            If Not My.Computer.FileSystem.FileExists(possibleDymoNativeLabelPath) Then
              possibleDymoNativeLabelPath = ""
            End If
          End If
          ' update setting regardless
          g_LabelPrintingTemplatePath = possibleDymoNativeLabelPath
          ' The result, either the path that was found or the empty string, is written with
          ' Registry.SetValue, which takes EBRegistryKey as a full key name. The stored path then
          ' no longer ends with either checked name, so this block does nothing on later loads.
          Registry.SetValue(EBRegistryKey, "LabelPrintingTemplatePath", g_LabelPrintingTemplatePath)
        End If

        ' AndAlso binds tighter than OrElse. A ".label" path gets the suffix when the printer name
        ' does not already carry " (DYMO Native)"; a ".dymo" path only when it also contains
        ' "DYMO". This runs after the migration above, so a migrated template is checked with
        ' its new ".dymo" extension or as an empty path.
        If (g_LabelPrintingTemplatePath.EndsWith(".label") AndAlso Not g_LabelPrintingPrinterName.Contains(" (DYMO Native)")) OrElse
          (g_LabelPrintingTemplatePath.EndsWith(".dymo") AndAlso g_LabelPrintingPrinterName.Contains("DYMO") AndAlso Not g_LabelPrintingPrinterName.Contains(" (DYMO Native)")) Then
          ' dymo native label? then auto add (Dymo Native) to printer registration setting that will be used for this
          g_LabelPrintingPrinterName &= " (DYMO Native)"
          ' The suffixed name is saved. The Contains checks above keep the suffix from being added
          ' again on the next start.
          Registry.SetValue(EBRegistryKey, "LabelPrintingPrinterName", g_LabelPrintingPrinterName)
        End If

        g_LabelPrintingNotForStaff = GetRegistrySettingValue("LabelPrintingNotForStaff", False, EBRegistryKey)

        ' Label Alerts
        g_LabelAlertsEnabled = GetRegistrySettingValue("LabelAlertsEnabled", False, EBRegistryKey)
        ' Label alerts start from a count of 50 and warn at 10 by default; the email address
        ' defaults to empty.
        g_LabelAlertsInitialLabelCount = GetRegistrySettingValue("LabelAlertsInitialLabelCount", 50, EBRegistryKey)
        g_LabelAlertsLowLabelWarning = GetRegistrySettingValue("LabelAlertsLowLabelWarning", 10, EBRegistryKey)
        g_LabelAlertsEmailAddress = GetRegistrySettingValue("LabelAlertsEmailAddress", String.Empty, EBRegistryKey)

        'Resource Reservations
        g_ResourceReservationEnabled = GetRegistrySettingValue("ResourceReservationEnabled", False, EBRegistryKey)
        g_ResourceReservationReqAuth = GetRegistrySettingValue("ResourceReservationReqAuth", False, EBRegistryKey)

        'Resource Event Editing
        g_ResourceEventEditEnabled = GetRegistrySettingValue("ResourceEventEditEnabled", False, EBRegistryKey)
        g_ResourceEventEditReqAuth = GetRegistrySettingValue("ResourceEventEditReqAuth", False, EBRegistryKey)

        g_GuestHideBackOnCancel = GetRegistrySettingValue("HideBackOnCancelSignIn", False, EBRegistryKey)
        g_FilterSignOutByLocation = GetRegistrySettingValue("FilterSignOutByLocation", False, EBRegistryKey)

        'Guest Multiple Matches on Unique Vistors
        g_ShowHereToSeeAfterSearch = GetRegistrySettingValue("ShowUsersHereToSeeAfterSearch", False, EBRegistryKey)
        ' The here-to-see and sign-out searches each default to a minimum of 3 characters before
        ' results are shown.
        g_HereToSeeMinSearchChars = GetRegistrySettingValue("HereToSeeMinSearchChars", 3, EBRegistryKey)
        g_ShowSignOutAfterSearch = GetRegistrySettingValue("ShowUsersSignOutAfterSearch", False, EBRegistryKey)
        g_SignOutMinSearchChars = GetRegistrySettingValue("SignOutMinSearchChars", 3, EBRegistryKey)

        g_SendWelcomeMessageVisitor = GetRegistrySettingValue("SendWelcomeMessageVisitor", False, EBRegistryKey)
        g_SendWelcomeMessageStaff = GetRegistrySettingValue("SendWelcomeMessageStaff", False, EBRegistryKey)
        g_UseStartsWithSearch = GetRegistrySettingValue("UseStartsWithSearch", False, EBRegistryKey)
        g_AllowOnlyAlphabetsInVisitorNameSearch = GetRegistrySettingValue("AllowOnlyAlphabetsInVisitorNameSearch", False, EBRegistryKey)


        'Webcam
        g_WebcamEnabled = GetRegistrySettingValue("WebcamEnabled", False, EBRegistryKey)
        If GetRegistrySettingValue("WebcamEnabled", False, EBRegistryKey) Is Nothing Then g_WebcamEnabled = False
        g_WebcamEnableCountdown = GetRegistrySettingValue("WebcamEnableCountdown", False, EBRegistryKey)
        If GetRegistrySettingValue("WebcamEnableCountdown", False, EBRegistryKey) Is Nothing Then g_WebcamEnableCountdown = False
        g_Countdown = GetRegistrySettingValue("WebcamCountdown", 5, EBRegistryKey)
        If GetRegistrySettingValue("WebcamCountdown", 5, EBRegistryKey) Is Nothing Then g_Countdown = 5
        g_RequirePicture = GetRegistrySettingValue("RequirePicture", False, EBRegistryKey)
        If GetRegistrySettingValue("RequirePicture", False, EBRegistryKey) Is Nothing Then g_RequirePicture = False
        Dim objPictureExistOption = GetRegistrySettingValue("GuestPictureExistOption", 1, EBRegistryKey)
        If objPictureExistOption Is Nothing Then
          g_GuestPictureExistsOption = GuestPictureExistsOptions.LoadIfOnFile
        Else
          g_GuestPictureExistsOption = CType(objPictureExistOption, GuestPictureExistsOptions)
        End If
        g_WebcamName = GetRegistrySettingValue("WebcamName", String.Empty, EBRegistryKey)
        g_WebcamTakePicAtLoginBeginning = GetRegistrySettingValue("WebcamTakePicAtLoginBeginning", False, EBRegistryKey)
        If GetRegistrySettingValue("WebcamTakePicAtLoginBeginning", False, EBRegistryKey) Is Nothing Then g_WebcamTakePicAtLoginBeginning = False
        g_WebcamTakePicAtLoginEnd = GetRegistrySettingValue("WebcamTakePicAtLoginEnd", False, EBRegistryKey)
        If GetRegistrySettingValue("WebcamTakePicAtLoginEnd", False, EBRegistryKey) Is Nothing Then g_WebcamTakePicAtLoginEnd = False
        g_WebcamTakePicAfterLogin = GetRegistrySettingValue("WebcamTakePicAfterLogin", False, EBRegistryKey)
        If GetRegistrySettingValue("WebcamTakePicAfterLogin", False, EBRegistryKey) Is Nothing Then g_WebcamTakePicAfterLogin = False
        g_WebcamNumberOfAutoPics = GetRegistrySettingValue("WebcamNumberOfAutoPics", 5, EBRegistryKey)
        If GetRegistrySettingValue("WebcamNumberOfAutoPics", 5, EBRegistryKey) Is Nothing Then g_WebcamNumberOfAutoPics = 5
        g_WebcamIntervalOfAutoPics = GetRegistrySettingValue("WebcamIntervalOfAutoPics", 5, EBRegistryKey)
        If GetRegistrySettingValue("WebcamIntervalOfAutoPics", 5, EBRegistryKey) Is Nothing Then g_WebcamIntervalOfAutoPics = 5
        g_WebcamAutoPicSaveLocation = GetRegistrySettingValue("WebcamAutoPicSaveLocation", "", EBRegistryKey)
        If GetRegistrySettingValue("WebcamAutoPicSaveLocation", "", EBRegistryKey) Is Nothing Then g_WebcamAutoPicSaveLocation = ""
        ' The room view refresh interval (default 5) and the resource schedule days (default 2)
        ' use the Nothing guard with an Integer cast, as the guest options above do.
        Dim objRoomViewRefreshInterval = GetRegistrySettingValue("RoomViewRefreshInterval", 5, EBRegistryKey)
        If objRoomViewRefreshInterval Is Nothing Then
          g_RoomViewRefreshInterval = 5
        Else
          g_RoomViewRefreshInterval = CType(objRoomViewRefreshInterval, Integer)
        End If

        Dim objResourceScheduleDays = GetRegistrySettingValue("ResourceScheduleDays", 2, EBRegistryKey)
        If objResourceScheduleDays Is Nothing Then
          g_ResourceScheduleDays = 2
        Else
          g_ResourceScheduleDays = CType(objResourceScheduleDays, Integer)
        End If

        'Offline Caching
        g_EnableOfflineCaching = GetRegistrySettingValue("EnableOfflineCaching", False, EBRegistryKey)
        ' Offline caching reads two numeric defaults, 15000 and 10000, from keys whose names
        ' differ from their globals: "LoadFromCacheTimeout" and "OfflineCheckInterval".
        g_LoadAsyncTimeout = GetRegistrySettingValue("LoadFromCacheTimeout", 15000, EBRegistryKey)
        g_CheckConnectionInterval = GetRegistrySettingValue("OfflineCheckInterval", 10000, EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine("Exception in Load Visitor Settings")
        Log.WriteLine(ex)
      End Try


      ' Load COM Settings
      Try

        ' Comparing a String to Nothing with = is True for both Nothing and "", because VB treats
        ' Nothing as an empty string here. The assignment turns either case into "".
        g_Com1Port = GetRegistrySettingValue("Com1Port", "", EBRegistryKey)
        If g_Com1Port = Nothing Then g_Com1Port = ""
        g_Com1Option = GetRegistrySettingValue("Com1Option", 0, EBRegistryKey)

        g_Com2Port = GetRegistrySettingValue("Com2Port", "", EBRegistryKey)
        If g_Com2Port = Nothing Then g_Com2Port = ""
        g_Com2Option = GetRegistrySettingValue("Com2Option", 0, EBRegistryKey)

        g_Com3Port = GetRegistrySettingValue("Com3Port", "", EBRegistryKey)
        If g_Com3Port = Nothing Then g_Com3Port = ""
        g_Com3Option = GetRegistrySettingValue("Com3Option", 0, EBRegistryKey)

        g_Com4Port = GetRegistrySettingValue("Com4Port", "", EBRegistryKey)
        g_Com4Option = GetRegistrySettingValue("Com4Option", 0, EBRegistryKey)

        ' Keypad login, quick sign-in/out and the reader debug flags all default to False. The
        ' quick message delay defaults to 2000.
        g_blnDisableKeypadLogin = GetRegistrySettingValue("DisableKeypadLogin", False, EBRegistryKey)
        g_QuickSignInOut = GetRegistrySettingValue("QuickSignInOut", False, EBRegistryKey)

        g_QuickMessageDelay = GetRegistrySettingValue("QuickMessageDelay", 2000, EBRegistryKey)

        g_blnReaderDebugMode = GetRegistrySettingValue("ReaderDebugMode", False, EBRegistryKey)
        g_SerialStripLeadingDigit = GetRegistrySettingValue("SerialStripLeadingDigit", False, EBRegistryKey)
        g_AssignAuthenticationToCard = GetRegistrySettingValue("AssignAuthenticationToCard", False, EBRegistryKey)
        g_AllowClearBasge = GetRegistrySettingValue("AllowClearBasge", True, EBRegistryKey)
        g_ForwardComDataToMustering = GetRegistrySettingValue("ForwardComDataToMustering", False, EBRegistryKey)
        ' The blocked-groups list defaults to empty, and the message shown for it has its own
        ' default text.
        g_GroupsNotAllowed = GetRegistrySettingValue("GroupsNotAllowed", "", EBRegistryKey)
        g_GroupsNotAllowedMessage = GetRegistrySettingValue("GroupsNotAllowedMessage", "Please use other kiosk to sign in", EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine("Exception in Comm Settings")
        Log.WriteLine(ex)
      End Try

      ' Load Door Settings
      Try

        ' DoorControl, DoorOpenBeep, DoorKeypadControl and EthernetRelayDoorCtlEnabled are read
        ' once, not per door. Door 1 uses unsuffixed keys, and doors 2 to 4 repeat the same keys
        ' with the suffix 2, 3 or 4. Each door's open time defaults to 10, its relay port to 2000,
        ' and its API open time to 10.
        g_DoorControl = GetRegistrySettingValue("DoorControl", False, EBRegistryKey)
        g_DoorOpenBeep = GetRegistrySettingValue("DoorOpenBeep", False, EBRegistryKey)
        'LOADING THE NEW DOOR LOCK SETTINGS IF EBBB

        g_DoorKeypadControl = GetRegistrySettingValue("DoorKeypadControl", False, EBRegistryKey)
        g_EthernetRelayDoorCtlEnabled = GetRegistrySettingValue("EthernetRelayDoorCtlEnabled", False, EBRegistryKey)

        'THIS WILL HANDLE THE DOOR OPEN TIME POR ALL DOOR AND KEYPAD
        g_DoorOpenTime = GetRegistrySettingValue("DoorOpenTime", 10, EBRegistryKey)

        ' The group, status and new-status limits default to -1, and the comm limit to 0.
        g_DoorLimitAccessToGroup = GetRegistrySettingValue("DoorLimitAccessToGroup", -1, EBRegistryKey)
        g_DoorLimitAccessToStatus = GetRegistrySettingValue("DoorLimitAccessToStatus", -1, EBRegistryKey)
        g_DoorLimitAccessToNewStatus = GetRegistrySettingValue("DoorLimitAccessToNewStatus", -1, EBRegistryKey)
        'Note: g_DoorLimitAccessToComm will be phased out soon, and will be replaced with g_DoorLimitAccessToComputer ( as by credential/computer is better)
        g_DoorLimitAccessToComm = GetRegistrySettingValue("DoorLimitAccessToComm", 0, EBRegistryKey)
        g_DoorControlAfterGuestLogin = GetRegistrySettingValue("DoorControlAfterGuestLogin", False, EBRegistryKey)
        g_DoorControlAfterGuestLogout = GetRegistrySettingValue("DoorControlAfterGuestLogout", False, EBRegistryKey)
        g_DoorControlAllowPreRegVisitors = GetRegistrySettingValue("DoorControlAllowPreRegVisitors", False, EBRegistryKey)
        'This is for the Ethernet device door
        g_EthernetRelayPortNumber = GetRegistrySettingValue("EthernetRelayPortNumber", 2000, EBRegistryKey)
        g_EthernetRelayIpAddr = GetRegistrySettingValue("EthernetRelayIpAddr", String.Empty, EBRegistryKey)
        ' Door 1's relay endpoint defaults to 1, while doors 2 to 4 default to 0.
        g_EthernetRelayEndpoint = GetRegistrySettingValue("EthernetRelayEndpoint", 1, EBRegistryKey)
        g_EthernetRelayDeviceSys = GetRegistrySettingValue("EthernetRelayDeviceSys", 0, EBRegistryKey)
        g_DoorControlAfterStaffLogin = GetRegistrySettingValue("DoorControlAfterStaffLogin", False, EBRegistryKey)
        g_DoorControlAfterStaffFail = GetRegistrySettingValue("DoorControlAfterStaffFail", False, EBRegistryKey)
        g_DoorControlAfterVisitorFail = GetRegistrySettingValue("DoorControlAfterVisitorFail", False, EBRegistryKey)
        'To trigger the Door without scanning a credential
        g_UserIntegrationID = GetRegistrySettingValue("UserIntegrationID", "", EBRegistryKey)
        g_UserIntegrationDoor = GetRegistrySettingValue("UserIntegrationDoor", "", EBRegistryKey)
        g_DoorOpenTimeAPI = GetRegistrySettingValue("DoorOpenTimeAPI", 10, EBRegistryKey)

        ' Door 2 settings 
        g_DoorOpenTime2 = GetRegistrySettingValue("DoorOpenTime2", 10, EBRegistryKey)
        ' Door 2 repeats the door 1 keys with the suffix "2" and the same defaults, apart from the
        ' endpoint.
        g_DoorLimitAccessToGroup2 = GetRegistrySettingValue("DoorLimitAccessToGroup2", -1, EBRegistryKey)
        g_DoorLimitAccessToStatus2 = GetRegistrySettingValue("DoorLimitAccessToStatus2", -1, EBRegistryKey)
        g_DoorLimitAccessToNewStatus2 = GetRegistrySettingValue("DoorLimitAccessToNewStatus2", -1, EBRegistryKey)
        'Note: g_DoorLimitAccessToComm will be phased out soon, and will be replaced with g_DoorLimitAccessToComputer ( as by credential/computer is better)
        g_DoorLimitAccessToComm2 = GetRegistrySettingValue("DoorLimitAccessToComm2", 0, EBRegistryKey)
        g_DoorControlAfterGuestLogin2 = GetRegistrySettingValue("DoorControlAfterGuestLogin2", False, EBRegistryKey)
        g_DoorControlAfterGuestLogout2 = GetRegistrySettingValue("DoorControlAfterGuestLogout2", False, EBRegistryKey)
        g_DoorControlAllowPreRegVisitors2 = GetRegistrySettingValue("DoorControlAllowPreRegVisitors2", False, EBRegistryKey)
        'This is for the Ethernet device door
        g_EthernetRelayPortNumber2 = GetRegistrySettingValue("EthernetRelayPortNumber2", 2000, EBRegistryKey)
        g_EthernetRelayIpAddr2 = GetRegistrySettingValue("EthernetRelayIpAddr2", String.Empty, EBRegistryKey)
        g_EthernetRelayEndpoint2 = GetRegistrySettingValue("EthernetRelayEndpoint2", 0, EBRegistryKey)
        g_EthernetRelayDeviceSys2 = GetRegistrySettingValue("EthernetRelayDeviceSys2", 0, EBRegistryKey)
        g_DoorControlAfterStaffLogin2 = GetRegistrySettingValue("DoorControlAfterStaffLogin2", False, EBRegistryKey)
        g_DoorControlAfterStaffFail2 = GetRegistrySettingValue("DoorControlAfterStaffFail2", False, EBRegistryKey)
        g_DoorControlAfterVisitorFail2 = GetRegistrySettingValue("DoorControlAfterVisitorFail2", False, EBRegistryKey)
        'To trigger the Door without scanning a credential
        g_UserIntegrationID2 = GetRegistrySettingValue("UserIntegrationID2", "", EBRegistryKey)
        g_UserIntegrationDoor2 = GetRegistrySettingValue("UserIntegrationDoor2", "", EBRegistryKey)
        g_DoorOpenTimeAPI2 = GetRegistrySettingValue("DoorOpenTimeAPI2", 10, EBRegistryKey)


        ' Door 3 settings 
        g_DoorOpenTime3 = GetRegistrySettingValue("DoorOpenTime3", 10, EBRegistryKey)
        ' Door 3 repeats the door 1 keys with the suffix "3".
        g_DoorLimitAccessToGroup3 = GetRegistrySettingValue("DoorLimitAccessToGroup3", -1, EBRegistryKey)
        g_DoorLimitAccessToStatus3 = GetRegistrySettingValue("DoorLimitAccessToStatus3", -1, EBRegistryKey)
        g_DoorLimitAccessToNewStatus3 = GetRegistrySettingValue("DoorLimitAccessToNewStatus3", -1, EBRegistryKey)
        'Note: g_DoorLimitAccessToComm will be phased out soon, and will be replaced with g_DoorLimitAccessToComputer ( as by credential/computer is better)
        g_DoorLimitAccessToComm3 = GetRegistrySettingValue("DoorLimitAccessToComm3", 0, EBRegistryKey)
        g_DoorControlAfterGuestLogin3 = GetRegistrySettingValue("DoorControlAfterGuestLogin3", False, EBRegistryKey)
        g_DoorControlAfterGuestLogout3 = GetRegistrySettingValue("DoorControlAfterGuestLogout3", False, EBRegistryKey)
        g_DoorControlAllowPreRegVisitors3 = GetRegistrySettingValue("DoorControlAllowPreRegVisitors3", False, EBRegistryKey)
        'This is for the Ethernet device door
        g_EthernetRelayPortNumber3 = GetRegistrySettingValue("EthernetRelayPortNumber3", 2000, EBRegistryKey)
        g_EthernetRelayIpAddr3 = GetRegistrySettingValue("EthernetRelayIpAddr3", String.Empty, EBRegistryKey)
        g_EthernetRelayEndpoint3 = GetRegistrySettingValue("EthernetRelayEndpoint3", 0, EBRegistryKey)
        g_EthernetRelayDeviceSys3 = GetRegistrySettingValue("EthernetRelayDeviceSys3", 0, EBRegistryKey)
        g_DoorControlAfterStaffLogin3 = GetRegistrySettingValue("DoorControlAfterStaffLogin3", False, EBRegistryKey)
        g_DoorControlAfterStaffFail3 = GetRegistrySettingValue("DoorControlAfterStaffFail3", False, EBRegistryKey)
        g_DoorControlAfterVisitorFail3 = GetRegistrySettingValue("DoorControlAfterVisitorFail3", False, EBRegistryKey)
        'To trigger the Door without scanning a credential
        g_UserIntegrationID3 = GetRegistrySettingValue("UserIntegrationID3", "", EBRegistryKey)
        g_UserIntegrationDoor3 = GetRegistrySettingValue("UserIntegrationDoor3", "", EBRegistryKey)
        g_DoorOpenTimeAPI3 = GetRegistrySettingValue("DoorOpenTimeAPI3", 10, EBRegistryKey)


        ' Door 4 settings 
        g_DoorOpenTime4 = GetRegistrySettingValue("DoorOpenTime4", 10, EBRegistryKey)
        ' Door 4 repeats the door 1 keys with the suffix "4". Its block is the last one in the
        ' door group, so an exception in any earlier door skips it.
        g_DoorLimitAccessToGroup4 = GetRegistrySettingValue("DoorLimitAccessToGroup4", -1, EBRegistryKey)
        g_DoorLimitAccessToStatus4 = GetRegistrySettingValue("DoorLimitAccessToStatus4", -1, EBRegistryKey)
        g_DoorLimitAccessToNewStatus4 = GetRegistrySettingValue("DoorLimitAccessToNewStatus4", -1, EBRegistryKey)
        'Note: g_DoorLimitAccessToComm will be phased out soon, and will be replaced with g_DoorLimitAccessToComputer ( as by credential/computer is better)
        g_DoorLimitAccessToComm4 = GetRegistrySettingValue("DoorLimitAccessToComm4", 0, EBRegistryKey)
        g_DoorControlAfterGuestLogin4 = GetRegistrySettingValue("DoorControlAfterGuestLogin4", False, EBRegistryKey)
        g_DoorControlAfterGuestLogout4 = GetRegistrySettingValue("DoorControlAfterGuestLogout4", False, EBRegistryKey)
        g_DoorControlAllowPreRegVisitors4 = GetRegistrySettingValue("DoorControlAllowPreRegVisitors4", False, EBRegistryKey)
        'This is for the Ethernet device door
        g_EthernetRelayPortNumber4 = GetRegistrySettingValue("EthernetRelayPortNumber4", 2000, EBRegistryKey)
        g_EthernetRelayIpAddr4 = GetRegistrySettingValue("EthernetRelayIpAddr4", String.Empty, EBRegistryKey)
        g_EthernetRelayEndpoint4 = GetRegistrySettingValue("EthernetRelayEndpoint4", 0, EBRegistryKey)
        g_EthernetRelayDeviceSys4 = GetRegistrySettingValue("EthernetRelayDeviceSys4", 0, EBRegistryKey)
        g_DoorControlAfterStaffLogin4 = GetRegistrySettingValue("DoorControlAfterStaffLogin4", False, EBRegistryKey)
        g_DoorControlAfterStaffFail4 = GetRegistrySettingValue("DoorControlAfterStaffFail4", False, EBRegistryKey)
        g_DoorControlAfterVisitorFail4 = GetRegistrySettingValue("DoorControlAfterVisitorFail4", False, EBRegistryKey)
        'To trigger the Door without scanning a credential
        g_UserIntegrationID4 = GetRegistrySettingValue("UserIntegrationID4", "", EBRegistryKey)
        g_UserIntegrationDoor4 = GetRegistrySettingValue("UserIntegrationDoor4", "", EBRegistryKey)
        g_DoorOpenTimeAPI4 = GetRegistrySettingValue("DoorOpenTimeAPI4", 10, EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine("Exception in Load Door Settings")
        Log.WriteLine(ex)
      End Try

      ' Load Custom Status Settings
      Try
        ' Val turns the stored text into a number: "15" gives 15, and "" or non-numeric text gives
        ' 0.
        g_lngCustomStatusSys = Val(GetRegistrySettingValue("CustomStatusSys", 0, EBRegistryKey))
        g_strCustomStatusText = GetRegistrySettingValue("CustomStatusText", "", EBRegistryKey)

        'dispose of this object and create a new one as EIOBoardService caches the settings
        ReportError = New HelperLibrary.ReportError
        globalClass = New Globals
        ' Runs after ReportError and globalClass have been replaced. A failure in any of these
        ' three lines is logged under the custom status message.
        SetComputerNameAndIP()


      Catch ex As Exception
        Log.WriteLine("Exception in Load Custom status Settings")
        Log.WriteLine(ex)
      End Try

      ' Screening settings have their own Try, so a bad value here does not stop the staff
      ' question settings or the scanner setup.
      Try
        ' Screening Settings
        g_TemperatureMin = GetRegistrySettingValue("ScreeningTemperatureMin", 97, EBRegistryKey)
        ' The alert thresholds default to 97 and 100.4, and the valid reading range further down
        ' defaults to 90 through 108. No unit conversion happens here.
        g_TemperatureMax = GetRegistrySettingValue("ScreeningTemperatureMax", 100.4, EBRegistryKey)
        ' The corrected key is read with Nothing as the default, so a stored value can be told
        ' apart from one never written. If it is present, CBool converts it. Otherwise the old key
        ' is read first, then blanked, and its value is written under the corrected key, so the
        ' next load takes the first branch. Blanking before reading would lose the old value.
        Dim objValue As Object = GetRegistrySettingValue("ScreeningShowCelsius", Nothing, EBRegistryKey)
        If objValue IsNot Nothing Then
          g_ShowCelsius = CBool(objValue)
        Else
          'load this setting as it is one word switched by accident
          g_ShowCelsius = GetRegistrySettingValue("ScreeningShowCelcius", False, EBRegistryKey)
          ' The old key is overwritten with an empty string rather than deleted.
          Registry.SetValue(EBRegistryKey, "ScreeningShowCelcius", "")
          Registry.SetValue(EBRegistryKey, "ScreeningShowCelsius", g_ShowCelsius)
        End If

        g_AllowManualTempEntry = GetRegistrySettingValue("ScreeningAllowManualTempEntry", True, EBRegistryKey)
        g_TemperatureServicePort = GetRegistrySettingValue("ScreeningTemperatureServicePort", 8041, EBRegistryKey)
        g_ScreeningAlertEmail = GetRegistrySettingValue("ScreeningAlertEmail", "", EBRegistryKey)
        g_ScreeningPassStatusSysGuest = GetRegistrySettingValue("ScreeningPassStatusSysGuest", -1, EBRegistryKey)
        g_ScreeningFailStatusSysGuest = GetRegistrySettingValue("ScreeningFailStatusSysGuest", -1, EBRegistryKey)
        ' The fail messages come from keys named "LabelFailMessageToGuest" and
        ' "LabelFailMessageToStaff", not from keys with the Screening prefix.
        g_ScreeningFailMessageToGuest = GetRegistrySettingValue("LabelFailMessageToGuest", "", EBRegistryKey)
        g_ScreeningFailStatusSysStaff = GetRegistrySettingValue("ScreeningFailStatusSysStaff", -1, EBRegistryKey)
        g_ScreeningFailMessageToStaff = GetRegistrySettingValue("LabelFailMessageToStaff", "", EBRegistryKey)
        g_ScreeningPassStatusSysStaff = GetRegistrySettingValue("ScreeningPassStatusSysStaff", -1, EBRegistryKey)
        g_ScreeningForwardAddress = GetRegistrySettingValue("ScreeningForwardingAddress", "", EBRegistryKey)
        g_ScreeningHideTemperature = GetRegistrySettingValue("ScreeningHideTemperature", False, EBRegistryKey)
        g_ScreeningAutoCredentialManagement = GetRegistrySettingValue("ScreeningAutoCredentialManagement", False, EBRegistryKey)
        g_ScreeningAutoCredentialManagementStaff = GetRegistrySettingValue("ScreeningAutoCredentialManagementStaff", False, EBRegistryKey)
        g_EnableThirdPartyWatchlistCheck = GetRegistrySettingValue("EnableThirdPartyWatchlistCheck", False, EBRegistryKey)
        g_DeactivateOnSignOut = GetRegistrySettingValue("DeactivateOnSignOut", False, EBRegistryKey)
        g_AllowNonNumericIDs = GetRegistrySettingValue("AllowNonNumericIDs", False, EBRegistryKey)


        ' Temperature scanner debugging defaults to on, with 10 sign-ins before the log is cleared
        ' and 240 before a communication error message is shown.
        g_TempScannerDebug = GetRegistrySettingValue("TempScannerDebug", True, EBRegistryKey)
        g_TSDebugSignInsBeforeLogClear = GetRegistrySettingValue("TSDebugSignInsBeforeLogClear", 10, EBRegistryKey)
        g_TempScannerLogging = GetRegistrySettingValue("TempScannerLogging", False, EBRegistryKey)
        g_ShowLogsTab = GetRegistrySettingValue("ShowLogsTab", False, EBRegistryKey)

        ' The valid reading range is separate from the pass/fail thresholds above.
        g_MinValidTemperature = GetRegistrySettingValue("MinValidTemperature", 90, EBRegistryKey)
        g_MaxValidTemperature = GetRegistrySettingValue("MaxValidTemperature", 108, EBRegistryKey)
        g_TempScannerShowCommErrorMsgAfter_Minutes = GetRegistrySettingValue("TempScannerShowCommErrorMsgAfter_Minutes", 240, EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine("Exception in Load Screening Settings")
        Log.WriteLine(ex)
      End Try

      '-------------------------------------------------------
      ' Load Staff Question Settings
      '------------------------------------------------------
      Try
        ' Staff questions default to off, with a question profile of -1.
        g_StaffAskQuestions = GetRegistrySettingValue("StaffAskQuestions", False, EBRegistryKey)
        g_StaffQuestionProfile = GetRegistrySettingValue("StaffQuestionProfile", -1, EBRegistryKey)
        g_StaffSignInAutoConfirmEnabled = GetRegistrySettingValue("StaffSignInAutoConfirmEnabled", False, EBRegistryKey)
        g_StaffSkipStatusUpdate = GetRegistrySettingValue("StaffSkipStatusUpdate", False, EBRegistryKey)
        g_StaffOnlyAskForInStatuses = GetRegistrySettingValue("StaffOnlyAskForInStatuses", False, EBRegistryKey)
        g_DontShowUseNewQuestMgrDlog = GetRegistrySettingValue("DontShowUseNewQuestMgrDlog", False, EBRegistryKey)

      Catch ex As Exception
        Log.WriteLine("Exception in Load Staff Question Settings")
        Log.WriteLine(ex)
      End Try

      'Initialize GemaltoScanner
      Try
        ' A new connector is created on every load. For an ordinary event, RemoveHandler on a
        ' handler that was never added does nothing, so after the AddHandler below the new
        ' connector has exactly one handler. The inner Try only logs a failed removal.
        GemaltoScannerCR5400 = New GemaltoConnector("CR5400 Document Reader")

        Try
          RemoveHandler GemaltoScannerCR5400.DocumentDataProcessed, AddressOf GemaltoCR5400DataReceived
        Catch ex As Exception
          Log.WriteLine("Exception Removing Handler Gemalto Scanner")
        End Try
        AddHandler GemaltoScannerCR5400.DocumentDataProcessed, AddressOf GemaltoCR5400DataReceived
        ' The reader starts only when both flags from the visitor group are true. If that group
        ' failed before reading them, the globals keep their earlier values. A failure here is
        ' logged, and the face scan reads still run.
        If g_enableCR5400 AndAlso g_startCR5400OnStartup Then
          StartGemaltoCR5400()
        End If
      Catch ex As Exception
        Log.WriteLine("Exception Instantiating Gemalto Scanner")
        Log.WriteLine(ex)
      End Try

      '-------------------------------------------------------
      ' Load Face Scan Settings
      '------------------------------------------------------

      g_AllowFaceID = GetRegistrySettingValue("AllowFaceID", False, EBRegistryKey)
      ' The face scan reads sit outside any inner Try, so an exception here reaches the outer
      ' handler. Because they come last, it only skips the face reads that follow. The sync time
      ' is kept as text and defaults to empty.
      g_UseFaceEnrollmentAsContactPic = GetRegistrySettingValue("UseFaceEnrollmentAsContactPic", False, EBRegistryKey)
      g_DisableButtonsDuringFaceEnrollment = GetRegistrySettingValue("DisableButtonsDuringFaceEnrollment", False, EBRegistryKey)
      g_EnableAutoFaceSync = GetRegistrySettingValue("EnableAutoFaceSync", False, EBRegistryKey)
      g_TimeForFaceSyncString = GetRegistrySettingValue("TimeForFaceSyncString", "", EBRegistryKey)
      g_IgnoreMultipleFaceScansReceived = GetRegistrySettingValue("IgnoreMultipleFaceScansReceived", False, EBRegistryKey)

    Catch ex As Exception
      ' The outer handler only logs. Nothing is rolled back, so globals set before the failure
      ' keep their new values.
      Log.WriteLine("Exception in LoadEIOBoard Settings")
      Log.WriteLine(ex)
    End Try

  End Sub

End Module
