Partial Module Main

#Region "Public Variables"

#Region "Variables"
    'When Kiosk is first launched, this variables should be false
    'We will use it to display Programmically loading messages.
    Public g_blnAppLoaded As Boolean

    ''' <summary>
    ''' Full key name with the hive prefix, the form Registry.GetValue and Registry.SetValue take.
    ''' RegistryKey.OpenSubKey on Registry.CurrentUser needs only the part after
    ''' "HKEY_CURRENT_USER\". Because it sits under the current-user hive, each Windows account that
    ''' runs the kiosk reads and writes its own copy.
    ''' </summary>
    Public Const EBRegistryKey As String = "HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk"
    ''' <summary>
    ''' Ends in a backslash, so a name is appended with no separator: EBLocalizationKey &amp; "x"
    ''' names the subkey "x" under Localization. EBRelaysKey below follows the same rule.
    ''' </summary>
    Public Const EBLocalizationKey As String = EBRegistryKey & "\Localization\"

    Public g_ActiveLocalization As DAEIOBoard.BasicData.BDLocale
    Public g_DefaultLocalization As Integer
    Public Const EBRelaysKey As String = EBRegistryKey & "\Relays\"
    'Define concise class members
    Public g_adminUser As DAEIOBoard.BasicData.BDLoginCheck

    ' App Error Messages
    Public g_serverDbVersion As DAEIOBoard.BasicData.BDVersions

#End Region

    Public globalClass As Globals
    Public ReportError As HelperLibrary.ReportError

#Region "Variables used for the welcome message on the status view"

    Public g_blnDisableKeypadLogin As Boolean

    Public g_QuickMessageDelay As Integer

    Public g_blnPINRequiredWithUserID As Boolean
    Public g_blnPINRequiredWithBadge As Boolean
    Public g_blnPINRequiredWithStatusViewUpdate As Boolean
    Public g_blnValidateUserLoginAgainstUserPINOnly As Boolean

    Public g_lngInStatusSys As Long

    Public g_lngStatusSys As Long

    Public g_lngOutStatusSys As Long


    Public g_OrganizationSys As Long
    Public g_OrganizationHealthCareEnabled As Boolean
    ''' <summary>
    ''' Nothing means "not set" and is distinct from 0. Comparing with = while the value is Nothing
    ''' yields Nothing, which an If treats as False, so check HasValue first.
    ''' </summary>
    Public g_Intranet As System.Nullable(Of Integer)

    Public g_lngCustomStatusSys As Long

    Public g_blnOneClickOut As Boolean

#End Region

#Region "Variables used for Screen management"

    Public g_ScreenWidth As Integer
    Public g_ScreenHeight As Integer
    Public g_WorkingAreaWidth As Integer
    Public g_WorkingAreaHeight As Integer
    ''' <summary>
    ''' These ratios are 0 until assigned, so any size multiplied by them before screen setup comes
    ''' out 0.
    ''' </summary>
    Public g_ScreenWidthRatio As Double
    Public g_ScreenHeightRatio As Double
    Public g_FontRatio As Double
    ''' <summary>
    ''' SizeF is 0 by 0 until assigned.
    ''' </summary>
    Public g_ScalingFactor As SizeF

#End Region

#Region "Variables used for the screen settings"

    'Trim certain numbers at the begining for some ID cards
    Public g_SerialStripLeadingDigit As Boolean

    'Assign authentication to a card (User profile, Pin number)
    Public g_AssignAuthenticationToCard As Boolean
    Public g_AllowClearBasge As Boolean

    Public g_ShowCustomerSelection As Boolean


    Public g_ShowLocationSelection As Integer
    Public Enum SelectionViewAction
        LoadPreviousStatusLocation = -3
        LoadOrganizationLocation = -2
    End Enum
    Public g_dtmReturningDate As Date?

    'Force User to input a location when performing a regular status update
    Public g_PromptLocationForStatusUpdate As Boolean
    Public g_RequireLocationForStatusUpdate As Boolean

    ' Determine whether to clear location if user staus is cleared
    Public g_ClearLocationIfStatusIsSetToClear As Boolean

    Public g_ShowUserPicture As Boolean
    Public g_ShowTimeRecords As Boolean
    Public g_ShowServerTime As Boolean
    Public g_EnableStatusView As Boolean
    Public g_EnableMarquee As Boolean
    Public g_MaskUserId As Boolean
    Public g_AutoLogOffAfter As Integer
    Public g_ShowCommentInLoggedInForm As Boolean
    Public g_ShowLastUpdatedInLoggedInForm As Boolean

    Public g_ShowPaidUnPaid As Boolean

    Public g_RequireComment As Boolean


    Public g_DefaultView As Integer
    Public g_BoardType As Integer

    Public g_EnableLog As Boolean

    Public g_ShowNotesButton As Boolean

    Public g_IsApplicationInit As Boolean

    'This variable determines whether to allow the Forced Status to be changed from off the status view
#End Region

#Region "Variables used for the help button"
    Public g_AllowStatusChangesFromTheStatusView As Boolean
    Public g_AllowPunchSoftwareToRefreshStatusView As Boolean
    ''' <summary>
    ''' DateTime.MinValue until set; see g_timeSinceOnline.
    ''' </summary>
    Public g_GuestVideoLastTimeWatched As DateTime

