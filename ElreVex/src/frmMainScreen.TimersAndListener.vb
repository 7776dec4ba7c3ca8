Imports SerialPortLibrary
Imports System.ServiceModel
Imports EioboardAppUtilityService.AppUtilityService
Imports System.ServiceModel.Description
Imports System.Management
Imports System.ComponentModel
Imports System.Threading
Imports DevExpress.XtraEditors
Imports System.Windows
Imports CefSharp

Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback, IHandleService
    'Variable used to tell MainScreen when a time was synced from server


    Public Sub EnableDoorTimerCom4()
        ' Opens the door on the Com4 port and starts tmrDoorTimerCom4, whose tick closes it again.
        ' "OA1" is always written; "OB1" is written only when g_DoorOpenBeep is set, and the close
        ' tick follows the same rule with the "0" commands. Any exception is only logged. If Write
        ' throws, the timer is never started, so nothing closes the door from here.
        Try
            Log.WriteLine($"Open Door for {Com4.PortName}")
            ' Set before any command goes out. It stays True through the open time and the close,
            ' and is cleared only by tmrDoorControlIgnoreCommsOff_Tick after the close tick starts
            ' that timer.
            g_SendingDoorControl = True
            Com4.Write("OA1")
            If g_DoorOpenBeep = True Then 'If beep enable,open buzzer
                g_SendingDoorControl = True
                Com4.Write("OB1")
            End If

            ' g_DoorOpenTime4 is in seconds and Interval is in milliseconds, so 5 gives 5000. A
            ' value of 0 or less makes Interval throw. The Catch logs that, and the door stays
            ' open with no timer to close it.
            tmrDoorTimerCom4.Interval = 1000 * g_DoorOpenTime4
            tmrDoorTimerCom4.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the Com1 door when its open time runs out. The timer is disabled only after the
    ''' writes succeed. If Write throws, the timer keeps running and the close is tried again on
    ''' each later tick.
    ''' </summary>
    Private Sub tmrDoorTimerCom1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDoorTimerCom1.Tick
        Try
            Log.WriteLine($"Close Door for {Com1.PortName}")
            g_SendingDoorControl = True
            Com1.Write("OA0")
            If g_DoorOpenBeep = True Then 'If beep enable,open buzzer
                g_SendingDoorControl = True
                Com1.Write("OB0")
            End If
            ' Makes the close run once per open; an open method enables the timer again.
            tmrDoorTimerCom1.Enabled = False
            ' Starts the ignore window. g_SendingDoorControl stays True until that timer ticks,
            ' not just until the close command is written.
            tmrDoorControlIgnoreCommsOff.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same close steps as the Com1 tick, for the Com2 port and its own timer.
    ''' </summary>
    Private Sub tmrDoorTimerCom2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDoorTimerCom2.Tick
        Try
            Log.WriteLine($"Close Door for {Com2.PortName}")
            g_SendingDoorControl = True
            Com2.Write("OA0")
            If g_DoorOpenBeep = True Then 'If beep enable,open buzzer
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
    ''' Same close steps as the Com1 tick, for the Com3 port and its own timer.
    ''' </summary>
    Private Sub tmrDoorTimerCom3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDoorTimerCom3.Tick
        Try
            Log.WriteLine($"Close Door for {Com3.PortName}")
            g_SendingDoorControl = True
            Com3.Write("OA0")
            If g_DoorOpenBeep = True Then 'If beep enable,open buzzer
                g_SendingDoorControl = True
                Com3.Write("OB0")
            End If
            tmrDoorTimerCom3.Enabled = False
            tmrDoorControlIgnoreCommsOff.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the door that EnableDoorTimerCom4 opened, using the same steps as the Com1 tick.
    ''' </summary>
    Private Sub tmrDoorTimerCom4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDoorTimerCom4.Tick

        Try
            Log.WriteLine($"Close Door for {Com4.PortName}")
            g_SendingDoorControl = True
            Com4.Write("OA0")
            If g_DoorOpenBeep = True Then 'If beep enable,open buzzer
                g_SendingDoorControl = True
                Com4.Write("OB0")
            End If
            tmrDoorTimerCom4.Enabled = False
            tmrDoorControlIgnoreCommsOff.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Ends the ignore window started by a serial close tick or by the relay tick. It clears the
    ''' shared g_SendingDoorControl flag and disables itself, so each window ends on one tick.
    ''' </summary>
    Private Sub tmrDoorControlIgnoreCommsOff_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDoorControlIgnoreCommsOff.Tick
        Try
            g_SendingDoorControl = False
            tmrDoorControlIgnoreCommsOff.Enabled = False
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the employee login form if none is active, then shows a green "communicating"
    ''' message and clears the typed user ID. Each line fetches the active form again, so all of
    ''' them act on the form that exists after the create step.
    ''' </summary>
    Private Sub CommunicatingWithServerMessage()
        Try
            If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then
                o.LoadForm.EmployeeLogin(Nothing)
            End If
            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.ForeColor = System.Drawing.Color.Green
            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Text = "Communicating with Server..."
            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Visible = True
            o.LoadForm.GetActiveEmployeeLoginForm().txtUserID.Text = ""
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Drives the normal login flow for a user ID that came from outside the form. When the locked
    ''' screen is showing, the unlock login form is loaded. Otherwise a login form is created only
    ''' if none is active. The flags and the user ID are then set on that form before its login
    ''' button handler runs.
    ''' </summary>
    Public Sub RequestPINForLogin(userID As String)
        Try
            If frmLocked.IsCurrentInstanceVisible Then
                o.LoadForm.EmployeeLoginUnlock()
            Else
                If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then
                    o.LoadForm.EmployeeLogin(Nothing)
                End If
            End If

            ' Force employee login form to go to pin mode
            o.LoadForm.GetActiveEmployeeLoginForm().blnEnterPINMode = False

            ' We know the PIN is needed, request it. Don't use login behavior
            ' settings. 
            o.LoadForm.GetActiveEmployeeLoginForm().blnRequestPINForExternalLogin = True

            ' Simulate just hitting login with no userID changes, and the
            ' employee login forms behavior should handle the rest. 
            o.LoadForm.GetActiveEmployeeLoginForm().txtUserID.Text = userID

            ' Called directly, not raised as a click, so the form's login logic runs at once on
            ' this thread with the flags set above. Me is passed as the sender.
            o.LoadForm.GetActiveEmployeeLoginForm().cmdLogin_Click(Me, EventArgs.Empty)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same setup as the "communicating" message but with red error text. There is no Try here, so
    ''' any failure reaches the caller.
    ''' </summary>
    Private Sub InvalidUserID()
        If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then
            o.LoadForm.EmployeeLogin(Nothing)
        End If
        o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.ForeColor = System.Drawing.Color.Red
        o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Text = "Sorry, that ID Is Not valid"
        o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Visible = True
        o.LoadForm.GetActiveEmployeeLoginForm().txtUserID.Text = ""
    End Sub

    ''' <summary>
    ''' Resets the prompt and leaves the label visible. ClearStatusMessage() resets it and hides it.
    ''' </summary>
    Private Sub ResetDefaultLabel()

        ClearStatusMessage(True)

    End Sub

    Private Sub ClearStatusMessage()
        ClearStatusMessage(False)
    End Sub


    ''' <summary>
    ''' Ensures a login form exists, then applies the standard "please enter your user ID" message
    ''' to its label.
    ''' </summary>
    Private Sub ClearStatusMessage(ByVal showLabel As Boolean)
        Try
            If o.LoadForm.GetActiveEmployeeLoginForm() Is Nothing Then
                o.LoadForm.EmployeeLogin(Nothing)
            End If

            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.PleaseEnterYourUserID, o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage, True)
            ' Set after ApplySettings, so showLabel decides visibility whatever the applied
            ' settings did.
            o.LoadForm.GetActiveEmployeeLoginForm().lblErrorMessage.Visible = showLabel

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the default screens first. Only when g_StartUpForm is "employee login", in any letter
    ''' case, is the login form put on top.
    ''' </summary>
    Private Sub ShowStartUpScreen()
        ' Showing default status screen. Passing shield screen as argument.
        ShowDefaultMainScreen(False, False, Nothing, False)
        ' ShowDefaultMainScreen method will show status,meeting room,building screens. But we need a screen on the top for showing start up screen as employeelogin/guestlogin.
        If Not g_StartUpForm = Nothing AndAlso Not g_StartUpForm Is "" AndAlso (g_StartUpForm.ToLower() = "employee login") Then
            ' A login form is loaded when the field is empty, disposed or hidden, so a live form
            ' that is already visible is reused.
            If EmployeeLoginForm Is Nothing OrElse EmployeeLoginForm.IsDisposed OrElse Not EmployeeLoginForm.Visible Then
                o.LoadForm.EmployeeLogin(Nothing)
            End If
            ' Checked again after the load, so the Activated handler is called by hand only on a
            ' live, visible form, with Nothing for both arguments.
            If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed AndAlso EmployeeLoginForm.Visible Then
                EmployeeLoginForm.frmEmployeeLogin_Activated(Nothing, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Disabled first, so this startup work runs on one tick only. Only the first existing form in
    ''' the listed order is brought to the front. The locked screen is shown after that, so it ends
    ''' up above that form.
    ''' </summary>
    Private Sub tmrShowStartupForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowStartupForm.Tick
        Try
            Log.WriteLine("tmrShowStartupForm_Tick")
            tmrShowStartupForm.Enabled = False

            ' Do this first, so that it becomes visible
            ' but won't be hidden by other forms such as
            ' the eio board or meating room display.
            If (Not EmployeeLoginForm Is Nothing) Then
                EmployeeLoginForm.BringToFront()
            ElseIf (Not GuestLoginForm Is Nothing) Then
                GuestLoginForm.BringToFront()
            ElseIf (Not StatusBoardForm Is Nothing) Then
                StatusBoardForm.BringToFront()
            ElseIf (Not HTMLStatusBoardForm Is Nothing) Then
                HTMLStatusBoardForm.BringToFront()
            ElseIf (Not MeetingRoomDisplayForm Is Nothing) Then
                MeetingRoomDisplayForm.BringToFront()
            ElseIf (Not AdminForm Is Nothing) Then
                AdminForm.BringToFront()
            End If

            ' Then, once the other forms are open, display the Locked screen
            ShowLockedScreenOnStartup()

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


    Private Sub StartFTRAuthentication()

    End Sub

    ''' <summary>
    ''' Runs three independent Try blocks, so a failure in the clock, cache or service step does not
    ''' stop the others. While timeChangedNotification is above zero, each tick uses up one unit and
    ''' shows the synced text. For example, 3 shows it for three ticks, then the plain time returns.
    ''' </summary>
    Private Sub tmrCurrentTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCurrentTime.Tick
        If g_ShowServerTime Then
            Try
                Dim str_Time = System.DateTime.Now.ToLongTimeString()

                If timeChangedNotification > 0 Then
                    timeChangedNotification -= 1
                    lblTime.Text = "Time synced from server {" & str_Time & "}"
                Else
                    lblTime.Text = str_Time
                End If

            Catch ex As Exception
                Log.WriteLine(ex, True)
                ' Nothing to be done here
            End Try
        End If

        'checks if the Connection Interuption status is true or false
        Try
            ' While offline, each tick adds one to offlineCounter. When it goes above
            ' g_CheckConnectionInterval / 500, the counter resets and the offline check timer
            ' fires once, at once. With an interval of 30000 the limit is 60, so the 61st tick
            ' triggers the check.
            If g_ConnectionInteruption Then
                offlineCounter += 1
                If offlineCounter > g_CheckConnectionInterval / 500 Then
                    offlineCounter = 0
                    tmrOfflineCacheCheck.Change(0, Timeout.Infinite)

                End If
                ' Kept at zero while offline, so the cache refresh count starts over after
                ' reconnecting.
                g_TicksSinceLastStatusCacheUpdate = 0
                SetConnectionMessage(True)
            Else
                offlineCounter = 0
                ' Online ticks are counted only when offline caching is on and no StatusBoardForm
                ' exists. When the count equals g_TicksForStatusCacheUpdate, all view data is
                ' fetched in one call. A target of 0 or less is never equalled after the first
                ' increment, so no refresh happens.
                If g_EnableOfflineCaching AndAlso (StatusBoardForm Is Nothing) Then 'at this time we will not run any offline operations on the status boards
                    g_TicksSinceLastStatusCacheUpdate += 1
                    If g_TicksSinceLastStatusCacheUpdate = g_TicksForStatusCacheUpdate Then
                        Dim dta As DataSet() = daBoard.GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats_Async(g_OrganizationSys, g_DefaultView, 15000)
                        ' The seven result sets are cached by fixed index, 0 through 6. When the
                        ' call returns Nothing nothing is saved, but the count still resets, so
                        ' the next try waits a full cycle.
                        If Not dta Is Nothing Then
                            SaveToCache(DAEIOBoard.DSName.View_VCustomColumns_User, dta(0))
                            SaveToCache(DAEIOBoard.DSName.View_VCustomColumns_VGroup, dta(1))
                            SaveToCache(DAEIOBoard.DSName.View_VCustomColumns_VStatus, dta(2))
                            SaveToCache(DAEIOBoard.DSName.View_VCustomColumns_VUser, dta(3))
                            SaveToCache(DAEIOBoard.DSName.VCustomColumns_Settings, dta(4))
                            SaveToCache(DAEIOBoard.DSName.VCustomColumns_OrgSettings, dta(5))
                            SaveToCache(DAEIOBoard.DSName.VCustomColumns_DTFormat, dta(6))
                        End If
                        g_TicksSinceLastStatusCacheUpdate = 0
                    End If
                Else
                    g_TicksSinceLastStatusCacheUpdate = 0
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex, True)
            ' Only a lost-connection error changes state. It marks the board offline and schedules
            ' a single run of the offline check after g_CheckConnectionInterval milliseconds; a
            ' period of -1 means it does not repeat.
            If DAEIOBoard.DABoard.IsConnectionLostException(ex) Then
                Log.WriteLine($"[{ DateTime.Now.ToString()}]Connection error: MainScreen CurrentTime tick GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats_Async")
                g_ConnectionInteruption = True
                tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
            End If
        End Try

        Try

            ' Re-subscribes to the app utility service when the countdown reaches zero or when
            ' ResetServiceConnection is set. Both are reset before the calls, so a failure waits
            ' the full count and does not retry on the next tick. The new InstanceContext(Me)
            ' routes callbacks to this form. With a count of 30, a reconnect happens every 31
            ' ticks.
            If g_ShowOpenAppButton = True Then 'this if will help when VSVAllowed = true but ShowOpenAppButton = false
                If checkUtilServiceIsHosted = 0 OrElse ResetServiceConnection Then
                    checkUtilServiceIsHosted = 30
                    ResetServiceConnection = False
                    g_AppUtilityServiceClientManager.AppUtilityServiceClient.Unsubscribe()
                    g_AppUtilityServiceClientManager.SetInstanceContext(New InstanceContext(Me))
                ElseIf checkUtilServiceIsHosted > 0 Then
                    checkUtilServiceIsHosted -= 1
                End If
            End If
        Catch ex As System.ServiceModel.EndpointNotFoundException
            ' An unreachable endpoint is logged with the second argument False, unlike the other
            ' errors in this handler, and the countdown already set above still applies.
            Log.WriteLine("No endpoint was found for the app utility service, meaning it is likely not running.", False)
        Catch ex As Exception
            Log.WriteLine(ex, True)
        End Try

        Try

            ' Same countdown and re-subscribe steps as the app utility block, using the mustering
            ' client and its own counter and reset flag.
            If g_ShowOpenMusteringButton = True Then
                If checkUtilServiceIsHostedForMustering = 0 OrElse ResetServiceConnectionForMustering Then
                    checkUtilServiceIsHostedForMustering = 30
                    ResetServiceConnectionForMustering = False
                    g_AppUtilityServiceClientManagerForMustering.AppUtilityServiceClient.Unsubscribe()
                    g_AppUtilityServiceClientManagerForMustering.SetInstanceContext(New InstanceContext(Me))
                ElseIf checkUtilServiceIsHostedForMustering > 0 Then
                    checkUtilServiceIsHostedForMustering -= 1
                End If
            End If

        Catch ex As System.ServiceModel.EndpointNotFoundException
            Log.WriteLine("No endpoint was found for Mustering, meaning Mustering is likely not running.", False)
            ' Keeps the next mustering retry 30 ticks away after an unreachable endpoint.
            checkUtilServiceIsHostedForMustering = 30
        Catch ex As Exception
            Log.WriteLine(ex, True)
        End Try
    End Sub


    Private Sub cmdEmployeeLogin_GotFocus(sender As Object, e As System.EventArgs) Handles cmdEmployeeLogin.GotFocus

    End Sub
    ''' <summary>
    ''' True only when the channel, the transfer object and its marshalled reference are all set.
    ''' StartListen sets all three, and StopListen clears all three when it completes.
    ''' </summary>
    Public Function IsPunchChannelOpened() As Boolean
        'to check if the tcp channel to listen to punchprogram is opened
        Return (mi_Service IsNot Nothing) AndAlso (mi_Transfer IsNot Nothing) AndAlso (mi_Channel IsNot Nothing)
    End Function
    ''' <summary>
    ''' Tears down what StartListen built, then sets all three fields to Nothing so the method can
    ''' be called again. If any step throws, the later steps and the Nothing assignments are skipped
    ''' and the exception is only logged.
    ''' </summary>
    Public Sub StopListen()
        Try
            If (Not (mi_Service Is Nothing)) Then
                System.Runtime.Remoting.RemotingServices.Unmarshal(mi_Service)

            End If
            If (Not (mi_Transfer Is Nothing)) Then
                System.Runtime.Remoting.RemotingServices.Disconnect(mi_Transfer)

            End If
            If (Not (mi_Channel Is Nothing)) Then
                System.Runtime.Remoting.Channels.ChannelServices.UnregisterChannel(mi_Channel)

            End If
            mi_Service = Nothing
            mi_Transfer = Nothing
            mi_Channel = Nothing
        Catch ex As Exception
            Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))

        End Try
    End Sub
    ''' <summary>
    ''' StopListen runs first so the named TCP channel is never registered twice. The setting check
    ''' comes after it, so calling this with the setting off leaves nothing listening.
    ''' </summary>
    Public Sub StartListen()
        'Call the StopListen to be sure
        'we are listening only once, and
        'only if we pressed the stopListen
        'button previously
        StopListen()
        'then start the channel
        Try
            If g_AllowPunchSoftwareToRefreshStatusView = False Then
                Return
            End If

            ' The channel is built from a property table holding the configured port and a fixed
            ' channel name.
            Dim props As IDictionary = New Hashtable()
            props("port") = RemotingTCPPort
            props("name") = "KioskPunchTCPChannel"

            'Set up a new channel
            mi_Channel = New System.Runtime.Remoting.Channels.Tcp.TcpChannel(props, Nothing, Nothing)
            'register the channel
            System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel(mi_Channel, False)
            'Set up the remoting transfer
            'object (Static kind of remoting)

            mi_Transfer = New Remote.cTransfer()
            'establish Service
            mi_Service = System.Runtime.Remoting.RemotingServices.Marshal(mi_Transfer, "KioskRefreshService")

            ' set the event handler
            AddHandler mi_Transfer.ev_SlaveCall, New Remote.cTransfer.del_SlaveCall(AddressOf OnMasterEvent)

        Catch ex As Exception
            ' A failure part way through setup is undone by StopListen, so IsPunchChannelOpened
            ' does not report a half-built channel.
            Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))
            StopListen()
        End Try

    End Sub

    ''' <summary>
    ''' Lets OnMasterEvent call itself again on the form's thread through Invoke.
    ''' </summary>
    Public Delegate Function OnMasterEventDelegate(ByVal k_Action As Remote.kAction) As Remote.kResponse
    ''' <summary>
    ''' Handles a refresh request from the punch program. A call from another thread is marshalled
    ''' to the form thread, and that inner call's response is returned. While mb_WaitButton is set,
    ''' a busy message is returned and nothing refreshes.
    ''' </summary>
    Public Function OnMasterEvent(ByVal k_Action As Remote.kAction) As Remote.kResponse
        Try
            If Me.InvokeRequired Then
                Return CType(Me.Invoke(New OnMasterEventDelegate(AddressOf OnMasterEvent), New Object() {k_Action}), Remote.kResponse)
            End If

            Dim k_Response As Remote.kResponse
            k_Response = New Remote.kResponse
            If mb_WaitButton Then
                k_Response.s_Result = "Sorry! Slave is currently busy." & vbCrLf & "Try again later"
                Return k_Response
            Else
                ' Any non-empty command triggers a refresh. The classic board refreshes by setting
                ' its Counter to 1, the HTML board by asking for an immediate refresh. "OK" is
                ' returned even when no board exists, the command is empty or the refresh throws.
                If Not String.IsNullOrEmpty(k_Action.s_Command) Then
                    'here goes the refresh command from the punch program
                    Try
                        If Not StatusBoardForm Is Nothing Then
                            StatusBoardForm.Counter = 1
                        Else
                            If HTMLStatusBoardForm IsNot Nothing Then
                                HTMLStatusBoardForm.SetImmediateRefresh(True)
                            End If
                        End If
                    Catch ex As Exception
                        Log.WriteLine(String.Format("[TCP/IP Exception] {0}", ex))
                    End Try
                End If
                k_Response.s_Result = "OK"
                Return k_Response
            End If

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        ' Reached only when the outer Try catches. The response is returned with no result text
        ' set.
        Return New Remote.kResponse
    End Function

    ''' <summary>
    ''' Closing the main form runs the program's own exit steps before ending the WinForms message
    ''' loop.
    ''' </summary>
    Private Sub frmMainScreen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Main.ApplicationExit()

        System.Windows.Forms.Application.Exit()

    End Sub

    Private Sub frmMainScreen_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then

        End If
    End Sub

    ''' <summary>
    ''' CheckNetwork_Async returns Nothing when the network check passes. Any other value marks the
    ''' board offline, schedules one offline check and keeps the resources screen closed, showing
    ''' the offline message instead.
    ''' </summary>
    Private Sub cmdResources_Click(sender As Object, e As System.EventArgs) Handles cmdResources.Click
        Try
            Dim err As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            Dim success As Boolean = (err Is Nothing)
            If Not err Is Nothing Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                g_ConnectionInteruption = True
                Log.WriteLine($"[{ DateTime.Now.ToString()}]Connection error: Failed NetCheck in MainScreen Resources click")
                Log.WriteLine(err)
            End If
            If success Then
                g_ConnectionInteruption = False
                o.LoadForm.MeetingRoomDisplay(Nothing)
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
    ''' Runs on the BackgroundWorker thread and returns three DataSets through e.Result. A blank
    ''' server name cancels the work. Exceptions are only logged, so the completed handler gets no
    ''' Error and a Nothing result.
    ''' </summary>
    Private Sub bwLoadEIOBoardDBSettings_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadEIOBoardDBSettings.DoWork

        Try
            If Not Trim(g_strEIOBoardServer) = "" Then
                ' UTC minus local time, in whole minutes. For example, a local zone five hours
                ' behind UTC gives 300, and one two hours ahead gives -120.
                Dim offsetMinutes As Integer = CInt(Math.Round((DateTime.UtcNow - DateTime.Now).TotalMinutes))

                'New security settings to optimize windows authentication requests.  No longer manually specifiying the ID and password done in the distant past.
                o.DataAccess.SetWebServiceURL()
                ' The upper bound is 2, so the array has three slots, 0 to 2.
                Dim ds() As DataSet = New DataSet(2) {}

                'Need to call both at the same time to save one trip back to the server.  This will also reduce time on the loading.
                g_strSQL = "EXEC eb_GetAvailableStatuses @OrganizationSys = " & g_OrganizationSys & Environment.NewLine
                ' Statuses, locations, server time with its offset, and locales are sent as one
                ' batch, so a single request fills ds(0) with several tables.
                g_strSQL &= " EXECUTE eb_GetOrganizationLocations " & g_OrganizationSys & Environment.NewLine
                g_strSQL &= " SELECT datediff(mi,getdate(),GetUTCDate())AS ServerTimeZoneOffset , GetDate() As ServerTime" & Environment.NewLine 'Get Server and Local Datetime
                g_strSQL &= " EXEC eb_GetLocales " & Environment.NewLine 'Gets all locales whether enabled or not so we can later check if support is available.

                'When DeviceInfoSys is 0 then the EIO Board PC has been recently installed for the
                'first time. At this time, we will not try to pick up and stay on a locale for the user but will
                'just use english as the product locale.
                If g_DeviceInfoSys = 0 Then
                    ' Device info is added to the batch only while g_DeviceInfoSys is 0. The BIOS
                    ' serial is passed through DBIn before it is joined into the SQL.
                    g_strSQL &= "EXEC eb_GetDeviceInfo @BiosID = " & o.DataAccess.DBIn(GetBiosSerialNumber(), False, False, False, False) & ", @OrganizationSys = " & g_OrganizationSys & Environment.NewLine
                End If

                ' The offline path fills ds(0) and ds(1) from the cache and leaves ds(2) as
                ' Nothing. The cached-data query is built here but not sent.
                If g_EnableOfflineCaching AndAlso g_ConnectionInteruption Then
                    'To check why this is not done when we get in this function from cmdResources_click, see Main.GetEIOBoardDBSettings() where we check if connection has been closed
                    ds(0) = LoadFromCache(DAEIOBoard.DSName.ScreeningOptions)

                    g_strSQL = "EXEC eb_CheckCachedData @LastCachedTime =" & o.DataAccess.DBInDate(Caching.CacheTime) & ", " &
                    " @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ", " &
                    " @TimeZoneOffset= " & o.DataAccess.DBInNum(offsetMinutes, False) ' Include the value for timezoneoffset

                    ds(1) = LoadFromCache(DAEIOBoard.DSName.User)
                Else
                    ' Called only on the online path, before the queries are sent.
                    SetConnectionMessage(False)

                    ' The online path makes three requests in this order: the batch, the
                    ' cached-data check since Caching.CacheTime, and the screening settings for
                    ' the active question profile. g_strSQL is shared and ends up holding the last
                    ' statement.
                    ds(0) = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)


                    g_strSQL = "EXEC eb_CheckCachedData @LastCachedTime =" & o.DataAccess.DBInDate(Caching.CacheTime) & ", " &
                        " @OrganizationSys = " & o.DataAccess.DBInNum(g_OrganizationSys, False) & ", " &
                        " @TimeZoneOffset= " & o.DataAccess.DBInNum(offsetMinutes, False) ' Include the value for timezoneoffset

                    ds(1) = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)
                    g_strSQL = "EXEC GetScreeningSetting @QuestionProfileSys=" & o.DataAccess.DBInNum(g_ActiveQuestionProfile, False)
                    ds(2) = o.DataAccess.LoadSQLFromWeb_Async(g_strSQL)

                    ' Door control settings are reloaded from the registry only online and only
                    ' when both door control and the Ethernet relay are enabled.
                    If g_DoorControl AndAlso g_EthernetRelayDoorCtlEnabled Then
                        Call frmAdmin.LoadDoorControlSettingsFromRegistry()
                    End If

                End If

                e.Result = ds
            Else
                ' Reached when the server name is empty or only spaces.
                e.Cancel = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub


End Class
