' Holds kiosk-wide state in the Main module: event-raising helpers for the ID card scanner and the
' document reader, WithEvents references to forms and temperature sensor service objects,
' registry-backed connection settings, and session log setup. Each Invoke sub raises a module
' event with no sender and the payload wrapped in EventArgs(Of T). The two remoting properties
' cache their value in a field on first read, fall back to GetRegistrySettingValue, and finally
' write a default into EBRegistryKey so that later reads find it.
Imports HelperLibrary
Imports KioskGemalto
Imports Microsoft.Win32
Imports Sytaria.IDCheck
Imports System.IO
Imports System.Reflection
Imports System.ServiceModel.Description
Imports System.ServiceModel.Web
Imports TemperatureServiceHost
Imports TwainDotNet

Partial Module Main

    ''' <summary>
    ''' Like the three Invoke subs below, this sends Nothing as the sender because a module has no
    ''' instance, so handlers must rely on the wrapped payload alone.
    ''' </summary>
    Public Sub InvokeIDCardScannerSourceNamesReady(ByVal devicesList() As String)
        RaiseEvent IDCardScannerSourceNamesReady(Nothing, New EventArgs(Of String())(devicesList))
    End Sub

    Public Sub InvokeIDCardParsed(ByVal parser As SytariaIDParser)
        RaiseEvent IDCardParsed(Nothing, New EventArgs(Of SytariaIDParser)(parser))
    End Sub

    Public Sub InvokeIDCardScannerDeviceStateChanged(ByVal state As DeviceState)
        RaiseEvent IDCardScannerDeviceStateChanged(Nothing, New EventArgs(Of DeviceState)(state))
    End Sub

    Public Sub InvokeGemaltoScannerDocumentParsed(ByVal data As DataSendEventArgs)
        RaiseEvent GemaltoScannerDocumentParsed(Nothing, New EventArgs(Of DataSendEventArgs)(data))
    End Sub

    ''' <summary>
    ''' WithEvents lets module subs attach to these forms' events through Handles clauses; each
    ''' field stays Nothing until a form is assigned.
    ''' </summary>
    Public WithEvents NoteForm As frmNote
    Public WithEvents ReadNotesForm As frmReadNotes

    Public WithEvents StatusBoardForm As frmStatusBoard

    Public WithEvents HTMLStatusBoardForm As frmHTMLStatusBoard

    Public WithEvents HTMLBoardDesignerForm As frmHTMLBoardDesigner
    Public WithEvents StatusDetailForm As frmStatusDetail

    Public WithEvents StatusSelectionForm As frmStatusSelection
    Public WithEvents ResourceSelectionForm As frmResourceSelection
    Public WithEvents ResourceStatusForm As frmResourceStatus
    Public WithEvents AddEditEventForm As frmAddEditEvent
    Public WithEvents EventDetailsForm As frmEventDetails
    Public WithEvents MeetingRoomDisplayForm As frmMeetingRoomDisplay
    Public WithEvents MainScreenForm As frmMainScreen
    Public WithEvents MainBackgroundForm As frmMainBackground
    Public WithEvents ReviewTimeRecordsForm As frmReviewTimeRecords
    Public WithEvents StatusHistoryReviewForm As frmStatusHistoryReview
    Public WithEvents UsernamePasswordLoginForm As frmUserNamePasswordLogin
    Public WithEvents CardEnrollmentForm As frmCardEnrollment
    Public WithEvents ConfirmationMessageForm As frmConfirmationMessage
    Public WithEvents WebcamInBackgroundForm As frmWebcamInBackground
    Public WithEvents GuestCancelSignInForm As frmGuestCancelSignIn
    Public WithEvents GuestPictureWebcamForm As frmGuestPictureWebcam
    Public WithEvents LanguageSelectForm As frmLanguageSelect
    Public WithEvents FingerPrintsEnrollmentForm As frmFingerPrintEnrollment
    Public WithEvents FingerPrintRegConfirmForm As frmFingerPrintRegConfirm
    Public g_EnableFingerPrint As Boolean
    Public UrUSDKInstalled As Boolean

#Region "temperature sensor"

    Public WithEvents g_TemperatureSensorService As TempSensorService
    Public WithEvents g_TempSensorServiceHost As WebServiceHost
    Public WithEvents g_TempServiceEndpoint As ServiceEndpoint
    Public WithEvents g_TempSensorWebSocket As TempSensorWebSocket
#End Region