#End Region

#Region "Variables used for online/offline"

    Public g_ShowFullKeyboardForID As Boolean
    Public g_ShowFullKeyboardForPIN As Boolean

    'Connection variables
    Public g_ConnectionInteruption As Boolean
    ''' <summary>
    ''' DateTime fields start at DateTime.MinValue. Now minus an unset value is over 700,000 days,
    ''' so any elapsed-time test against it sees a huge span until the field is set.
    ''' </summary>
    Public g_timeSinceOnline As DateTime
    Public g_EnableOfflineCaching As Boolean
    Public g_ConnectionInteruptionMessage As String
    Public g_TimeSinceConnectionCheck As DateTime

    'Constants

    Public g_EnableAutoUpdates As Boolean
#End Region

#Region "Variables used for idle time"

#End Region

#Region "Variables used for other things"

    Public g_ShowOpenAppButton As Boolean
    Public g_ShowOpenMusteringButton As Boolean
    Public g_ShowMainScreenWindowed As Boolean
#End Region

  
#End Region

#Region "Default values"

#Region "Variables"

    'Very important for the All Accounts and status views group
    ' Fill array with available resources
    Public g_localesLoaded As Boolean

    Public g_HealthCareMode As Boolean

    Public g_MeetingRoomDisplayEnabled As Boolean
    Public g_MeetingRoomDisplayResourceSys As Integer

#End Region

    Public DefaultView As Integer
    Public g_GroupsNotAllowed As String
    Public g_GroupsNotAllowedMessage As String

#End Region

#Region "Screen settings"
    Public g_ActiveQuestionProfile As Integer
    Public g_SecondaryLanguage As Integer
#End Region

#Region "Guest Questions Settings"
    'Options
    Public g_GuestLoginEnabled As Boolean
    Public g_GuestSignOutEnabled As Boolean
    Public g_WatchlistEnabled As Boolean
    Public g_GuestShowLanguageButton As Boolean
    Public g_GuestSummaryEnabled As Boolean
    Public g_GuestSummaryPageLocation As String
    ''' <summary>
    ''' An enum field holds the value 0 until assigned, whether or not the enum names a member with
    ''' that value.
    ''' </summary>
    Public g_GuestUserTypeOption As UserTypes
    Public g_GuestStatusOption As Integer
    Public g_GuestStatusAfterPreregisteredOption As Integer
    Public g_GuestLocationOption As Integer
    Public g_GuestGroupOption As Integer
    Public g_GuestUniqueVisitorFilter As UniqueVisitorFilters
    Public g_GuestSignInAutoConfirmEnabled As Boolean
    Public g_GuestSignOutAutoConfirmEnabled As Boolean

    Public g_GuestQuestionTimeout As Decimal

    ' Arrays for 'Here to see' and 'MyProfile' (contact to see) buttons
    Public g_GuestHereToSeeList As DataTable
    Public g_GuestHereToSeeProfile As DataRow
    Public g_GuestAlertCustomUserList As List(Of Integer)

    'Assign ID
    Public g_GuestAssignBadgeEnabled As Boolean
    Public g_GuestRequirePasswordToAssignBadge As Boolean
    Public g_GuestSignInHideBackButton As Boolean
    Public g_GuestSignInHiddenBackClickable As Boolean
    Public g_GuestKeyStroketoOpenMainScreen As Boolean

    'Users
    Public g_GuestUseUserLogin As Boolean

    'Status
    Public g_GuestShowStatusButtons As Boolean
    Public g_GuestStatusIn As Long
    Public g_GuestStatusOut As Long

    'Questions

    Public g_GuestQuestionProfiles As List(Of DAEIOBoard.BasicData.BDQuestionProfile) ' New for the carousel
    Public g_GuestQuestionProfilesRaw As DataTable ' For generating list of BD objects
    Public g_GuestCurrentQuestionIndex As Integer
    Public g_GuestQuestionAnswers As DataTable

