' Holds module-level startup, licensing, shutdown and settings helpers for the kiosk application,
' most of which read or write the shared g_ globals and the main screen form. InitApplication is
' guarded to run once; it measures the screen and wires global exception handlers and the
' activation-form hook. Licensing goes from IsAddonLicensed, which caches the admin login, through
' ValidateKeyEx, which rejects expired keys. ShowDefaultMainScreen probes the network first and
' then chooses which form to load from the configured startup form, falling back to offline caches
' or the main screen. ApplicationExit stops the tray service, host and tray process, then disposes
' the log before exiting.
Imports ElreVex.SytariaServiceReference
Imports DAEIOBoard
Imports AForge.Video.DirectShow
Imports System.IO

Imports HelperLibrary
Imports System.Web.UI
Imports System.Reflection
Imports ElreVex.EmployeeMode
Imports ElreVex.EmployeeMode.frmEmployeeLogin
Imports ElreVex.GuestMode
Imports System.Drawing

Partial Module Main

    ''' <summary>
    ''' Validates a license key and enforces its expiration date, throwing ExpiredException when the
    ''' key has expired or its date cannot be parsed.
    ''' </summary>
    Private Function ValidateKeyEx(licenseKey As String, orgSys As Long, primaryOrgSys As Long) As EBLP.EBApplicationSecurity
        Dim ebEncrypt As New EBLP.EBEncryption
        Dim ebCheck As New EBLP.EBApplicationSecurity
        ' The format info lets Convert.ToDateTime parse the expiration text as month/day/year
        ' regardless of the machine's culture.
        Dim myDateFormat As New System.Globalization.DateTimeFormatInfo()

        myDateFormat.LongDatePattern = "MM/dd/yyyy HH:mm"
        myDateFormat.ShortDatePattern = "MM/dd/yyyy"

        ebCheck = ebEncrypt.ValidateKeyEx(licenseKey, orgSys, primaryOrgSys)

        Dim expireDateTime As Date
        ' The literal text "NULL" means the key has no expiration, so the returned security object
        ' is passed back without any date check.
        If Not (String.Equals(ebCheck.ExpirationDate, "NULL")) Then

            Try
                ' Only the date part is kept, so the key stays valid through the whole of its
                ' expiration day.
                expireDateTime = HelperFunctions.DateOffset(Convert.ToDateTime(ebCheck.ExpirationDate, myDateFormat), False).Date

            Catch ex As Exception
                ' The parse failure is wrapped as the inner exception, so callers see the same
                ' expired message as for a real expiry.
                Throw New ExpiredException(String.Format("Your current version is expired{0}.{1}Go to this link to upgrade your version http://product.example", ", Invalid ExpirationDate", vbNewLine), ex)
            End Try

            ' The key fails only when the expiration is strictly before today: a date equal to
            ' today compares as 0 and passes, while one a day earlier gives -1 and throws.
            If (expireDateTime.CompareTo(Date.Now.Date) < 0) Then
                Throw New ExpiredException(String.Format("Your current version is expired{0}.{1}Go to this link to upgrade your version http://product.example", ", ExpirationDate= " + expireDateTime.ToString(), vbNewLine))
            End If
        End If

        Return ebCheck
    End Function

    ''' <summary>
    ''' Returns True when the add-on is licensed and False only when key validation returns Nothing;
    ''' an unlicensed add-on throws with a sales message, and an expired key throws from
    ''' ValidateKeyEx.
    ''' </summary>
    Public Function IsAddonLicensed(addon As EBLP.EBApplicationAddons) As Boolean
        Dim ebCheck As New EBLP.EBApplicationSecurity

        ' The cached admin login is reused while its user name and password match the current ones
        ' case-insensitively; any mismatch, or no cached login, forces a fresh LoginCheck.
        If g_adminUser Is Nothing OrElse Not String.Equals(g_adminUser.UserName, g_UserName, StringComparison.InvariantCultureIgnoreCase) OrElse Not String.Equals(g_adminUser.Password, g_Password, StringComparison.InvariantCultureIgnoreCase) Then
            g_adminUser = daBoard.LoginCheck(g_UserName, g_Password, 0).ToList(Of BasicData.BDLoginCheck)().FirstOrDefault()
        End If

        If g_adminUser Is Nothing Then
            Throw New Exception("Invalid username and password, please check your admin's credentials.")
        End If

        ' The license key and organization identifiers come from the admin login record, not from
        ' the logged-in user.
        ebCheck = ValidateKeyEx(g_adminUser.LicenseKey, g_adminUser.OrganizationSys, g_adminUser.PrimaryOrganizationSys)

        If ebCheck Is Nothing Then
            Return False
        ElseIf Not ebCheck.IsAddonLicensed(addon, g_adminUser.ServerTime) Then
            Throw New Exception(String.Format("Sorry, this feature {0} is not licensed, please contact sales.{1}http://www.product.example/contactus", EnumEx.GetText(addon.ToString()), vbNewLine))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads up to 101 waiting bytes from the serial port and returns the little-endian value of
    ''' bytes 12 to 15 as decimal text.
    ''' </summary>
    Public Function ReadBinaryInput(mscData As System.IO.Ports.SerialPort) As String
        Dim bytByteArray(100) As Byte ' DATA WILL BE IN BYTES
        Dim lngCounter As Long
        Dim strToScreen As String = ""
        Dim strDataBack As String = ""

        ' Math.Min caps the read at the array length, so a larger backlog stays in the port
        ' buffer; slots not filled keep their zero value.
        For lngStartPos As Long = 0 To Math.Min(mscData.BytesToRead, bytByteArray.Length) - 1      ' STORES BYTES IN ARRAY
            bytByteArray(lngStartPos) = mscData.ReadByte
        Next

        For lngCounter = LBound(bytByteArray) To UBound(bytByteArray)
            ' Builds a space-separated hex dump of the whole buffer, zero slots included.
            strDataBack = strDataBack & " " & Hex(bytByteArray(lngCounter))
        Next lngCounter

        ' The array is declared with upper bound 100, so bytes 12 to 27 are always in range here.
        If UBound(bytByteArray) >= 36 Then
            strToScreen = CombineBytes(bytByteArray(12), bytByteArray(13), bytByteArray(14), bytByteArray(15))
            CombineBytes(bytByteArray(16), bytByteArray(17), bytByteArray(18), bytByteArray(19))
            CombineBytes(bytByteArray(20), bytByteArray(21), bytByteArray(22), bytByteArray(23))
            CombineBytes(bytByteArray(24), bytByteArray(25), bytByteArray(26), bytByteArray(27))
        End If

        Return strToScreen
    End Function

    ''' <summary>
    ''' Joins four bytes into one integer with the first byte lowest, returned as decimal text; for
    ''' example first 0x01, second 0x02, third and fourth 0 give 2*256 Or 1 = 513, returned as
    ''' "513".
    ''' </summary>
    Public Function CombineBytes(ByVal bytFirstByte As Byte, ByVal bytSecondByte As Byte, ByVal bytThirdByte As Byte, ByVal bytForthByte As Byte) As String
        Return CStr(bytForthByte * 16 ^ 6 Or bytThirdByte * 16 ^ 4 Or bytSecondByte * 16 ^ 2 Or bytFirstByte)
    End Function

    ''' <summary>
    ''' Searches the machine's uninstall registry entries for a program whose display name contains
    ''' the given text; returns False when none matches, and when any registry access throws, since
    ''' the function then falls off its end after logging.
    ''' </summary>
    Public Function IsUrUSDKInstalled() As Boolean
        Try
            Dim uninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(uninstallKey)
                For Each skName In rk.GetSubKeyNames()
                    Using sk As Microsoft.Win32.RegistryKey = rk.OpenSubKey(skName)
                        ' Entries without a DisplayName value give Nothing and are skipped by the
                        ' check that follows.
                        Dim displayName As String = CStr(sk.GetValue("DisplayName"))
                        If displayName IsNot Nothing AndAlso displayName.Contains("DigitalPersona One Touch") Then
                            Return True
                        End If
                    End Using
                Next
            End Using
            Return False
        Catch ex As Exception
            log.WriteLine(ex)
        End Try
    End Function

    Public Sub SetSystemDateTime()
        ' Applies the stored server time to the local clock through the shared SetLocalTime
        ' helper.
        Globals.SetLocalTime(ServerTime)
    End Sub

    Public Sub InitApplication()

        ' The flag is set before any work, so a second call does nothing even if the first one
        ' failed partway through.
        If Not g_IsApplicationInit Then
            g_IsApplicationInit = True
            log.WriteLine("Loading Main Form")

            SetScreenBounds()

            Try
                ' Handlers are added only here, behind the once-only flag, so each exception is
                ' logged once.
                AddHandler Application.ThreadException, AddressOf Application_ThreadException
                AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf CurrentDomain_UnhandledException
            Catch ex As Exception
                log.WriteLine(ex)
            End Try

            Try
                ' Lets every activation form be resized and styled by
                ' FormActivation_OnFormActivation_Init when it initializes.
                AddHandler EBInstaller.FormActivation.OnFormActivation_Init, AddressOf FormActivation_OnFormActivation_Init
            Catch ex As Exception
                log.WriteLine(ex)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Computes scale ratios of the primary screen against a 320x240 design size and stores them in
    ''' globals used for layout and fonts.
    ''' </summary>
    Public Sub SetScreenBounds(Optional formWidth As Integer = 320, Optional formHeight As Integer = 240)
        g_WorkingAreaWidth = Screen.PrimaryScreen.WorkingArea.Width
        g_WorkingAreaHeight = Screen.PrimaryScreen.WorkingArea.Height
        g_ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        g_ScreenHeight = Screen.PrimaryScreen.Bounds.Height

        ' Ratios use full screen bounds, not the working area; for example 1920x1080 gives width
        ' ratio 6 and height ratio 4.5.
        g_ScreenWidthRatio = g_ScreenWidth / formWidth
        g_ScreenHeightRatio = g_ScreenHeight / formHeight
        g_ScalingFactor = New SizeF(CSng(g_ScreenWidthRatio), CSng(g_ScreenHeightRatio))
        g_FontRatio = (g_ScreenWidthRatio + g_ScreenHeightRatio) / 2


        GuestMode.Globals.ProductName = "EIOBoard PC Kiosk"

        ' Large screens are scaled down one step on each axis: 6 and 4.5 become 5 and 3.5, giving
        ' a font ratio of 4.25.
        If (g_ScreenWidthRatio > 3) Then
            g_ScreenWidthRatio = g_ScreenWidthRatio - 1
            g_ScreenHeightRatio = g_ScreenHeightRatio - 1

            g_ScalingFactor = New SizeF(CSng(g_ScreenWidthRatio), CSng(g_ScreenHeightRatio))
            g_FontRatio = (g_ScreenWidthRatio + g_ScreenHeightRatio) / 2
        End If

    End Sub

    ''' <summary>
    ''' Logs an unhandled exception from any thread, choosing the message by whether the runtime is
    ''' terminating.
    ''' </summary>
    Public Sub CurrentDomain_UnhandledException(sender As Object, e As System.UnhandledExceptionEventArgs)
        Dim baseEx As Exception = Nothing
        Try
            Dim errMessage As String
            If e.IsTerminating Then
                errMessage = ErrUnhandledExceptionTerminating
            Else
                errMessage = ErrUnhandledException
            End If

            baseEx = TryCast(e.ExceptionObject, Exception)
            If baseEx IsNot Nothing Then
                log.WriteLine(New Exception(errMessage, baseEx))
            Else
                ' Non-Exception objects are turned into text and wrapped so the log still receives
                ' an Exception.
                log.WriteLine(New Exception(errMessage, New Exception(Convert.ToString(e.ExceptionObject))))
            End If
        Catch ex As Exception
            ' If logging itself fails, both the original and the logging error go to Trace; any
            ' error there is swallowed so the handler never throws.
            Try
                If baseEx IsNot Nothing Then
                    Trace.WriteLine(AdvMessageBox.PrintExceptionRec(New Exception(ErrUnhandledExceptionTerminating, baseEx)))
                End If
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Catch innerEx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Logs unhandled UI-thread exceptions, falling back to Trace if the log fails, in the same way
    ''' as the app-domain handler.
    ''' </summary>
    Public Sub Application_ThreadException(sender As System.Object, e As System.Threading.ThreadExceptionEventArgs)
        Try
            log.WriteLine(New Exception(ErrUnhandledException, e.Exception))
        Catch ex As Exception
            Try
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(New Exception(ErrUnhandledException, e.Exception)))
                Trace.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Catch innerEx As Exception
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Creates the shared Globals helper on first use, then resizes the activation form with a
    ''' 16-point base font and applies the common style.
    ''' </summary>
    Public Sub FormActivation_OnFormActivation_Init(ByVal sender As Object, e As EventArgs)
        Try
            If globalClass Is Nothing Then
                globalClass = New Globals
            End If
            ' DirectCast throws if the sender is not an activation form; the error is only logged.
            globalClass.ResizeFormControls(DirectCast(sender, EBInstaller.FormActivation), 16.0F)
            globalClass.SetFormStyle(DirectCast(sender, EBInstaller.FormActivation))
        Catch ex As Exception
            log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shuts the application down in order: tray service, service host, tray process, log, then the
    ''' message loop.
    ''' </summary>
    Public Sub ApplicationExit()
        Try
            If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed Then
                Dim eBService As DAEIOBoard.TrayServiceReference.IEBService = MainScreenForm.EBService
                If eBService IsNot Nothing Then eBService.ExitTrayApplication()
            End If

            ' The host is closed only while Opened; in other communication states it is left
            ' alone.
            If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed AndAlso MainScreenForm.UtilHost IsNot Nothing AndAlso MainScreenForm.UtilHost.State = ServiceModel.CommunicationState.Opened Then
                MainScreenForm.UtilHost.Close()
            End If
        Catch ex As Exception
            log.WriteLine(ex)
        End Try

        Try
            ' Asks the tray process to close first and checks again afterwards, killing it only if
            ' it is still running.
            If frmMainScreen.IsTrayIconProcessRunning Then
                frmMainScreen.CloseTrayIconProcess()
            End If

            If frmMainScreen.IsTrayIconProcessRunning Then
                frmMainScreen.KillTrayIconProcess()
            End If

        Catch ex As Exception
            log.WriteLine(ex)
        End Try

        ' The log is disposed before Application.Exit, so nothing after this point is logged.
        log.Dispose()

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Converts a custom column value to its database text form according to the setting value
    ''' type.
    ''' </summary>
    Public Function ConvertCustomColumnValueToDBType(settingValueTypeSys As Integer, objValue As Object, autoAccountForTimezone As Boolean) As String

        Select Case CType(settingValueTypeSys, SettingValueTypes)
            Case SettingValueTypes.DateTime
                ' Date, nullable date, multi-option and secured label values are converted by the
                ' data layer, which also applies the timezone flag; the remaining types ignore
                ' that flag.
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)
            Case SettingValueTypes.NullDateTime
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)
            Case (SettingValueTypes.MultiOption)
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)
            Case (SettingValueTypes.SecuredLabel)
                Return daBoard.ConvertCustomColumnValueToDBType(CType(settingValueTypeSys, SettingValueTypes), objValue, autoAccountForTimezone)
            Case (SettingValueTypes.LongNumber)
                ' Convert.ToInt64 throws on text with a fractional part and rounds a fractional
                ' Double to the nearest integer.
                Return Convert.ToInt64(objValue).ToString()
            Case SettingValueTypes.Decimal
                ' The result uses the current culture's number format.
                Return Convert.ToDouble(objValue).ToString()
            Case Else
                ' A Nothing value throws NullReferenceException here.
                Return objValue.ToString()
        End Select

    End Function

#Region "Get local access control info"

    ''' <summary>
    ''' Lazily loads the data type formats; a Nothing or empty list triggers a new fetch on every
    ''' access.
    ''' </summary>
    Public ReadOnly Property DataTypeFormatsList() As System.Collections.Generic.List(Of BasicData.BDDataTypeFormats)
        Get
            If g_DataTypeFormatsList Is Nothing OrElse g_DataTypeFormatsList.Count = 0 Then
                Dim ds As DataSet = Nothing
                Try
                    ds = daBoard.GetDataTypeFormats_Async(Nothing, g_LoadAsyncTimeout)
                Catch ex As Exception
                    log.WriteLine(ex)
                Finally
                    If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                        g_DataTypeFormatsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BasicData.BDDataTypeFormats)(ds)
                        If g_EnableOfflineCaching Then
                            ' A successful fetch refreshes the offline cache so a later offline
                            ' start can load it.
                            SaveToCache(DSName.DataTypeFormats, ds)
                        End If
                    Else
                        If g_EnableOfflineCaching Then
                            ' When the fetch fails and caching is enabled, the last cached set is
                            ' used; otherwise the previous list, possibly Nothing, is returned.
                            ds = LoadFromCache(DSName.DataTypeFormats)
                            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                                g_DataTypeFormatsList = DAEIOBoard.DABoard.StaticListFromDataSet(Of BasicData.BDDataTypeFormats)(ds)
                            End If
                        End If
                    End If
                End Try
            End If
            Return g_DataTypeFormatsList
        End Get
    End Property

#End Region

#Region "Get label template linked column"
    ''' <summary>
    ''' Reads which custom column a label template field is linked to, stored in the registry under
    ''' a subkey named after the template file without its extension.
    ''' </summary>
    Public Function GetLabelTemplateUserField(ByVal templateFileName As String, ByVal templateFieldName As String) As Integer
        If String.IsNullOrEmpty(templateFileName) OrElse String.IsNullOrEmpty(templateFieldName) Then Return 0

        Dim templateName As Object = Path.GetFileNameWithoutExtension(templateFileName)
        ' For "C:\labels\Badge.lbl" the subkey is EBRegistryKey\Badge; a missing key or value
        ' gives 0, the same result as empty arguments.
        Return Convert.ToInt32(Microsoft.Win32.Registry.GetValue(String.Format("{0}\{1}", EBRegistryKey, templateName), templateFieldName, 0))
    End Function
#End Region

#Region "Set label template lnked column"
    ''' <summary>
    ''' Stores the custom column linked to a template field as a DWORD in the same subkey that
    ''' GetLabelTemplateUserField reads.
    ''' </summary>
    Public Sub SetLabelTemplateUserField(ByVal templateFileName As String, ByVal templateFieldName As String, customColumnSys As Integer)
        If String.IsNullOrEmpty(templateFileName) OrElse String.IsNullOrEmpty(templateFieldName) Then Return

        Dim templateName As Object = Path.GetFileNameWithoutExtension(templateFileName)
        Microsoft.Win32.Registry.SetValue(String.Format("{0}\{1}", EBRegistryKey, templateName), templateFieldName, customColumnSys, Microsoft.Win32.RegistryValueKind.DWord)

    End Sub
#End Region


    ''' <summary>
    ''' Returns True only for the six label object types listed; every other type is reported as
    ''' unsupported.
    ''' </summary>
    Public Function IsLabelPrinterObjectTypeSupported(objType As PrintingLabels.ObjectType) As Boolean
        Select Case objType
            Case PrintingLabels.ObjectType.Text, PrintingLabels.ObjectType.Picture, PrintingLabels.ObjectType.Shape, PrintingLabels.ObjectType.Barcode, PrintingLabels.ObjectType.SqlDataObject, PrintingLabels.ObjectType.Line
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Loads the form chosen by the startup-form setting, then closes the previous form if one was
    ''' passed.
    ''' </summary>
    Public Sub ShowDefaultMainScreen(Optional ByVal isStatusBoardForm As Boolean = False, Optional ByVal isMeetingRoom As Boolean = False, Optional ByRef previousForm As frmBase = Nothing, Optional ByVal refreshBoard As Boolean = False)
        Dim net_check As Boolean = False
        If Not g_ConnectionInteruption Then
            ' A Nothing result means the network check passed; anything else is the error that is
            ' logged.
            Dim res As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            net_check = (res Is Nothing)
            If Not net_check Then
                ' Schedules a single run of the offline check timer, since the infinite period
                ' stops it from repeating.
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Threading.Timeout.Infinite)
                g_ConnectionInteruption = True
                log.WriteLine(String.Format("[{0}]Connection error: Failed NetCheck in Main ShowDefaultMainScreen.", DateTime.Now.ToString()))
                log.WriteLine(res)
            End If
        End If

        Dim currentForm As frmBase
        ' An empty or missing startup setting loads the main screen.
        If Not g_StartUpForm = Nothing AndAlso g_StartUpForm IsNot "" Then
            If g_StartUpForm.ToLower() = "main" Then
                o.LoadForm.MainScreen(False, currentForm)
            ElseIf net_check AndAlso g_StartUpForm.ToLower() = "employee login" Then
                o.LoadForm.EmployeeLogin(currentForm)
                GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUserID, EmployeeLoginForm.lblErrorMessage, True)
            ElseIf ((net_check AndAlso g_StartUpForm.ToLower() = "guest login") OrElse (net_check AndAlso g_StartUpForm.ToLower() = "visitor login")) AndAlso g_GuestLoginEnabled Then
                o.LoadForm.GuestLogin(currentForm)
            ElseIf g_StartUpForm.ToLower() = "status board" AndAlso g_EnableStatusView AndAlso Not isStatusBoardForm Then
                Dim ds As DataSet = Nothing
                Dim mainScreenLoaded As Boolean = False
                Try
                    ' Offline with caching, the view definition comes from the cache; offline
                    ' without caching, the main screen loads at once and mainScreenLoaded stops a
                    ' second load below.
                    If Not net_check Then
                        If g_EnableOfflineCaching Then
                            ds = LoadFromCache(DSName.Views)
                        Else
                            o.LoadForm.MainScreen(False, currentForm)
                            mainScreenLoaded = True
                        End If
                    Else
                        ' Online, the default view is fetched with a 15-second timeout.
                        ds = daBoard.Views_GetByViewSys_Async(g_DefaultView, 15000)
                    End If
                Catch ex As Exception
                    log.WriteLine(ex)
                    ' A lost connection found here marks the interruption and starts the timer as
                    ' in the check above.
                    If DAEIOBoard.DABoard.IsConnectionLostException(ex) Then
                        MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Threading.Timeout.Infinite)
                        g_ConnectionInteruption = True
                        net_check = False
                        log.WriteLine(String.Format("[{0}]Connection error: Failed NetCheck in Main ShowDefaultMainScreen.", DateTime.Now.ToString()))
                    End If
                End Try
                If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' Board type 1 is the HTML board, shown only online; offline it falls back to
                    ' the main screen, and other types show the standard status board.
                    If CInt(ds.Tables(0).Rows(0)("BoardType")) = 1 Then
                        If net_check Then
                            o.LoadForm.HTMLStatusBoard()
                            If refreshBoard Then
                                HTMLStatusBoardForm.RefreshBoard(False)
                            End If
                        Else
                            o.LoadForm.MainScreen(False, currentForm)
                        End If
                    Else
                        o.LoadForm.StatusBoard()
                    End If
                Else
                    ' Online with no view rows, the main screen shows a configuration error.
                    If net_check Then
                        MainScreenForm.SetErrorMessage("The views haven't been configured yet, please check the application settings first")
                        o.LoadForm.MainScreen(False, currentForm)
                    ElseIf Not mainScreenLoaded Then
                        o.LoadForm.MainScreen(False, currentForm)
                    End If
                End If
            ElseIf g_StartUpForm.ToLower() = "resource availability" AndAlso g_MeetingRoomDisplayEnabled AndAlso Not isMeetingRoom Then
                o.LoadForm.MeetingRoomDisplay(currentForm)
            Else
                o.LoadForm.MainScreen(False, currentForm)
            End If
        Else
            o.LoadForm.MainScreen(False, currentForm)
        End If

        ' The previous form is closed only after the new one has loaded, so the screen is never
        ' left empty.
        If Not previousForm Is Nothing Then
            previousForm.CloseMyself()
            If isStatusBoardForm AndAlso Not StatusBoardForm Is Nothing Then
                StatusBoardForm = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Raises LockedScreenAppearing at most once per run; the flag is set before the settings are
    ''' checked, so a later change of settings does not raise it.
    ''' </summary>
    Public Sub ShowLockedScreenOnStartup()
        If Not g_isLockedScreenAppearedOnStartup Then
            g_isLockedScreenAppearedOnStartup = True
            If g_ScreenLockingEnabled AndAlso g_ScreenLockingShowOnStartup Then
                RaiseEvent LockedScreenAppearing(Nothing, EventArgs.Empty)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Starts the ID card scanner through the tray service only when it is enabled, has a source
    ''' name not beginning with "[", and the main form and its service are available.
    ''' </summary>
    Public Sub StartMonitoringIdCardScanner()
        If g_EnableIDCardScanner AndAlso Not String.IsNullOrWhiteSpace(g_IDCardScannerSourceName) AndAlso Not g_IDCardScannerSourceName.StartsWith("[") AndAlso MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed AndAlso MainScreenForm.EBService IsNot Nothing Then
            MainScreenForm.EBService.IDCardScannerStartDevice()
        End If
    End Sub

    Public Sub StopMonitoringIdCardScanner()
        ' Stopping needs only a live main form and service, so it can be called even when scanning
        ' was never started.
        If MainScreenForm IsNot Nothing AndAlso Not MainScreenForm.IsDisposed AndAlso MainScreenForm.EBService IsNot Nothing Then
            MainScreenForm.EBService.IDCardScannerStopDevice()
        End If
    End Sub

#Region "Offline record caching"

    ''' <summary>
    ''' Joins first and last names with a space; a missing first name returns the last name alone,
    ''' with no leading space.
    ''' </summary>
    Public Function GetFullName(firstname As String, lastname As String) As String
        Dim fullName As String = String.Empty
        If Not String.IsNullOrEmpty(firstname) Then
            fullName = firstname + " " + lastname
        Else
            fullName = lastname
        End If

        Return fullName
    End Function

#End Region

#Region "GuestHereToSeeProfile"

    Public Sub SetGuestHereToSeeProfile()
        SetGuestHereToSeeProfile(g_GuestHereToSeeEnabled, g_GuestHereToSeeProfileSys)
    End Sub

    ''' <summary>
    ''' Loads the guest here-to-see profile into the globals, converting the old registry form once
    ''' first.
    ''' </summary>
    Public Sub SetGuestHereToSeeProfile(guestHereToSeeEnabled As Boolean, guestHereToSeeProfileSys As Integer)
        Try
            ' When the feature is disabled and online, the conversion is just marked done, since
            ' there is nothing to convert.
            If Not guestHereToSeeEnabled AndAlso Not g_ConnectionInteruption Then
                If Not CBool(GetRegistrySettingValue("GuestHereToSeeProfileHasBeenConverted", False, EBRegistryKey)) Then
                    Microsoft.Win32.Registry.SetValue(EBRegistryKey, "GuestHereToSeeProfileHasBeenConverted", True)
                End If
                Return
            End If
            If Not CBool(GetRegistrySettingValue("GuestHereToSeeProfileHasBeenConverted", False, EBRegistryKey)) Then
                ' After conversion the method calls itself to carry on with the loaded settings;
                ' errors from that call are logged here.
                ConvertOldGuestHereToSeeProfile()
                Try
                    SetGuestHereToSeeProfile(guestHereToSeeEnabled, guestHereToSeeProfileSys)
                Catch ex As Exception
                    log.WriteLine(ex)
                End Try
                Return
            End If
            ' A profile already loaded is reused and only its details are applied again.
            If g_GuestHereToSeeProfile IsNot Nothing Then
                SetGuestHereToSeeProfileDetails()
                Return
            End If

            Dim ds As DataSet
            ' A profile number of zero or less selects the organization's default profile.
            If guestHereToSeeProfileSys <= 0 Then
                ds = daBoard.GetGuestHereToSeeDefaultProfile(CInt(g_OrganizationSys))
            Else
                ds = daBoard.GetGuestHereToSeeProfile(guestHereToSeeProfileSys)
            End If
            ' A requested profile that returns no rows also falls back to the default.
            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                ds = daBoard.GetGuestHereToSeeDefaultProfile(CInt(g_OrganizationSys))
            End If

            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                g_GuestHereToSeeProfile = ds.Tables(0).Rows(0)
                ' The number is taken from the loaded row, so after a fallback it names the
                ' default profile actually used.
                g_GuestHereToSeeProfileSys = CInt(g_GuestHereToSeeProfile.Item("GuestHereToSeeProfileSys"))
            End If

            ' The details are applied even when no profile was found.
            SetGuestHereToSeeProfileDetails()

        Catch ex As Exception
            log.WriteLine(ex)
        End Try
    End Sub

#End Region

End Module
