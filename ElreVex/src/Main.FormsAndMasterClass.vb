' Holds the application's shared global state as fields of the partial Main module, so every form
' and helper can read and change them directly. It creates one MasterClass instance and exposes it
' through objApp and currentUser. It also holds two utility-service client managers, default
' settings for timeouts, idle handling, colours, temperature screening and four relay or COM port
' slots, cached lookup collections, and WithEvents references to the application's forms. The
' field initializers run once, when the module is first used. After that, all state lives for the
' rest of the process and is shared without locking.
Option Strict On
Option Explicit On
Imports DAEIOBoard
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Math
Imports HelperLibrary
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Web
Imports System.Management
Imports System.Reflection
Imports System.Globalization
Imports AForge.Controls
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports PrintingLabels
Imports HardwareAgentAdmin
Imports DAEIOBoard.BasicData
Imports System.Net.Sockets
Imports TemperatureServiceHost
Imports System.Timers
Imports CefSharp
Imports System.Data.SqlClient
Imports System.Net
Imports SerialPortLibrary
Imports CefSharp.WinForms
Imports System.Threading.Tasks.Task
Imports EioboardAppUtilityClientService

Partial Module Main

#Region "Properties"
    Public g_AppUtilityServiceHostManager As New EioboardAppUtilityService.AppUtilityServiceHostManager
    ''' <summary>
    ''' The two client managers are the same type and differ only by HostName. WithEvents lets
    ''' Handles clauses elsewhere in Main subscribe to each one separately.
    ''' </summary>
    Public WithEvents g_AppUtilityServiceClientManager As New AppUtilityServiceClientManager With {.HostName = "Application"}
    Public WithEvents g_AppUtilityServiceClientManagerForMustering As New AppUtilityServiceClientManager With {.HostName = "Mustering"}
    Public WithEvents bwDocScanner As New BackgroundWorker

#End Region