#End Region

#Region "IDCard scanning settings"
    Public ServerTime As Date

    Public g_2DBarcodesOnly As Boolean
    Public g_collectGovernmentID As Boolean
    'Generic enable for IDCard readers 
    Public g_enableCR5400 As Boolean
    Public g_enableCR5400Logging As Boolean
    Public g_startCR5400OnStartup As Boolean
    Public g_enableCR5400SendImage As Boolean

    Public g_playSoundOnFailedSignIn As Boolean
    Public g_CustomSoundOnFailedSignInPath As String

    Public g_GuestHideBackOnCancel As Boolean
    Public g_FilterSignOutByLocation As Boolean
    Public g_ShowHereToSeeAfterSearch As Boolean
    Public g_ShowSignOutAfterSearch As Boolean

    Public g_HereToSeeMinSearchChars As Integer
    Public g_SignOutMinSearchChars As Integer
#End Region

#Region "Guest Questions Variables"
    'Options
    ''' <summary>
    ''' Same as g_Intranet: no selection is Nothing, not 0. Reading Value while HasValue is False
    ''' throws InvalidOperationException.
    ''' </summary>
    Public g_SelectedOption As System.Nullable(Of Integer)

    Public g_DontShowUseNewQuestMgrDlog As Boolean

    Public g_GuestConfirmTimeout As Decimal
    Public g_GuestCancelTimeout As Decimal


    Public g_SendWelcomeMessageVisitor As Boolean
    Public g_SendWelcomeMessageStaff As Boolean
    Public g_AnonymousVisitorName As Boolean
    Public g_strAnonymousVisitorName As String

    Public g_UseStartsWithSearch As Boolean

    Public g_AllowOnlyAlphabetsInVisitorNameSearch As Boolean
#End Region

#Region "Labe Printing Variables"
    'Options
    Public g_LabelPrintingEnabled As Boolean
    Public g_LabelPrintingShowPrintPreview As Boolean
    Public g_LabelPrintingClosePrintPreview As Boolean
    Public g_LabelPrintingPrinterName As String
    Public g_LabelPrintingTemplatePath As String
    Public g_LabelPrintingNotForStaff As Boolean

    ' Label Alerts
    Public g_LabelAlertsEnabled As Boolean
    Public g_LabelAlertsInitialLabelCount As Integer
    Public g_LabelAlertsLowLabelWarning As Integer
    Public g_LabelAlertsEmailAddress As String

    Public g_PrintingLabel As PrintingLabels.PrintingLabel
    Public g_devExpressXReport As PrintingLabels.Forms.TemplateSelector

    ' If set to true, upon failure to print, it will show a retry button and wait for user input

#End Region

#Region "Resource Scheduling Variables"
    'Options
    ' Resource Reservations
    Public g_ResourceReservationEnabled As Boolean
    Public g_ResourceReservationReqAuth As Boolean

    ' Resource events
    Public g_ResourceEventEditEnabled As Boolean
    Public g_ResourceEventEditReqAuth As Boolean

    ' Resource Status View
    Public g_RoomViewRefreshInterval As Integer
    Public g_ResourceScheduleDays As Integer

