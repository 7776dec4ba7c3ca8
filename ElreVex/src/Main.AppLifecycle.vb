' Shared application helpers for a kiosk front end: an add-on licence check, a server version
' check, barcode decoding from a serial port, registry lookups, one-time startup wiring, screen
' scaling, logging of unhandled exceptions, the shutdown sequence, the choice of startup screen
' and loading of the guest profile. The methods talk to each other through module-level globals
' (the g_ fields, daBoard for data access and MainScreenForm for the main window), so most results
' depend on settings loaded elsewhere. InitApplication is guarded so its handlers are attached
' only once. ApplicationExit stops devices and hosted services before it disposes the log and
' exits.
#Region "Imports"

Imports DAEIOBoard
Imports DAEIOBoard.BasicData
Imports ElreVex.Log
Imports HelperLibrary
Imports ElreVex.ObjectConstructors
Imports PrintingLabels
Imports Sytaria.IDCheck
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports EBInstaller
Imports EBLP
Imports ElreVex.ElreVex.FPAuthenticationHandlers
Imports Newtonsoft.Json
Imports System.Diagnostics.Eventing.Reader

#End Region

Partial Module Main

#Region "EBFeatures"

    ''' <summary>
    ''' Checks if the specified add-on is licensed. It will retrieve the licensed addons of the first (top) organization where the admin creds belongs to.
    ''' </summary>
    ''' <param name="addon">Add-on to be checked.</param>
    Public Function IsAddonLicensed(addon As EBApplicationAddons) As Boolean

        ' There are three outcomes: a login failure throws, a missing security object returns
        ' False, and an unlicensed add-on throws with a message that the UI can show.
        Dim appSecurity As New EBApplicationSecurity

        ' The cached admin user is reused only while its stored user name and password still match
        ' the current credentials, ignoring case. Otherwise a fresh login is done, for example
        ' after the credentials are changed in settings.
        If (g_adminUser Is Nothing OrElse (Not String.Equals(g_adminUser.UserName, g_UserName, StringComparison.InvariantCultureIgnoreCase) OrElse Not String.Equals(g_adminUser.Password, g_Password, StringComparison.InvariantCultureIgnoreCase))) Then
            g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BDLoginCheck).FirstOrDefault
        End If
        If (g_adminUser Is Nothing) Then Throw New Exception("Invalid username and password, please check your admin's credentials.")

        ' The key is checked against both the user's organization and its primary organization.
        ' The add-on check then uses the server time from the login row rather than the local
        ' clock.
        appSecurity = ValidateKeyEx(g_adminUser.LicenseKey, g_adminUser.OrganizationSys, g_adminUser.PrimaryOrganizationSys)
        If (appSecurity Is Nothing) Then Return False

        If Not appSecurity.IsAddonLicensed(addon, g_adminUser.ServerTime) Then Throw New Exception(String.Format("Sorry, this feature {0} is not licensed, please contact sales.{1}https://www.kiosk-vendor.example/contact/", EnumEx.GetText(addon.ToString), vbNewLine))

        Return True

    End Function