#Region "Forms and MasterClass Initialization"

    ''' <summary>
    ''' This is the single MasterClass instance. objApp returns this same object, and currentUser
    ''' starts out pointing at it too.
    ''' </summary>
    Public o As New MasterClass
    ''' <summary>
    ''' Read-only only in that callers cannot replace the instance. The object's own members can
    ''' still be changed through it.
    ''' </summary>
    Public ReadOnly Property objApp As MasterClass
        Get
            Return o
        End Get
    End Property
    ''' <summary>
    ''' AllCells sizes each column to fit its header and every row. On large grids this costs more
    ''' than sizing to the displayed rows only.
    ''' </summary>
    Public Sub AdjustGrid(grid As DataGridView)
        grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub
    Public g_DeviceInfoSys As Integer = 0
    Public g_DeviceSettingSys As Integer = 0
    Public g_TextBoxErrorTimerInterval As Integer = 2000
    Public g_strSQL As String = ""
    Public g_strEIOBoardServer As String = ""
    Public g_adminMasterPassword As String = "<ADMIN_MASTER_PASSWORD>"
    ''' <summary>
    ''' ReadOnly fixes the reference, not the DABoard object's state, which callers can still
    ''' change.
    ''' </summary>
    Public ReadOnly daBoard As New DABoard
    Public g_strSignatureFileExtension As String = ".jpg"
    Public g_strGuestPictureFileExtension As String = ".jpeg"
    ''' <summary>
    ''' Module-level Dim is Private, so only code inside Main can reach this installation session.
    ''' </summary>
    Dim iSess As EBInstaller.InstallationSession =
        New EBInstaller.InstallationSession(EBInstaller.EBInterfaces.EIOBoard)
    ''' <summary>
    ''' Reads the version of the assembly that defines the Location type, not necessarily the one
    ''' that is running.
    ''' </summary>
    Public currVer As Version = GetType(Location).Assembly.GetName.Version
    Public ErrUnhandledException As String = "Sorry for the inconvenience. Please contact your administrator about this problem."
    Public ErrUnhandledExceptionTerminating As String = "Sorry for the inconvenience. Save your work because the application is closing." & vbNewLine &
                                                        "Please contact your administrator about this problem."
    Public Log As New LogReport
    Public TempScannerLog As New LogReport
    Public FaceScannerLog As New LogReport
    Public ComputerName As String = ""
    Public IPAddress As String = ""
    Public g_strComment As String = ""
    Public g_strInStatusName As String = "In"
    Public g_strOutStatusName As String = "Out"
    Public g_UserName As String = ""
    Public g_Password As String = ""
    Public g_BackColor As String = "-256"
    Public g_ForeColor As String = "-16777216"
    Public g_strCustomStatusText As String = ""
    Public g_StatusComment As Boolean = True
    Public g_Comment As String = ""
    Public g_WatchlistEmail As String = ""
    Public g_StartUpForm As String = ""
    Public g_HTMLDeveloper As Boolean = False
    ''' <summary>
    ''' Parsing eight hex digits with HexNumber lets a value with the top bit set come out as a
    ''' negative Int32. FromArgb takes it as-is, so the leading FF becomes the alpha byte.
    ''' </summary>
    Public g_DefaultViewGroupBackColor As Color = Color.FromArgb(Int32.Parse("FF4A86E8", NumberStyles.HexNumber))
    Public g_DefaultViewGroupForeColor As Color = Color.White
    Public g_ShowHelpButton As Boolean = False
    Public g_ManualTexBoxSize As Single = 16.0!
    ''' <summary>
    ''' The 15000 ms timeout is longer than the 10000 ms check interval below, so one slow check can
    ''' still be in progress when the next one is due.
    ''' </summary>
    Public g_LoadAsyncTimeout As Integer = 15000 'check connection timeout in millisecond
    Public g_CheckConnectionInterval As Long = 10000 'check connection interval in millisecond
    Public g_TicksSinceLastStatusCacheUpdate As Integer = 50 'How many "Check Connection calls" since last status cache update. Used to block "clear of local status cache" until we have a new hash code lookup table.
    ''' <summary>
    ''' At the default 10000 ms interval, 60 check calls come to about ten minutes between cache
    ''' refreshes. The counter above starts at 50, ten calls below that threshold.
    ''' </summary>
    Public g_TicksForStatusCacheUpdate As Integer = 60 ' how often in "Check Connection calls" we will refresh status cache (local and global)
    Public g_IdleWaitPeriod As Integer = 60 'Idle timeout will prompt user and then perform logout if no user input, a request for register/webform generated or no activity on communication between services
    Public g_IdleWindowStart As String = "1:00"
    ''' <summary>
    ''' The idle window bounds are kept as text, for example 1:00 to 4:00, which is a three-hour
    ''' span. Nothing here checks that they are valid times.
    ''' </summary>
    Public g_IdleWindowEnd As String = "4:00"
#Region "Accounts/Contact's"
    ''' <summary>
    ''' These are untyped VB Collections, so items come back as Object and need casting under Option
    ''' Strict. Resources, by contrast, use a typed List.
    ''' </summary>
    Public colAvailableAccounts As New Collection
    ' Create account and contact collections
    Public colAvailableLocations As New Collection
    Public colAvailableStatuses As New Collection
    Public colAvailableGroups As New Collection
    Public colAvailableLocales As New Collection
    Public colAvailableResources As New List(Of BasicData.BDResource)
#End Region
    Public g_DataTypeFormatsList As New List(Of BasicData.BDDataTypeFormats)
#Region "Guest Login Questions Setup"
    Public g_BDGuestLoginQuestions As New List(Of BasicData.BDQuestion)
    ''' <summary>
    ''' Guest questions are cached per Integer key, while staff questions use a single flat list.
    ''' </summary>
    Public g_BDGuestLoginQuestionsCache As New Dictionary(Of Integer, List(Of BasicData.BDQuestion)) 'placed on Main for release on exit logic
    Public g_BDStaffLoginQuestionsCache As New List(Of BasicData.BDQuestion) 'placed on Main for release on exit logic
    ''' <summary>
    ''' Starts True so the first use of the guest questions forces a load.
    ''' </summary>
    Public g_GuestQuestionsNeedReload As Boolean = True
    Public g_CurrentQuestionType As SettingValueTypes = SettingValueTypes.Unknown
    Public g_AnsweringQuestions As New List(Of Integer)
#End Region
    Public g_strAppMode As String
    Public g_LabelPrintingRetryPrintAction As Boolean = False
    Public g_CardSwiped As Boolean = False
    Public g_ForwardComDataToMustering As Boolean = False
#End Region

#Region " Global forms - each form is public shared property of this module "

#Region " ID Card Scanner events "

#End Region

#End Region

    Public g_IDCardScannerTimeout As Integer = 20

    ''' <summary>
    ''' The cropped, full and back ID image IDs must stay distinct (200, 201 and 202) so the three
    ''' files do not overwrite each other.
    ''' </summary>
    Public g_ImageFilenameCroppedID As Integer = 200

    Public g_ImageFilenameID As Integer = 201

    Public g_BackImageFilenameID As Integer = 202

    Public g_IDUploadComplete As Boolean = False

    Public g_EthernetRelayDoorCtlEnabled As Boolean = False

    ''' <summary>
    ''' Maps one port name string to another. It starts empty at startup.
    ''' </summary>
    Public assignedPorts As Dictionary(Of String, String) = New Dictionary(Of String, String)

    ''' <summary>
    ''' There are four parallel port slots. Each has a COM name that starts empty and relay defaults
    ''' of port 2000, device type 1 and endpoint 1. Changing a default for one slot does not change
    ''' the others.
    ''' </summary>
    Public g_Com1Port As String = ""
    Public g_EthernetRelayPortNumber As Integer = 2000
    Public g_EthernetRelayDeviceType As Integer = 1
    Public g_EthernetRelayEndpoint As Integer = 1

    Public g_Com2Port As String = ""
    Public g_EthernetRelayPortNumber2 As Integer = 2000
    Public g_EthernetRelayDeviceType2 As Integer = 1
    Public g_EthernetRelayEndpoint2 As Integer = 1

    Public g_Com3Port As String = ""
    Public g_EthernetRelayPortNumber3 As Integer = 2000
    Public g_EthernetRelayDeviceType3 As Integer = 1
    Public g_EthernetRelayEndpoint3 As Integer = 1

    Public g_Com4Port As String = ""
    Public g_EthernetRelayPortNumber4 As Integer = 2000
    Public g_EthernetRelayDeviceType4 As Integer = 1
    Public g_EthernetRelayEndpoint4 As Integer = 1

#Region " Temperature Scanner "

    Public g_UseFaceEnrollmentAsContactPic As Boolean = False

    Public g_IgnoreMultipleFaceScansReceived As Boolean = False

#Region " NFC Card Scanner events "

    ''' <summary>
    ''' IntPtr.Zero means no device handle has been opened yet.
    ''' </summary>
    Public deviceHandle As IntPtr = IntPtr.Zero
    Public DigitalPersonaSensorConnected As Boolean = False