#End Region

#Region "Webcam Variables"
    'Options
    Public g_WebcamName As String

    ' Webcam Picture at Login Beginning
    Public g_WebcamTakePicAtLoginBeginning As Boolean

    ' Webcam Picture at Login End
    Public g_WebcamTakePicAtLoginEnd As Boolean

    ' Webcam Automatic Pictures
    Public g_WebcamTakePicAfterLogin As Boolean
    Public g_WebcamNumberOfAutoPics As Integer
    Public g_WebcamIntervalOfAutoPics As Integer
    Public g_WebcamAutoPicSaveLocation As String

#End Region

#Region "Screen Locking Variables"
    ' 2nd layer of security by implmenting a identity check upon unlocking the screen
    ' Particularly useful if the kiosk is unattended in a public setting
    Public g_ScreenLockingEnabled As Boolean

    ' Determine if the locked screen should show every time upon starting up.
    Public g_ScreenLockingShowOnStartup As Boolean

    Public g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail As Boolean

    ' Key Combination to Unlock Screen
    Public g_ScreenLockingUnlockSeqCtrl As Boolean
    Public g_ScreenLockingUnlockSeqAlt As Boolean
    Public g_ScreenLockingUnlockSeqShift As Boolean
    Public g_ScreenLockingUnlockSeqKey As String

    ' Event for a User Controlled screen locking
    Private g_isLockedScreenAppearedOnStartup As Boolean
    ''' <summary>
    ''' An event in a Module is shared by the whole process. A form that subscribes with AddHandler
    ''' stays referenced until RemoveHandler runs, even after it closes. Only code inside Module
    ''' Main can RaiseEvent it.
    ''' </summary>
    Public Event LockedScreenAppearing As EventHandler

#End Region

#Region "support for door control"
    ' if this variable is set to true, the any button press other than a card swipe will be cancel the request.

    'Settings (eioboard/eioboard log in)
    Public g_DoorControl As Boolean
    Public g_DoorOpenBeep As Boolean
    Public g_DoorKeypadControl As Boolean

    ' Move appropriate doorcontrol logic to Labstat
    Public g_DoorControlGranted As Boolean

    ' Track which COM was the one 
    Public g_DoorControlSentByPortName As String

    Public g_QuickSignInOut As Boolean

    ' Debug settings
    Public g_blnReaderDebugMode As Boolean
#End Region

#Region "supported communication options"
    ''' <summary>
    ''' Keep these values distinct. An Integer or UInt16 field left at its default of 0 equals
    ''' COMM_OPTION_NONE.
    ''' </summary>
    Public Const COMM_OPTION_NONE As Integer = 0 ' From settings table ; SettingValue
    Public Const COMM_OPTION_MAGREADER As Integer = 1
    Public Const COMM_OPTION_BIOSCRYPT As Integer = 2
    Public Const COMM_OPTION_PCPROX As Integer = 3
    Public Const COMM_OPTION_HID As Integer = 4
    Public Const COMM_OPTION_FACE_SCANNER As Integer = 5
#End Region

#Region "Device Resiliency Variables"
    Public g_DeviceResiliency As SerialPortLibrary.DeviceResiliency

#End Region

#Region "ID Card Scand Settings"
    Public g_EnableIDCardScanner As Boolean
    Public g_IDCardScannerSourceName As String
    Public g_IDCardScannerColorSetting As TwainDotNet.ColourSetting
    Public g_IDCardScannerDpi As Integer

    ''' <summary>
    ''' Same rule as LockedScreenAppearing: handlers added here outlive the subscribing form unless
    ''' removed, and only Module Main can raise these events.
    ''' </summary>
    Public Event IDCardScannerSourceNamesReady As EventHandler(Of HelperLibrary.EventArgs(Of String()))
    Public Event IDCardParsed As EventHandler(Of HelperLibrary.EventArgs(Of Sytaria.IDCheck.SytariaIDParser))
    Public Event IDCardScannerDeviceStateChanged As EventHandler(Of HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))
    Public Event GemaltoScannerDocumentParsed As EventHandler(Of HelperLibrary.EventArgs(Of KioskGemalto.DataSendEventArgs))

    ' Kiosk ID Card Scan Variables
    Public g_frontIDSettings As DAEIOBoard.BasicData.BDImage.IDImageExtendedProperty
    Public g_backIDSettings As DAEIOBoard.BasicData.BDImage.IDImageExtendedProperty

    Public g_croppedIDSettings As DAEIOBoard.BasicData.BDImage.IDImageExtendedProperty
	
#End Region

#Region "Settings that are different per computer"

    Public dsRelays As DataSet
    Public dsUserIntegrations As DataSet

#Region "Settings for embedded (EIOBOARD) door control module"
    Public g_Com1Option As UInt16

    ' to debounce so we don't have multiple door conrtol (due to an error in the hardware) being sent at the same time
    Public g_SendingDoorControl As Boolean

    'Door Control Variables (Com1 = Com 1 ports, 2 = Com 2 port) 
    'Cases
    Public g_DoorLimitAccessToGroup As Integer
    Public g_DoorLimitAccessToStatus As Integer
    Public g_DoorLimitAccessToNewStatus As Integer
    Public g_DoorLimitAccessToComm As Integer
    ''' <summary>
    ''' UInt16 cannot hold a negative value. Assigning a negative Integer, or anything above 65535,
    ''' throws OverflowException.
    ''' </summary>
    Public g_DoorOpenTime As UInt16
    Public g_DoorControlAllowPreRegVisitors As Boolean
    Public g_DoorControlAfterGuestLogin As Boolean
    Public g_DoorControlAfterGuestLogout As Boolean
    Public g_DoorControlAfterStaffLogin As Boolean
    Public g_DoorControlAfterStaffFail As Boolean
    Public g_DoorControlAfterVisitorFail As Boolean

    'Ethernet relay
    Public g_EthernetRelayIpAddr As String
    Public g_EthernetRelayDeviceSys As Integer ' Added for work order 20017
    Public g_UserIntegrationID As String
    Public g_UserIntegrationDoor As String
    Public g_DoorOpenTimeAPI As UInt16 ' Added 20107

    'Variables for Com 2 port
    Public g_Com2Option As UInt16

    Public g_DoorLimitAccessToGroup2 As Integer
    Public g_DoorLimitAccessToStatus2 As Integer
    Public g_DoorLimitAccessToNewStatus2 As Integer
    Public g_DoorLimitAccessToComm2 As Integer
    Public g_DoorOpenTime2 As UInt16
    Public g_DoorControlAllowPreRegVisitors2 As Boolean
    Public g_DoorControlAfterGuestLogin2 As Boolean
    Public g_DoorControlAfterGuestLogout2 As Boolean
    Public g_DoorControlAfterStaffLogin2 As Boolean
    Public g_DoorControlAfterStaffFail2 As Boolean
    Public g_DoorControlAfterVisitorFail2 As Boolean

    'ethernet relay
    Public g_EthernetRelayIpAddr2 As String
    Public g_EthernetRelayDeviceSys2 As Integer
    Public g_UserIntegrationID2 As String
    Public g_UserIntegrationDoor2 As String
    Public g_DoorOpenTimeAPI2 As UInt16 ' Added 20107

    'Variables for Com 3 port
    Public g_Com3Option As UInt16

    Public g_DoorLimitAccessToGroup3 As Integer
    Public g_DoorLimitAccessToStatus3 As Integer
    Public g_DoorLimitAccessToNewStatus3 As Integer
    Public g_DoorLimitAccessToComm3 As Integer
    Public g_DoorOpenTime3 As UInt16
    Public g_DoorControlAllowPreRegVisitors3 As Boolean
    Public g_DoorControlAfterGuestLogin3 As Boolean
    Public g_DoorControlAfterGuestLogout3 As Boolean
    Public g_DoorControlAfterStaffLogin3 As Boolean
    Public g_DoorControlAfterStaffFail3 As Boolean
    Public g_DoorControlAfterVisitorFail3 As Boolean

    'ethernet relay
    Public g_EthernetRelayIpAddr3 As String
    Public g_EthernetRelayDeviceSys3 As Integer
    Public g_UserIntegrationID3 As String
    Public g_UserIntegrationDoor3 As String
    Public g_DoorOpenTimeAPI3 As UInt16 ' Added 20107

    'Variables for Com 4 port
    Public g_Com4Option As UInt16

    Public g_DoorLimitAccessToGroup4 As Integer
    Public g_DoorLimitAccessToStatus4 As Integer
    Public g_DoorLimitAccessToNewStatus4 As Integer
    Public g_DoorLimitAccessToComm4 As Integer
    Public g_DoorOpenTime4 As UInt16
    Public g_DoorControlAllowPreRegVisitors4 As Boolean
    Public g_DoorControlAfterGuestLogin4 As Boolean
    Public g_DoorControlAfterGuestLogout4 As Boolean
    Public g_DoorControlAfterStaffLogin4 As Boolean
    Public g_DoorControlAfterStaffFail4 As Boolean
    Public g_DoorControlAfterVisitorFail4 As Boolean

    'ethernet relay
    Public g_EthernetRelayIpAddr4 As String
    Public g_EthernetRelayDeviceSys4 As Integer
    Public g_UserIntegrationID4 As String
    Public g_UserIntegrationDoor4 As String
    Public g_DoorOpenTimeAPI4 As UInt16 ' Added 20107

#End Region

#End Region

#Region "Face Sync Settings"
    Public g_TimeForFaceSyncString As String
    Public g_EnableAutoFaceSync As Boolean
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set, so handlers that update forms must marshal with Invoke. AutoReset defaults to True, so
    ''' Elapsed repeats until Stop is called.
    ''' </summary>
    Public g_FaceSyncTimer As Timers.Timer
    Public g_DisableButtonsDuringFaceEnrollment As Boolean
#End Region

    ''' <summary>
    ''' The same Private rule applies to the fields from here through g_GuestWebPageEnabled.
    ''' </summary>
    Private g_GuestFileAcceptedOption As FileAcceptedOptions
    Private g_WebcamEnableCountdown As Boolean
    Private g_Countdown As Integer
    Private g_GuestPictureExistsOption As GuestPictureExistsOptions

    'Webcam
    Private g_WebcamEnabled As Boolean
    Private g_RequirePicture As Boolean


    'Name
    Private g_GuestNameSearchTypeAheadEnabled As Boolean
    Private g_GuestNameSplitEnabled As Boolean

    'Company
    Private g_GuestCompanySearchTypeAheadEnabled As Boolean
    Private g_GuestCompanyEnabled As Boolean
    Private g_GuestCompanyRequired As Boolean

    'Location
    Private g_GuestLocationEnabled As Boolean
    Private g_GuestLocationRequired As Boolean

    'DOB
    Private g_GuestDOBEnabled As Boolean
    Private g_GuestDOBRequired As Boolean

    'Assign ID
    Private g_GuestAssignIDEnabled As Boolean

    'Here to see
    ' Contact to see button
    Private g_GuestHereToSeeEnabled As Boolean
    Private g_GuestHereToSeeProfileSys As Integer


    'Guest Signature
    Private g_GuestSignatureExistOption As SignatureExistOptions
    Private g_GuestSignatureEnabled As Boolean
    Private g_GuestSignatureRequired As Boolean

    'Guest Video
    ' Guest Video
    Private g_GuestVideoForceWatch As Boolean
    Private g_GuestVideoAllowSkipIfWatchedXMinutes As Boolean
    Private g_GuestVideoMinutesToAllowSkip As Integer
    Private g_GuestVideoAllowSkipIfAlreadyWatched As Boolean
    Private g_GuestVideoAllowMediaControl As Boolean
    Private g_GuestVideoPlayImmediately As Boolean
    Private g_GuestVideoPlayFullscreen As Boolean
    Private g_GuestVideoAutoProgressPageOnCompletion As Boolean

    Private g_GuestVideoDontShowIfWatchedRecently As Boolean
    Private g_GuestVideoDaysUntilShownAgain As Integer ' If set to 0, show it everyday

    Private g_GuestVideoEnabled As Boolean

    'Web Page
    Private g_GuestWebPageEnabled As Boolean

