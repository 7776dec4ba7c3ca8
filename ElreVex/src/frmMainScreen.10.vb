Imports System.ComponentModel
Imports System.IO
Imports System.IO.Path
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.ServiceModel
Imports System.Threading
Imports DAEIOBoard
Imports DAEIOBoard.TrayServiceReference
Imports HelperLibrary
Imports Sytaria.IDCheck

''' <summary>
''' Main kiosk screen form. It shows the feature buttons and reads badge or barcode data from two
''' serial ports into a queue, which a timer then turns into logins. It also drives door relay
''' outputs and listens on a remoting TCP channel for refresh requests. It tracks connection loss
''' and offline caches, and it receives duplex callbacks from the tray helper process for ID card
''' scanning.
''' </summary>
Public Class frmMainScreen
    Inherits frmFingerprint
    Implements TrayServiceReference.IEBServiceCallback
    Implements IHandleService

    ''' <summary>
    ''' Selects where COMDataReceived sends a captured ID. Identification queues it for a normal
    ''' login. Enrollment passes it to CardEnrollmentForm, but only while that form exists.
    ''' </summary>
    Public Enum COMReceivedMode
        Identification
        Enrollment
    End Enum

    ''' <summary>
    ''' These delegates let worker-thread code (serial DataReceived, the queue timer, remoting) run
    ''' form methods on the UI thread through Control.Invoke with a fixed signature.
    ''' </summary>
    Public Delegate Sub AssignCardDelegate(strUserID As String, portName As String, g_ComOption As Integer)
    Public Delegate Sub RequestPINForLoginDelegate(userID As String)
    Public Delegate Sub UserIDCapturedFromCom(UserID As String)
    Public Delegate Sub closeAllDelegate(closeEmployeeLoginForm As Boolean)
    Public Delegate Sub cmdEmployeeLoginDelegate(sender As Object, e As EventArgs)
    Public Delegate Sub myDelegate()

    Public FingerPrintThread As System.Threading.Thread
    ''' <summary>
    ''' Load resets this to False before it initialises. If something sets it to True before the
    ''' check near the end of Load, the configured startup screen is not opened.
    ''' </summary>
    Public dontLoadStartupForm As Boolean
    ''' <summary>
    ''' Starts in Identification mode; SetCOMMode switches it. COMDataReceived reads it on the
    ''' serial thread for every chunk of input.
    ''' </summary>
    Public COMMode As COMReceivedMode = COMReceivedMode.Identification

#Region "SCREEN EVENTS"

    ''' <summary>
    ''' Number of clock ticks that still show the "Time sync'd from server" text.
    ''' bwLoadEIOBoardDBSettings_RunWorkerCompleted sets it to 5 when the server time offset is
    ''' applied, and each tmrCurrentTime tick counts it down.
    ''' </summary>
    Private timeChangedNotification As Integer
    ''' <summary>
    ''' Starts at Date.MinValue, so the first Activated event with offline caching enabled always
    ''' passes the ten-minute test and fetches the user list.
    ''' </summary>
    Private timeOfLastCacheCheck As Date
    ''' <summary>
    ''' One-shot System.Threading.Timer whose callback is OfflineCacheCheckTask. Code that detects a
    ''' lost connection arms it with Change(interval, Timeout.Infinite), so it fires once per
    ''' arming.
    ''' </summary>
    Public tmrOfflineCacheCheck As System.Threading.Timer
    ''' <summary>
    ''' True while tmrQueueCheck_Tick is handling a dequeued ID, and set back to False when that
    ''' item has been processed.
    ''' </summary>
    Public processingCard As Boolean
    ''' <summary>
    ''' Serial DataReceived threads enqueue scanned IDs here, and tmrQueueCheck_Tick dequeues them.
    ''' Both sides take SyncLock on the queue object itself.
    ''' </summary>
    Public UserIdQueue As Collections.Generic.Queue(Of UserIdQueueItem)
    ''' <summary>
    ''' Partial serial reads that arrived without a carriage return and without an ID card header,
    ''' keyed by port name. The next chunk from the same port that contains a carriage return is
    ''' appended to this text.
    ''' </summary>
    Private comPendingData As New System.Collections.Concurrent.ConcurrentDictionary(Of String, String)
    ''' <summary>
    ''' 200 ms System.Timers.Timer. Its Elapsed event runs on a thread-pool thread, not the UI
    ''' thread, so its handler uses Invoke for every UI access.
    ''' </summary>
    Public tmrQueueCheck As System.Timers.Timer

    ''' <summary>
    ''' Holds the value of g_ShowMainScreenWindowed that the current layout was built for. Activated
    ''' compares against it to decide whether the controls must be resized again.
    ''' </summary>
    Private showWindowedChanged As Boolean
    Public Sub SetCOMMode(mode As COMReceivedMode)
        Me.COMMode = mode
    End Sub
    ''' <summary>
    ''' Opens (or reuses) the employee login form and runs its Activated handler directly.
    ''' tmrQueueCheck_Tick calls this through Invoke with Nothing arguments, so it must not depend
    ''' on sender or e.
    ''' </summary>
    Public Sub cmdEmployeeLogin_Click(sender As Object, e As EventArgs) Handles cmdEmployeeLogin.Click
        Try
            Main.o.LoadForm.EmployeeLogin(Nothing)
            Main.o.LoadForm.GetActiveEmployeeLoginForm.frmEmployeeLogin_Activated(Nothing, Nothing)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears any error text on the main screen whenever another window takes the focus.
    ''' </summary>
    Private Sub frmMainScreen_Deactivated(sender As Object, e As EventArgs) Handles Me.Deactivate
        Try
            SetErrorMessage("")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Refresh routine run on every activation, and once from Load after settings are loaded. It
    ''' reapplies button and label texts, sets feature visibility from the global settings, and
    ''' opens or closes the punch listener to match its setting. It also updates the clock,
    ''' refreshes the cached user list, shows or hides the connection banner, uploads offline
    ''' updates and redoes the layout when needed.
    ''' </summary>
    Private Sub frmMainScreen_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            'refresh the screen each time the main screen gets the focus.
            ApplySettings(ButtonMessages.StatusBoard, Me.cmdStatusBoard, True)
            ApplySettings(ButtonMessages.GuestSignInOut, Me.cmdGuestSignInOut, True)
            ApplySettings(ButtonMessages.EmployeeLogin, Me.cmdEmployeeLogin, True)
            ApplySettings(ButtonMessages.ResourceAvailability, Me.cmdResources, True)
            ApplySettings(ButtonMessages.OpenApp, Me.btnOpenApp, True)

            ApplySettings(LabelMessages.ClockLabel, Me.lblTime, True)
            ApplySettings(LabelMessages.ConnectionInterruptionMessage, Me.lblConnectionMessage, True)

            ' g_blnAppLoaded stays False until Load finds a configured server, so feature
            ' visibility is left alone before settings exist.
            If g_blnAppLoaded Then
                Me.cmdResources.Visible = g_MeetingRoomDisplayEnabled
                Me.cmdGuestSignInOut.Visible = g_GuestLoginEnabled
                ' When guest sign-out is disabled, the guest button is relabelled as sign-in only.
                If g_GuestLoginEnabled Then
                    If g_GuestSignOutEnabled Then
                        Me.cmdGuestSignInOut.Text = GetText(ButtonMessages.GuestSignInOut)
                    Else
                        Me.cmdGuestSignInOut.Text = GetText(ButtonMessages.GuestSignIn)
                    End If
                End If
                Me.cmdStatusBoard.Visible = g_EnableStatusView
                Me.btnOpenApp.Visible = g_ShowOpenAppButton


                ' If guest login, the status view and the meeting room display are all disabled,
                ' the main screen offers only employee login. tmrShowLoginForm then opens the
                ' login form on its next tick, and its handler disables the timer again.
                If Not g_GuestLoginEnabled AndAlso Not g_EnableStatusView AndAlso Not g_MeetingRoomDisplayEnabled Then
                    Me.tmrShowLoginForm.Enabled = True
                Else
                    Me.tmrShowLoginForm.Enabled = False
                End If
            End If
            Me.picFingerprint.Visible = g_EnableFingerPrint AndAlso DigitalPersonaSensorConnected
            ' Keeps the remoting listener in step with the setting. IsPunchChannelOpened prevents
            ' a second StartListen while the channel is already registered.
            If g_AllowPunchSoftwareToRefreshStatusView Then
                If Not Me.IsPunchChannelOpened Then
                    Me.StartListen()
                End If
            Else
                If Me.IsPunchChannelOpened Then
                    Me.StopListen()
                End If
            End If

            tmrCurrentTime.Enabled = g_ShowServerTime
            lblTime.Visible = g_ShowServerTime
            Me.lblTime.Location = New Point(0, 0)

            ' Calls the clock tick directly so the label and connection checks update at once
            ' instead of waiting for the timer interval.
            tmrCurrentTime_Tick(Nothing, Nothing)

            ' The cached user list is only needed when an offline login path can be used: a PIN
            ' requirement with status view updates or with badges, or keypad login not disabled.
            ' It is only fetched while the connection is up.
            If g_EnableOfflineCaching AndAlso Not g_ConnectionInteruption AndAlso (g_blnPINRequiredWithStatusViewUpdate OrElse g_blnPINRequiredWithBadge OrElse Not g_blnDisableKeypadLogin) Then
                ' Duration makes the difference absolute, so a clock moved backwards still counts.
                ' Example: last check at 10:00 and now 10:05 gives 5 minutes, so nothing happens;
                ' at 10:11 the list is fetched and the time stored.
                If DateTime.Now.Subtract(timeOfLastCacheCheck).Duration > TimeSpan.FromMinutes(10) Then
                    timeOfLastCacheCheck = DateTime.Now
                    g_strSQL = "EXEC eb_GetOrganizationUsers @OrganizationSys = " & g_OrganizationSys
                    Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    ' Only a result with at least one table is saved, so a failed fetch does not
                    ' overwrite the existing cache.
                    If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                        SaveToCache(DSName.Users_VOpenPunch_SignatureLog, ds)
                    End If
                End If
            End If

            If g_ConnectionInteruption Then
                SetConnectionMessage(True)
            Else
                SetConnectionMessage(False)

                ' While online, each activation uploads status updates that were saved while
                ' offline, if daBoard reports any.
                If daBoard.CheckForSavedUpdates() Then
                    o.DataAccess.UploadOfflineStatusUpdates()
                End If
            End If

            ' The layout is redone only when the windowed setting differs from the value it was
            ' last built for. The new value is stored first so a failure in the resize does not
            ' repeat on every activation.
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
    ''' Startup sequence. The timers and UserIdQueue are created before InitializePorts opens the
    ''' serial ports, because the DataReceived handlers enqueue into that queue. MainScreenForm is
    ''' assigned before the ports, listeners and fingerprint capture start, because COMDataReceived
    ''' marshals through it. Each step has its own Try, so a failing step is logged and the later
    ''' ones still run.
    ''' </summary>
    Private Sub frmMainScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor

            FingerPrintThread = Nothing
            dontLoadStartupForm = False

            Try
                SetErrorMessage("")
                ' Built with only a callback, this threading timer has an infinite due time and
                ' does not fire until some code calls Change on it.
                tmrOfflineCacheCheck = New System.Threading.Timer(AddressOf OfflineCacheCheckTask)
                UserIdQueue = New System.Collections.Generic.Queue(Of UserIdQueueItem)()
                tmrQueueCheck = New System.Timers.Timer(200)
                AddHandler tmrQueueCheck.Elapsed, AddressOf tmrQueueCheck_Tick
                tmrQueueCheck.Start()
                ' Stays False until the server check further down passes; Activated skips feature
                ' visibility while it is False.
                g_blnAppLoaded = False

                Try
                    LoadEIOBoardSettings()
                    ' Local settings load synchronously. Server-side statuses, locations, server
                    ' time, locales and device info load on a background worker, and
                    ' bwLoadEIOBoardDBSettings_RunWorkerCompleted applies them later.
                    bwLoadEIOBoardDBSettings.RunWorkerAsync()
                Catch ex As Exception
                    Log.WriteLine("Exceptions in Load Settings")
                    Log.WriteLine(ex)
                End Try

                InitApplication()
                ' Global reference to this form. The queue timer, COMDataReceived and the offline
                ' checks use it to reach the form from other threads.
                MainScreenForm = Me

                Me.StartListen()

                Try
                    Me.StartDigitalPersonaAuthentication()
                Catch ex As Exception
                    Log.WriteLine("Exceptions in Starting Digital Personal Authentication")
                    Log.WriteLine(ex)
                End Try

                Try
                    InitLog()
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                Try

                    StartTrayIconProcess()

                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                Try

                    'Custom logo 
                    If (LeftLogo Is Nothing AndAlso RightLogo Is Nothing) Then
                        LoadCustomLogos()
                    End If

                    picEIOBoard.Image = LeftLogo
                    picSytaria.Image = RightLogo
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try


                Try
                    InitializePorts()
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' Stores the windowed state the layout is about to be built for, so the first
                ' Activated call does not resize again.
                showWindowedChanged = g_ShowMainScreenWindowed
                Try
                    globalClass.ResizeFormControls(Me, 16)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try

                ' Pins the two logos to the bottom-left and bottom-right corners with a 5-pixel
                ' margin after the form has been resized.
                Me.picEIOBoard.Location = New Point(5, Me.Height - Me.picEIOBoard.Height - 5)
                Me.picSytaria.Location = New Point(Me.Width - Me.picSytaria.Width - 5, Me.Height - Me.picSytaria.Height - 5)

                ' A blank or missing server address opens the admin settings form. g_blnAppLoaded
                ' then stays False, so the features stay hidden.
                If Trim(g_strEIOBoardServer) = "" OrElse g_strEIOBoardServer Is Nothing Then
                    'The user needs to update the main database settings.
                    o.LoadForm.Admin()
                    Cursor.Current = Cursors.Default
                Else
                    o.DataAccess.SetWebServiceURL()

                    g_blnAppLoaded = True

                    ' Runs Activated by hand now that g_blnAppLoaded is True, so button visibility
                    ' and connection state are applied before the startup form appears.
                    frmMainScreen_Activated(sender, e)

                    ' A startup form setting of "main" (any letter case) keeps the kiosk on this
                    ' screen.
                    If Not dontLoadStartupForm AndAlso g_StartUpForm.ToLower <> "main" Then
                        ShowStartUpScreen()
                    End If
                End If

                ' Creates the port objects only if they are still Nothing. Adding them to the
                ' form's components container means they are disposed with the form.
                If Com1 Is Nothing Then Com1 = New System.IO.Ports.SerialPort(Me.components)
                If Com2 Is Nothing Then Com2 = New System.IO.Ports.SerialPort(Me.components)
                ' tmrShowStartupForm fires later to bring whichever form opened during startup to
                ' the front and to show the locked screen if needed.
                tmrShowStartupForm.Enabled = True


                tmrCurrentTime.Enabled = g_ShowServerTime
                lblTime.Visible = g_ShowServerTime
                Me.lblTime.Location = New Point(0, 0)
                tmrCurrentTime_Tick(Nothing, Nothing)
                Try
                    Log.WriteLine(GetMainInfo)
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Drains the badge queue on a thread-pool thread. The timer is stopped on entry and restarted
    ''' at the end, so ticks never overlap. At most one ID is handled per tick, and only when nobody
    ''' is logged in, no assign-ID form is open and no door relay command is in progress; otherwise
    ''' the ID stays queued for a later tick.
    ''' </summary>
    Private Sub tmrQueueCheck_Tick(sender As Object, e As EventArgs)
        Dim DebugShowTmrQueueCheckTick As Boolean = False
        Me.tmrQueueCheck.Stop()
        Try
            If UserIdQueue.Count > 0 Then
                If Not o.CurrentUser.LoggedIn AndAlso AssignIDForm Is Nothing AndAlso Not g_SendingDoorControl Then
                    processingCard = True
                    Dim userIdQueueItem As UserIdQueueItem
                    SyncLock UserIdQueue
                        ' Dequeue happens under the same lock the serial threads use for Enqueue.
                        userIdQueueItem = UserIdQueue.Dequeue()
                    End SyncLock
                    Dim strUserID As String = userIdQueueItem.UserId


                    Log.WriteLine("User ID " & strUserID & " was scanned")
                    If g_blnReaderDebugMode And DebugShowTmrQueueCheckTick Then MsgBox(strUserID)

                    ' Every scanned ID first opens the employee login form on the UI thread; the
                    ' later steps update that form.
                    Me.lblErrorMessage.Invoke(New cmdEmployeeLoginDelegate(AddressOf cmdEmployeeLogin_Click), {Nothing, Nothing})
                    ' With a PIN required, the ID is handed to the login form, which asks for the
                    ' PIN and finishes the login; the network and cache logic below is skipped.
                    If g_blnPINRequiredWithBadge Then
                        o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Invoke(New RequestPINForLoginDelegate(AddressOf RequestPINForLogin), {strUserID})
                    Else 'Needs to keep this section so the assign authentication to card feature can work without a pin required prompt.
                        o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Invoke(New myDelegate(AddressOf CommunicatingWithServerMessage))
                        ' When the connection is already flagged as interrupted, onNetwork stays
                        ' False without a probe, so the ID goes straight to the offline cache
                        ' path.
                        Dim onNetwork As Boolean = False
                        If Not g_ConnectionInteruption Then
                            Dim netCheck As Object
                            netCheck = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                            ' CheckNetwork_Async returns Nothing when the server is reachable;
                            ' otherwise it returns an error object, which is logged.
                            onNetwork = (netCheck Is Nothing)
                            If Not onNetwork Then
                                ' Arms the one-shot offline check so reconnection is retried after
                                ' g_CheckConnectionInterval.
                                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                                g_ConnectionInteruption = True
                                Log.WriteLine(String.Format("[{0}]Connection error: Failed net check on MainScreen COMDataReceived", DateTime.Now.ToString))
                                Log.WriteLine(netCheck)
                            End If
                        End If
                        If onNetwork Then 'g_CardSwiped not currently used in EIOBoard software, but not sure if used in any custom code
                            g_CardSwiped = True
                            ' Passes the port name and option so Login can open the door relay on
                            ' the port the badge came from.
                            Dim loginResult = Me.Login(strUserID, userIdQueueItem.PortName, userIdQueueItem.ComOption)
                            If Not loginResult Then
                                If Not frmLocked.IsCurrentInstanceVisible Then
                                    ' A failed card login with card assignment enabled offers a
                                    ' username and password form for ports with option 1, 3 or 4,
                                    ' so the card can be linked to an account. The jump skips the
                                    ' failure message because the form takes over.
                                    If g_AssignAuthenticationToCard Then 'guaranteed that login to card is fail at this point
                                        If userIdQueueItem.ComOption = 1 OrElse userIdQueueItem.ComOption = 3 OrElse userIdQueueItem.ComOption = 4 Then
                                            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Invoke(New myDelegate(AddressOf ClearStatusMessage))
                                            MainScreenForm.Invoke(New AssignCardDelegate(AddressOf ShowUserNamePasswordFomForCardEnrollment), {strUserID, userIdQueueItem.PortName, userIdQueueItem.ComOption})
                                            GoTo EndOfOnNetwork
                                        End If
                                    End If
                                End If

                                Try
                                    ' Shows the failure text on the login form. Unless the lock
                                    ' screen is up, it then closes the other forms with False,
                                    ' which keeps the login form open.
                                    Me.lblErrorMessage.Invoke(New myDelegate(AddressOf AuthenticationFailed))
                                    If Not frmLocked.IsCurrentInstanceVisible Then
                                        Me.lblErrorMessage.Invoke(New closeAllDelegate(AddressOf CloseAllFormsAfterLoggingIn), {False})
                                    End If

                                Catch ex As Exception
                                    Log.WriteLine(ex)
                                End Try
                            End If
                        Else
                            ' Offline login compares the ID against the UserId column of the
                            ' cached user table, or the UserPIN column in PIN-only mode. The first
                            ' matching row fills CurrentUser, and the user's status comes from the
                            ' cached status view row with the same UserSys. Example: ID "1042"
                            ' matches a row with UserSys 7, and the status view row with UserSys 7
                            ' supplies StatusName.
                            If g_EnableOfflineCaching Then
                                Dim blnFound As Boolean = False
                                Dim dsUsersVOpenPunchSignatureLog As DataSet = LoadFromCache(DSName.Users_VOpenPunch_SignatureLog)
                                If Not dsUsersVOpenPunchSignatureLog Is Nothing AndAlso dsUsersVOpenPunchSignatureLog.Tables.Count > 0 Then
                                    Dim UID As String = "UserId"
                                    If g_blnValidateUserLoginAgainstUserPINOnly Then
                                        UID = "UserPIN"
                                    End If
                                    For intRowCounter As Integer = 0 To dsUsersVOpenPunchSignatureLog.Tables(0).Rows.Count - 1
                                        If dsUsersVOpenPunchSignatureLog.Tables(0).Rows(intRowCounter).Item(UID) = strUserID Then

                                            o.CurrentUser.ContactSys = CLng(dsUsersVOpenPunchSignatureLog.Tables(0).Rows(intRowCounter)("ContactSys"))
                                            o.CurrentUser.UserSys = CLng(dsUsersVOpenPunchSignatureLog.Tables(0).Rows(intRowCounter)("UserSys"))
                                            o.CurrentUser.FirstName = dsUsersVOpenPunchSignatureLog.Tables(0).Rows(intRowCounter)("FirstName")
                                            o.CurrentUser.LastName = dsUsersVOpenPunchSignatureLog.Tables(0).Rows(intRowCounter)("LastName")
                                            Dim dsStatusView As DataSet = LoadFromCache(DSName.StatusView)
                                            If Not dsStatusView Is Nothing AndAlso dsStatusView.Tables.Count > 0 Then
                                                For intCounter As Integer = 0 To dsStatusView.Tables(0).Rows.Count - 1
                                                    If dsStatusView.Tables(0).Rows(intCounter)("UserSys") = o.CurrentUser.UserSys Then
                                                        o.CurrentUser.StatusName = dsStatusView.Tables(0).Rows(intCounter)("Status")
                                                        Exit For
                                                    End If
                                                Next
                                            End If

                                            blnFound = True
                                            Exit For
                                        End If
                                    Next
                                Else
                                    ' Without a cached user table there is nothing to check
                                    ' against, so the login form is closed; the ID then counts as
                                    ' not found.
                                    CloseLoginForm()
                                End If
                                If blnFound Then
                                    DoLoginSuccess()
                                Else
                                    Me.SetErrorMessage("User not found in offline cache.")
                                    CloseLoginForm()
                                End If
                            Else
                                CloseLoginForm()
                            End If
                        End If
EndOfOnNetwork:
                    End If

                    processingCard = False
                End If
            End If
        Catch ex As Exception
            ' Any exception while handling the item closes the login form so the kiosk does not
            ' stay on a half-filled screen.
            Log.WriteLine(ex)
            CloseLoginForm()
        End Try
        ' Restarts the queue timer after every tick, including the exception path.
        tmrQueueCheck.Start()
    End Sub


    ''' <summary>
    ''' Fills in blank port names, sets the baud rate for each port's option and reopens the ports.
    ''' An option of 0 leaves that port untouched. Error message boxes appear only when blnShowError
    ''' is True and reader debug mode is on; otherwise the error is just logged.
    ''' </summary>
    Public Sub InitializePorts(Optional blnShowError As Boolean = False)
        Dim arrPortNames() As String

        arrPortNames = System.IO.Ports.SerialPort.GetPortNames
        ' A blank Com1 port takes the first system port that is not assigned to Com2. Example:
        ' ports {"COM3","COM4"} with Com2 set to "COM3" gives Com1 "COM4".
        If Trim(g_Com1Port.ToString) = "" Then
            If Not arrPortNames Is Nothing Then
                For intCounter As Integer = 0 To arrPortNames.Length - 1
                    If arrPortNames(intCounter) <> g_Com2Port Then
                        g_Com1Port = arrPortNames(intCounter)
                        Exit For
                    End If
                Next

            End If
        End If
        Try
            If g_Com1Option <> 0 Then
                ' SerialPort cannot change PortName while open, so the port is drained with
                ' ReadExisting and closed before it is reconfigured.
                If Com1.IsOpen Then
                    Com1.ReadExisting()
                    Com1.Close()
                End If
                ' Option 2 uses g_FingerprintBaud when it is numeric and 115200 otherwise. Options
                ' 1, 3 and 4 use 9600. Any other nonzero option keeps the port's current baud
                ' rate.
                If g_Com1Option = 2 Then
                    If g_FingerprintBaud <> "" AndAlso IsNumeric(g_FingerprintBaud) Then
                        Com1.BaudRate = CInt(g_FingerprintBaud)
                    Else
                        Com1.BaudRate = 115200
                    End If

                ElseIf g_Com1Option = 3 OrElse g_Com1Option = 1 OrElse g_Com1Option = 4 Then
                    Com1.BaudRate = 9600
                End If
                If Not String.IsNullOrEmpty(g_Com1Port) Then
                    Com1.PortName = g_Com1Port.ToString
                End If
                If Com1.IsOpen Then
                    Com1.ReadExisting()
                    Com1.Close()
                End If
                ' The port opens only with a port name; an empty name leaves it closed.
                If g_Com1Option <> 0 AndAlso Not String.IsNullOrEmpty(g_Com1Port) Then Com1.Open()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            If g_Com1Option <> 0 AndAlso g_blnReaderDebugMode Then
                If blnShowError Then
                    AdvMessageBox.Show("Error Opening Com1: " & ex.Message, "Error", AdvMessageBoxIcon.Error)
                End If
            End If
        End Try
        ' Com2 takes the first system port not used by Com1, which was chosen just above. Example:
        ' if the only port is "COM3" and Com1 took it, the loop finds nothing and Com2 stays
        ' blank, so it is not opened.
        If Trim(g_Com2Port.ToString) = "" Then
            If Not arrPortNames Is Nothing Then
                For intCounter As Integer = 0 To arrPortNames.Length - 1
                    If arrPortNames(intCounter) <> g_Com1Port Then
                        g_Com2Port = arrPortNames(intCounter)
                        Exit For
                    End If
                Next

            End If
        End If
        Try
            If g_Com2Option <> 0 Then
                If Com2.IsOpen Then
                    Com2.ReadExisting()
                    Com2.Close()
                End If
                If g_Com2Option = 2 Then
                    If g_FingerprintBaud <> "" AndAlso IsNumeric(g_FingerprintBaud) Then
                        Com2.BaudRate = CInt(g_FingerprintBaud)
                    Else
                        Com2.BaudRate = 115200
                    End If
                ElseIf g_Com2Option = 3 OrElse g_Com2Option = 1 OrElse g_Com2Option = 4 Then
                    Com2.BaudRate = 9600
                End If
                If Not String.IsNullOrEmpty(g_Com2Port) Then
                    Com2.PortName = g_Com2Port.ToString
                End If
                If Com2.IsOpen Then
                    Com2.ReadExisting()
                    Com2.Close()
                End If
                If g_Com2Option <> 0 AndAlso Not String.IsNullOrEmpty(g_Com2Port) Then Com2.Open()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
            If g_Com2Option <> 0 AndAlso g_blnReaderDebugMode Then
                If blnShowError Then
                    AdvMessageBox.Show("Error Opening Com2: " & ex.Message, "Error", AdvMessageBoxIcon.Error)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' These cursor helpers exist as parameterless methods so that COMDataReceived can pass them
    ''' through Invoke to run on the UI thread.
    ''' </summary>
    Public Sub setCursorToWait()
        Try
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub setCursorToNormal()
        Try
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread. Each port passes its own option so
    ''' COMDataReceived knows how to decode the bytes.
    ''' </summary>
    Public Sub Com1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com1.DataReceived
        Try
            COMDataReceived(Me.Com1, g_Com1Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub Com2_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com2.DataReceived
        Try
            COMDataReceived(Me.Com2, g_Com2Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads and decodes one burst of serial input and sends the resulting ID to the right place.
    ''' In Enrollment mode it goes to the card enrollment form. If an assign-ID form is open it goes
    ''' to that form. Otherwise it goes into UserIdQueue for tmrQueueCheck_Tick. Text with an ID
    ''' card header is parsed as a card instead and never queued.
    ''' </summary>
    Private Sub COMDataReceived(ByRef Com As IO.Ports.SerialPort, g_ComOption As Integer)
        Dim strRaw As String
        Dim intStartCounter As Integer
        Dim strTmp As String
        Dim strData As String = ""
        Dim intBackbone As Integer = -1
        Dim idBarcodeData As String
        Dim barcodeData As String = ""
        Dim orp As New SytariaIDParser()
        Cursor.Current = Cursors.WaitCursor
        Log.WriteLine(String.Format("{0}: DataReceived", Com.PortName))

        ' The wait cursor is set on the UI thread through MainScreenForm, because this method runs
        ' on the serial thread.
        If Me.COMMode = COMReceivedMode.Identification Then
            Try
                MainScreenForm.Invoke(New myDelegate(AddressOf setCursorToWait))
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

        End If
        If g_ComOption = 2 Then
            ' Option 2 reads binary input through ReadBinaryInput instead of text.
            barcodeData = ReadBinaryInput(Com)
        ElseIf g_ComOption = 3 OrElse g_ComOption = 1 OrElse g_ComOption = 4 Then
            strRaw = Com.ReadExisting
            ' Position of the first carriage return, 1-based, or 0 when there is none; the loop
            ' below uses it to find complete records.
            intBackbone = InStr(1, strRaw, vbCr)
            ' Logs the UTF-16 bytes of the raw text as dash-separated hex pairs; for example "A"
            ' is logged as "41-00".
            Dim rawHexData As String = BitConverter.ToString(Convert.FromBase64String(Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(strRaw))))

            Log.WriteLine(String.Format("Raw Hex Data: {0}", rawHexData))
            Log.WriteLine(String.Format("Raw Data: {0}", strRaw))
            ' Adds up the positions of several ID card header patterns. The total is nonzero
            ' exactly when at least one pattern occurs, and it is only used as that flag.
            intStartCounter = InStr(1, strRaw, "@" & vbLf & ChrW(30) & vbCr & "ANSI") + InStr(1, strRaw, "@" & vbLf & ChrW(28) & vbCr & "ANSI") + InStr(1, strRaw, "r@") +
            InStr(1, strRaw, "r @") +
            InStr(1, strRaw, "@  ANSI") + InStr(1, strRaw, "@" & vbLf & vbCr & "ANSI") + InStr(1, strRaw, "@" & vbCrLf & "ANSI") +
            InStr(1, strRaw, "@" & vbCr & "ANSI") + InStr(1, strRaw, "@" & vbLf & "ANSI")

            ' When only 2D ID barcodes are accepted, input without any header is rejected with a
            ' message.
            If intStartCounter = 0 And g_2DBarcodesOnly Then
                AdvMessageBox.Show("Unable to read id card. Please try again.", "Error Reading ID", AdvMessageBoxIcon.None)
                Exit Sub
            End If

            ' Plain input ending in a carriage return: any pending text for the port is prepended
            ' with its leading line feeds removed, and the text is split at each carriage return.
            ' Each record replaces barcodeData, so the last one wins. Example: pending "12" and
            ' new "34\r56\r" give "1234" and then "56", and "56" is used.
            If intBackbone <> 0 And intStartCounter = 0 Then
                If comPendingData.TryRemove(Com.PortName, strTmp) Then strData = strTmp.TrimStart(ControlChars.Lf)
                Do While intBackbone <> 0
                    strTmp = Mid(strRaw, 1, intBackbone - 1)
                    strRaw = Mid(strRaw, intBackbone + 1)
                    strData = strData & strTmp
                    idBarcodeData = strData
                    strData = ""
                    If g_ComOption = 3 OrElse g_ComOption = 4 Then
                        barcodeData = idBarcodeData
                    ElseIf g_ComOption = 1 Then
                        ' Option 1 extracts the user ID from the record with GetMagUserID; options
                        ' 3 and 4 use the record as read.
                        barcodeData = GetMagUserID(idBarcodeData)
                    End If
                    intBackbone = InStr(1, strRaw, vbCr)
                Loop
            ElseIf intStartCounter = 0 Then
                ' A chunk with no carriage return and no header is stored per port. AddOrUpdate
                ' appends to existing text, so "12" followed by "3" is held as "123" until a
                ' terminated chunk arrives.
                comPendingData.AddOrUpdate(Com.PortName, strRaw, Function(k, v) v & strRaw)
            Else
                ' Header present: the whole chunk is parsed as an ID card and the parsed result is
                ' raised. barcodeData stays empty, so no login is queued.
                If orp.ParseData("", strRaw, "") Then
                    InvokeIDCardParsed(orp)
                End If
            End If

        End If

        ' In Enrollment mode the captured value goes to the enrollment form on the UI thread, even
        ' when it is empty.
        If COMMode = COMReceivedMode.Enrollment AndAlso CardEnrollmentForm IsNot Nothing Then
            lblErrorMessage.Invoke(New UserIDCapturedFromCom(AddressOf UserIDCaptured), {barcodeData})
        Else
            ' Input is ignored while the fingerprint handlers' active form is the card enrollment
            ' form.
            If Not FPAuthenticationHandlers.ActiveForm Is CardEnrollmentForm Then

                ' An empty value or "0" is not treated as an ID.
                If barcodeData <> "0" AndAlso barcodeData <> "" Then
                    ' Drops the first character when the setting is on, so "91234" becomes "1234".
                    If g_SerialStripLeadingDigit Then
                        barcodeData = Mid(barcodeData, 2)
                    End If

                    ' With an assign-ID form open, the ID is stored on CurrentUser and shown in
                    ' that form instead of starting a login.
                    If Not AssignIDForm Is Nothing Then
                        Try
                            o.CurrentUser.UserID = barcodeData
                            AssignIDForm.txtUserID.Invoke(New myDelegate(AddressOf AssignID))
                        Catch ex As Exception
                            Log.WriteLine(ex)
                        End Try

                    Else

                        ' The queue item records the port and option so the later login can open
                        ' the relay on the same reader.
                        Dim queueItem As New UserIdQueueItem With {
                            .PortName = Com.PortName,
                            .UserId = barcodeData,
                            .ComOption = g_ComOption
                        }
                        SyncLock UserIdQueue
                            UserIdQueue.Enqueue(queueItem)
                        End SyncLock
                    End If
                End If

                Cursor.Current = Cursors.Default
            End If
        End If

        Try
            ' Restores the normal cursor through the UI thread at the end of each call.
            MainScreenForm.Invoke(New myDelegate(AddressOf setCursorToNormal))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a username and password dialog (FormType 1) carrying the card ID. If the dialog
    ''' returns OK, the login is retried with the same card, port and option.
    ''' </summary>
    Private Sub ShowUserNamePasswordFomForCardEnrollment(strUserID As String, portName As String, g_ComOption As Integer)
        Try
            UsernamePasswordLoginForm = New frmUserNamePasswordLogin()
            UsernamePasswordLoginForm.FormType = 1
            UsernamePasswordLoginForm.CardID = strUserID
            If UsernamePasswordLoginForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Me.Login(strUserID, portName, g_ComOption)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    'return true if login is successful
    'Can't only return True/False according to Login result because Login might open new screen that requires additional read from user (e.g. VerifyComputerUser)
    'In that case, the new screen will be the login form on that case is what we need (and not just Close the login form).
    Private Function Login(strUserID As String, portName As String, g_ComOption As Integer) As Boolean

        Dim blnLoginSuccess As Boolean

        ' In PIN-only mode the scanned ID is passed to CheckLogin as the PIN. Otherwise it is
        ' passed as the user ID together with a fixed PIN string and different flag values.
        If g_blnValidateUserLoginAgainstUserPINOnly Then
            blnLoginSuccess = CheckLogin("", 0, strUserID, True, True, True)
        Else
            blnLoginSuccess = CheckLogin(strUserID, 0, "1111", True, False, False)
        End If

        ' While the lock screen is visible, only users with UserTypeSys 1 may log in; any other
        ' successful check becomes a failure.
        If blnLoginSuccess AndAlso o.CurrentUser.UserTypeSys <> 1 AndAlso frmLocked.IsCurrentInstanceVisible() Then
            'Lock is active. Only admin user is allow to login.
            blnLoginSuccess = False
            Log.WriteLine("Visitor/Patient login is canceled as the system is locked.")
        End If

        ' A successful login first checks the door relay for the reader's port and then moves to
        ' the logged-in screen. A failed login clears g_CardSwiped.
        If blnLoginSuccess Then
            'Check if we need to turn on the open door relay
            CheckDoorControl(portName)

            DoLoginSuccess()

            Return True
        Else
            g_CardSwiped = False
            Return False
        End If

    End Function

    ''' <summary>
    ''' Finishes a successful login from any thread by sending every UI step through Invoke. With
    ''' the lock screen up and the audit setting on, it closes the lock screen and records the
    ''' session and user on frmLocked. Otherwise it closes all other forms, passing True, and shows
    ''' the logged-in form.
    ''' </summary>
    Private Sub DoLoginSuccess()
        Try
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Invoke(New myDelegate(AddressOf ClearStatusMessage))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

        Try
            If frmLocked.IsCurrentInstanceVisible AndAlso g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail Then
                lblErrorMessage.Invoke(New MethodInvoker(AddressOf CloseLockAndUnlockScreen))
                o.DataAccess.SetLogginSession()
                frmLocked.UserSys = o.CurrentUser.UserSys
                frmLocked.lngSessionSys = o.CurrentUser.lngSessionSys
            Else
                'Close all other forms if any before going to logged-in screen.
                lblErrorMessage.Invoke(New closeAllDelegate(AddressOf CloseAllFormsAfterLoggingIn), {True})
                lblErrorMessage.Invoke(New myDelegate(AddressOf ShowLoggedInForm))
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the door relay after a login. When door access is limited to a group, the user's
    ''' GroupSysList must contain that group; otherwise the method returns without opening. If
    ''' ContactStatus is Nothing, the group check is skipped.
    ''' </summary>
    Public Sub CheckDoorControl(Optional portName As String = "")
        Log.WriteLine("BEGIN CheckDoorControl")
        If g_DoorControl AndAlso g_DoorLimitAccessToGroup > 0 Then
            If Not o.CurrentUser.ContactStatus Is Nothing Then
                If o.CurrentUser.ContactStatus.Columns.Contains("GroupSysList") Then
                    ' The first row's GroupSysList is split on "|" and spaces. Example: "3|7 12"
                    ' gives {"3","7","12"}, so a limit of 7 passes and a limit of 5 cancels.
                    Dim groupSysList() As String = Convert.ToString(o.CurrentUser.ContactStatus.Rows(0)("GroupSysList")).Split("|"c, " "c)
                    If Array.IndexOf(groupSysList, g_DoorLimitAccessToGroup.ToString) < 0 Then
                        Log.WriteLine(String.Format("Door Open is canceled because the door has limit access to {0}.", g_DoorLimitAccessToGroup))
                        Exit Sub
                    End If
                Else
                    Log.WriteLine(String.Format("Door Open is canceled because the door has limit access to {0} and the user is not tied to any group.", g_DoorLimitAccessToGroup))
                    Exit Sub
                End If
            End If


        End If

        ' Relays exist only on ports with option 3. A port name matching Com1 or Com2 opens that
        ' port's relay. An empty or unmatched name, such as the default "", opens every option-3
        ' port.
        If g_Com1Option = 3 OrElse g_Com2Option = 3 Then
            If g_DoorControl Then
                Try
                    If portName = Me.Com1.PortName AndAlso g_Com1Option = 3 Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom1))
                    ElseIf portName = Me.Com2.PortName AndAlso g_Com2Option = 3 Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom2))
                    Else
                        If g_Com1Option = 3 Then
                            lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom1))
                        End If
                        If g_Com2Option = 3 Then
                            lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom2))
                        End If
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If

        End If
        Log.WriteLine("END CheckDoorControl")
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Clearing the text before setting it makes the text change even when
    ''' the same ID is scanned twice in a row; IDChange then processes it.
    ''' </summary>
    Private Sub AssignID()
        Try
            If AssignIDForm Is Nothing Then AssignIDForm = New frmAssignID
            AssignIDForm.txtUserID.Text = ""
            AssignIDForm.txtUserID.Text = o.CurrentUser.UserID
            AssignIDForm.IDChange()
            AssignIDForm.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub UserIDCaptured(userID As String)
        Try
            CardEnrollmentForm.CardCaptured(userID)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself and clears the error message.
    ''' </summary>
    Private Sub tmrErrorMessage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrErrorMessage.Tick
        Try
            Me.tmrErrorMessage.Enabled = False
            SetErrorMessage("")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' When called off the UI thread with a live handle, it re-posts itself with BeginInvoke.
    ''' Otherwise it closes the login form on the current thread and clears the reference.
    ''' </summary>
    Private Sub CloseLoginForm()
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(AddressOf CloseLoginForm))
            Return
        End If

        If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed Then
            EmployeeLoginForm.Close()
        End If
        EmployeeLoginForm = Nothing
    End Sub
    ''' <summary>
    ''' Guest users who do not use the user login get the guest confirmation form, set for sign-in
    ''' or sign-out by their current state. While a resource event edit or reservation is in
    ''' progress, non-guests go to the event editor and guests are refused. Everyone else gets a
    ''' session and the logged-in form.
    ''' </summary>
    Private Sub ShowLoggedInForm()
        'Show the Continue or Cancel form
        Try
            If o.CurrentUser.Guest AndAlso Not g_GuestUseUserLogin Then
                o.LoadForm.GuestConfirmation(Not o.CurrentUser.GuestSignedIn)

            ElseIf o.CurrentResource.ResourceEventEditInProcess OrElse o.CurrentResource.ResourceReservationInProcess Then
                If o.CurrentUser.Guest Then
                    SetErrorMessage("User is not authorized to login")
                Else
                    o.LoadForm.AddEditEvent(o.CurrentResource.SelectedResource, o.CurrentResource.SelectedEvent)
                    ClearResource()
                End If
            Else
                o.DataAccess.SetLogginSession()
                o.LoadForm.LoggedIn()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens guest login only after a live network probe. A successful probe clears the
    ''' interruption flag. A failed one arms the offline check and shows the offline message
    ''' instead.
    ''' </summary>
    Private Sub cmdGuestSignInOut_Click(sender As Object, e As EventArgs) Handles cmdGuestSignInOut.Click
        Try
            Dim netCheck As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            Dim onNetwork = (netCheck Is Nothing)
            If Not onNetwork Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                g_ConnectionInteruption = True
                Log.WriteLine(String.Format("[{0}]Connection error: Failed net check on MainScreen for GuestSignInOut", DateTime.Now.ToString))
                Log.WriteLine(netCheck)
            End If
            If onNetwork Then
                g_ConnectionInteruption = False
                o.LoadForm.GuestLogin()
                SetErrorMessage("")
            Else
                SetConnectionMessage(True)
                SetErrorMessage("This function is unavailable while offline.")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub
    Private Sub cmdStatusBoard_Click(sender As Object, e As EventArgs) Handles cmdStatusBoard.Click
        DoStatusBoardClick()
    End Sub
    ''' <summary>
    ''' Ignores clicks while a load is already running. The wait cursor is reset in the Finally of
    ''' bwLoadViews_RunWorkerCompleted.
    ''' </summary>
    Private Sub DoStatusBoardClick()
        If Not bwLoadViews.IsBusy Then
            Me.Cursor = Cursors.WaitCursor
            bwLoadViews.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Runs on the background worker. It probes the network, then loads the default view from the
    ''' offline cache when offline with caching enabled, and from the server otherwise. The dataset
    ''' is returned through e.Result.
    ''' </summary>
    Private Sub bwLoadViews_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwLoadViews.DoWork
        Dim ds As DataSet = Nothing

        Dim netCheck As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
        If Not netCheck Is Nothing Then
            MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
            g_ConnectionInteruption = True
            Log.WriteLine(String.Format("[{0}]Connection error: Failed NetCheck in MainScreen LoadViews", DateTime.Now.ToString))
            Log.WriteLine(netCheck)
        Else
            g_ConnectionInteruption = False
        End If

        If g_EnableOfflineCaching AndAlso g_ConnectionInteruption Then
            ds = LoadFromCache(DSName.Views)
        Else
            SetConnectionMessage(False)
            ds = daBoard.Views_GetByViewSys_Async(g_DefaultView, g_LoadAsyncTimeout)
        End If

        e.Result = ds
        If bwLoadViews.CancellationPending Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Re-posts itself to the UI thread when needed. A connection-lost error only sets the
    ''' interruption flag. A good result is cached when caching is on, and an empty one shows the
    ''' configuration message while online. The BoardType of the first row then chooses which board
    ''' to open.
    ''' </summary>
    Private Sub bwLoadViews_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadViews.RunWorkerCompleted
        Try

            If IsDisposed Then
                Return
            End If


            If InvokeRequired Then
                BeginInvoke(New ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadViews_RunWorkerCompleted), sender, e)

                Return
            End If

            If e.Error IsNot Nothing Then
                Log.WriteLine(e.Error)
                If DABoard.IsConnectionLostException(e.Error) Then
                    g_ConnectionInteruption = True
                    Return
                End If
            End If

            If e.Cancelled Then
                Return
            End If

            Dim ds As DataSet = e.Result
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                If g_EnableOfflineCaching Then
                    SaveToCache(DSName.Views, ds)
                End If
            Else
                If Not g_ConnectionInteruption Then
                    SetErrorMessage("The views haven't been configured yet, please check the application settings first")

                End If
            End If

            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
                ' BoardType 1 opens the HTML status board, which is refused while offline; any
                ' other value opens the standard status board, which also works from the cache.
                If CInt(ds.Tables(0).Rows(0)("BoardType")) = 1 Then
                    If g_ConnectionInteruption Then
                        SetErrorMessage("HTML Status Board not supported while offline.")
                    Else
                        'Status Board HTML
                        o.LoadForm.HTMLStatusBoard()
                    End If
                Else
                    'Status Board
                    o.LoadForm.StatusBoard()
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Reapplies the background image and reassigns the two logo images, for use after they change.
    ''' </summary>
    Public Sub RefreshBackground()
        SetBackgroundImage(Me.BackgroundImageType)

        'Custom logo
        picEIOBoard.Image = LeftLogo

        'Sytaria Logo
        picSytaria.Image = RightLogo
    End Sub

    ''' <summary>
    ''' Creates the login form if none is active, shows the configured authentication-failed text
    ''' and clears the typed ID.
    ''' </summary>
    Private Sub AuthenticationFailed()
        Try
            If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then o.LoadForm.EmployeeLogin()
            ApplySettings(LabelMessages.SorryYourAuthenticationHasFailedPleaseTryAgain, o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage, True)
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Visible = True
            o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Text = ""
            o.LoadForm.GetActiveEmployeeLoginForm.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' One-shot: the timer disables itself before opening the login form.
    ''' </summary>
    Private Sub tmrShowLoginForm_Tick(sender As Object, e As EventArgs) Handles tmrShowLoginForm.Tick
        Try
            tmrShowLoginForm.Enabled = False
            o.LoadForm.EmployeeLogin()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Setting g_SendingDoorControl holds queued badge processing until
    ''' tmrDoorControlIgnoreCommsOff clears it. The door timer closes the relay after g_DoorOpenTime
    ''' seconds; for example a value of 5 gives a 5000 ms interval.
    ''' </summary>
    Public Sub EnableDoorTimerCom1()
        Try
            Log.WriteLine(String.Format("Open Door for {0}", Com1.PortName))
            g_SendingDoorControl = True
            Com1.Write("OA" & "1") 'OA=Relay, 1=Turn on
            If g_DoorOpenBeep Then
                g_SendingDoorControl = True
                Com1.Write("OB1")
            End If

            tmrDoorTimerCom1.Interval = 1000 * g_DoorOpenTime
            tmrDoorTimerCom1.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    Public Sub EnableDoorTimerCom2()
        Try
            Log.WriteLine(String.Format("Open Door for {0}", Com2.PortName))

            g_SendingDoorControl = True
            Com2.Write("OA" & "1") 'OA=Relay, 1=Turn on
            If g_DoorOpenBeep Then
                g_SendingDoorControl = True
                Com2.Write("OB1")
            End If

            tmrDoorTimerCom2.Interval = 1000 * g_DoorOpenTime
            tmrDoorTimerCom2.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the relay-off and, with the beep enabled, the beep-off command, stops this timer, then
    ''' starts the ignore timer. Badges read during the open period and the ignore delay wait in the
    ''' queue.
    ''' </summary>
    Private Sub tmrDoorTimerCom1_Tick(sender As Object, e As EventArgs) Handles tmrDoorTimerCom1.Tick
        Try
            Log.WriteLine(String.Format("Close Door for {0}", Com1.PortName))
            g_SendingDoorControl = True
            Com1.Write("OA" & "0") 'O is added in the front for Zoom 501
            If g_DoorOpenBeep Then
                g_SendingDoorControl = True
                Com1.Write("OB0")
            End If

            tmrDoorTimerCom1.Enabled = False

            tmrDoorControlIgnoreCommsOff.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrDoorTimerCom2_Tick(sender As Object, e As EventArgs) Handles tmrDoorTimerCom2.Tick
        Try
            Log.WriteLine(String.Format("Close Door for {0}", Com2.PortName))
            g_SendingDoorControl = True
            Com2.Write("OA" & "0")
            If g_DoorOpenBeep Then
                g_SendingDoorControl = True
                Com2.Write("OB0")
            End If

            tmrDoorTimerCom2.Enabled = False

            tmrDoorControlIgnoreCommsOff.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Final step of the door cycle: clears g_SendingDoorControl so tmrQueueCheck_Tick resumes
    ''' dequeuing, and disables itself.
    ''' </summary>
    Private Sub tmrDoorControlIgnoreCommsOff_Tick(sender As Object, e As EventArgs) Handles tmrDoorControlIgnoreCommsOff.Tick
        Try
            g_SendingDoorControl = False

            tmrDoorControlIgnoreCommsOff.Enabled = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the login form if needed and shows a green "Communicating with Server..." status while
    ''' the badge login runs.
    ''' </summary>
    Private Sub CommunicatingWithServerMessage()
        Try
            If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then o.LoadForm.EmployeeLogin()
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.ForeColor = Color.Green
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Text = "Communicating with Server..."
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Visible = True
            o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Text = ""
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the unlock variant of the login form when the lock screen is up, or the normal one
    ''' when none is active. It then puts the scanned ID into the form and starts the form's login
    ''' click with flags that make it ask for a PIN for an external login.
    ''' </summary>
    Public Sub RequestPINForLogin(userID As String)
        Try
            If frmLocked.IsCurrentInstanceVisible Then
                o.LoadForm.EmployeeLoginUnlock()
            ElseIf o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then
                o.LoadForm.EmployeeLogin()
            End If

            o.LoadForm.GetActiveEmployeeLoginForm.blnEnterPINMode = False
            o.LoadForm.GetActiveEmployeeLoginForm.blnRequestPINForExternalLogin = True
            o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Text = userID
            o.LoadForm.GetActiveEmployeeLoginForm.cmdLogin_Click(Me, EventArgs.Empty)

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the login form if needed and shows a red invalid-ID message with the ID box cleared.
    ''' </summary>
    Private Sub InvalidUserID()
        If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then o.LoadForm.EmployeeLogin()
        o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.ForeColor = Color.Red
        o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Text = "Sorry, that ID is not valid"
        o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Visible = True
        o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Text = ""
    End Sub


    ''' <summary>
    ''' Resets the login form's label to the configured "enter your user ID" text but hides it.
    ''' </summary>
    Private Sub ClearStatusMessage()
        Try
            If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then o.LoadForm.EmployeeLogin()
            ApplySettings(LabelMessages.PleaseEnterYourUserID, o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage, True)
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Visible = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Shows the startup Screen.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowStartUpScreen()
        ' Shows the default main screen first; only the "employee login" startup setting (any
        ' letter case) opens another form.
        ShowDefaultMainScreen(False, False, Nothing, False)

        If g_StartUpForm <> Nothing AndAlso g_StartUpForm <> "" Then
            If g_StartUpForm.ToLower = "employee login" Then
                ' Opens the login form only when it is missing, disposed or hidden, then runs its
                ' Activated handler once it is visible.
                If EmployeeLoginForm Is Nothing OrElse EmployeeLoginForm.IsDisposed OrElse Not EmployeeLoginForm.Visible Then
                    o.LoadForm.EmployeeLogin()

                End If
                If EmployeeLoginForm IsNot Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                    EmployeeLoginForm.frmEmployeeLogin_Activated(Nothing, Nothing)
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' One-shot: it brings the first open form to the front, in the order login, guest login,
    ''' status board, HTML board, meeting room display, admin. It then shows the lock screen if
    ''' startup requires it.
    ''' </summary>
    Private Sub tmrShowStartupForm_Tick(sender As Object, e As EventArgs) Handles tmrShowStartupForm.Tick
        Try
            Log.WriteLine("tmrShowStartupForm_Tick")
            tmrShowStartupForm.Enabled = False
            If EmployeeLoginForm IsNot Nothing Then
                EmployeeLoginForm.BringToFront()
            ElseIf GuestLoginForm IsNot Nothing Then
                GuestLoginForm.BringToFront()
            ElseIf Not StatusBoardForm Is Nothing Then
                StatusBoardForm.BringToFront()
            ElseIf Not HTMLStatusBoardForm Is Nothing Then
                HTMLStatusBoardForm.BringToFront()
            ElseIf Not MeetingRoomDisplayForm Is Nothing Then
                MeetingRoomDisplayForm.BringToFront()
            ElseIf AdminForm IsNot Nothing Then
                AdminForm.BringToFront()
            End If

            ShowLockedScreenOnStartup()


        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub StartFTRAuthentication()

    End Sub
    ''' <summary>
    ''' Hooks the capture events and starts fingerprint capture, but only when fingerprints are
    ''' enabled and a sensor is connected.
    ''' </summary>
    Private Sub StartDigitalPersonaAuthentication()
        Try
            If g_EnableFingerPrint AndAlso DigitalPersonaSensorConnected Then
                AssignEvents()
                Capturer.StartCapture()

            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called by the fingerprint base form after authentication. Success clears the error, opens a
    ''' session and shows the logged-in form.
    ''' </summary>
    Public Overrides Sub UserAuthenticatedAction(Succeeded As Boolean)
        Try
            If Not Succeeded Then
                SetErrorMessage("User is not authorized to login")
            Else
                SetErrorMessage("")
                o.DataAccess.SetLogginSession()
                o.LoadForm.LoggedIn()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Overrides Sub FingerPrintCapturedAction()
        lblErrorMessage.Visible = True
        lblErrorMessage.ForeColor = Color.Green
        lblErrorMessage.Text = "Fingerprint captured, identifying user ..."
        lblErrorMessage.Refresh()

    End Sub

    ''' <summary>
    ''' A userSys of -1 means the fingerprint was not identified.
    ''' </summary>
    Public Overrides Sub UserIdentifiedAction(userSys As Integer)
        If userSys <> -1 Then

            lblErrorMessage.ForeColor = Color.Green
            lblErrorMessage.Text = "Fingerprint identified, logging in ..."
            lblErrorMessage.Refresh()

        Else
            ApplySettings(LabelMessages.FingerprintNotIdentifiedPleaseTryAgain, lblErrorMessage, True)
            lblErrorMessage.Refresh()
            ' With automatic registration on, a Yes on the confirmation dialog opens the username
            ' and password login with type 0 so the fingerprint can be registered.
            If g_RegisterFingerPrintAutomatically Then
                o.LoadForm.FingerPrintRegConfirm()
                Try
                    If FingerPrintRegConfirmForm.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                        o.LoadForm.UserNamePasswordLogin(0, "")
                    End If
                Catch ex As Exception
                    Log.WriteLine(ex)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI timer and does four things: it updates the clock label, paces reconnection
    ''' checks while offline, refreshes the status caches while online, and periodically rebuilds
    ''' the app utility service subscription.
    ''' </summary>
    Private Sub tmrCurrentTime_Tick(sender As Object, e As EventArgs) Handles tmrCurrentTime.Tick
        If g_ShowServerTime Then
            Try
                Dim strTime As String = DateTime.Now.ToLongTimeString()
                ' After a server time sync the label shows the sync text for the next five ticks,
                ' then plain time.
                If timeChangedNotification > 0 Then
                    timeChangedNotification -= 1
                    lblTime.Text = "Time sync'd from server with {" & strTime & "}"
                Else
                    lblTime.Text = strTime
                End If
            Catch ex As Exception
                Log.WriteLine(ex, True)
            End Try
        End If
        Try
            If g_ConnectionInteruption Then
                offlineCounter += 1
                ' Triggers the offline check at once after more than g_CheckConnectionInterval /
                ' 500 ticks. Example: an interval of 30000 gives 60, so the 61st offline tick
                ' resets the counter and fires the check.
                If offlineCounter > (g_CheckConnectionInterval / 500) Then
                    offlineCounter = 0
                    tmrOfflineCacheCheck.Change(0, Timeout.Infinite)
                End If
                ' The cache refresh count restarts while offline, so a full period must pass after
                ' reconnection before the next refresh.
                g_TicksSinceLastStatusCacheUpdate = 0
                SetConnectionMessage(True)
            Else
                offlineCounter = 0
                ' The status caches are refreshed only while no status board is open. The refresh
                ' happens when the tick count equals g_TicksForStatusCacheUpdate, and the count
                ' then restarts at 0.
                If g_EnableOfflineCaching AndAlso StatusBoardForm Is Nothing Then
                    g_TicksSinceLastStatusCacheUpdate += 1
                    If g_TicksSinceLastStatusCacheUpdate = g_TicksForStatusCacheUpdate Then
                        'Update cache
                        Dim dss() As DataSet = daBoard.GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats_Async(CInt(g_OrganizationSys), g_DefaultView, 15000)
                        If Not dss Is Nothing Then


                            ' The seven returned datasets are stored in the order the combined
                            ' call returns them: custom columns view, view resource columns,
                            ' column groups, organization settings, date formats, visible
                            ' resources and groups.
                            SaveToCache(DSName.CustomColumnsView, dss(0))
                            SaveToCache(DSName.ViewResources_VCustomColumns, dss(1))
                            SaveToCache(DSName.CustomColumnGroups, dss(2))
                            SaveToCache(DSName.OrganizationSettings, dss(3))
                            SaveToCache(DSName.DateFormats, dss(4))
                            SaveToCache(DSName.Resources_VResourceType_JOIN_VResourcesVisible, dss(5))
                            SaveToCache(DSName.Groups, dss(6))

                        End If
                        g_TicksSinceLastStatusCacheUpdate = 0
                    End If
                Else
                    g_TicksSinceLastStatusCacheUpdate = 0
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex, True)
            ' A lost connection during the refresh flags the interruption and arms the one-shot
            ' offline check.
            If DABoard.IsConnectionLostException(ex) Then
                Log.WriteLine(String.Format("[{0}]Connection error: MainScreen CurrentTime tick GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats_Async", DateTime.Now.ToString))
                g_ConnectionInteruption = True
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
            End If
        End Try

        Try
            If g_ShowOpenAppButton Then

                ' checkUtilServiceIsHosted counts ticks down from 30. At 0, or when
                ' ResetServiceConnection is set, the old subscription is dropped and a fresh
                ' InstanceContext on this form is installed. With the initial value of 5 this
                ' first happens about five ticks after startup.
                If checkUtilServiceIsHosted = 0 OrElse ResetServiceConnection Then
                    checkUtilServiceIsHosted = 30
                    ResetServiceConnection = False
                    g_AppUtilityServiceClientManager.AppUtilityServiceClient.Unsubscribe()
                    g_AppUtilityServiceClientManager.SetInstanceContext(New InstanceContext(Me))
                Else
                    checkUtilServiceIsHosted -= 1
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex, True)
        End Try

    End Sub

    Private Sub cmdEmployeeLogin_GotFocus(sender As Object, e As EventArgs) Handles cmdEmployeeLogin.GotFocus
    End Sub