#End Region

    ''' <summary>
    ''' The accepted range of 97 to 100.4 sits inside the wider valid range of 90 to 108 below. A
    ''' reading of 99 is inside both, while 105 is inside only the wider one.
    ''' </summary>
    Public g_TemperatureMin As Decimal = 97
    Public g_TemperatureMax As Decimal = 100.4D
    Public g_ShowCelsius As Boolean = False
    Public g_AllowManualTempEntry As Boolean = False
    Public g_TemperatureServicePort As Integer = 8041
    Public g_TemperatureServicePort2 As Integer = 7005
    ''' <summary>
    ''' -1 is the initial value for all four screening status IDs, for both guests and staff.
    ''' </summary>
    Public g_ScreeningPassStatusSysGuest As Integer = -1
    Public g_ScreeningFailStatusSysGuest As Integer = -1
    Public g_ScreeningFailStatusSysStaff As Integer = -1
    Public g_ScreeningPassStatusSysStaff As Integer = -1
    ''' <summary>
    ''' Defaults to 10 sign-ins before the debug log is cleared.
    ''' </summary>
    Public g_TSDebugSignInsBeforeLogClear As Integer = 10
    Public g_MinValidTemperature As Decimal = 90
    Public g_MaxValidTemperature As Decimal = 108
    ''' <summary>
    ''' 240 minutes is four hours.
    ''' </summary>
    Public g_TempScannerShowCommErrorMsgAfter_Minutes As Integer = 240
    Public g_AllowFaceID As Boolean = False
#End Region

#Region " Gemalto Scanner "

#End Region

    Public g_ShowLogsTab As Boolean = False

#Region " Current User "

    ' In case of staff log-in, holds EmployeeInfo object. Holds Nothing otherwize
    Public currentUser As MasterClass = o

#End Region

#Region "Hardware Relay Agent Service Properties"
    ''' <summary>
    ''' Nothing means no remoting port has been set. The Nullable type keeps that apart from a real
    ''' port number such as 0.
    ''' </summary>
    Private _remotingTCPPort As Integer? = Nothing
    Private _remotingIPAddress As String = Nothing


#End Region

#Region " Temperature Scanner "

    Public tempsInQueue As Integer = 0
    Public tempSensorDebounce As Integer = 1500
    ''' <summary>
    ''' Both timestamps start at launch time rather than DateTime.MinValue. Any elapsed-time check
    ''' against them therefore counts from startup, not from a real scan.
    ''' </summary>
    Public timeSinceLastScan As DateTime = DateTime.Now
    Public timeSinceLastFaceID As DateTime = DateTime.Now
    ''' <summary>
    ''' A plain List with no locking. Threads that add events from the scanner must coordinate with
    ''' any code that reads the list.
    ''' </summary>
    Public tempsReceived As List(Of TempDataReceivedEventArgs) = New List(Of TempDataReceivedEventArgs)
    'When HardwareRelayAgent is closing dtLastTempScannerCommunication will be set to DateTime.MinValue
    'When it is receiving Data dtLastTempScannerCommunication will be set to DateTime.Now
    Public dtLastTempScannerCommunication As DateTime = DateTime.MinValue
    Public gTempScannerCommunicationOK As Boolean
    Public ReadOnly isTempScanBWRunning As Boolean = False

#End Region

#Region " Forms global variables "

    ''' <summary>
    ''' Each WithEvents form reference starts as Nothing until a form instance is assigned.
    ''' Assigning it re-wires any Handles clauses to the new instance.
    ''' </summary>
    Public WithEvents AddEditView As frmAddEditView
    Public WithEvents AddEditGuestQuestion As frmAddEditGuestQuestion
    Public WithEvents AddEditGuestQuestionOption As frmAddEditGuestQuestionOption
    Public WithEvents AddEditGuestQuestionLocalization As frmAddEditGuestQuestionLocalization
    Public WithEvents AddEditGuestQuestionDecision As frmAddEditGuestQuestionDecision
    Public WithEvents AddEditGuestContactToSeeOptions As frmAddEditGuestContactToSeeOptions

    Public WithEvents AdminForm As frmAdmin
    Public WithEvents AssignIDForm As frmAssignID
    Public WithEvents CustomStatusSettingForm As frmCustomStatusSetting
    Public WithEvents DefineReturningButtonForm As frmDefineReturningButtons
    Public WithEvents DefineStatusButtonForm As frmDefineStatusesButtons
    ''' <summary>
    ''' Three fields of the same frmEmployeeLogin type, so the login, unlock and resource-scheduling
    ''' instances can exist side by side.
    ''' </summary>
    Public WithEvents EmployeeLoginForm As frmEmployeeLogin
    Public WithEvents EmployeeLoginUnlockForm As frmEmployeeLogin
    Public WithEvents EmployeeLoginResourceSchedulingForm As frmEmployeeLogin
    Public WithEvents GuestAddressForm As frmGuestAddress
    Public WithEvents GuestCompanyForm As frmGuestCompany
    Public WithEvents GuestLocationButtonForm As frmGuestQuestionLocationButton
    Public WithEvents GuestLocationListForm As frmGuestQuestionLocationList
    Public WithEvents GuestConfirmationForm As frmGuestConfirmation
    Public WithEvents GuestLabelPrintingForm As frmGuestLabelPrinting
    Public WithEvents GuestLoginForm As frmGuestLogin
    Public WithEvents GuestSignInForm As frmGuestSignIn
    Public WithEvents GuestSignOutForm As frmGuestSignOut
    Public WithEvents GuestToSeeForm As frmGuestToSee
    Public WithEvents GuestToSeeButtonForm As frmGuestToSeeButton
    Public WithEvents GuestToSeeListFilter As frmGuestToSeeListFilter
    Public WithEvents GuestSignInAlertList As frmGuestSignInAlertList
    Public WithEvents GuestQuestionFreeFormForm As frmGuestQuestionFreeForm
    Public WithEvents GuestQuestionOptionListForm As frmGuestQuestionOptionList
    Public WithEvents GuestQuestionTemperatureForm As frmGuestQuestionNumeric
    Public WithEvents KeyboardForm As frmKeyBoard
    Public WithEvents DateTimePickerForm As frmDateTimePicker
    Public WithEvents FaceSignInForm As frmFaceSignIn
    Public WithEvents LoggedInForm As frmLoggedIn

#End Region

End Module