#Region "Constants defined in the database"
#End Region

#Region "Help Forms"
#Region "Forms without any command buttons"
#End Region
#Region "Forms with a help button"
    ' Admin Form
#End Region
#End Region

#Region "Forms"

    ' Admin Form

    ' Same form used in Login and Screen Locking for easier form building
    ' Same form used in User verification for resource schedule

    ' Guest Form


    ' Webcam In Background Form

    ' Form to cancel sign in process through webcam or signature screen

#End Region

#Region "Fingerprint Variables"

    Public Capturer As DPFP.Capture.Capture
    Public FTRSensorConnected As Boolean
    Public g_RegisterFingerPrintAutomatically As Boolean
    Public g_AcceptanceThreshold As String = ""
    Public g_AcceptanceThresholdValue As Integer = -1

#End Region

#Region "Temperature Pulse Variables"

    ' Determine whether the temperature should be shown in Fahrenheit or Celsius

    ' Determine whether Manual Entry is allowed for temperature entry

#End Region


#Region "Screening Environment Variables"
    ' Not currently planning on implementing these settings

    ' Email Alerts
    Public g_ScreeningAlertEmail As String

    ' STATUS ACTIONS
    Public g_ScreeningFailMessageToGuest As String

    Public g_ScreeningFailMessageToStaff As String
    Public g_ScreeningForwardAddress As String

    Public g_ScreeningHideTemperature As Boolean