#End Region

#Region "REMOTING"

    ''' <summary>
    ''' State of the remoting listener. All three are set together by StartListen and cleared
    ''' together by StopListen.
    ''' </summary>
    Private mi_Transfer As Remote.cTransfer = Nothing
    Private mi_Service As ObjRef = Nothing
    Private mi_Channel As TcpChannel = Nothing
    ''' <summary>
    ''' When True, OnMasterEvent answers with a busy message instead of refreshing.
    ''' </summary>
    Private mb_WaitButton As Boolean = False

    ''' <summary>
    ''' Reports True only when the channel, the published object and its ObjRef all exist.
    ''' </summary>
    Public Function IsPunchChannelOpened() As Boolean
        Return (Not mi_Service Is Nothing AndAlso mi_Transfer IsNot Nothing AndAlso Not mi_Channel Is Nothing)
    End Function

    ''' <summary>
    ''' Releases the published object, unregisters the TCP channel, then sets all three fields to
    ''' Nothing so IsPunchChannelOpened returns False. Errors are logged.
    ''' </summary>
    Public Sub StopListen()
        Try
            If Not mi_Service Is Nothing Then
                RemotingServices.Unmarshal(mi_Service)
            End If
            If Not mi_Transfer Is Nothing Then
                RemotingServices.Disconnect(mi_Transfer)
            End If
            If mi_Channel IsNot Nothing Then
                ChannelServices.UnregisterChannel(mi_Channel)
            End If
            mi_Service = Nothing
            mi_Transfer = Nothing
            mi_Channel = Nothing
        Catch ex As Exception
            Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))
        End Try
    End Sub

    ''' <summary>
    ''' Always stops first, so calling it again does not register a second channel. It returns with
    ''' nothing open when the setting is off. If any step fails it calls StopListen to clear the
    ''' partial registration.
    ''' </summary>
    Public Sub StartListen()
        StopListen()
        Try
            If g_AllowPunchSoftwareToRefreshStatusView = False Then
                Return
            End If
            'will no longer use port 32 for tcp because it is fail to open on window xp.
            'But works fine windows 7.
            Dim props As IDictionary = New Hashtable()
            ' Listens on RemotingTCPPort under the channel name shown.
            props("port") = RemotingTCPPort
            props("name") = "KioskPunchTCPChannel"

            mi_Channel = New TcpChannel(props, Nothing, Nothing)
            ChannelServices.RegisterChannel(mi_Channel, False)

            mi_Transfer = New Remote.cTransfer()
            ' Publishes the transfer object at the URI "KioskRefreshService"; remote calls raise
            ' ev_SlaveCall, which runs OnMasterEvent.
            mi_Service = RemotingServices.Marshal(mi_Transfer, "KioskRefreshService")
            AddHandler mi_Transfer.ev_SlaveCall, New Remote.cTransfer.del_SlaveCall(AddressOf OnMasterEvent)
        Catch ex As Exception
            Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))
            Me.StopListen()
        End Try
    End Sub

    Private Delegate Function OnMasterEventDelegate(k_Action As Remote.kAction) As Remote.kResponse

    ''' <summary>
    ''' Runs on a remoting thread and moves to the UI thread with a synchronous Invoke, so the
    ''' caller gets the response only after the refresh has been requested. Any non-empty command
    ''' triggers a refresh, and "OK" is returned.
    ''' </summary>
    Public Function OnMasterEvent(k_Action As Remote.kAction) As Remote.kResponse
        Try
            If Me.InvokeRequired Then
                Return CType(Me.Invoke(New OnMasterEventDelegate(AddressOf OnMasterEvent), {k_Action}), Remote.kResponse)
            End If

            Dim k_Response As New Remote.kResponse()

            If mb_WaitButton Then
                k_Response.s_Result = "Sorry! Slave is currently busy." & vbCrLf & "Try again later"
                Return k_Response
            End If

            If Not String.IsNullOrEmpty(k_Action.s_Command) Then
                Try
                    If StatusBoardForm IsNot Nothing Then
                        ' Setting the status board's Counter to 1, or asking the HTML board for an
                        ' immediate refresh, makes the open board reload; only one board is
                        ' refreshed.
                        StatusBoardForm.Counter = 1
                    ElseIf Not HTMLStatusBoardForm Is Nothing Then
                        HTMLStatusBoardForm.SetImmediateRefresh(True)
                    End If
                Catch ex As Exception
                    Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))
                End Try

            End If
            k_Response.s_Result = "OK"
            Return k_Response

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Function

