' Starts up and refreshes the kiosk's main screen and opens its serial devices. Load loads
' settings, starts the user-ID queue timer, the listener, the ports and background work, then
' opens the admin form when no server is set or calls the Activated handler directly when one is.
' Activated runs on every return to the screen: it reapplies button and label texts, shows or
' hides features from the global settings, refreshes the offline user cache and uploads saved
' updates. InitializePorts can be run again at any time; it maps each configured port name to Com1
' to Com4, reopens the port and attaches device monitoring once.
Imports EioboardAppUtilityService
Imports System.IO.Ports
Imports CefSharp
Imports CefSharp.WinForms
Imports DAEIOBoard
Imports System.Timers
Imports HelperLibrary
Imports SerialPortLibrary
Imports System.ServiceModel
Partial Public Class frmMainScreen
    Inherits frmBase
    Implements TrayServiceReference.IEBServiceCallback
    Implements IHandleService

    ''' <summary>
    ''' Only replaces the COMMode value; nothing else is reset.
    ''' </summary>
    Public Sub SetCOMMode(mode As COMReceivedMode)
        COMMode = mode
    End Sub

    ''' <summary>
    ''' The login form's Activated handler is called directly with Nothing for both arguments, so
    ''' that handler must not rely on sender or e.
    ''' </summary>
    Public Sub cmdEmployeeLogin_Click(sender As Object, e As EventArgs) Handles cmdEmployeeLogin.Click
        Try
            o.LoadForm.EmployeeLogin(Nothing)
            o.LoadForm.GetActiveEmployeeLoginForm.frmEmployeeLogin_Activated(Nothing, Nothing)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the message on deactivation means a stale error is not still showing when the
    ''' screen comes back.
    ''' </summary>
    Private Sub frmMainScreen_Deactivated(sender As Object, e As EventArgs) Handles Me.Deactivate
        Try
            SetErrorMessage("")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub frmMainScreen_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Texts and styles are reapplied on every activation, before the app-loaded check, so
            ' they are set even while the rest is skipped.
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.StatusBoard, cmdStatusBoard, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.GuestSignInOut, cmdGuestSignInOut, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.EmployeeLogin, cmdEmployeeLogin, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.ResourceAvailability, cmdResources, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OpenApp, btnOpenApp, True)
            GlobalMessages.ApplySettings(GlobalMessages.ButtonMessages.OpenMustering, btnOpenMustering, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ClockLabel, lblTime, True)
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.ConnectionInterruptionMessage, lblConnectionMessage, True)
            ' g_blnAppLoaded stays False until a server URL is set in Load, so until then the
            ' designer's visibility is left as it is.
            If g_blnAppLoaded Then
                cmdResources.Visible = g_MeetingRoomDisplayEnabled
                cmdGuestSignInOut.Visible = g_GuestLoginEnabled
                ' With guest login on and sign-out off, the button shows the sign-in-only text;
                ' with both on it shows the sign-in/out text.
                If g_GuestLoginEnabled Then
                    If g_GuestSignOutEnabled Then
                        cmdGuestSignInOut.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.GuestSignInOut)
                    Else
                        cmdGuestSignInOut.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.GuestSignIn)
                    End If
                End If
                cmdStatusBoard.Visible = g_EnableStatusView
                btnOpenApp.Visible = g_ShowOpenAppButton
                btnOpenMustering.Visible = g_ShowOpenMusteringButton
                ' Only when guest login, status view and meeting-room display are all off is
                ' tmrShowLoginForm enabled; any one of them on disables it.
                If Not g_GuestLoginEnabled AndAlso Not g_EnableStatusView AndAlso Not g_MeetingRoomDisplayEnabled Then
                    tmrShowLoginForm.Enabled = True
                Else
                    tmrShowLoginForm.Enabled = False
                End If
            End If

            picFingerprint.Visible = False
            ' Keeps the punch channel in step with the setting: it is opened when allowed but
            ' closed, and closed when open but not allowed; otherwise it is left alone.
            If g_AllowPunchSoftwareToRefreshStatusView AndAlso Not IsPunchChannelOpened() Then
                StartListen()
            ElseIf Not g_AllowPunchSoftwareToRefreshStatusView AndAlso IsPunchChannelOpened() Then
                StopListen()
            End If

            ' The tick is called once at once with Nothing arguments, so the label is filled
            ' without waiting for the first interval.
            tmrCurrentTime.Enabled = g_ShowServerTime
            lblTime.Visible = g_ShowServerTime
            tmrCurrentTime_Tick(Nothing, Nothing)
            ' The user list is cached only when caching is on, the connection is up and some PIN
            ' or keypad login path could need it offline.
            If g_EnableOfflineCaching AndAlso Not g_ConnectionInteruption AndAlso
                    (g_blnPINRequiredWithStatusViewUpdate OrElse g_blnPINRequiredWithBadge OrElse Not g_blnDisableKeypadLogin) Then
                ' Duration makes the gap absolute, so a clock set backwards still counts. Example:
                ' last check 9:00, now 9:11 gives 11 minutes, which is over 10, so it refreshes;
                ' at 9:05 it is skipped.
                If System.DateTime.Now.Subtract(timeOfLastCacheCheck).Duration > TimeSpan.FromMinutes(10) Then  'only check offline cache every 10 minutes in case of concurrency issues with lots of logins
                    ' The time is stored before the query runs, so a failed or empty query still
                    ' waits another 10 minutes before retrying.
                    timeOfLastCacheCheck = DateTime.Now
                    ' The query text goes into the shared g_strSQL rather than a local.
                    g_strSQL = "EXEC eb_GetOrganizationUsers @OrganizationSys = " & g_OrganizationSys
                    Dim dsCache As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    ' The same DataSet is saved under both cache names. When it is Nothing or has
                    ' no tables, nothing is saved and the older cache stays.
                    If dsCache IsNot Nothing AndAlso dsCache.Tables.Count > 0 Then
                        SaveToCache(DSName.OrganizationUsers, dsCache)
                        SaveToCache(DSName.EmployeeStatusLookup, dsCache)
                    End If
                End If
            End If
            If g_ConnectionInteruption Then
                SetConnectionMessage(True)
            Else
                ' Saved offline status updates are uploaded only while the connection is up.
                SetConnectionMessage(False)
                If daBoard.CheckForSavedUpdates Then o.DataAccess.UploadOfflineStatusUpdates()
            End If

            ' showWindowedChanged holds the last windowed setting applied, so resizing runs only
            ' when that setting changed since Load or the last activation. A resize failure is
            ' logged without stopping the rest of the handler.
            If showWindowedChanged <> g_ShowMainScreenWindowed Then
                showWindowedChanged = g_ShowMainScreenWindowed
                Try
                    globalClass.ResizeFormControls(Me, 16)
                    SetScreenBounds(320, 240)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
            Me.BringToFront()
            o.LoadForm.MainBackground(Me)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Settings are loaded before the queue timer's work depends on them,
    ''' MainScreenForm is set before the background task uses it, and ports are opened before
    ''' Activated runs.
    ''' </summary>
    Private Sub frmMainScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Cursor.Current = Cursors.WaitCursor
            dontLoadStartupForm = False
            DoubleBuffered = True
            Try
                SetErrorMessage("")
                Try
                    StartTrayIconProcess()
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' Built with only a callback, the Threading.Timer has an infinite due time, so it
                ' does not fire until Change is called on it.
                tmrOfflineCacheCheck = New System.Threading.Timer(AddressOf OfflineCacheCheckTask)

                ' The queue exists before the 200 ms timer starts, so the first Elapsed never sees
                ' it as Nothing.
                UserIdQueue = New Queue(Of UserIdQueueItem)
                ' Started before settings load. Elapsed runs every 200 ms on a thread-pool thread,
                ' so the handler cannot touch controls directly: it invokes through lblErrorMessage,
                ' which stays hidden. Mono runs Invoke on a control without a handle on the calling
                ' thread, so the label's handle is made here, on the UI thread.
                Dim labelHandle As IntPtr = lblErrorMessage.Handle
                tmrQueueCheck = New Timers.Timer(200)
                AddHandler tmrQueueCheck.Elapsed, AddressOf tmrQueueCheck_Tick
                tmrQueueCheck.Start()
                ' Held False until the server URL is set below, which keeps Activated from
                ' applying feature visibility early.
                g_blnAppLoaded = False
                Try
                    ' Local settings load first on the UI thread, and the database settings then
                    ' load in the background. A throw from either is logged and loading goes on.
                    LoadEIOBoardSettings()
                    bwLoadEIOBoardDBSettings.RunWorkerAsync()
                Catch ex As Exception
                    Log.WriteLine("Exceptions in Load Settings")
                    Log.WriteLine(ex)
                End Try
                InitApplication()
                ' Must be set before the Task.Run below, which reaches bwPrintLabel through
                ' MainScreenForm.
                MainScreenForm = Me
                StartListen()

                Try
                    InitLog()
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
                Try
                    ' Logos are loaded only when both are still Nothing; if one is already set,
                    ' neither is reloaded.
                    If Globals.LeftLogo Is Nothing AndAlso Globals.RightLogo Is Nothing Then Globals.LoadCustomLogos()
                    picEIOBoard.Image = Globals.LeftLogo
                    picSytaria.Image = Globals.RightLogo
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                Try
                    InitializePorts(False)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' Runs on a long-running task so that connecting the socket does not hold up the
                ' form's load.
                Task.Factory.StartNew(
                    Sub()
                        InitializeTempSensorServiceWebSocket()
                    End Sub, TaskCreationOptions.LongRunning
                ) 'moved to bg proc

                If g_AllowFaceID Then InitializeFaceScannerLog()
                ' Recording the current windowed setting here stops the first Activated from
                ' resizing the controls a second time.
                showWindowedChanged = g_ShowMainScreenWindowed
                Try
                    globalClass.ResizeFormControls(Me, 16)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
                ' Logos sit in the bottom corners with a 5 px margin, using the size after
                ' resizing. Example: form height 240 and logo height 40 give y = 240 - 40 - 5 =
                ' 195.
                picEIOBoard.Location = New Point(5, Me.Height - picEIOBoard.Height - 5)
                picSytaria.Location = New Point(Me.Width - picSytaria.Width - 5, Me.Height - picSytaria.Height - 5)
                ' VB's Trim turns Nothing into "", so a missing, empty or blank server sends the
                ' user to the admin form and the app stays not loaded.
                If Trim(g_strEIOBoardServer) = "" OrElse g_strEIOBoardServer Is Nothing Then
                    o.LoadForm.Admin()
                    Cursor.Current = Cursors.Default
                Else
                    o.DataAccess.SetWebServiceURL()
                    g_blnAppLoaded = True
                    ' Called directly because the form's own first Activated event can come before
                    ' g_blnAppLoaded is True.
                    frmMainScreen_Activated(sender, e)
                End If

                ' Gives Com2 a port object, owned by components, even when InitializePorts
                ' assigned none.
                If Com2 Is Nothing Then
                    Com2 = New System.IO.Ports.SerialPort(components)
                End If

                tmrShowStartupForm.Enabled = True

                ' Init App Utility Service Host
                Try
                    ' The handler is attached before Open, so an activation request that arrives
                    ' as soon as the host opens is not missed.
                    g_AppUtilityServiceHostManager = New AppUtilityServiceHostManager
                    g_AppUtilityServiceHostManager.HostName = "Kiosk"
                    AddHandler g_AppUtilityServiceHostManager.ActivateAppReceived, AddressOf AppUtilityServiceHostManager_ActivateAppReceived
                    g_AppUtilityServiceHostManager.Open()
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' Repeated here because Activated is skipped when no server is configured.
                tmrCurrentTime.Enabled = g_ShowServerTime
                lblTime.Visible = g_ShowServerTime
                tmrCurrentTime_Tick(Nothing, Nothing)
                Try
                    Task.Run(
                        Sub()
                            Log.WriteLine(GetMainInfo(""))
                            ' The IsBusy check matters because RunWorkerAsync throws on a
                            ' BackgroundWorker that is already running.
                            If g_LabelPrintingEnabled AndAlso Not MainScreenForm.bwPrintLabel.IsBusy Then
                                MainScreenForm.bwPrintLabel.RunWorkerAsync()
                            End If
                        End Sub)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' The updater is always created so its idle window is set, but its timer starts
                ' only when auto-updates are on.
                IdleUpdater = New AutoUpdater(g_IdleWaitPeriod)
                IdleUpdater.IdleWindowStart = g_IdleWindowStart
                IdleUpdater.IdleWindowEnd = g_IdleWindowEnd
                If g_EnableAutoUpdates Then
                    IdleUpdater.StartTimer()
                End If

                ' The timer, 60000 ms or once a minute, is created and its handler attached only
                ' once, so running this again does not add handlers. Turning the setting off stops
                ' an existing timer.
                If g_EnableAutoFaceSync Then
                    If g_FaceSyncTimer Is Nothing Then
                        g_FaceSyncTimer = New System.Timers.Timer(60000)
                        AddHandler g_FaceSyncTimer.Elapsed, AddressOf g_FaceSyncTimer_Elapsed
                    End If
                    g_FaceSyncTimer.Start()
                Else
                    If g_FaceSyncTimer IsNot Nothing Then
                        g_FaceSyncTimer.Stop()
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Can run again after settings change. The monitoring handler is removed first and added back
    ''' at the end, so repeated calls keep a single subscription.
    ''' </summary>
    Public Sub InitializePorts(Optional blnShowError As Boolean = False)
        Try
            If g_DeviceResiliency IsNot Nothing Then
                RemoveHandler g_DeviceResiliency.DeviceChanged, AddressOf ComDeviceResilienceReset
            End If
            ' Returning here leaves the monitoring handler detached while ports are closing.
            If _portsClosing Then Exit Sub
            Dim portNames As String() = SerialPort.GetPortNames()
            ' Keyed by setting name, so each run overwrites the four entries instead of adding
            ' more.
            DictionaryEx.AddOrUpdate(assignedPorts, NameOf(g_Com1Port), g_Com1Port)
            DictionaryEx.AddOrUpdate(assignedPorts, NameOf(g_Com2Port), g_Com2Port)
            DictionaryEx.AddOrUpdate(assignedPorts, NameOf(g_Com3Port), g_Com3Port)
            DictionaryEx.AddOrUpdate(assignedPorts, NameOf(g_Com4Port), g_Com4Port)

            If assignedPorts.Values IsNot Nothing Then
                ' Only ports both present on the machine and assigned are handled. A configured
                ' port missing from GetPortNames is not touched, and its old Com object stays as
                ' it was.
                For Each portName As String In portNames
                    If assignedPorts.ContainsValue(portName) Then
                        If portName = g_Com1Port Then
                            ' Each slot closes its old port before replacing it. With the option
                            ' Unused, the port is left closed and the old object stays assigned.
                            If Com1 IsNot Nothing AndAlso Com1.IsOpen Then Com1.Close()
                            If g_Com1Option <> EnumComDeviceOption.Unused Then
                                ' Reads and writes time out after 10 seconds.
                                Com1 = New SerialPort With {
                                    .PortName = portName,
                                    .ReadTimeout = 10000,
                                    .WriteTimeout = 10000,
                                    .DiscardNull = True 'some devices (GemPC Twin) send a NULL char first
                                }
                                ' The device is configured before Open. An exception from Open
                                ' jumps to the outer catch, which skips the remaining ports, the
                                ' monitoring setup and the scanner handler.
                                ComDeviceInit(Com1, g_Com1Option)
                                Com1.Open()
                            End If
                        End If
                        If portName = g_Com2Port Then
                            If Com2 IsNot Nothing AndAlso Com2.IsOpen Then Com2.Close()
                            If g_Com2Option <> EnumComDeviceOption.Unused Then
                                Com2 = New SerialPort With {
                                    .PortName = portName,
                                    .ReadTimeout = 10000,
                                    .WriteTimeout = 10000,
                                    .DiscardNull = True 'some devices (GemPC Twin) send a NULL char first
                                }
                                ComDeviceInit(Com2, g_Com2Option)
                                Com2.Open()
                            End If
                        End If
                        If portName = g_Com3Port Then
                            If Com3 IsNot Nothing AndAlso Com3.IsOpen Then Com3.Close()
                            If g_Com3Option <> EnumComDeviceOption.Unused Then
                                Com3 = New SerialPort With {
                                    .PortName = portName,
                                    .ReadTimeout = 10000,
                                    .WriteTimeout = 10000,
                                    .DiscardNull = True 'some devices (GemPC Twin) send a NULL char first
                                }
                                ComDeviceInit(Com3, g_Com3Option)
                                Com3.Open()
                            End If
                        End If
                        If portName = g_Com4Port Then
                            If Com4 IsNot Nothing AndAlso Com4.IsOpen Then Com4.Close()
                            If g_Com4Option <> EnumComDeviceOption.Unused Then
                                Com4 = New SerialPort With {
                                    .PortName = portName,
                                    .ReadTimeout = 10000,
                                    .WriteTimeout = 10000,
                                    .DiscardNull = True 'some devices (GemPC Twin) send a NULL char first
                                }
                                ComDeviceInit(Com4, g_Com4Option)
                                Com4.Open()
                            End If
                        End If
                        ' Monitoring is built only once, on the first matching port. Its map is
                        ' keyed by port name, so slots that share a name collapse to the last
                        ' option given.
                        If g_DeviceResiliency Is Nothing Then
                            Dim ports As New Dictionary(Of String, String)
                            DictionaryEx.AddOrUpdate(ports, g_Com1Port, CStr(g_Com1Option))
                            DictionaryEx.AddOrUpdate(ports, g_Com2Port, CStr(g_Com2Option))
                            DictionaryEx.AddOrUpdate(ports, g_Com3Port, CStr(g_Com3Option))
                            DictionaryEx.AddOrUpdate(ports, g_Com4Port, CStr(g_Com4Option))
                            g_DeviceResiliency = New DeviceResiliency(ports)
                            g_DeviceResiliency.StartMonitoring()
                        End If
                    End If
                Next
            End If
            ' The handler is attached back only when monitoring actually runs.
            If g_DeviceResiliency IsNot Nothing AndAlso g_DeviceResiliency.Monitoring Then
                AddHandler g_DeviceResiliency.DeviceChanged, AddressOf ComDeviceResilienceReset
            End If
            Try
                Try
                    ' Removing before adding keeps one subscription across repeated calls; a
                    ' removal failure is only written to the console.
                    RemoveHandler GemaltoScannerDocumentParsed, AddressOf Main_DocScannerIDParsed
                Catch ex As Exception
                    Console.WriteLine("[Exception]: RemoveHandler GemaltoScannerDocumentParsed")
                End Try
                AddHandler GemaltoScannerDocumentParsed, AddressOf Main_DocScannerIDParsed
            Catch ex As Exception
                Log.WriteLine(ex)
                AdvMessageBox.Show("Error Initializing Doc Scanner ID Parsed: " & ex.Message, "Error", AdvMessageBoxIcon.Error)
            End Try
        Catch ex As Exception
            ' Every failure is logged, but a message box appears only when reader debug mode is on
            ' and the caller asked for errors to be shown.
            Log.WriteLine(ex)
            If g_blnReaderDebugMode Then
                If blnShowError Then
                    AdvMessageBox.Show("Error Opening Com Port: " & ex.Message, "Error", AdvMessageBoxIcon.Error)
                End If
            End If
        End Try
    End Sub
End Class
