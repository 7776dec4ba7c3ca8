' Links the main kiosk form to a separate tray helper process and that process's named-pipe
' service, relays ID card scanner events from the service to the UI thread, and loads board
' settings while recovering from lost database connections. A timer tick polls whether the tray
' process is running, calls ServiceStarted or ServiceStopped each time that changes, and
' relaunches the process when it is absent. The EBService property lazily builds a duplex client
' whose callbacks arrive on this form through the IEBServiceCallback members. Scanner callbacks
' are funnelled into the device_ handlers, which marshal to the UI thread before forwarding to
' Main. When a load fails, g_ConnectionInteruption is set and the offline timer is armed;
' OfflineCacheCheckTask later probes the network and, on success, reruns the settings worker,
' whose completion handler hands the returned data sets to globals and loaders.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports DevExpress.XtraEditors.Filtering.Templates
Imports TwainDotNet
Imports System.ServiceModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.ServiceModel.Description
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Remoting
Imports HelperLibrary

Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback, IHandleService

    Public COMMode As COMReceivedMode = COMReceivedMode.Identification

    ''' <summary>
    ''' Set to True by InternalOpenApp after it tries to launch or find the desktop app; the
    ''' mustering flag below plays the same role for the mustering path.
    ''' </summary>
    Public ResetServiceConnection As Boolean = False
    Public ResetServiceConnectionForMustering As Boolean = False
    Public _portsClosing As Boolean = False


    ''' <summary>
    ''' Countdown-style value that starts at 5; ActivateApplication raises it to 30 and
    ''' InternalOpenApp to 10.
    ''' </summary>
    Private checkUtilServiceIsHosted = 5
    Private checkUtilServiceIsHostedForMustering = 5
    Private offlineCounter As Integer = 0

    ' cTransfer Object

    ' Service Object

    ' Channel Object
    Private mb_WaitButton As Boolean = False

    ''' <summary>
    ''' Process name used both to detect the tray helper and to build its executable path, so the
    ''' exe next to this application must carry this name.
    ''' </summary>
    Public Shared ReadOnly Property TrayIconProcessName As String
        Get
            Return "KioskTray"
        End Get
    End Property

    ''' <summary>
    ''' Visual Studio hosting process name for the same helper, so a copy started under the debugger
    ''' is also counted as running.
    ''' </summary>
    Public Shared ReadOnly Property TrayIconDebugProcessName As String
        Get
            Return TrayIconProcessName & ".vshost"
        End Get
    End Property

    Public Shared ReadOnly Property IsTrayIconProcessRunning As Boolean
        Get
            ' True when either the normal or the debug-host copy of the tray process exists; every
            ' service access below is gated on this.
            Return Process.GetProcessesByName(TrayIconProcessName).Length > 0 OrElse _
                Process.GetProcessesByName(TrayIconDebugProcessName).Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Process.Start goes through the shell, so the argument can be a web address or an executable
    ''' path; failures are shown to the user rather than thrown.
    ''' </summary>
    Public Shared Sub LaunchURL(url As String)
        If Not String.IsNullOrEmpty(url) Then
            Try
                Process.Start(url)
            Catch ex As Exception
                AdvMessageBox.Show(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the tray process is already running or a launch was attempted, and False
    ''' only when the exe is missing or building the path fails.
    ''' </summary>
    Public Shared Function StartTrayIconProcess() As Boolean
        If IsTrayIconProcessRunning Then Return True

        Try
            Dim strPath As String = Application.StartupPath & "\" & TrayIconProcessName & ".exe"
            If Not File.Exists(strPath) Then
                Return False
            End If

            ' LaunchURL reports launch errors itself and does not rethrow, so reaching the next
            ' line means an attempt was made, not that the process started.
            LaunchURL(strPath)

            Return True
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks each tray process, normal and debug-host, to close through its main window; if anything
    ''' throws, it falls back to killing them outright.
    ''' </summary>
    Public Shared Sub CloseTrayIconProcess()
        Try
            Dim ps = Process.GetProcessesByName(TrayIconProcessName)
            If ps IsNot Nothing Then
                For Each p In ps
                    p.CloseMainWindow()
                Next
            End If

            ps = Process.GetProcessesByName(TrayIconDebugProcessName)
            If ps IsNot Nothing Then
                For Each p In ps
                    p.CloseMainWindow()
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            ' The fallback runs only on an exception, not when a process simply ignores the close
            ' request.
            KillTrayIconProcess()
        End Try
    End Sub

    ''' <summary>
    ''' Forcibly ends every matching tray process; errors are logged and swallowed so callers never
    ''' see them.
    ''' </summary>
    Public Shared Sub KillTrayIconProcess()
        Try
            Dim ps = Process.GetProcessesByName(TrayIconProcessName)
            If ps IsNot Nothing Then
                For Each p In ps
                    p.Kill()
                Next
            End If

            ps = Process.GetProcessesByName(TrayIconDebugProcessName)
            If ps IsNot Nothing Then
                For Each p In ps
                    p.Kill()
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try
    End Sub

#Region "EBService Properties"
    ''' <summary>
    ''' Returns a live duplex client for the tray service, or Nothing when the tray process is not
    ''' running, and reuses the cached client unless it is missing, faulted, closed, closing, or
    ''' bound to another address.
    ''' </summary>
    Public ReadOnly Property EBService As DAEIOBoard.TrayServiceReference.IEBService
        Get
            If Not IsTrayIconProcessRunning Then Return Nothing

            ' Named-pipe address on the local machine; it is fixed, so the address comparison
            ' below only triggers a rebuild for a client created elsewhere with a different
            ' endpoint.
            Dim uri As String = String.Format("net.pipe://localhost/{0}/{1}/Mex", "EBKioskService", _
                    "EBService")

            Try
                If ebServiceClient Is Nothing OrElse _
                    ebServiceClient.State = ServiceModel.CommunicationState.Faulted OrElse _
                    ebServiceClient.State = ServiceModel.CommunicationState.Closed OrElse _
                    ebServiceClient.State = ServiceModel.CommunicationState.Closing OrElse _
                    ebServiceClient.Endpoint.ListenUri.AbsoluteUri <> uri Then

                    ' Passing this form as the InstanceContext routes every service callback to
                    ' the IEBServiceCallback methods of this class.
                    Dim ic As New InstanceContext(Me)
                    Dim cltTmp = New DAEIOBoard.TrayServiceReference.EBServiceClient(ic, "DefaultEndPoint", uri)
                    Try
                        ' Registration is done on the new client before it replaces the old one,
                        ' so a failed registration leaves the previous client in place.
                        cltTmp.RegisterCallback()
                    Catch
                        cltTmp.Abort()
                        Throw
                    End Try
                    ' The old client is aborted rather than closed, since it may already be
                    ' faulted and Close could throw.
                    If ebServiceClient IsNot Nothing Then ebServiceClient.Abort()
                    ebServiceClient = cltTmp
                End If
            Catch ex As Exception
                ' Connection failures are only logged; the getter then returns whatever client was
                ' held before, or Nothing if none.
                Log.WriteLine(String.Format("The Tray Icon service was not reachable at url: {0}. Reason: {1}", uri, ex.Message))
            End Try

            Return ebServiceClient
        End Get
    End Property
#End Region

#Region "Scanner services"

    ''' <summary>
    ''' Launches the tray process if needed, then stops the scanner when g_EnableIDCardScanner is
    ''' off; when the service cannot be reached it returns quietly.
    ''' </summary>
    Public Sub InitIDCardScanner()
        Try
            StartTrayIconProcess()

            If EBService Is Nothing Then
                Exit Sub
            End If

            If Not g_EnableIDCardScanner Then
                StopIDCardScanner()
            End If

            Exit Sub
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each read of EBService may build a new client, so this method can connect twice: once for
    ''' the check and once for the call.
    ''' </summary>
    Public Sub StopIDCardScanner()
        If EBService IsNot Nothing Then
            EBService.IDCardScannerStopDevice()
        End If
    End Sub

    Private _retryFaceSync As Boolean = False
    ''' <summary>
    ''' 5 * 60 * 1000 = 300000 ms, so five minutes.
    ''' </summary>
    Private _idleWaitMS As Integer = 5 * 60 * 1000
    ''' <summary>
    ''' Device callbacks can arrive on non-UI threads; each handler re-posts itself through
    ''' BeginInvoke and does its work only on the UI thread, and does nothing once the form is
    ''' disposed.
    ''' </summary>
    Private Sub device_Error(sender As Object, e As TwainDotNet.ErrorEventArgs)
        If IsDisposed Then Exit Sub

        If InvokeRequired Then
            BeginInvoke(New EventHandler(Of TwainDotNet.ErrorEventArgs)(AddressOf device_Error), sender, e)
            Exit Sub
        End If

        AdvMessageBox.Show(e.Error)
    End Sub

    ''' <summary>
    ''' Receives barcode data from a scan, logs it, and passes a parser to Main only when parsing
    ''' succeeds; failed parses are dropped without a message.
    ''' </summary>
    Private Sub device_MediaAvailable(sender As Object, e As TwainDotNet.ScanningCompleteEventArgs)
        If IsDisposed Then Exit Sub

        If InvokeRequired Then
            BeginInvoke(New EventHandler(Of TwainDotNet.ScanningCompleteEventArgs)(AddressOf device_MediaAvailable), sender, e)
            Exit Sub
        End If

        ' Image sizes are logged as the literal NULL because this path receives no image data.
        Log.WriteLine(String.Format("[DataReceived]: Source: IM1750, Front Image Size: {0}, Back Image Size: {1}, PDF417 2D Data: {2}{3}Barcode 1D Data: {4}",
                                    "NULL",
                                    "NULL",
                                    e.Barcode2D,
                                    Environment.NewLine,
                                    e.Barcode1D))

        Dim parser As New Sytaria.IDCheck.SytariaIDParser

        If parser.ParseData(Nothing, e.Barcode2D, e.Barcode1D) Then
            parser.ToString()
            Main.InvokeIDCardParsed(parser)
        End If
    End Sub

    ''' <summary>
    ''' Idle states are not logged, but every state, including Idle, is still forwarded to Main.
    ''' </summary>
    Private Sub device_DeviceStateChanged(sender As Object, e As HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))
        If IsDisposed Then Exit Sub

        If InvokeRequired Then
            BeginInvoke(New EventHandler(Of HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))(AddressOf device_DeviceStateChanged), sender, e)
            Exit Sub
        End If

        If e.Tag <> TwainDotNet.DeviceState.Idle Then Log.WriteLine(String.Format("[IdCardScanner]: State: {0}", e.Tag.ToString()))
        Main.InvokeIDCardScannerDeviceStateChanged(e.Tag)
    End Sub