#End Region

#Region "APPLICATION"

    ''' <summary>
    ''' Closing the main screen ends the whole application after ApplicationExit does its shutdown
    ''' work.
    ''' </summary>
    Private Sub frmMainScreen_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ApplicationExit()
        Application.Exit()
    End Sub
#End Region

    Private Sub frmMainScreen_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Dim visible As Boolean
        visible = Me.Visible
    End Sub

    ''' <summary>
    ''' Opens the meeting room display only after a live network probe, using the same online and
    ''' offline handling as the guest button.
    ''' </summary>
    Private Sub cmdResources_Click(sender As Object, e As EventArgs) Handles cmdResources.Click
        Try

            Dim netCheck As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            Dim onNetwork = (netCheck Is Nothing)
            If Not onNetwork Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                g_ConnectionInteruption = True
                Log.WriteLine(String.Format("[{0}]Connection error: Failed NetCheck in MainScreen Resources click", DateTime.Now.ToString))
                Log.WriteLine(netCheck)
            End If
            If onNetwork Then
                g_ConnectionInteruption = False
                o.LoadForm.MeetingRoomDisplay()
                SetErrorMessage("")
            Else
                SetConnectionMessage(True)

                SetErrorMessage("This function is unavailable while offline.")
            End If
        Catch ex As Exception
            Log.WriteLine(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Runs on the background worker. It builds one batch for statuses, locations, server time,
    ''' locales and, when needed, device info, plus a separate cached-data check. Offline with
    ''' caching enabled it reads both from the cache instead. Results go back through e.Result as a
    ''' two-element array.
    ''' </summary>
    Private Sub bwLoadEIOBoardDBSettings_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadEIOBoardDBSettings.DoWork
        Try
            If Trim(g_strEIOBoardServer) <> "" Then

                'Do the check to see if the Time Zone Offset
                Dim timeZoneOffset As Integer = CInt(-TimeZoneInfo.Local.GetUtcOffset(Date.Now).TotalMinutes)

                o.DataAccess.SetWebServiceURL()

                Dim dss(1) As DataSet

                g_strSQL = "EXEC eb_GetAvailableStatuses @OrganizationSys = " & g_OrganizationSys & Environment.NewLine
                g_strSQL = g_strSQL & " EXECUTE eb_GetOrganizationLocations " & g_OrganizationSys & Environment.NewLine
                g_strSQL = g_strSQL & " SELECT datediff(mi,getdate(),GetUTCDate())AS ServerTimeZoneOffset , GetDate() As ServerTime" & Environment.NewLine
                g_strSQL = g_strSQL & " EXEC eb_GetLocales " & Environment.NewLine
                ' The device info query is added only while g_DeviceInfoSys is 0. Its result
                ' arrives as the fifth table, and RunWorkerCompleted registers the device when
                ' that table is missing.
                If g_DeviceInfoSys = 0 Then
                    g_strSQL = g_strSQL & "EXEC eb_GetDeviceInfo @BiosID = " & o.DataAccess.DBIn(GetBiosSerialNumber, False, False, False, False) & Environment.NewLine
                End If
                If g_EnableOfflineCaching AndAlso g_ConnectionInteruption Then
                    dss(0) = LoadFromCache(DSName.ViewResources__ViewSys_TypeSys_Visible)
                    g_strSQL = "EXEC eb_CheckCachedData @LastCachedTime =" & o.DataAccess.DBInDate(Caching.CacheTime) & ",  @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ",  @TimeZoneOffset= " & o.DataAccess.DBInNum(timeZoneOffset, False)
                    dss(1) = LoadFromCache(DSName.CachedData)
                Else
                    SetConnectionMessage(False)
                    dss(0) = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    g_strSQL = "EXEC eb_CheckCachedData @LastCachedTime =" & o.DataAccess.DBInDate(Caching.CacheTime) & ",  @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ",  @TimeZoneOffset= " & o.DataAccess.DBInNum(timeZoneOffset, False)
                    dss(1) = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                End If
                ' e.Result is set only when a server is configured; otherwise it stays Nothing,
                ' which RunWorkerCompleted treats as a lost connection.
                e.Result = dss
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the settings batch on the UI thread. A missing or empty result flags the connection
    ''' as interrupted and arms the offline check, and falls back to the cached batch when caching
    ''' is on. Each table is then passed to its loader.
    ''' </summary>
    Private Sub bwLoadEIOBoardDBSettings_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadEIOBoardDBSettings.RunWorkerCompleted
        Try

            If IsDisposed Then
                Return
            End If

            If InvokeRequired Then
                BeginInvoke(New ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadEIOBoardDBSettings_RunWorkerCompleted), sender, e)
                Return
            End If
            UseWaitCursor = False
            If e.Error IsNot Nothing Then
                AdvMessageBox.Show(e.Error)
                Return
            End If

            If e.Cancelled Then
                Return
            End If

            Dim dss() As Object = e.Result
            Dim ds As DataSet
            ' No result array at all is handled as a lost connection.
            If dss Is Nothing OrElse dss.Length <= 0 Then
                g_ConnectionInteruption = True
                SetConnectionMessage(True)
                Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1624).", DateTime.Now.ToString))
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                Return
            End If
            ds = dss(0)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then
                g_ConnectionInteruption = True
                SetConnectionMessage(True)
                Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1633).", DateTime.Now.ToString))
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                If g_EnableOfflineCaching Then
                    ds = LoadFromCache(DSName.ViewResources__ViewSys_TypeSys_Visible)
                Else
                    Return
                End If

            Else
                If g_EnableOfflineCaching Then
                    SaveToCache(DSName.ViewResources__ViewSys_TypeSys_Visible, ds)
                End If
            End If
            If ds Is Nothing Then
                Return
            End If
            Dim index As Integer = -1

            ' DataSet names unnamed batch results "Table", "Table1" and so on, in statement order.
            ' Here they are statuses, locations, server time, locales and device info.
            index = ds.Tables.IndexOf("Table")
            If index > -1 AndAlso ds.Tables(index).Rows.Count > 0 Then
                Dim dsTmp As New DataSet()
                dsTmp.Merge(ds.Tables(index))
                LoadAvailableStatuses(dsTmp)
            End If

            index = ds.Tables.IndexOf("Table1")
            If index > -1 AndAlso ds.Tables(index).Rows.Count > 0 Then
                Dim dsTmp As New DataSet()
                dsTmp.Merge(ds.Tables(index))
                LoadAvailableLocations(dsTmp)
            End If


            index = ds.Tables.IndexOf("Table2")
            If index > -1 AndAlso ds.Tables(index).Rows.Count > 0 Then
                Dim dsTmp As New DataSet()
                dsTmp.Merge(ds.Tables(index))
                ' GetServertimeZoneOffset returning True starts the five-tick sync notice on the
                ' clock.
                If GetServertimeZoneOffset(dsTmp) Then
                    timeChangedNotification = 5
                Else
                    timeChangedNotification = 0
                End If
            End If

            index = ds.Tables.IndexOf("Table3")
            If index > -1 AndAlso ds.Tables(index).Rows.Count > 0 Then
                Dim dsTmp As New DataSet()
                dsTmp.Merge(ds.Tables(index))
                LoadLocales(dsTmp)
            End If

            index = ds.Tables.IndexOf("Table4")
            If index > -1 AndAlso ds.Tables(index).Rows.Count > 0 Then
                g_DeviceInfoSys = CInt(ds.Tables(index).Rows(0)("DeviceInfoSys"))
            Else
                ' The organization number acts as a Boolean here, so any nonzero value registers
                ' this device by its BIOS serial and stores the returned DeviceInfoSys.
                If g_OrganizationSys Then
                    g_strSQL = String.Format("EXEC dbo.eb_InsertUpdateDeviceInfo @OrganizationSys= {0}, @BiosID= {1} ", o.DataAccess.DBInNum(g_OrganizationSys, False), o.DataAccess.DBIn(GetBiosSerialNumber, False, False, False, False))
                    ds = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    If Not ds Is Nothing AndAlso ds.Tables.Count <> 0 Then
                        g_DeviceInfoSys = CInt(ds.Tables(0).Rows(0)("DeviceInfoSys"))
                    Else
                        SetConnectionMessage(True)
                        g_ConnectionInteruption = True
                        Log.WriteLine(String.Format("[{0}]Connection error: MainScreen LoadEIOBoardSettings returned nothing (1694).", DateTime.Now.ToString))
                        tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                    End If
                End If
            End If
            ' Runs the cached-data check with the second result. With caching on and no result it
            ' is still called with Nothing.
            If dss.Length > 1 AndAlso dss(1) IsNot Nothing Then
                CheckCachedData(dss(1))
            Else
                If g_EnableOfflineCaching Then
                    CheckCachedData(Nothing)
                End If
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#Region "EIO Board Tray Service"

    Public Shared ReadOnly Property TrayIconProcessName() As String
        Get
            Return "KioskTray"
        End Get
    End Property

    Public Shared ReadOnly Property TrayIconDebugProcessName() As String
        Get
            Return TrayIconProcessName & ".vshost"
        End Get
    End Property

    ''' <summary>
    ''' Counts the process as running under either its normal name or its debug-host name.
    ''' </summary>
    Public Shared ReadOnly Property IsTrayIconProcessRunning() As Boolean
        Get
            Return Process.GetProcessesByName(TrayIconProcessName).Length > 0 OrElse Process.GetProcessesByName(TrayIconDebugProcessName).Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Starts the given path or URL through the shell; an empty value does nothing, and errors
    ''' appear in a message box.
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
    ''' Returns True when the tray process is already running or has just been launched from the
    ''' startup folder. It returns False when the executable is missing or the launch throws.
    ''' </summary>
    Public Shared Function StartTrayIconProcess() As Boolean
        ' Start the background process if not running
        If IsTrayIconProcessRunning Then Return True
        Try
            Dim url As String = Application.StartupPath & "\" & TrayIconProcessName & ".exe"
            If Not File.Exists(url) Then Return False
            LaunchURL(url)
            Return True
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks every tray process under either name to close its main window. If that throws, the
    ''' processes are killed instead.
    ''' </summary>
    Public Shared Sub CloseTrayIconProcess()
        Try
            Dim procList() As Process
            procList = Process.GetProcessesByName(TrayIconProcessName)
            If procList IsNot Nothing Then
                For Each proc In procList
                    proc.CloseMainWindow()
                Next
            End If
            procList = Process.GetProcessesByName(TrayIconDebugProcessName)
            If procList IsNot Nothing Then
                For Each proc In procList
                    proc.CloseMainWindow()
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
            KillTrayIconProcess()
        End Try
    End Sub

    ''' <summary>
    ''' Force-terminates every tray process under either name; errors are logged.
    ''' </summary>
    Public Shared Sub KillTrayIconProcess()
        Try
            Dim procList() As Process
            procList = Process.GetProcessesByName(TrayIconProcessName)
            If procList IsNot Nothing Then
                For Each proc In procList
                    proc.Kill()
                Next
            End If
            procList = Process.GetProcessesByName(TrayIconDebugProcessName)
            If procList IsNot Nothing Then
                For Each proc In procList
                    proc.Kill()
                Next
            End If
        Catch ex As Exception
            Log.WriteLine(AdvMessageBox.PrintExceptionRec(ex))
        End Try
    End Sub


    ''' <summary>
    ''' Cached duplex client to the tray service, created and replaced by the EBService property and
    ''' dropped by ServiceStopped.
    ''' </summary>
    Private ebServiceClient As EBServiceClient
    Public ReadOnly Property EBService() As IEBService
        Get
            ' Returns Nothing while the tray process is not running, so callers must check for
            ' Nothing.
            If Not IsTrayIconProcessRunning Then
                Return Nothing
            Else
                Dim url As String = String.Format("net.pipe://localhost/{0}/{1}/Mex", "EBKioskService", "EBService")
                ' The client is rebuilt when missing, faulted, closed or closing, or when its
                ' listen address differs from the named pipe address; the old one is aborted
                ' first.
                If ebServiceClient Is Nothing OrElse ebServiceClient.State = ServiceModel.CommunicationState.Faulted OrElse ebServiceClient.State = ServiceModel.CommunicationState.Closed OrElse ebServiceClient.State = ServiceModel.CommunicationState.Closing OrElse ebServiceClient.Endpoint.ListenUri.AbsoluteUri <> url Then
                    If ebServiceClient IsNot Nothing Then ebServiceClient.Abort()
                    Dim ic As New InstanceContext(Me)
                    Dim t As New EBServiceClient(ic, "DefaultEndPoint", url)
                    Try
                        ' The callback is registered before the new client is stored. If
                        ' registration fails, the new client is aborted, the exception is rethrown
                        ' and the field keeps its previous value.
                        t.RegisterCallback()
                    Catch
                        t.Abort()
                        Throw
                    End Try

                    ebServiceClient = t
                End If
                Return ebServiceClient
            End If
        End Get
    End Property

    ''' <summary>
    ''' Makes sure the tray process is started. When the scanner is disabled it tells the service to
    ''' stop the scanner device; errors appear in a message box.
    ''' </summary>
    Public Sub InitIDCardScanner()
        Try
            StartTrayIconProcess()
            If EBService Is Nothing Then Return
            If Not g_EnableIDCardScanner Then
                StopIDCardScanner()
                Return
            End If
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    Public Sub StopIDCardScanner()
        If EBService IsNot Nothing Then
            EBService.IDCardScannerStopDevice()
        End If
    End Sub

    ''' <summary>
    ''' Scanner events may arrive off the UI thread, so each handler re-posts itself with
    ''' BeginInvoke and does nothing once the form is disposed.
    ''' </summary>
    Private Sub device_Error(sender As Object, e As TwainDotNet.ErrorEventArgs)
        If Not IsDisposed Then
            If InvokeRequired Then
                BeginInvoke(New EventHandler(Of TwainDotNet.ErrorEventArgs)(AddressOf device_Error), sender, e)
                Return
            End If
            AdvMessageBox.Show(e.Error)
        End If
    End Sub


    Private Sub device_MediaAvailable(sender As Object, e As TwainDotNet.ScanningCompleteEventArgs)
        If Not IsDisposed Then
            If InvokeRequired Then
                BeginInvoke(New EventHandler(Of TwainDotNet.ScanningCompleteEventArgs)(AddressOf device_MediaAvailable), sender, e)
                Return
            End If
            ' Logs the two barcode payloads; image sizes are logged as "NULL".
            Log.WriteLine(String.Format("[DataReceived]: Source: IM1750, Front Image Size: {0}, Back Image Size: {1}, PDF417 2D Data: {2}{3}Barcode 1D Data: {4}", "NULL", "NULL", e.Barcode2D, Environment.NewLine, e.Barcode1D))
            Dim orp As New SytariaIDParser()
            ' Parses the 2D and 1D barcode text, and when parsing succeeds raises the parsed ID
            ' card to listeners.
            If orp.ParseData(Nothing, e.Barcode2D, e.Barcode1D) Then
                orp.ToString()
                InvokeIDCardParsed(orp)
            End If

        End If
    End Sub

    Private Sub device_DeviceStateChanged(sender As Object, e As HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))
        If Not IsDisposed Then
            If InvokeRequired Then
                BeginInvoke(New EventHandler(Of HelperLibrary.EventArgs(Of TwainDotNet.DeviceState))(AddressOf device_DeviceStateChanged), sender, e)
                Return
            End If
            ' Only states other than Ready are logged, but every state change is passed on.
            If e.Tag <> TwainDotNet.DeviceState.Ready Then
                Log.WriteLine(String.Format("[IdCardScanner]: State: {0}", e.Tag.ToString))
            End If
            InvokeIDCardScannerDeviceStateChanged(e.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Log callback from the service: the message and details are logged as an exception with an
    ''' inner exception.
    ''' </summary>
    Public Sub ErrorOccured(message As String, details As String)
        Log.WriteLine(New Exception(message, New Exception(details)))
    End Sub

    Public Sub MessageLogged(message As String)
        If message IsNot Nothing Then
            Log.WriteLine(message)
        End If
    End Sub

    ''' <summary>
    ''' This function is supposed to activate the App from a different process.
    ''' No Authentication is required, because it is a device activation only.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ActivateApplication()
        Try
            ' May be called from another process's callback thread, so it re-posts itself to the
            ' UI thread.
            If (Not IsDisposed AndAlso InvokeRequired) Then
                BeginInvoke(New MethodInvoker(AddressOf ActivateApplication))
                Return
            End If
            If Form.ActiveForm IsNot Nothing AndAlso Not Form.ActiveForm.IsDisposed AndAlso Form.ActiveForm.Visible Then
                ' The active window is restored from minimized or maximized only when it is the
                ' main screen and the windowed setting is on.
                If Form.ActiveForm.WindowState <> FormWindowState.Normal AndAlso Form.ActiveForm Is MainScreenForm AndAlso g_ShowMainScreenWindowed Then
                    Form.ActiveForm.WindowState = FormWindowState.Normal
                End If
                Form.ActiveForm.Activate()
            ElseIf Not IsDisposed AndAlso Visible Then
                If WindowState <> FormWindowState.Normal AndAlso g_ShowMainScreenWindowed Then
                    WindowState = FormWindowState.Normal
                End If
                Activate()
            End If
            ' Resets the util service countdown so the next resubscription in tmrCurrentTime_Tick
            ' is 30 ticks away.
            checkUtilServiceIsHosted = 30
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tray service callback adapter: it wraps the barcode strings in scan event arguments with no
    ''' images and runs the same handling as a local scan.
    ''' </summary>
    Public Sub IDCardScannerScanningComplete(strTopImage As String, strBottomImage As String, barcode1D As String, barcode2D As String) Implements TrayServiceReference.IEBServiceCallback.IDCardScannerScanningComplete
        Try
            device_MediaAvailable(Me, New TwainDotNet.ScanningCompleteEventArgs(barcode1D, barcode2D, Nothing, Nothing))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tray service callback adapter that passes the device state to the local state handler.
    ''' </summary>
    Public Sub IDCardScannerDeviceState(e As TwainDotNet.DeviceState) Implements TrayServiceReference.IEBServiceCallback.IDCardScannerDeviceState
        Try
            device_DeviceStateChanged(Me, New HelperLibrary.EventArgs(Of TwainDotNet.DeviceState)(e))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub SourceNamesReady(devicesList As String()) Implements TrayServiceReference.IEBServiceCallback.SourceNamesReady
        Try
            InvokeIDCardScannerSourceNamesReady(devicesList)
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub


    Public Sub ExitApplication()
        System.Windows.Forms.Application.Exit()
    End Sub

#End Region

    ''' <summary>
    ''' Called when the tray process is seen to start. It registers the callback on the current
    ''' client and initialises the ID card scanner.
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
    ''' Called when the tray process disappears. It aborts and drops the client so the next
    ''' EBService access builds a new one.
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
#Region "Tray Service Start/Stop"
    ''' <summary>
    ''' Tray process state seen on the previous tick, used to detect start and stop transitions.
    ''' </summary>
    Private m_IsTrayIconProcessRunning As Boolean

    ''' <summary>
    ''' Polls the tray process. A transition from stopped to running calls ServiceStarted, and a
    ''' transition from running to stopped calls ServiceStopped. A missing process is relaunched on
    ''' every tick.
    ''' </summary>
    Private Sub tmrEBKioskTrayService_Tick(sender As Object, e As EventArgs) Handles tmrEBKioskTrayService.Tick
        Try
            ' Reading EBService here creates or repairs the client as a side effect while the
            ' process runs.
            Dim trayService As IEBService = EBService
            Dim isProcessRunning As Boolean = IsTrayIconProcessRunning
            If (Not m_IsTrayIconProcessRunning AndAlso isProcessRunning) Then
                m_IsTrayIconProcessRunning = True
                ServiceStarted()
                ServiceStatusChanged("Started")
            ElseIf (m_IsTrayIconProcessRunning AndAlso Not isProcessRunning) Then
                m_IsTrayIconProcessRunning = False
                ServiceStopped()
                ServiceStatusChanged("Stopped")
            End If
            If Not isProcessRunning Then
                StartTrayIconProcess()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Callback of the one-shot threading timer, on a thread-pool thread. If the probe succeeds it
    ''' clears the offline state and lowers StatusBoardForm.Counter to 2 if it was higher. It also
    ''' uploads saved offline updates and reloads the server settings unless that worker is busy. If
    ''' the probe fails it re-arms itself, so it keeps polling every g_CheckConnectionInterval until
    ''' the server is reachable.
    ''' </summary>
    Private Sub OfflineCacheCheckTask(StateObj As Object)
        Try
            offlineCounter = 0
            If g_ConnectionInteruption Then
                Dim netCheck As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
                If netCheck Is Nothing Then
                    g_ConnectionInteruption = False
                    SetConnectionMessage(False)
                    SetErrorMessage("")
                    If Not StatusBoardForm Is Nothing AndAlso StatusBoardForm.Counter > 2 Then
                        StatusBoardForm.Counter = 2
                    End If
                    If daBoard.CheckForSavedUpdates Then
                        o.DataAccess.UploadOfflineStatusUpdates()
                    End If
                    If Not bwLoadEIOBoardDBSettings.IsBusy Then
                        bwLoadEIOBoardDBSettings.RunWorkerAsync()
                    End If
                Else
                    Log.WriteLine(netCheck)
                    tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, Timeout.Infinite)
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Marshals to the UI thread when needed. With caching on, the banner text gets the age of the
    ''' cached status view, for example "message - Last refresh on 3/4 10:15". The visible argument
    ''' only shows or hides the banner.
    ''' </summary>
    Public Sub SetConnectionMessage(visible As Boolean)
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(Of Boolean)(AddressOf SetConnectionMessage), visible)
            Return
        End If
        Dim message As String = GlobalMessages.GetText(LabelMessages.ConnectionInterruptionMessage)
        If g_EnableOfflineCaching Then
            g_timeSinceOnline = daBoard.CheckCacheAge(DSName.StatusView)
            message = String.Format("{0} - {1} {2} {3}", message, GetText(LabelMessages.LastRefreshOn), g_timeSinceOnline.ToShortDateString, g_timeSinceOnline.ToShortTimeString())
        End If
        lblConnectionMessage.Text = message
        lblConnectionMessage.Visible = visible
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread when needed. A null, empty or whitespace message clears and hides
    ''' the label; any other text is shown.
    ''' </summary>
    Public Sub SetErrorMessage(msg As String)
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(Of String)(AddressOf SetErrorMessage), msg)
            Return
        End If
        If Not String.IsNullOrWhiteSpace(msg) Then
            lblErrorMessage.Text = msg
            lblErrorMessage.Visible = True
        Else
            lblErrorMessage.Text = ""
            lblErrorMessage.Visible = False
        End If
    End Sub
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()

        ' Subscribes to the base form's locked-screen event after the controls exist.
        AddHandler LockedScreenAppearing, AddressOf frmBase_LockedScreenAppearing

    End Sub

    ''' <summary>
    ''' Shows the lock screen over this form only while it is visible and not disposed.
    ''' </summary>
    Private Sub frmBase_LockedScreenAppearing(sender As Object, e As EventArgs)
        Try
            Log.WriteLine("frmBase_LockedScreenAppearing")
            If Not Me.IsDisposed AndAlso Me.Visible Then
                ShowLockedScreen()
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' First looks for the desktop app including its debug-host name. If the utility service
    ''' endpoint is not found, it retries without that name before showing the error.
    ''' </summary>
    Private Sub btnOpenApp_Click(sender As Object, e As EventArgs) Handles btnOpenApp.Click
        Try
            InternalOpenApp(True)
        Catch ex As ServiceModel.EndpointNotFoundException
            Try
                Log.WriteLine(ex, True)
                InternalOpenApp(False)
            Catch ex2 As Exception
                AdvMessageBox.Show(ex2)
            End Try
        Catch ex As Exception
            AdvMessageBox.Show(ex)
        End Try
    End Sub

    ''' <summary>
    ''' If the desktop app process is already running, it asks the app utility service to activate
    ''' the "desktop" app. Otherwise it starts the executable from a sibling folder and asks the
    ''' next clock ticks to rebuild the service subscription.
    ''' </summary>
    Private Sub InternalOpenApp(Optional vshostEnabled As Boolean = True)

        Dim exeName As String = "EIOBoard"
        Dim appProcess() As Process = Process.GetProcessesByName(exeName)


        If vshostEnabled AndAlso appProcess.Length = 0 Then
            appProcess = Process.GetProcessesByName(exeName & ".vshost")
        End If

        If appProcess.Length = 0 Then

            ' ExecutablePath includes the exe file name, so "..\..\" climbs to the parent of the
            ' program folder. Example: C:\A\B\app.exe resolves to C:\A\, and the application
            ' folder name is appended.
            Dim folderPath As String = Path.GetFullPath(Combine(Path.GetFullPath(Combine(Windows.Forms.Application.ExecutablePath, "..\..\")), "EIOBoard Application\"))

            Dim fullPath As String = folderPath & exeName & ".exe"

            Log.WriteLine(System.DateTime.Now.ToString() & ": Opening Desktop App: looking in location: " & fullPath)

            If File.Exists(fullPath) Then
                Process.Start(fullPath)
                ' Activates the new app in the background after 2 seconds so the UI thread does
                ' not wait; failures are only logged.
                Task.Run(Sub()
                             Try
                                 Thread.Sleep(2000)
                                 g_AppUtilityServiceClientManager.AppUtilityServiceClient.ActivateApp("desktop")
                             Catch ex As Exception
                                 Log.WriteLine(ex, True)
                             End Try
                         End Sub)
            Else
                Log.WriteLine(String.Format("[Warning]: Could not find EB App file '{0}'", fullPath))
            End If
            ' Forces a resubscription on the next clock tick and sets the countdown to 10 ticks.
            ResetServiceConnection = True
            checkUtilServiceIsHosted = 10


        Else
            Log.WriteLine(System.DateTime.Now.ToString() & ": Process found. Calling AppUtil Service")

            g_AppUtilityServiceClientManager.AppUtilityServiceClient.ActivateApp("desktop")
        End If

    End Sub

    ''' <summary>
    ''' Set to True to make the next clock tick rebuild the app utility service subscription.
    ''' InternalOpenApp sets it, and tmrCurrentTime_Tick clears it.
    ''' </summary>
    Public ResetServiceConnection As Boolean = True
    ''' <summary>
    ''' Tick countdown for the util service resubscription, used as a number. It starts at 5, is
    ''' reset to 30 after each rebuild or activation and to 10 after launching the desktop app.
    ''' </summary>
    Dim checkUtilServiceIsHosted As Object = 5
    Public UtilHost As ServiceHost
    ''' <summary>
    ''' Clock ticks counted while offline; it is cleared when online and by each run of
    ''' OfflineCacheCheckTask.
    ''' </summary>
    Dim offlineCounter As Integer = 0

    Private Sub frmMainScreen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Dim x As Integer = 1 + 1
    End Sub

    Private Sub frmMainScreen_Invalidated(sender As Object, e As InvalidateEventArgs) Handles Me.Invalidated

    End Sub
End Class