#End Region

    Public Sub CheckVersion()
        ' The version row is read from the first row of the first table. If the table is empty,
        ' the indexing throws and the catch below logs it.
        Dim ds As DataSet = daBoard.VersionCheck(6, 0)
        'set defaults
        Dim major As Integer
        Dim minor As Integer
        Dim revision As Integer
        Dim rollback = False
        ' Any exception raised inside this Try, including the rollback one, is caught by the Catch
        ' below and only logged, so a caller of CheckVersion never sees it.
        Try
            ' if we have data back
            If ds IsNot Nothing Then
                ' get the version numbers from the database
                major = ds.Tables(0).Rows(0)("VersionMajor")
                minor = ds.Tables(0).Rows(0)("VersionMinor")
                revision = ds.Tables(0).Rows(0)("VersionRevision")

                ' compare major.minor.revision with the version currently being run
                If (currVer.Major > major) Then
                    rollback = True
                ElseIf (currVer.Major = major AndAlso currVer.Minor > minor) Then
                    rollback = True
                ElseIf (currVer.Major = major AndAlso currVer.Minor = minor AndAlso currVer.Revision > revision) Then
                    rollback = True
                End If
            End If

            ' if rollback is true then the current version is newer than the server's, throw an exception
            If rollback Then
                Log.WriteLine($"Current Version: {currVer}. Prompted to rollback.")
                Throw New Exception($"Your current version ({currVer}) is not supported by the server ({major}.{minor}.{revision})!")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "Fingerprint Reader"

    Public Function ReadBinaryInput(mscData As IO.Ports.SerialPort) As String
        ' VB array bounds are inclusive, so this holds 101 bytes (0 to 100), and at most 101 bytes
        ' are taken from the port per call.
        Dim abyteTemporary(100) As Byte
        Dim strBarCode As String = ""
        Dim strTemp As String = ""
        Dim lngCounter As Long
        Dim lngBytesRead As Long = Math.Min(mscData.BytesToRead, abyteTemporary.Length)
        ' Reads only the bytes already queued when called, up to the buffer size. Bytes arriving
        ' later wait for the next call.
        For lngCounter = 0 To lngBytesRead - 1
            abyteTemporary(lngCounter) = mscData.ReadByte
        Next
        ' The whole buffer is walked, not only the bytes read, so unread slots appear as 0 in the
        ' hex text.
        For lngCounter = LBound(abyteTemporary) To UBound(abyteTemporary)
            strTemp = strTemp & " " & Conversion.Hex(abyteTemporary(lngCounter))
        Next

        If lngBytesRead >= 16 Then
            ' The barcode is the 32-bit value at offsets 12 to 15, read only when those bytes
            ' arrived.
            strBarCode = CombineBytes(abyteTemporary(12), abyteTemporary(13), abyteTemporary(14), abyteTemporary(15))
            Dim lngThirdSection As Long = CombineBytes(abyteTemporary(16), abyteTemporary(17), abyteTemporary(18), abyteTemporary(19))
            Dim lngSerialCounter As Long = CombineBytes(abyteTemporary(20), abyteTemporary(21), abyteTemporary(22), abyteTemporary(23))
            Dim lngSlotNumber As Long = CombineBytes(abyteTemporary(24), abyteTemporary(25), abyteTemporary(26), abyteTemporary(27))
        End If
        Return strBarCode
    End Function

    ''' <summary>
    ''' Builds a little-endian 32-bit number from four bytes, with the first byte as the lowest, and
    ''' returns it as decimal text.
    ''' </summary>
    Public Function CombineBytes(ByVal bytFirstByte As Byte, _
                                ByVal bytSecondByte As Byte, _
                                ByVal bytThirdByte As Byte, _
                                ByVal bytForthByte As Byte) As String
        ' Each byte is shifted into place by multiplying by a power of 256 and the parts are ORed
        ' together. For example, bytes 78h, 56h, 34h, 12h give 12345678h, which is returned as
        ' "305419896".
        CombineBytes = CLng(bytForthByte * (256 ^ 3)) _
                        Or CLng(bytThirdByte * (256 ^ 2)) _
                        Or CLng(bytSecondByte * (256 ^ 1)) _
                        Or bytFirstByte
    End Function