#End Region

#Region "Interface IEBServiceCallback"

#Region "Logging"
    ''' <summary>
    ''' The details string is wrapped as an inner exception so both parts end up in a single log
    ''' entry.
    ''' </summary>
    Public Sub ErrorOccured(message As String, details As String) Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.ErrorOccured
        Log.WriteLine(New Exception(message, New Exception(details)))
    End Sub

    Public Sub MessageLogged(message As String) Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.MessageLogged
        If message IsNot Nothing Then Log.WriteLine(message)
    End Sub
#End Region

#Region "Service Control"
    ''' <summary>
    ''' Called by the tray service to bring the kiosk forward: it prefers the currently active form
    ''' and falls back to this form when no visible active form exists.
    ''' </summary>
    Public Sub ActivateApplication() Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.ActivateApplication
        Try
            ' The IsDisposed check keeps BeginInvoke from being called on a disposed form.
            If Not IsDisposed AndAlso InvokeRequired Then
                BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf ActivateApplication))
                Exit Sub
            End If

            If Form.ActiveForm IsNot Nothing AndAlso Not Form.ActiveForm.IsDisposed AndAlso Form.ActiveForm.Visible Then
                ' The window is restored only when the active form is the main screen and windowed
                ' mode is configured; other forms keep their window state and are just activated.
                If Form.ActiveForm.WindowState <> FormWindowState.Normal AndAlso
                        Form.ActiveForm Is MainScreenForm AndAlso g_ShowMainScreenWindowed Then
                    Form.ActiveForm.WindowState = FormWindowState.Normal
                End If

                Form.ActiveForm.Activate()
            ElseIf Not IsDisposed AndAlso Visible Then
                If WindowState <> FormWindowState.Normal AndAlso g_ShowMainScreenWindowed Then WindowState = FormWindowState.Normal

                Activate()
            End If

            ' Runs after either branch, and also when neither form was visible.
            checkUtilServiceIsHosted = 30
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub ExitApplication() Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.ExitApplication
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs when the timer sees the tray process appear; it registers for callbacks again and then
    ''' applies the scanner setting.
    ''' </summary>
    Public Sub ServiceStarted() Implements IHandleService.ServiceStarted
        Try
            If EBService IsNot Nothing Then
                EBService.RegisterCallback()
                InitIDCardScanner()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Drops the cached client so the next EBService read builds a fresh connection once the tray
    ''' process returns.
    ''' </summary>
    Public Sub ServiceStopped() Implements IHandleService.ServiceStopped
        Try
            If ebServiceClient IsNot Nothing Then ebServiceClient.Abort()
            ebServiceClient = Nothing
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Public Sub ServiceStatusChanged(state As String) Implements IHandleService.ServiceStatusChanged
        Try
            Log.WriteLine(String.Format("[Service] State: {0}", state))
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub
#End Region