#Region "Registration Credential Options"
    Public g_ScreeningAutoCredentialManagement As Boolean
    Public g_ScreeningAutoCredentialManagementStaff As Boolean
    Public g_DeactivateOnSignOut As Boolean
#End Region
#End Region

    Public g_AllowNonNumericIDs As Boolean
    Public g_EnableThirdPartyWatchlistCheck As Boolean

    ''' <summary>
    ''' One HttpClient can serve concurrent requests. BaseAddress, Timeout and
    ''' MaxResponseContentBufferSize throw InvalidOperationException once a request has been sent,
    ''' so set them before first use.
    ''' </summary>
    Public g_TempServiceClient As System.Net.Http.HttpClient

#Region "Temperature scanner settings"

    ''' <summary>
    ''' Both g_TempScannerLogging and g_TempScannerDebug are Boolean.
    ''' </summary>
    Public g_TempScannerLogging, g_TempScannerDebug As Boolean
#End Region

    ''' <summary>
    ''' STRANGERID and STANGERIDINT hold the same number, one as text and one as Integer. Change
    ''' both together, or string and numeric comparisons will disagree. 99999999 is well inside the
    ''' Integer limit of 2,147,483,647.
    ''' </summary>
    Public Const STRANGERID As String = "99999999"
    Public Const STANGERIDINT As Integer = 99999999
    Public GemaltoScannerCR5400 As KioskGemalto.GemaltoConnector

#Region "Log Tab"
#End Region

#Region "Guest Questions Settings"
    'Questions
    Public g_StaffQuestionProfile As Integer

    Public g_StaffAskQuestions As Boolean

    Public g_StaffSignInAutoConfirmEnabled As Boolean
    Public g_StaffSkipStatusUpdate As Boolean
    Public g_StaffOnlyAskForInStatuses As Boolean
    Public g_StaffShowLanguageSelect As Boolean

#End Region
#Region "MigratorVersions"
    ' When the application gets updated, the database may be out of date with certain features.
    ' These are current versions for migration purposes.
    Const currentQuestionProfileMigrationVersion As Integer = 1 ' Question Profile Table version
#End Region

    Public tempsInitialized As Boolean

    ''' <summary>
    ''' Same threading rule as g_FaceSyncTimer: Elapsed runs off the UI thread unless
    ''' SynchronizingObject is set.
    ''' </summary>
    Public tempCollectionTimer As Timers.Timer

    Public lastTempCommunicationLogMessage As TemperatureServiceHost.TempLogMessageEventArgs

End Module