#Region "kiosk settings"

    Public Property RemotingTCPPort As Integer
        Get
            ' Lookup order is the cached field, then the registry value, then the default.
            ' GetRegistrySettingValue turns an empty string into Nothing, so a blank registry
            ' entry also gets the default.
            If _remotingTCPPort Is Nothing Then
                _remotingTCPPort = GetRegistrySettingValue("RemotingTCPPort")
            End If
            If _remotingTCPPort Is Nothing Then
                _remotingTCPPort = 8735
                ' Writing the default back as a DWord means the next read finds 8735 in the
                ' registry instead of falling through again.
                Microsoft.Win32.Registry.SetValue(EBRegistryKey, "RemotingTCPPort", _remotingTCPPort, RegistryValueKind.DWord)
            End If

            ' A DWord value converts directly, and a numeric string such as "9000" gives 9000; a
            ' non-numeric string makes Convert.ToInt32 throw a FormatException.
            Return Convert.ToInt32(_remotingTCPPort)
        End Get
        Set(ByVal value As Integer)
            ' Compares only with the cached field and never reads the registry. Before the first
            ' get, the field is Nothing, and the new port is then cached and written.
            If _remotingTCPPort Is Nothing OrElse Not Convert.ToInt32(_remotingTCPPort) = value Then
                _remotingTCPPort = value
                Microsoft.Win32.Registry.SetValue(EBRegistryKey, "RemotingTCPPort", value, RegistryValueKind.DWord)
            End If
        End Set
    End Property

    Public Property RemotingIPAddress As String
        Get
            If _remotingIPAddress Is Nothing Then
                _remotingIPAddress = GetRegistrySettingValue("RemotingIPAddress")
            End If
            If _remotingIPAddress Is Nothing Then
                _remotingIPAddress = "127.0.0.1"
                Microsoft.Win32.Registry.SetValue(EBRegistryKey, "RemotingIPAddress", _remotingIPAddress, RegistryValueKind.String)
            End If

            Return _remotingIPAddress
        End Get
        Set(ByVal value As String)
            If RemotingIPAddress <> value Then
                _remotingIPAddress = value
                Microsoft.Win32.Registry.SetValue(EBRegistryKey, "RemotingIPAddress", value, RegistryValueKind.String)
            End If
        End Set
    End Property

    Public Sub InitLog()
        Try
            ' Disposing the previous LogReport lets InitLog be called again, for example after
            ' g_EnableLog changes.
            If Log IsNot Nothing Then Log.Dispose()
            Log = New LogReport
            ' The file name is the assembly name followed by "Session.log", so an assembly named
            ' App logs to AppSession.log.
            Dim file = Path.Combine(Application.StartupPath, String.Format("{0}Session.log", Assembly.GetExecutingAssembly.GetName.Name))
            Try
                ' The size limit is 1024 * 1024 * 10 = 10,485,760 bytes.
                Log.SetWorkingFile(file, 1024 * 1024 * 10)
            Catch ex As UnauthorizedAccessException
                ' If the startup folder is not writable, the same file name is used under the
                ' per-user application data folder instead.
                file = Path.Combine(Application.UserAppDataPath, String.Format("{0}Session.log", Assembly.GetExecutingAssembly.GetName.Name))
                Log.SetWorkingFile(file, 1024 * 1024 * 10)
            End Try
            Log.MaxCachedItems = 0
            Log.IsLogToFileEnabled = g_EnableLog
        Catch ex As Exception
            ' Any other failure is shown to the user and not rethrown, so Log keeps the new
            ' instance even if no working file was set.
            AdvMessageBox.Show(ex, "Error", AdvMessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary> Get registry setting value from the kiosk registry key</summary>
    Public Function GetRegistrySettingValue(ByVal settingName As String, Optional ByVal defaultValue As Object = Nothing, Optional ByVal registryKey As String = EBRegistryKey) As Object
        ' A blank setting name or key returns defaultValue without touching the registry.
        If String.IsNullOrWhiteSpace(settingName) OrElse String.IsNullOrWhiteSpace(registryKey) Then Return defaultValue

        ' Passing Nothing as the default means a missing value and a missing key both come back as
        ' Nothing.
        Dim result = Microsoft.Win32.Registry.GetValue(registryKey, settingName, Nothing)
        If result Is Nothing Then
            result = defaultValue
        ElseIf result.GetType Is GetType(String) Then
            If result = String.Empty Then result = defaultValue
        End If
        Return result
    End Function

    ''' <summary> Set registry setting value in the kiosk registry key</summary>
    Public Sub SetRegistrySetting(ByVal settingName As String, ByVal value As Object, Optional ByVal registryKey As String = EBRegistryKey)
        ' Without a value kind, Registry.SetValue infers it from the value's type: an Integer is
        ' stored as a DWord and a String as a string. It also creates the key if it does not
        ' exist.
        Microsoft.Win32.Registry.SetValue(registryKey, settingName, value)
    End Sub

#End Region

End Module