#Region "IDCardScanner"
    ''' <summary>
    ''' Wraps the service's barcode strings in the event args used by the local device handler, with
    ''' no images, so service scans and local scans share one path.
    ''' </summary>
    Public Sub IDCardScannerScanningComplete(strTopImage As String, strBottomImage As String, barcode1D As String, barcode2D As String) Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.IDCardScannerScanningComplete
        Try
            ' The constructor takes barcode1D before barcode2D, the reverse of this method's
            ' parameter order.
            device_MediaAvailable(Me, New TwainDotNet.ScanningCompleteEventArgs(barcode1D, barcode2D, Nothing, Nothing))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards service state changes through the same UI-thread handler used for local device
    ''' events.
    ''' </summary>
    Public Sub IDCardScannerDeviceState(e As TwainDotNet.DeviceState) Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.IDCardScannerDeviceState
        Try
            device_DeviceStateChanged(Me, New HelperLibrary.EventArgs(Of TwainDotNet.DeviceState)(e))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SourceNamesReady(devicesList() As String) Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback.SourceNamesReady
        Try
            InvokeIDCardScannerSourceNamesReady(devicesList)
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Polls the tray process on each tick and turns running/not-running changes into
    ''' ServiceStarted or ServiceStopped calls by comparing against m_IsTrayIconProcessRunning.
    ''' </summary>
    Private Sub tmrEBKioskTrayService_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEBKioskTrayService.Tick
        Try
            ' Reading EBService here creates or refreshes the pipe client on every tick while the
            ' tray process runs, before any state change is handled.
            Dim trayService = EBService
            Dim trayIconRunning As Boolean = IsTrayIconProcessRunning

            ' Only a change of state triggers these calls, so ServiceStarted runs once per
            ' appearance of the process, not on every tick.
            If Not m_IsTrayIconProcessRunning _
                    AndAlso trayIconRunning Then
                m_IsTrayIconProcessRunning = True
                ServiceStarted()
                ServiceStatusChanged("Started")
            ElseIf m_IsTrayIconProcessRunning AndAlso Not trayIconRunning Then
                m_IsTrayIconProcessRunning = False
                ServiceStopped()
                ServiceStatusChanged("Stopped")
            End If

            ' If the service is not running yet, then start it!
            If Not trayIconRunning Then
                StartTrayIconProcess()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Its signature fits a timer callback; it only acts while g_ConnectionInteruption is set, so
    ''' it becomes a no-op once the connection is restored.
    ''' </summary>
    Private Sub OfflineCacheCheckTask(StateObj As Object)
        Try
            offlineCounter = 0
            If g_ConnectionInteruption Then
                ' A Nothing result is treated as the network being reachable; any other value is
                ' logged as the reason it is not.
                Dim rs As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                If rs Is Nothing Then
                    g_ConnectionInteruption = False
                    ' SetConnectionMessage and SetErrorMessage marshal to the UI thread
                    ' themselves, so calling them from this thread is fine.
                    SetConnectionMessage(False)
                    SetErrorMessage("")
                    If StatusBoardForm IsNot Nothing AndAlso StatusBoardForm.Counter > 2 Then
                        StatusBoardForm.Counter = 2 '-- Will have the same effect as simulating a key press
                    End If

                    'If there are saved status updates in the cache, upload those to the database
                    If daBoard.CheckForSavedUpdates = True Then
                        o.DataAccess.UploadOfflineStatusUpdates()
                    End If

                    'Doing this after reestablishing connection will get the latest cached data, as well as save any new data into the cache
                    If Not bwLoadEIOBoardDBSettings.IsBusy Then
                        ' The worker's completion handler marshals back to the UI thread on its
                        ' own, and the IsBusy check prevents a second concurrent run.
                        bwLoadEIOBoardDBSettings.RunWorkerAsync()
                    End If
                Else
                    Log.WriteLine(rs)
                    ' Re-arms the timer to fire once after g_CheckConnectionInterval (period -1),
                    ' so checking continues one attempt at a time until the network answers.
                    tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "bwLoadEIOBoardDBSettings"

    ''' <summary>
    ''' Handles the settings load result, an array of data sets: index 0 is board data, index 1
    ''' device data, index 2 screening settings. Index 0 is required, and the others are used only
    ''' when present.
    ''' </summary>
    Private Sub bwLoadEIOBoardDBSettings_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadEIOBoardDBSettings.RunWorkerCompleted
        Try
            If IsDisposed Then Exit Sub

            If InvokeRequired Then
                BeginInvoke(New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadEIOBoardDBSettings_RunWorkerCompleted), sender, e)
                Exit Sub
            End If
            ' The wait cursor is cleared before any early exit, so it never stays on after an
            ' error or cancellation.
            UseWaitCursor = False


            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)
                Exit Sub
            ElseIf e.Cancelled Then
                Exit Sub
            End If

            If e.Result Is Nothing Then Exit Sub 'Error

            Dim result As Object() = CType(e.Result, DataSet())
            ' An empty result is treated as a lost connection: the banner is shown and the offline
            ' timer is armed, which later reruns this worker.
            If result Is Nothing OrElse result.Length <= 0 Then
                g_ConnectionInteruption = True
                SetConnectionMessage(True)
                Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1624).", System.DateTime.Now.ToString))
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)

                Exit Sub
            End If
            Dim dsBoard As DataSet = result(0)
            ' When board data is empty but offline caching is on, the cached copy is loaded
            ' instead; a successful load refreshes that cache.
            If dsBoard Is Nothing OrElse dsBoard.Tables.Count = 0 Then
                g_ConnectionInteruption = True
                SetConnectionMessage(True)
                Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1633).", System.DateTime.Now.ToString))
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)

                If g_EnableOfflineCaching Then
                    dsBoard = Main.LoadFromCache(DAEIOBoard.DSName.BasicDataBoard)
                Else
                    Exit Sub 'Error
                End If
            ElseIf g_EnableOfflineCaching Then
                SaveToCache(DAEIOBoard.DSName.BasicDataBoard, dsBoard)
            End If

            If dsBoard Is Nothing Then Exit Sub 'Error
            Dim idx As Integer = -1

            'Statuses returned
            idx = dsBoard.Tables.IndexOf("Table")
            ' Table, Table1 and so on are the default names a data adapter gives to successive
            ' result sets of one query batch, so each index picks one result set by position.
            If idx > -1 AndAlso dsBoard.Tables(idx).Rows.Count > 0 Then
                Dim dsStatus As New DataSet
                ' Each table is merged into its own new DataSet because the loaders take a
                ' DataSet, not a DataTable.
                dsStatus.Merge(dsBoard.Tables(idx))
                LoadAvailableStatuses(dsStatus)
            End If

            'Locations returned
            idx = dsBoard.Tables.IndexOf("Table1")
            If idx > -1 AndAlso dsBoard.Tables(idx).Rows.Count > 0 Then
                Dim dsLocations As New DataSet
                dsLocations.Merge(dsBoard.Tables(idx))
                LoadAvailableLocations(dsLocations)
            End If

            'Check time zone offset
            idx = dsBoard.Tables.IndexOf("Table2")
            If idx > -1 AndAlso dsBoard.Tables(idx).Rows.Count > 0 Then
                Dim dsTime As New DataSet
                dsTime.Merge(dsBoard.Tables(idx))
                If Caching.GetServertimeZoneOffset(dsTime) = True Then
                    timeChangedNotification = 5 'show for 1 minute
                Else
                    timeChangedNotification = 0
                End If
            End If

            'Locales
            idx = dsBoard.Tables.IndexOf("Table3")
            If idx > -1 AndAlso dsBoard.Tables(idx).Rows.Count > 0 Then
                Dim dsLocale As New DataSet
                dsLocale.Merge(dsBoard.Tables(idx))
                LoadLocales(dsLocale)
            End If

            'Device InfoSys
            idx = dsBoard.Tables.IndexOf("Table4")
            If idx > -1 AndAlso dsBoard.Tables(idx).Rows.Count > 0 Then
                g_DeviceInfoSys = dsBoard.Tables(idx).Rows(0)("DeviceInfoSys")
                Log.WriteLine("[VERBOSE]: " & Date.Now.ToString & " - frmMainScreen.RunWorkerCompleted[2705] - g_DeviceInfoSys set to: " & CType(g_DeviceInfoSys, String))
            ElseIf g_OrganizationSys <> 0 Then
                g_strSQL = String.Format("EXEC dbo.eb_InsertUpdateDeviceInfo @OrganizationSys= {0}, @BiosID= {1} ",
                                    o.DataAccess.DBInNum(g_OrganizationSys, False),
                                    o.DataAccess.DBIn(GetBiosSerialNumber(), False, False, False, False))
                dsBoard = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                If dsBoard IsNot Nothing AndAlso dsBoard.Tables.Count <> 0 Then
                    g_DeviceInfoSys = dsBoard.Tables(0).Rows(0)("DeviceInfoSys")
                    Log.WriteLine("[VERBOSE]: " & Date.Now.ToString & " - frmMainScreen.RunWorkerCompleted[2711] - g_DeviceInfoSys set to: " & CType(g_DeviceInfoSys, String))
                Else 'ConnectionInteruption
                    SetConnectionMessage(True)
                    g_ConnectionInteruption = True
                    Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1694).", System.DateTime.Now.ToString))
                    tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                End If
            End If

            If result.Length > 1 AndAlso result(1) IsNot Nothing Then 'devices
                Caching.CheckCachedData(DirectCast(result(1), DataSet))
            ElseIf g_EnableOfflineCaching Then
                Caching.CheckCachedData(Nothing)
            End If

            ' Screening Conf Settings
            If result.Length > 2 AndAlso result(2) IsNot Nothing Then
                ' Only the first settings row is used; when there is none, the existing global
                ' screening values stay as they were.
                Dim _bdScreeningSettings As DAEIOBoard.BasicData.BDScreeningSettings = DirectCast(result(2), DataSet).ToList(Of DAEIOBoard.BasicData.BDScreeningSettings)().FirstOrDefault

                If _bdScreeningSettings IsNot Nothing Then
                    g_TemperatureMin = _bdScreeningSettings.TemperatureMin
                    g_TemperatureMax = _bdScreeningSettings.TemperatureMax
                    g_ShowCelsius = _bdScreeningSettings.ShowCelcius.GetValueOrDefault()
                    g_AllowManualTempEntry = _bdScreeningSettings.AllowManualTemperatureEntry.GetValueOrDefault()
                    ' A missing port falls back to 8041; the other nullable flags fall back to
                    ' False.
                    g_TemperatureServicePort = _bdScreeningSettings.TemperatureServicePort.GetValueOrDefault(8041)
                    g_ScreeningAlertEmail = _bdScreeningSettings.AlertEmail
                    g_ScreeningPassStatusSysGuest = _bdScreeningSettings.PassStatusSysGuest
                    g_ScreeningFailStatusSysGuest = _bdScreeningSettings.FailStatusSysGuest
                    g_ScreeningFailMessageToGuest = _bdScreeningSettings.FailMessageToGuest
                    g_ScreeningFailStatusSysStaff = _bdScreeningSettings.FailStatusSysStaff
                    g_ScreeningPassStatusSysStaff = _bdScreeningSettings.PassStatusSysStaff
                    g_ScreeningFailMessageToStaff = _bdScreeningSettings.FailMessageToStaff
                    g_ScreeningForwardAddress = _bdScreeningSettings.ForwardingAddress
                    g_ScreeningHideTemperature = _bdScreeningSettings.HideTemperature.GetValueOrDefault()
                End If
            End If

            ' The start-form name is compared in lower case, so any capitalisation of guest login
            ' or visitor login matches.
            If g_StartUpForm.ToLower() = "guest login" OrElse g_StartUpForm.ToLower() = "visitor login" Then
                If g_GuestLoginEnabled = True Then
                    Try
                        o.LoadForm.LoadGuestLoginQuestions()
                    Catch ex As System.Exception
                        Log.WriteLine("DB Settings: Failed to Load Guest Questions")
                        Log.WriteLine(ex)
                    End Try
                End If
            End If

            ' The startup screen is skipped when suppressed, when the start form is main, or while
            ' the admin form is open and visible.
            If dontLoadStartupForm = False Then
                If g_StartUpForm.ToLower <> "main" Then
                    'Show StartupForm
                    If Application.OpenForms("frmAdmin") Is Nothing OrElse Not Application.OpenForms("frmAdmin").Visible Then
                        ShowStartUpScreen()
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Sets the connection banner text and shows or hides it; it marshals only when the handle
    ''' exists, otherwise it sets the label directly.
    ''' </summary>
    Public Sub SetConnectionMessage(ByVal visible As Boolean)
        If InvokeRequired AndAlso Not IsDisposed AndAlso IsHandleCreated Then
            BeginInvoke(New Action(Of Boolean)(AddressOf SetConnectionMessage), visible)
            Exit Sub
        End If

        Dim strMsg As String = GlobalMessages.GetText(GlobalMessages.LabelMessages.ConnectionInterruptionMessage)
        ' With offline caching on, the banner also shows the cache age of the board data set as a
        ' short date and time, and g_timeSinceOnline is updated as a side effect.
        If g_EnableOfflineCaching Then
            g_timeSinceOnline = daBoard.CheckCacheAge(DAEIOBoard.DSName.Board)
            strMsg = strMsg & " - " & GlobalMessages.GetText(GlobalMessages.LabelMessages.LastRefreshOn) & " " & g_timeSinceOnline.ToShortDateString() & " " & g_timeSinceOnline.ToShortTimeString()
        End If

        lblConnectionMessage.Text = strMsg
        lblConnectionMessage.Visible = visible
    End Sub

    Public Sub SetErrorMessage(ByVal msg As String) ' Allows the setting of error message from outside class.
        If InvokeRequired AndAlso Not IsDisposed AndAlso IsHandleCreated Then
            BeginInvoke(New Action(Of String)(AddressOf SetErrorMessage), msg)
            Exit Sub
        End If

        ' A null, empty or whitespace message hides the label and clears its text, which is how
        ' OfflineCacheCheckTask clears it.
        If Not String.IsNullOrWhiteSpace(msg) Then
            lblErrorMessage.Text = msg
            lblErrorMessage.Visible = True
        Else
            lblErrorMessage.Text = ""
            lblErrorMessage.Visible = False
        End If
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Double buffering reduces flicker when the labels and layout of this form repaint.
        DoubleBuffered = True

        ' Subscribes to a shared event on Main, so the handler checks IsDisposed before acting.
        AddHandler Main.LockedScreenAppearing, AddressOf Me.frmBase_LockedScreenAppearing
    End Sub

    ''' <summary>
    ''' Shows the locked screen only while this form is alive and visible; errors are logged and not
    ''' shown.
    ''' </summary>
    Private Sub frmBase_LockedScreenAppearing(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Log.WriteLine("frmBase_LockedScreenAppearing")

            If Not IsDisposed AndAlso Visible Then
                ShowLockedScreen()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' If the utility service endpoint cannot be found, the open is retried without checking the
    ''' debug-host name, so when only that host process exists the app executable is launched
    ''' instead of calling the service.
    ''' </summary>
    Private Sub btnOpenApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenApp.Click
        Try
            InternalOpenApp(True)
        Catch eEndpoint As EndpointNotFoundException
            Try
                Log.WriteLine(eEndpoint, False)
                InternalOpenApp(False)
            Catch ex As Exception
                AdvMessageBox.Show(ex)
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Private Sub btnOpenMustering_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenMustering.Click
        Try
            InternalOpenMustering(True)
        Catch eEndpoint As EndpointNotFoundException
            Try
                Log.WriteLine(eEndpoint, False)
                InternalOpenMustering(False)
            Catch ex As Exception
                AdvMessageBox.Show(ex)
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the desktop app: when no matching process is found it launches the exe and activates
    ''' it shortly afterwards; otherwise it asks the utility service to activate the running app,
    ''' and endpoint errors from that call reach the caller.
    ''' </summary>
    Private Sub InternalOpenApp(Optional ByVal vshostEnabled As Boolean = True)
        Dim processName As String = "EIOBoard"
        Dim ps() As Process = Process.GetProcessesByName(processName)
        If vshostEnabled AndAlso ps.Length = 0 Then ps = Process.GetProcessesByName(processName & ".vshost")
        If ps.Length = 0 Then
            ' Combining the executable path with two parent steps lands in the parent of the
            ' startup folder; for an exe in C:\X\Kiosk this gives C:\X\EIOBoard
            ' Application\EIOBoard.exe.
            Dim appStrPath As String = Path.GetFullPath(Path.Combine(Path.GetFullPath(Path.Combine(Application.ExecutablePath, "..\..\")), "EIOBoard Application\")) & processName & ".exe"
            Log.WriteLine(Date.Now.ToString & ": Opening Desktop App: looking in location: " & appStrPath)

            If File.Exists(appStrPath) Then
                System.Diagnostics.Process.Start(appStrPath)

                ' The activation runs in the background after a two-second wait, giving the new
                ' process time to start its service; failures there are only logged.
                Task.Run(Sub()
                             Try
                                 System.Threading.Thread.Sleep(2000)
                                 g_AppUtilityServiceClientManager.AppUtilityServiceClient.ActivateApp("desktop")
                             Catch ex As Exception
                                 Log.WriteLine(ex, True)
                             End Try
                         End Sub)
            Else
                Log.WriteLine(String.Format("[Warning]: Could not find EB App file '{0}'", appStrPath))
            End If
            ' Both flags are set even when the exe was not found.
            ResetServiceConnection = True
            checkUtilServiceIsHosted = 10
        Else
            Log.WriteLine(Date.Now.ToString & ": Process found. Calling AppUtil Service")
            g_AppUtilityServiceClientManager.AppUtilityServiceClient.ActivateApp("desktop")
        End If
    End Sub

End Class