#End Region

    ''' <summary>
    ''' Detection works by scanning every entry under the machine-wide Uninstall registry key for a
    ''' DisplayName that contains the fingerprint SDK's product text.
    ''' </summary>
    Public Function IsUrUSDKInstalled() As Boolean
        Try
            Dim uninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Using uninstallReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(uninstallKey)
                ' If the Uninstall key cannot be opened, uninstallReg is Nothing and this throws.
                ' As with any other exception here, the error is logged and the function ends
                ' without a Return, which yields the default False.
                For Each subKeyName As String In uninstallReg.GetSubKeyNames
                    Using product As Microsoft.Win32.RegistryKey = uninstallReg.OpenSubKey(subKeyName)
                        Dim productName As String = product.GetValue("DisplayName")
                        If productName IsNot Nothing AndAlso productName.Contains("DigitalPersona One Touch") Then
                            Return True
                        End If
                    End Using
                Next
            End Using
            Return False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Function

    Public Sub SetSystemDateTime()
        ' ServerTime is applied as the local clock, so it must already hold the time received from
        ' the server.
        Globals.SetLocalTime(ServerTime)
    End Sub

    Sub InitApplication()
        ' The flag is set before any wiring, so a second call returns at once and the handlers are
        ' never attached twice.
        If g_IsApplicationInit Then Exit Sub

        g_IsApplicationInit = True
        Log.WriteLine("Loading Main Form")

        SetScreenBounds()

        Try
            ' Both the UI-thread and AppDomain-wide handlers are attached here. Without them,
            ' unhandled errors would not reach the log.
            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Application_ThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException

            AddHandler bwDocScanner.DoWork, AddressOf BwDocScanner_DoWork
            AddHandler bwDocScanner.RunWorkerCompleted, AddressOf BwDocScanner_RunworkerCompleted
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            AddHandler FormActivation.OnFormActivation_Init, AddressOf FormActivation_OnFormActivation_Init
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The ratios scale a layout designed for 320x240 up to the physical screen, and the font ratio
    ''' is their mean.
    ''' </summary>
    Public Sub SetScreenBounds(Optional formWidth As Integer = 320, Optional formHeight As Integer = 240)
        g_WorkingAreaWidth = Screen.PrimaryScreen.WorkingArea.Width
        g_WorkingAreaHeight = Screen.PrimaryScreen.WorkingArea.Height
        g_ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        g_ScreenHeight = Screen.PrimaryScreen.Bounds.Height
        ' For example, a 1280x1024 screen gives a width ratio of 4 and a height ratio of about
        ' 4.267, so the font ratio is about 4.133.
        g_ScreenWidthRatio = g_ScreenWidth / formWidth
        g_ScreenHeightRatio = g_ScreenHeight / formHeight
        g_ScalingFactor = New SizeF(g_ScreenWidthRatio, g_ScreenHeightRatio)
        g_FontRatio = (g_ScreenWidthRatio + g_ScreenHeightRatio) / 2
        Globals.ProductName = "Sytaria Kiosk"
        ' Above a width ratio of 3, both ratios are reduced by 1 and the scaling and font values
        ' are recomputed. In the 1280x1024 case this gives 3, about 3.267 and a font ratio of
        ' about 3.133.
        If (g_ScreenWidthRatio > 3) Then
            g_ScreenWidthRatio = g_ScreenWidthRatio - 1
            g_ScreenHeightRatio = g_ScreenHeightRatio - 1
            g_ScalingFactor = New SizeF(g_ScreenWidthRatio, g_ScreenHeightRatio)
            g_FontRatio = (g_ScreenWidthRatio + g_ScreenHeightRatio) / 2
        End If
    End Sub

    Public Sub CurrentDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        Dim ex_current As Exception = Nothing
        Try
            Dim ErrUnhandledMessage As String

            ' IsTerminating decides which message prefix is logged, so a crash that ends the
            ' process can be told apart in the log.
            If e.IsTerminating Then
                ErrUnhandledMessage = ErrUnhandledExceptionTerminating
            Else
                ErrUnhandledMessage = ErrUnhandledException
            End If

            ' The exception object may not derive from Exception. In that case its text is wrapped
            ' in a new Exception so the log call still gets an exception chain.
            ex_current = TryCast(e.ExceptionObject, Exception)
            If ex_current IsNot Nothing Then
                Log.WriteLine(New Exception(ErrUnhandledMessage, ex_current))
            Else
                Log.WriteLine(New Exception(ErrUnhandledMessage, New Exception(Convert.ToString(e.ExceptionObject))))
            End If

        Catch ex As Exception
            ' If the log itself fails, the original and the logging error are written to Trace
            ' instead. Any further failure is swallowed so this handler never throws.
            Try
                If ex_current IsNot Nothing Then
                    Trace.WriteLine(AdvMessageBox.PrintExceptionRec(New Exception(ErrUnhandledExceptionTerminating, ex_current)))
                End If
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Catch ex1 As Exception
            End Try
        End Try
    End Sub

    Public Sub Application_ThreadException(sender As Object, e As Threading.ThreadExceptionEventArgs)
        Try
            ' The UI-thread exception is logged wrapped with the generic unhandled message. The
            ' Trace fallback below mirrors the AppDomain handler.
            Log.WriteLine(New Exception(ErrUnhandledException, e.Exception))
        Catch ex As Exception
            Try
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(New Exception(ErrUnhandledException, e.Exception)))
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Catch ex_a As Exception
            End Try
        End Try
    End Sub

    Sub FormActivation_OnFormActivation_Init(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The Globals helper is created on first use and then shared with later activation
            ' forms.
            If globalClass Is Nothing Then
                globalClass = New Globals
            End If
            ' The sender must be a FormActivation, because the casts below throw otherwise and the
            ' error is only logged.
            globalClass.ResizeFormControls(CType(sender, FormActivation), 16)
            globalClass.SetFormStyle(CType(sender, FormActivation))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Sub ApplicationExit()
        ' Device and timer shutdown comes first, while the main form still exists. A failure in
        ' ClosePorts is not caught here, so it ends this method before the later steps run.
        If MainScreenForm IsNot Nothing Then
            MainScreenForm.ClosePorts()
            Try
                MainScreenForm.IdleUpdater.StopTimer()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
        End If
        If Capturer IsNot Nothing Then
            Capturer.StopCapture()
        End If

        If GemaltoScannerCR5400 IsNot Nothing AndAlso GemaltoScannerCR5400.IsRunning Then
            StopGemaltoCR5400()
        End If

        Try
            ' exit the tray icon application
            If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed Then
                ' The tray application is first asked to exit through its service client. The
                ' process checks further below handle the case where it did not.
                Dim client As TrayServiceReference.IEBService = MainScreenForm.EBService
                If client IsNot Nothing Then
                    client.ExitTrayApplication()
                End If
            End If

            If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed AndAlso MainScreenForm.UtilHost IsNot Nothing Then
                ' The utility host is closed only when it is Opened, since closing a host in
                ' another state can throw.
                If MainScreenForm.UtilHost.State = CommunicationState.Opened Then
                    MainScreenForm.UtilHost.Close()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            ' if for some reason the tray icon app is not closed then kill it for specific case
            If frmMainScreen.IsTrayIconProcessRunning Then
                frmMainScreen.CloseTrayIconProcess()
            End If

            ' if still running the kill the process for good
            If frmMainScreen.IsTrayIconProcessRunning Then
                frmMainScreen.KillTrayIconProcess()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' if the service host exists then close it
        Try
            If g_TempSensorServiceHost IsNot Nothing Then
                g_TempSensorServiceHost.Close()
            End If

            If g_TempSensorWebSocket IsNot Nothing Then
                StopTempSensorServiceWebSocket()
            End If

            If g_TempServiceClient IsNot Nothing Then
                g_TempServiceClient.Dispose()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        ' The log is disposed only after every other step, so failures during shutdown can still
        ' be written to it.
        Log.Dispose()
        Application.Exit()
    End Sub

    Function ConvertCustomColumnValueToDBType(settingValueTypeSys As Integer, objValue As Object, autoAccountForTimezone As Boolean) As String
        ' Date and time types are passed to daBoard together with the timezone flag, and the other
        ' types are turned into text here.
        Select Case CType(settingValueTypeSys, SettingValueTypes)
            Case SettingValueTypes.DateTime
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)

            Case SettingValueTypes.Date
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)

            Case SettingValueTypes.Time
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)

            Case SettingValueTypes.TimeSpan
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)

            Case SettingValueTypes.Int
                ' Convert.ToInt64 rounds fractional values and turns Nothing into 0, so a value of
                ' 12.7 is stored as "13".
                Return Convert.ToInt64(objValue).ToString

            Case SettingValueTypes.Decimal
                ' Double.ToString with no format uses the current culture, so the decimal
                ' separator follows the machine's regional settings.
                Return Convert.ToDouble(objValue).ToString

            Case Else
                ' For any other type the value is converted with ToString, so a Nothing value
                ' throws here.
                Return objValue.ToString
        End Select
    End Function

    Public ReadOnly Property DataTypeFormatsList As List(Of BDDataTypeFormats)
        Get
            ' The list is loaded lazily and reloaded whenever it is Nothing or empty, so a failed
            ' load is retried on the next access.
            If g_DataTypeFormatsList Is Nothing OrElse g_DataTypeFormatsList.Count = 0 Then
                Dim _ds As DataSet = Nothing
                Try
                    _ds = daBoard.GetDataTypeFormats_Async(Nothing, g_LoadAsyncTimeout)
                Catch ex As Exception
                    Log.WriteLine(ex)
                Finally
                    ' This fill-in step runs in Finally, so it still runs when the fetch throws. A
                    ' good server result replaces the list and refreshes the cache, and otherwise
                    ' the cache is used when offline caching is enabled.
                    If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 Then
                        g_DataTypeFormatsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BDDataTypeFormats)(_ds)
                        If g_EnableOfflineCaching Then
                            SaveToCache(DSName.DataTypeFormatsList, _ds)
                        End If
                    Else
                        If g_EnableOfflineCaching Then
                            _ds = LoadFromCache(DSName.DataTypeFormatsList)
                            If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 Then
                                g_DataTypeFormatsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BDDataTypeFormats)(_ds)
                            End If
                        End If
                    End If
                End Try
            End If
            ' If both the server and the cache fail, the previous value is returned, which may be
            ' Nothing or an empty list.
            Return g_DataTypeFormatsList
        End Get
    End Property

    ''' <summary>
    ''' Stores the mapping from a template field to a custom column under a per-template registry
    ''' key. For example, "C:\labels\Badge.lbl" maps to the key EBRegistryKey\Badge.
    ''' </summary>
    Function GetLabelTemplateUserField(templateFileName As String, templateFieldName As String) As Integer
        If String.IsNullOrEmpty(templateFileName) OrElse String.IsNullOrEmpty(templateFieldName) Then
            Return 0
        End If
        Dim _templateName = System.IO.Path.GetFileNameWithoutExtension(templateFileName)
        ' A missing key or value comes back as Nothing or as the default 0, and both convert to 0,
        ' which callers get as "no mapping".
        Return Convert.ToInt32(Microsoft.Win32.Registry.GetValue(String.Format("{0}\{1}", EBRegistryKey, _templateName), templateFieldName, 0))
    End Function

    Sub SetLabelTemplateUserField(templateFileName As String, templateFieldName As String, customColumnSys As Integer)
        If String.IsNullOrEmpty(templateFileName) OrElse String.IsNullOrEmpty(templateFieldName) Then
            Exit Sub
        End If
        Dim _templateName = System.IO.Path.GetFileNameWithoutExtension(templateFileName)
        ' Registry.SetValue creates the per-template key if needed and writes the column id as a
        ' DWORD, which GetLabelTemplateUserField reads back.
        Microsoft.Win32.Registry.SetValue(String.Format("{0}\{1}", EBRegistryKey, _templateName), templateFieldName, customColumnSys, Microsoft.Win32.RegistryValueKind.DWord)
    End Sub

    Function IsLabelPrinterObjectTypeSupported(objType As PrintingLabels.DTypeObject) As Boolean
        ' Only these seven object types are accepted, and every other type is reported as
        ' unsupported.
        Select Case objType
            Case DTypeObject.Attendee,
                                 DTypeObject.Contact,
                                 DTypeObject.Visitor,
                                 DTypeObject.Host,
                                 DTypeObject.Employee,
                                 DTypeObject.BadgeRequest,
                                 DTypeObject.Guest
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Shows either the main screen or the status board depends from the default screen setting position.
    ''' </summary>
    ''' <param name="isStatusBoardForm">Set true if you are currently in the status board. Default is false.</param>
    ''' <param name="isMeetingRoom">Set true if you are currently in the meeting room. Default is false.</param>
    ''' <param name="previousForm">Set to close this form after main screen is shown. Default is nothing.</param>
    Sub ShowDefaultMainScreen(Optional ByVal isStatusBoardForm As Boolean = False, Optional ByVal isMeetingRoom As Boolean = False,
                              Optional ByRef previousForm As frmBase = Nothing, Optional ByVal refreshBoard As Boolean = False)

        ' When the active form is the admin form, the admin screen is reloaded in place of any
        ' startup screen. An empty admin form name skips this shortcut.
        If FPAuthenticationHandlers.ActiveForm?.Name = AdminForm?.Name Then
            If AdminForm?.Name <> "" Then
                o.LoadForm.Admin()
                Exit Sub
            End If
        End If

        Dim hasConnection As Boolean = False

        If Not g_ConnectionInteruption Then
            ' The network check returns Nothing on success. Otherwise the returned value is
            ' logged, and the offline-cache timer is armed to fire once after the check interval.
            Dim _x = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            hasConnection = (_x Is Nothing)
            If Not hasConnection Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Threading.Timeout.Infinite)
                g_ConnectionInteruption = True
                Log.WriteLine("[" & Date.Now.ToString & "]" & "Connection error: Failed NetCheck in Main ShowDefaultMainScreen.")
                Log.WriteLine(_x)
            End If
        End If

        ' The startup setting is compared without regard to case. A screen that needs a
        ' connection, or a feature that is disabled, falls through to the main screen.
        If g_StartUpForm <> Nothing AndAlso g_StartUpForm <> "" Then
            If g_StartUpForm.ToLower = "main" Then
                o.LoadForm.MainScreen(False, Nothing)
            ElseIf g_StartUpForm.ToLower = "employee login" AndAlso hasConnection Then
                o.LoadForm.EmployeeLogin(Nothing)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUserID, EmployeeLoginForm.lblErrorMessage, True)
            ElseIf (g_StartUpForm.ToLower = "guest login" OrElse g_StartUpForm.ToLower = "visitor login") AndAlso hasConnection AndAlso g_GuestLoginEnabled Then
                o.LoadForm.GuestLogin(Nothing)
            ElseIf g_StartUpForm.ToLower = "status board" AndAlso g_EnableStatusView AndAlso Not isStatusBoardForm Then
                Dim _ds As DataSet = Nothing
                Dim mainScreenLoaded As Boolean = False
                Try
                    If Not hasConnection Then
                        If g_EnableOfflineCaching Then
                            _ds = LoadFromCache(DSName.DefaultStatusBoard)
                        Else
                            o.LoadForm.MainScreen(False, Nothing)
                            mainScreenLoaded = True
                        End If
                    Else 'has connection
                        ' When online, the default view is fetched with a fixed 15-second timeout.
                        ' When offline, it comes from the cache or, with caching off, the main
                        ' screen is shown at once.
                        _ds = daBoard.Views_GetByViewSys_Async(g_DefaultView, 15000)
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                    ' A lost connection during the fetch puts the app into the same offline state
                    ' as a failed network check, so the HTML branch below will fall back to the
                    ' main screen.
                    If DAEIOBoard.DABoard.IsConnectionLostException(ex) Then
                        MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Threading.Timeout.Infinite)
                        g_ConnectionInteruption = True
                        hasConnection = False
                        Log.WriteLine("[" & Date.Now.ToString & "]" & "Connection error: Failed NetCheck in Main ShowDefaultMainScreen.")
                    End If
                End Try
                If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 AndAlso _ds.Tables(0).Rows.Count > 0 Then
                    ' The BoardType of the first row decides which board is shown. An HTML board
                    ' needs a live connection, and any other board type opens the standard status
                    ' board.
                    If CType(_ds.Tables(0).Rows(0).Item("BoardType"), Integer) = DAEIOBoard.BoardType.HTML Then
                        ' open the HTML Status Board
                        If hasConnection Then
                            o.LoadForm.HTMLStatusBoard()
                            If (refreshBoard) Then
                                HTMLStatusBoardForm.RefreshBoard(False)
                            End If
                        Else
                            o.LoadForm.MainScreen(False, Nothing)
                        End If
                    Else
                        o.LoadForm.StatusBoard()
                    End If
                ElseIf hasConnection Then
                    MainScreenForm.SetErrorMessage("The views haven't been configured yet, please check the application settings first")
                    o.LoadForm.MainScreen(False, Nothing)
                ElseIf Not mainScreenLoaded Then
                    o.LoadForm.MainScreen(False, Nothing)
                End If
            ElseIf g_StartUpForm.ToLower = "resource availability" AndAlso g_MeetingRoomDisplayEnabled AndAlso Not isMeetingRoom Then
                o.LoadForm.MeetingRoomDisplay(Nothing)
            Else
                o.LoadForm.MainScreen(False, Nothing)
            End If
        Else
            o.LoadForm.MainScreen(False, Nothing)
        End If

        ' The previous form is closed only after the new screen is loaded. The status board
        ' reference is cleared so a later call creates a new one.
        If (previousForm IsNot Nothing) Then
            previousForm.CloseMyself(200)
            If isStatusBoardForm AndAlso StatusBoardForm IsNot Nothing Then
                StatusBoardForm = Nothing
            End If
        End If

    End Sub

    Sub ShowLockedScreenOnStartup()
        If g_isLockedScreenAppearedOnStartup Then Exit Sub

        ' The flag is set whether or not locking is enabled, so the startup lock screen can be
        ' raised at most once per run.
        g_isLockedScreenAppearedOnStartup = True
        If g_ScreenLockingEnabled AndAlso g_ScreenLockingShowOnStartup Then
            RaiseEvent LockedScreenAppearing(Nothing, EventArgs.Empty)
        End If

    End Sub

    Sub StartMonitoringIdCardScanner()
        ' Monitoring starts only when the scanner is enabled and has a source name. A name that
        ' starts with "[" is treated as if no name were set.
        If Not g_EnableIDCardScanner OrElse String.IsNullOrWhiteSpace(g_IDCardScannerSourceName) OrElse g_IDCardScannerSourceName.StartsWith("[") Then Exit Sub
        If MainScreenForm Is Nothing OrElse MainScreenForm.IsDisposed Then Exit Sub
        If MainScreenForm.EBService Is Nothing Then Exit Sub

        ' The device is started through the tray service client, so the main form and its service
        ' must both exist.
        MainScreenForm.EBService.IDCardScannerStartDevice()
    End Sub

    Sub StopMonitoringIdCardScanner()
        If MainScreenForm Is Nothing OrElse MainScreenForm.IsDisposed Then Exit Sub
        If MainScreenForm.EBService Is Nothing Then Exit Sub

        MainScreenForm.EBService.IDCardScannerStopDevice()
    End Sub

    ''' <summary>
    ''' For example, "Ann", "Lee" gives "Ann Lee" and an empty first name gives "Lee". A missing
    ''' last name still leaves the joining space, as in "Ann ".
    ''' </summary>
    Function GetFullName(firstname As String, lastname As String) As String
        Dim finalFullName = String.Empty
        If Not String.IsNullOrEmpty(firstname) Then
            finalFullName = firstname & " " & lastname
        Else
            finalFullName = lastname
        End If
        Return finalFullName
    End Function

    Sub SetGuestHereToSeeProfile()
        SetGuestHereToSeeProfile(g_GuestHereToSeeEnabled, g_GuestHereToSeeProfileSys)
    End Sub

    Sub SetGuestHereToSeeProfile(guestHereToSeeEnabled As Boolean, guestHereToSeeProfileSys As Integer)
        Try

            ' When the feature is disabled and the app is online, only the conversion flag is
            ' recorded and no profile is loaded. While offline, a disabled feature still goes on
            ' to load the profile.
            If Not guestHereToSeeEnabled AndAlso Not g_ConnectionInteruption Then
                If Not CType(GetRegistrySettingValue("GuestHereToSeeProfileHasBeenConverted", False, EBRegistryKey), Boolean) Then
                    Microsoft.Win32.Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileHasBeenConverted", True)
                End If

                Return
            End If

            ' Old profiles are converted once, and then the method calls itself again to take the
            ' normal path. It relies on the conversion having set the flag, so that the second
            ' call does not convert again.
            If Not CType(GetRegistrySettingValue("GuestHereToSeeProfileHasBeenConverted", False, EBRegistryKey), Boolean) Then
                ConvertOldGuestHereToSeeProfile()
                Try
                    SetGuestHereToSeeProfile(guestHereToSeeEnabled, guestHereToSeeProfileSys)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                Return
            End If

            ' A change of profile id drops the cached row and list so they are loaded again.
            If g_GuestHereToSeeProfileSys <> guestHereToSeeProfileSys Then
                g_GuestHereToSeeProfile = Nothing
                g_GuestHereToSeeList = Nothing
            End If

            If g_GuestHereToSeeProfile IsNot Nothing Then
                SetGuestHereToSeeProfileDetails()

                Return
            End If

            Dim _ds As DataSet
            ' An id of 0 or less means the organization's default profile, and a specific id that
            ' returns no rows also falls back to the default.
            If guestHereToSeeProfileSys <= 0 Then
                _ds = daBoard.GetGuestHereToSeeDefaultProfile(CInt(g_OrganizationSys))
            Else
                _ds = daBoard.GetGuestHereToSeeProfile(guestHereToSeeProfileSys)
            End If
            If _ds Is Nothing OrElse _ds.Tables.Count <= 0 OrElse _ds.Tables(0).Rows.Count <= 0 Then
                _ds = daBoard.GetGuestHereToSeeDefaultProfile(CInt(g_OrganizationSys))
            End If

            If _ds IsNot Nothing AndAlso _ds.Tables.Count > 0 AndAlso _ds.Tables(0).Rows.Count > 0 Then
                g_GuestHereToSeeProfile = _ds.Tables(0).Rows(0)
                ' The global id is taken from the row that was actually loaded. For example, a
                ' request for 0 that returns default profile 7 stores 7, so the next call with 0
                ' differs and loads again.
                g_GuestHereToSeeProfileSys = CInt(g_GuestHereToSeeProfile("GuestHereToSeeProfileSys"))
            End If

            SetGuestHereToSeeProfileDetails()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub
End Module
