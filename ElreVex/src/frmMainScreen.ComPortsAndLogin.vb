' Turns input from up to four serial-port card readers into user IDs and drives the kiosk login,
' enrollment, status-board and door-control paths that follow. Each port's DataReceived handler
' passes its port and configured device option to COMDataReceived, which runs off the UI thread
' and so reaches forms through Invoke. Reads without a carriage return are held per port in
' _comPartialCodes and joined to the next read from that port. A finished ID goes to the card
' enrollment form, to the ID assignment form, or onto UserIdQueue for later login handling. The
' status board loads through a BackgroundWorker that picks cached or live views depending on a
' network check.
#Region "Imports... "

Imports DAEIOBoard
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports HelperLibrary

#End Region

Partial Public Class frmMainScreen
    Inherits ElreVex.frmBase
    Implements TrayServiceReference.IEBServiceCallback
    Implements IHandleService

#Region "Variable Definitions... "

    ''' <summary>
    ''' Keyed by port name, this holds text from a read that had no carriage return until the same
    ''' port's next read completes it. It is locked on every access because the four ports' handlers
    ''' can run at the same time on different threads.
    ''' </summary>
    Private ReadOnly _comPartialCodes As New System.Collections.Generic.Dictionary(Of String, String)

#End Region

#Region "COM Port Stuff"

    Public Sub ClosePorts()
        ' The flag is raised before any port is closed. Each port is closed only if it exists and
        ' is open, so calling this twice or with unassigned ports does nothing more.
        _portsClosing = True
        If (Com1 IsNot Nothing AndAlso Com1.IsOpen) Then Com1.Close()
        If (Com2 IsNot Nothing AndAlso Com2.IsOpen) Then Com2.Close()
        If (Com3 IsNot Nothing AndAlso Com3.IsOpen) Then Com3.Close()
        If (Com4 IsNot Nothing AndAlso Com4.IsOpen) Then Com4.Close()
    End Sub

    Public Sub setCursorToWait()
        Try
            ' Cursor.Current is set here and in setCursorToNormal on the UI thread, which is why
            ' COMDataReceived reaches them through Invoke.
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

    Public Sub Com1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com1.DataReceived
        Try
            ' All four handlers share this pattern: they pass their own port and option into the
            ' common routine and log any exception so that it does not escape the serial event
            ' thread.
            COMDataReceived(Com1, g_Com1Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub Com2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com2.DataReceived
        Try
            COMDataReceived(Com2, g_Com2Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub Com3_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com3.DataReceived
        Try
            COMDataReceived(Com3, g_Com3Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub Com4_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Com4.DataReceived
        Try
            COMDataReceived(Com4, g_Com4Option)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Device options that are neither the binary reader nor the three text readers leave strUserID
    ''' empty. In that case only the enrollment hand-off or the "Nothing to do" log entry follows.
    ''' </summary>
    Sub COMDataReceived(ByVal Com As SerialPort, ByVal DeviceType As UShort)
        Dim strRead As String
        Dim intCR As Integer
        Dim intFound As Integer = -1
        Dim strPartialCode As String = ""
        Dim strThisCode As String = ""
        Dim strUserID As String = ""
        ' The parser is used only when the read contains one of the ANSI markers checked below.
        Dim idParser As Sytaria.IDCheck.SytariaIDParser = New Sytaria.IDCheck.SytariaIDParser()

        Log.WriteLine($"{Com.PortName}: DataReceived")

        ' In identification mode the wait cursor shows before anything else is done. Outside quick
        ' sign-in mode, a card is ignored while another is being processed. A visible logged-in
        ' session is closed and the login click is replayed before the card is read, and guest
        ' users stop here.
        If COMMode = COMReceivedMode.Identification Then
            Try
                MainScreenForm.Invoke(New myDelegate(AddressOf setCursorToWait))
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try
            If Not g_QuickSignInOut Then
                'Logic from Sign In Out only
                If processingCard Then
                    Exit Sub
                End If
                If AssignIDForm Is Nothing AndAlso Not g_SendingDoorControl Then
                    If o.CurrentUser.LoggedIn AndAlso Not LoggedInForm Is Nothing AndAlso LoggedInForm.Visible Then
                        Try
                            LoggedInForm.Invoke(New myDelegate(AddressOf LoggedInForm.CloseAll))
                        Catch ex As Exception
                            Log.WriteLine(ex)
                        End Try
                        lblErrorMessage.Invoke(New cmdEmployeeLoginDelegate(AddressOf cmdEmployeeLogin_Click), New Object() {Nothing, Nothing})
                    End If
                    If o.CurrentUser.Guest Then
                        Exit Sub
                    End If
                    'End of Sign In Out logic
                End If
                ' The port is read only after this 200 ms pause.
                Thread.Sleep(200)
            End If
        End If

        If DeviceType = COMM_OPTION_BIOSCRYPT Then
            strUserID = ReadBinaryInput(Com)
        ElseIf DeviceType = COMM_OPTION_PCPROX OrElse DeviceType = COMM_OPTION_MAGREADER OrElse DeviceType = COMM_OPTION_HID Then
            strRead = Com.ReadExisting
            SyncLock _comPartialCodes
                If _comPartialCodes.ContainsKey(Com.PortName) Then
                    ' Leading line feeds are removed so that the LF of a CR LF pair split across
                    ' two reads does not become the first character of the next ID.
                    strPartialCode = _comPartialCodes(Com.PortName).TrimStart(ControlChars.Lf)
                    _comPartialCodes.Remove(Com.PortName)
                End If
            End SyncLock
            ' InStr is 1-based and returns 0 when no CR is present, so zero means "no complete
            ' code in this read".
            intCR = InStr(strRead, vbCr)
            ' Logs the UTF-16 bytes of the raw read as hyphen-separated hex, which makes control
            ' characters such as CR, LF and record separators visible in the log.
            Dim T As String = BitConverter.ToString(System.Convert.FromBase64String(System.Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(strRead))))
            Log.WriteLine($"Raw Hex Data: {T}")
            Log.WriteLine($"Raw Data: {strRead}")
            ' Each InStr returns 0 or a position, so the sum is nonzero when any marker is
            ' present; for example "r@" at position 5 with no other marker gives 5. Any nonzero
            ' value routes the read to the ID-card parser instead of line-based parsing.
            intFound = InStr(1, strRead, "@" + vbLf + ChrW(30) + vbCr + "ANSI", vbBinaryCompare) + InStr(1, strRead, "@" + vbLf + ChrW(28) + vbCr + "ANSI", vbBinaryCompare) + InStr(1, strRead, "r@", vbBinaryCompare) + InStr(1, strRead, "r @", vbBinaryCompare) + InStr(1, strRead, "@  ANSI", vbBinaryCompare) + InStr(1, strRead, "@" + vbLf + vbCr + "ANSI", vbBinaryCompare) + InStr(1, strRead, "@" + vbCr + vbLf + "ANSI", vbBinaryCompare) + InStr(1, strRead, "@" + vbCr + "ANSI", vbBinaryCompare) + InStr(1, strRead, "@" + vbLf + "ANSI", vbBinaryCompare)
            ' When only 2D barcodes are accepted, a read with no marker is rejected at once, even
            ' if it contains a carriage return.
            If (intFound = 0) And g_2DBarcodesOnly Then
                Dim message As String = "Unable to read id card. Please try again."
                AdvMessageBox.Show(message, "Error Reading ID", AdvMessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf (intCR <> 0) And (intFound = 0) Then
                'Parse the number received
                Do Until intCR = 0
                    'Get the code
                    strThisCode = Mid$(strRead, 1, intCR - 1)
                    ' Each loop pass cuts one CR-terminated code off the front; e.g. stored
                    ' partial "9" and read "123<CR>45<CR>" yields "9123" and then "45". Only the
                    ' last complete code stays in strUserID.
                    strRead = Mid$(strRead, intCR + 1)
                    strPartialCode = strPartialCode + strThisCode

                    strUserID = strPartialCode
                    'Reset the partial code
                    strPartialCode = ""

                    If DeviceType = COMM_OPTION_PCPROX OrElse DeviceType = COMM_OPTION_HID Then
                        strUserID = strUserID
                    ElseIf DeviceType = COMM_OPTION_MAGREADER Then
                        ' Magnetic-stripe data goes through GetMagUserID, while proximity and HID
                        ' codes are used as read.
                        strUserID = GetMagUserID(strUserID)
                    End If

                    intCR = InStr(1, strRead, vbCr, vbBinaryCompare)
                Loop
            ElseIf intFound = 0 Then
                ' With no CR and no marker, the whole read is added to any earlier fragment and
                ' stored under this port until a terminating CR arrives.
                strPartialCode = strPartialCode + strRead
                SyncLock _comPartialCodes
                    _comPartialCodes(Com.PortName) = strPartialCode
                End SyncLock

            ElseIf idParser.ParseData("", strRead, "") Then
                InvokeIDCardParsed(idParser)
            End If
        End If

        ' During enrollment the captured value goes to the enrollment form on the UI thread, even
        ' when it is empty.
        If COMMode = COMReceivedMode.Enrollment AndAlso CardEnrollmentForm IsNot Nothing Then
            lblErrorMessage.Invoke(New UserIDCapturedFromCom(AddressOf UserIDCaptured), New Object() {strUserID})
        ElseIf FPAuthenticationHandlers.ActiveForm IsNot CardEnrollmentForm Then
            ' "0" and the empty string both mean no usable ID was read.
            If strUserID <> "0" AndAlso strUserID <> "" Then
                If g_SerialStripLeadingDigit Then
                    ' Drops the first character, e.g. "41234" becomes "1234".
                    strUserID = Mid(strUserID, 2)
                End If

                If Not AssignIDForm Is Nothing Then
                    Try
                        ' The ID is stored on the current user before AssignID is invoked, so that
                        ' the assignment form reads the new value.
                        o.CurrentUser.UserID = strUserID
                        o.CurrentUser.UserIdChanged = True
                        AssignIDForm.txtUserID.Invoke(New myDelegate(AddressOf AssignID))
                    Catch ex As Exception
                        Log.WriteLine(ex)
                    End Try
                Else
                    ' Without an assignment form the ID is queued with its port and device option.
                    ' The lock guards the queue because several port handlers may enqueue at once.
                    Dim uiq As New UserIdQueueItem
                    uiq.PortName = Com.PortName
                    uiq.UserId = strUserID
                    uiq.ComOption = DeviceType
                    SyncLock UserIdQueue
                        UserIdQueue.Enqueue(uiq)
                    End SyncLock
                End If
            Else
                Log.WriteLine($"Exiting: Nothing to do; string UserID is: {strUserID}")
            End If
            Cursor.Current = Cursors.Default
        End If

        Try
            ' Restores the cursor set at the start of identification mode; this runs on every path
            ' that reaches the end of the routine.
            MainScreenForm.Invoke(New myDelegate(AddressOf setCursorToNormal))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Sub

#End Region

#Region "COM Port Functions"

    Private Sub ComDeviceInit(ComDevice As SerialPort, ComOption As Integer)
        Try
            ' Only the three text-based readers get settings here: 9600 baud. Other options,
            ' including the disabled one, leave the port unchanged.
            Select Case ComOption
                Case COMM_OPTION_NONE ' Disabled
                Case COMM_OPTION_PCPROX, COMM_OPTION_MAGREADER, COMM_OPTION_HID
                    ComDevice.BaudRate = 9600
            End Select
        Catch ex As Exception
            Log.WriteLine(ex)
            ' Errors appear on screen only in reader debug mode and for an enabled device;
            ' otherwise they are only logged.
            If (ComOption <> COMM_OPTION_NONE) AndAlso (g_blnReaderDebugMode) Then
                AdvMessageBox.Show("Error Opening ComDevice: " + ex.Message, "Error", AdvMessageBoxIcon.Error)
            End If
        End Try
    End Sub
#End Region

#Region "Login, Enrollment, & User Assignment"
    ''' <summary>
    ''' Shows a username/password dialog carrying the card ID. Only an OK result goes on to Login
    ''' with the same card, port and device option.
    ''' </summary>
    Private Sub ShowUserNamePasswordFomForCardEnrollment(strUserID As String, portName As String, g_ComOption As Integer)
        Try
            UsernamePasswordLoginForm = New frmUserNamePasswordLogin
            UsernamePasswordLoginForm.FormType = 0
            UsernamePasswordLoginForm.CardID = strUserID
            Dim dialogResult = UsernamePasswordLoginForm.ShowDialog()
            If dialogResult = Windows.Forms.DialogResult.OK Then
                Login(strUserID, portName, g_ComOption)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Function Login(ByVal strUserID As String, portName As String, g_ComOption As Integer) As Boolean
        Dim retVal As Boolean = False
        Dim bLogin As Boolean = False
        ' In PIN-only mode the card ID goes in the third CheckLogin argument. Otherwise it is the
        ' first argument with the fixed "1111", and face-scanner input sets the last flag and is
        ' also written to the face scanner log.
        If g_blnValidateUserLoginAgainstUserPINOnly Then
            bLogin = CheckLogin("", 0, strUserID, True, True, True, False)
        Else
            If g_ComOption = COMM_OPTION_FACE_SCANNER Then
                FaceScannerLog.WriteLine($"Checking Login for BiometricID: {strUserID}")
                bLogin = CheckLogin(strUserID, 0, "1111", True, False, False, True)
            Else
                bLogin = CheckLogin(strUserID, 0, "1111", True, False, False, False)
            End If
        End If

        'If another person is trying to use the tablet for login even though the screen is locked, cancel the login
        If bLogin AndAlso
           o.CurrentUser.UserTypeSys <> 1 AndAlso
           frmLocked.IsCurrentInstanceVisible Then
            bLogin = False
            Log.WriteLine("Visitor/Patient login is canceled as the system is locked.")
        End If

        ' The return value is True only when DoLoginSuccess has run. A failure, including the
        ' lock-screen cancellation above, clears g_CardSwiped.
        If bLogin Then
            DoLoginSuccess()
            retVal = True

        Else
            'Login failed, so clear out the card id
            g_CardSwiped = False
        End If
        Return retVal
    End Function

    Private Sub UserIDCaptured(ByVal userID As String)
        Try
            ' Invoked on the UI thread by COMDataReceived during enrollment.
            CardEnrollmentForm.CardCaptured(userID)
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrErrorMessage_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrErrorMessage.Tick
        Try
            ' Disabling the timer first makes it fire once per start, clearing the error message a
            ' single time.
            tmrErrorMessage.Enabled = False
            SetErrorMessage("")
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub DoLoginSuccess()
        Try
            ' Each Invoke here runs the UI work on the thread owning the label, because this is
            ' reached from serial-port processing.
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Invoke(New myDelegate(AddressOf ClearStatusMessage))
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
        Try
            ' When the lock screen is up and audit by the unlocking user is enabled, the lock
            ' screen is closed and a new session started. Its user and session identifiers are
            ' then copied onto frmLocked instead of opening the logged-in form.
            If frmLocked.IsCurrentInstanceVisible AndAlso g_ScreenLockingUponUnlockScreenUseAuthUserForAuditTrail Then
                lblErrorMessage.Invoke(New MethodInvoker(AddressOf CloseLockAndUnlockScreen))
                o.DataAccess.SetLogginSession()
                frmLocked.UserSys = o.CurrentUser.UserSys
                frmLocked.lngSessionSys = o.CurrentUser.lngSessionSys
            Else
                lblErrorMessage.Invoke(New closeAllDelegate(AddressOf CloseAllFormsAfterLoggingIn), New Object() {True})
                lblErrorMessage.Invoke(New myDelegate(AddressOf ShowLoggedInForm))
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub CloseLoginForm()
        ' From another thread the call is re-queued onto the UI thread with BeginInvoke, as long
        ' as the form still has a live handle. On the UI thread the login form is closed if it is
        ' still alive, and the reference is always cleared.
        If Me.InvokeRequired AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            Dim d As New Action(AddressOf CloseLoginForm)
            Me.BeginInvoke(d)
        Else
            If Not EmployeeLoginForm Is Nothing AndAlso Not EmployeeLoginForm.IsDisposed Then
                EmployeeLoginForm.Close()
            End If
            EmployeeLoginForm = Nothing
        End If
    End Sub

    Private Sub ShowLoggedInForm()
        Try
            ' Guests without user-login rights get the guest confirmation. A pending event edit or
            ' reservation opens the event editor, which a guest cannot do. Every other user gets a
            ' login session and the logged-in screen.
            If o.CurrentUser.Guest AndAlso Not g_GuestUseUserLogin Then
                o.LoadForm.GuestConfirmation(ShouldDoSignIn())
            ElseIf o.CurrentResource.ResourceEventEditInProcess OrElse o.CurrentResource.ResourceReservationInProcess Then
                If o.CurrentUser.Guest Then
                    SetErrorMessage("User is not authorized to login")
                Else
                    o.LoadForm.AddEditEvent(o.CurrentResource.SelectedResource, o.CurrentResource.SelectedEvent)
                    ClearResource()
                End If
            Else
                'Visitor/Patient/Employee is logging in here
                o.DataAccess.SetLogginSession()
                o.LoadForm.LoggedIn()
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

#End Region

    Private Sub cmdGuestSignInOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuestSignInOut.Click
        Try
            ' CheckNetwork_Async returns Nothing on success and an error object otherwise. On
            ' failure the offline check timer is set to fire once after the configured interval,
            ' since a period of -1 stops repeats.
            Dim ex As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
            Dim bln As Boolean = ex Is Nothing
            If ex IsNot Nothing Then
                MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
                g_ConnectionInteruption = True
                Log.WriteLine($"[{Date.Now.ToString}]Connection error: Failed net check on MainScreen for GuestSignInOut")
                Log.WriteLine(ex)
            End If
            If bln Then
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

    Private Sub cmdStatusBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatusBoard.Click
        DoStatusBoardClick()
    End Sub

    Private Sub DoStatusBoardClick()
        ' RunWorkerAsync throws on a busy worker, so a second click during loading is ignored.
        If bwLoadViews.IsBusy Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        bwLoadViews.RunWorkerAsync()
    End Sub

    Private Sub bwLoadViews_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadViews.DoWork

        Dim dsTemp As DataSet = Nothing
        ' Runs on the worker thread. A failed network check with offline caching enabled loads
        ' views from the cache; any other case queries the default view live.
        Dim ex As Object = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
        If ex IsNot Nothing Then
            MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1)
            g_ConnectionInteruption = True
            Log.WriteLine($"[{Date.Now.ToString}]Connection error: Failed NetCheck in MainScreen LoadViews")
            Log.WriteLine(ex)
        Else
            g_ConnectionInteruption = False
        End If

        If g_EnableOfflineCaching AndAlso g_ConnectionInteruption Then
            dsTemp = LoadFromCache(DSName.Views)
        Else
            SetConnectionMessage(False)
            dsTemp = daBoard.Views_GetByViewSys_Async(g_DefaultView, g_LoadAsyncTimeout)
        End If

        e.Result = dsTemp

        ' Cancellation is checked only after the result has been assigned, so a cancelled run
        ' still does the full load.
        If bwLoadViews.CancellationPending = True Then
            e.Cancel = True
        End If

    End Sub

    Private Sub bwLoadViews_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadViews.RunWorkerCompleted

        Try
            ' When called from another thread the handler re-posts itself to the UI thread with
            ' the same arguments.
            If Me.IsDisposed Then Exit Sub

            If Me.InvokeRequired Then
                Dim d As New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bwLoadViews_RunWorkerCompleted)
                Me.BeginInvoke(d, New Object() {sender, e})
            Else
                ' Handle error. 
                If e.Error IsNot Nothing Then
                    Log.WriteLine(e.Error)
                    ' A lost connection only sets the interruption flag and stops, with no board
                    ' shown.
                    If DABoard.IsConnectionLostException(e.Error) Then
                        g_ConnectionInteruption = True
                        Exit Sub
                    End If
                End If

                If e.Cancelled Then Exit Sub

                Dim ds As DataSet = CType(e.Result, DataSet)
                ' Only a result that has rows is cached. An empty result shows the configuration
                ' message only when online.
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    If g_EnableOfflineCaching Then
                        SaveToCache(DSName.Views, ds)
                    End If
                ElseIf Not g_ConnectionInteruption Then
                    SetErrorMessage("The views haven't been configured yet, please check the application settings first")
                End If

                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' The first row's BoardType 1 selects the HTML board, which is not available
                    ' offline. Any other value selects the standard board.
                    If CInt(ds.Tables(0).Rows(0).Item("BoardType")) = 1 Then
                        If g_ConnectionInteruption Then
                            SetErrorMessage("HTML Status Board not supported while offline.")
                        Else
                            o.LoadForm.HTMLStatusBoard()
                        End If
                    Else
                        o.LoadForm.StatusBoard()
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            ' Restores the cursor set by DoStatusBoardClick, also on error and cancelled paths.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Sub RefreshBackground()
        ' Reapplies the current background and both logos from the values held in Globals.
        SetBackgroundImage(BackgroundImageType)
        picEIOBoard.Image = Globals.LeftLogo
        picSytaria.Image = Globals.RightLogo

    End Sub

    Private Sub AuthenticationFailed()
        Try
            ' Opens the employee login form if none is active, then shows the failure message and
            ' hides the ID box, login button and keyboard so that no new entry is possible there.
            If o.LoadForm.GetActiveEmployeeLoginForm Is Nothing Then
                o.LoadForm.EmployeeLogin()
            End If
            GlobalMessages.ApplySettings(GlobalMessages.LabelMessages.SorryYourAuthenticationHasFailedPleaseTryAgain, o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage, True)
            o.LoadForm.GetActiveEmployeeLoginForm.lblErrorMessage.Visible = True
            o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Text = ""
            o.LoadForm.GetActiveEmployeeLoginForm.txtUserID.Visible = False
            o.LoadForm.GetActiveEmployeeLoginForm.cmdLogin.Visible = False
            o.LoadForm.GetActiveEmployeeLoginForm.PanelKeyboard.Visible = False
            o.LoadForm.GetActiveEmployeeLoginForm.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrShowLoginForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowLoginForm.Tick
        Try
            ' Disabled first so the login form opens once per timer start.
            tmrShowLoginForm.Enabled = False
            o.LoadForm.EmployeeLogin()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Public Sub CheckDoorAccess(Optional isFailed As Boolean = False)
        'g_DoorControl is about whether to allow access or not.
        'g_EthernetRelayDoorCtlEnabled is about whether to use the new door control.
        'If both is true, follow new door control

        If g_DoorControl AndAlso g_EthernetRelayDoorCtlEnabled Then
            ' When relay door control is on, relay devices are fetched for the organization only
            ' if none are loaded yet.
            If Globals.RelayDevices Is Nothing OrElse Globals.RelayDevices.Count < 1 Then
                Globals.RelayDevices = daBoard.GetIOTDevices(CInt(g_OrganizationSys))
            End If
        End If

        ' Door logic runs only for a user with a contact record. Without relay control the older
        ' CheckDoorControl path is used. With it, each of the four rules A to D is tried when its
        ' device number is positive or both its integration ID and door are set, and a door opens
        ' only if CanOpenDoor allows it.
        If g_DoorControl AndAlso o.CurrentUser.ContactSys > 0 Then
            If Not g_EthernetRelayDoorCtlEnabled Then
                CheckDoorControl()
            Else
                If g_EthernetRelayDeviceSys > 0 OrElse (g_UserIntegrationID <> "" AndAlso g_UserIntegrationDoor <> "") Then
                    If CanOpenDoor(DoorAccessRule.AccessRuleA, isFailed) Then
                        OpenDoor(DoorAccessRule.AccessRuleA)
                    End If
                End If
                If g_EthernetRelayDeviceSys2 > 0 OrElse (g_UserIntegrationID2 <> "" AndAlso g_UserIntegrationDoor2 <> "") Then
                    If CanOpenDoor(DoorAccessRule.AccessRuleB, isFailed) Then
                        OpenDoor(DoorAccessRule.AccessRuleB)
                    End If
                End If
                If g_EthernetRelayDeviceSys3 > 0 OrElse (g_UserIntegrationID3 <> "" AndAlso g_UserIntegrationDoor3 <> "") Then
                    If CanOpenDoor(DoorAccessRule.AccessRuleC, isFailed) Then
                        OpenDoor(DoorAccessRule.AccessRuleC)
                    End If
                End If
                If g_EthernetRelayDeviceSys4 > 0 OrElse (g_UserIntegrationID4 <> "" AndAlso g_UserIntegrationDoor4 <> "") Then
                    If CanOpenDoor(DoorAccessRule.AccessRuleD, isFailed) Then
                        OpenDoor(DoorAccessRule.AccessRuleD)
                    End If
                End If
            End If
            ' The port name that sent door control is cleared on both branches, whether or not any
            ' door was checked.
            g_DoorControlSentByPortName = String.Empty
        Else
            g_DoorControlSentByPortName = String.Empty
        End If

    End Sub

End Class
