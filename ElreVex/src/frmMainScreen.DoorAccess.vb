' Decides whether the current user in o.CurrentUser may open a door, and drives the hardware that
' opens it. CanOpenDoor and LimitAccessToDoorControl test the user against one of four numbered
' settings sets: the unsuffixed globals and those ending in 2, 3 and 4. CanOpenDoor picks the set
' by access rule, and LimitAccessToDoorControl picks it by the COM port named in
' g_DoorControlSentByPortName. OpenDoor then starts a relay timer, a webhook call, or both.
' CheckDoorControl and the EnableDoorTimerComN methods write commands to the serial readers and
' start their timers on the UI thread. CheckDoorControl clears g_DoorControlSentByPortName when it
' ends, so the port-based checks must run before it.
Imports AForge
Imports AForge.Video
Imports System.Drawing
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports DPFP
Imports DPFP.Capture
Imports DPFP.Processing
Imports System.IO.Ports
Imports System.Xml.XPath
Imports DAEIOBoard.TrayServiceReference
Imports AForge.Video.DirectShow
Imports System.Text
Imports System.ServiceModel
Imports DAEIOBoard
Imports Newtonsoft.Json
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Threading.Tasks
Imports DevExpress.XtraEditors

Partial Public Class frmMainScreen
    Inherits frmBase
    Implements TrayServiceReference.IEBServiceCallback, IHandleService

#Region "Temp Service"

    ''' <summary>
    ''' Returns True only when every applicable check passes for the current user under the given
    ''' rule. Each failed check logs its reason and returns False at once. isFailed marks a sign-in
    ''' that did not succeed, which switches the visitor and staff checks to their after-fail
    ''' settings. The checks run in a fixed order: COM port, sign-in or sign-out phase, group,
    ''' previous status, new status. A limit of 0 or less switches its check off.
    ''' </summary>
    Public Function CanOpenDoor(ByVal rule As DoorAccessRule, Optional ByVal isFailed As Boolean = False) As Boolean

        ' The COM port test comes first, so a scan from a port not tied to this rule is rejected
        ' before any user data is read.
        If CheckIfComPortMatches(rule, g_DoorControlSentByPortName) = False Then
            Log.WriteLine("[Door Open Canceled] " & $"{rule} Com port used does not match.")
            Return False
        End If

        Dim _DoorLimitAccessToGroup As Integer
        Dim _DoorLimitAccessToStatus As Integer
        Dim _DoorLimitAccessToNewStatus As Integer
        Dim _DoorControlAllowPreRegVisitors As Boolean
        Dim _DoorControlAfterGuestLogin As Boolean
        Dim _DoorControlAfterGuestLogout As Boolean
        Dim _DoorControlAfterStaffLogin As Boolean
        Dim _DoorControlAfterStaffFail As Boolean
        Dim _DoorControlAfterVisitorFail As Boolean

        ' Copies the rule's settings set into locals. AccessRuleA reads the unsuffixed globals,
        ' and B, C and D read the ones ending in 2, 3 and 4. A rule outside these four leaves
        ' every local at 0 or False, which then rejects both staff and visitors at the phase
        ' checks below.
        If rule = DoorAccessRule.AccessRuleA Then
            _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup
            _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus
            _DoorLimitAccessToNewStatus = g_DoorLimitAccessToNewStatus
            _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors
            _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin
            _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout
            _DoorControlAfterStaffLogin = g_DoorControlAfterStaffLogin
            _DoorControlAfterStaffFail = g_DoorControlAfterStaffFail
            _DoorControlAfterVisitorFail = g_DoorControlAfterVisitorFail
        ElseIf rule = DoorAccessRule.AccessRuleB Then
            _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup2
            _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus2
            _DoorLimitAccessToNewStatus = g_DoorLimitAccessToNewStatus2
            _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors2
            _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin2
            _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout2
            _DoorControlAfterStaffLogin = g_DoorControlAfterStaffLogin2
            _DoorControlAfterStaffFail = g_DoorControlAfterStaffFail2
            _DoorControlAfterVisitorFail = g_DoorControlAfterVisitorFail2
        ElseIf rule = DoorAccessRule.AccessRuleC Then
            _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup3
            _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus3
            _DoorLimitAccessToNewStatus = g_DoorLimitAccessToNewStatus3
            _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors3
            _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin3
            _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout3
            _DoorControlAfterStaffLogin = g_DoorControlAfterStaffLogin3
            _DoorControlAfterStaffFail = g_DoorControlAfterStaffFail3
            _DoorControlAfterVisitorFail = g_DoorControlAfterVisitorFail3
        ElseIf rule = DoorAccessRule.AccessRuleD Then
            _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup4
            _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus4
            _DoorLimitAccessToNewStatus = g_DoorLimitAccessToNewStatus4
            _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors4
            _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin4
            _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout4
            _DoorControlAfterStaffLogin = g_DoorControlAfterStaffLogin4
            _DoorControlAfterStaffFail = g_DoorControlAfterStaffFail4
            _DoorControlAfterVisitorFail = g_DoorControlAfterVisitorFail4
        End If

        ' ======== VISITOR ========
        If o.CurrentUser.UserTypeSys <> 1 Then ' Visitor

            ' Visitor sign-in failed
            If o.CurrentUser.GuestSignedIn = False Then

                ' Check visitor sign-in failure settings.
                If isFailed = True Then

                    ' A visitor whose sign-in failed passes only if the rule allows door control
                    ' after a visitor failure. The login and pre-registration settings are not
                    ' consulted in that case.
                    If _DoorControlAfterVisitorFail = False Then
                        Log.WriteLine("[Door Open Canceled] " & $"{rule} Visitor Sign In Failed and doorControlAfterVisitorFail is False.")
                        Return False
                    End If

                Else
                    ' Check visitor sign-in configuration.
                    If _DoorControlAfterGuestLogin = False Then
                        ' GuestSignedIn False without a failure is treated as a visitor signing
                        ' in. The rule must allow control after guest login before the
                        ' pre-registration test is considered.
                        Log.WriteLine("[Door Open Canceled] " & $"{rule} Visitor Is Signing In and doorControlAfterGuestLogin is False.")
                        Return False
                    ElseIf _DoorControlAllowPreRegVisitors = True Then
                        ' With the pre-registered-only setting on, the visitor must be
                        ' pre-registered. The current time must also fall between 30 minutes
                        ' before the pre-registration start and 30 minutes after its end. An end
                        ' of Date.MinValue or 1 January 1900 counts as open-ended. For a 09:00 to
                        ' 17:00 booking, the door opens from 08:30 to 17:30.
                        If o.CurrentUser.IsPreRegistration = False Then
                            Log.WriteLine("[Door Open Canceled] " & $"{rule} PreRegistered Visitors Only and user is not Pre-Registered.")
                            Return False
                        ElseIf (System.DateTime.Now >= o.CurrentUser.PreRegistrationStartDate.AddMinutes(-30) AndAlso (o.CurrentUser.PreRegistrationEndDate = Date.MinValue OrElse o.CurrentUser.PreRegistrationEndDate = New Date(1900, 1, 1) OrElse System.DateTime.Now <= o.CurrentUser.PreRegistrationEndDate.AddMinutes(30))) = False Then
                            Log.WriteLine("[Door Open Canceled] " & $"{rule} PreRegistered Visitors Only and user is not within Preregistration Window.")
                            Return False
                        End If
                    End If
                End If
            Else

                ' Check visitor sign-out configuration.
                If _DoorControlAfterGuestLogout = False Then
                    ' GuestSignedIn True is treated as the visitor signing out, so only the
                    ' after-logout setting decides and the pre-registration window is not checked.
                    Log.WriteLine("[Door Open Canceled] " & $"{rule} Visitor is Signing out and doorControlAfterGuestLogout is False.")
                    Return False
                End If
            End If
        Else

            ' Check staff failed sign-in status.
            If isFailed = True Then
                ' UserTypeSys 1 is the staff path. A failed staff sign-in needs the
                ' after-staff-fail setting, and a successful one needs the after-staff-login
                ' setting.
                If _DoorControlAfterStaffFail = False Then
                    Log.WriteLine("[Door Open Canceled] " & $"{rule} Staff Sign In Failed and doorControlAfterStaffFail is False.")
                    Return False
                End If
            Else

                ' Check if staff can log in.
                If _DoorControlAfterStaffLogin = False Then
                    Log.WriteLine("[Door Open Canceled] " & $"{rule} Staff Is Signing In and doorControlAfterStaffLogin is False.")
                    Return False
                End If
            End If
        End If

        ' Check if there's a linked group.
        If _DoorLimitAccessToGroup > 0 Then
            ' The group list comes from GroupSysList when it is non-empty, otherwise from the
            ' GroupSysList column of the first ContactStatus row. The {"Empty"} sentinel marks
            ' that neither source was available. Splitting on both '|' and space means "3|7" and
            ' "3 7" each yield entries 3 and 7, and the required group ID must equal one entry as
            ' text.
            Dim _Groups = {"Empty"}
            If (Not o.CurrentUser.GroupSysList Is Nothing) AndAlso (Not String.Equals(o.CurrentUser.GroupSysList, "")) Then
                _Groups = o.CurrentUser.GroupSysList.Split("|"c, " "c)
            ElseIf (Not o.CurrentUser.ContactStatus Is Nothing) AndAlso (Not o.CurrentUser.ContactStatus.Columns Is Nothing) AndAlso o.CurrentUser.ContactStatus.Columns.Contains("GroupSysList") Then
                ' A DBNull column value converts to an empty string, giving the one-entry list
                ' {""}. That list fails the match below instead of falling into the no-data case.
                _Groups = Convert.ToString(o.CurrentUser.ContactStatus?.Rows(0)("GroupSysList")).Split("|"c, " "c)
            End If
            If Not _Groups(0).Equals("Empty") Then
                If Array.IndexOf(_Groups, _DoorLimitAccessToGroup.ToString) < 0 Then
                    Log.WriteLine("[Door Open Canceled] " & $"{rule} Group does not match {_DoorLimitAccessToGroup}")
                    Return False
                End If
            ElseIf o.CurrentUser.UserTypeSys <> 1 AndAlso g_GuestGroupOption = _DoorLimitAccessToGroup Then
            Else
                ' Reached with no group data for staff, or for a visitor whose default group
                ' differs. The empty ElseIf above is the single no-data case that passes: a
                ' visitor when g_GuestGroupOption equals the required group.
                Log.WriteLine("[Door Open Canceled] " & $"{rule} Group does not match {_DoorLimitAccessToGroup}")
                Return False
            End If
        End If

        ' Check the previous status of the user if it allows door access.
        If _DoorLimitAccessToStatus > 0 Then

            ' PreviousStatusSys must equal the configured status exactly.
            If o.CurrentUser.PreviousStatusSys <> _DoorLimitAccessToStatus Then
                Log.WriteLine("[Door Open Canceled] " & $"{rule} Previous Status does not match {_DoorLimitAccessToStatus}")
                Return False
            End If
        End If

        ' Check the status of the user if it allows door access.
        If _DoorLimitAccessToNewStatus > 0 Then
            ' The user's current StatusSys must match. A visitor with no status yet (0 or less) is
            ' judged instead by g_GuestStatusOption, the status given to new visitors. A
            ' pre-registered one must also match g_GuestStatusAfterPreregisteredOption. With the
            ' limit at 4, a fresh pre-registered visitor passes only if both options are 4.
            If o.CurrentUser.StatusSys <> _DoorLimitAccessToNewStatus Then
                ' check if new Visitor assigned Status
                If o.CurrentUser.UserTypeSys <> 1 AndAlso o.CurrentUser.StatusSys <= 0 Then
                    If g_GuestStatusOption = _DoorLimitAccessToNewStatus AndAlso If(o.CurrentUser.IsPreRegistration = True, g_GuestStatusAfterPreregisteredOption = _DoorLimitAccessToNewStatus, True) Then

                    Else
                        Log.WriteLine("[Door Open Canceled] " & $"{rule} New Status does not match {_DoorLimitAccessToNewStatus}")
                        Return False
                    End If
                Else
                    Log.WriteLine("[Door Open Canceled] " & $"{rule} New Status does not match {_DoorLimitAccessToNewStatus}")
                    Return False
                End If

            End If
        End If

        ' Only logs and returns True; the actual opening is done separately, for example by
        ' OpenDoor.
        Log.WriteLine("[Door Opened] " & $"{rule} Door is opening.")
        Return True


    End Function

    ''' <summary>
    ''' Maps the rule's COM selection (1 to 4) to the port name configured for that slot and
    ''' compares it with comPort. Any other selection, a rule outside A to D, or a slot whose port
    ''' name is empty leaves the name empty and returns True, meaning the rule is not tied to a
    ''' port. For example, AccessRuleB with g_DoorLimitAccessToComm2 = 3 returns True only when
    ''' comPort equals g_Com3Port.
    ''' </summary>
    Private Function CheckIfComPortMatches(ByVal rule As DoorAccessRule, ByVal comPort As String) As Boolean
        Dim _DoorControlComPort As String = String.Empty

        If rule = DoorAccessRule.AccessRuleA Then
            If g_DoorLimitAccessToComm = 1 Then
                _DoorControlComPort = g_Com1Port
            ElseIf g_DoorLimitAccessToComm = 2 Then
                _DoorControlComPort = g_Com2Port
            ElseIf g_DoorLimitAccessToComm = 3 Then
                _DoorControlComPort = g_Com3Port
            ElseIf g_DoorLimitAccessToComm = 4 Then
                _DoorControlComPort = g_Com4Port
            End If
        ElseIf rule = DoorAccessRule.AccessRuleB Then
            If g_DoorLimitAccessToComm2 = 1 Then
                _DoorControlComPort = g_Com1Port
            ElseIf g_DoorLimitAccessToComm2 = 2 Then
                _DoorControlComPort = g_Com2Port
            ElseIf g_DoorLimitAccessToComm2 = 3 Then
                _DoorControlComPort = g_Com3Port
            ElseIf g_DoorLimitAccessToComm2 = 4 Then
                _DoorControlComPort = g_Com4Port
            End If
        ElseIf rule = DoorAccessRule.AccessRuleC Then
            If g_DoorLimitAccessToComm3 = 1 Then
                _DoorControlComPort = g_Com1Port
            ElseIf g_DoorLimitAccessToComm3 = 2 Then
                _DoorControlComPort = g_Com2Port
            ElseIf g_DoorLimitAccessToComm3 = 3 Then
                _DoorControlComPort = g_Com3Port
            ElseIf g_DoorLimitAccessToComm3 = 4 Then
                _DoorControlComPort = g_Com4Port
            End If
        ElseIf rule = DoorAccessRule.AccessRuleD Then
            If g_DoorLimitAccessToComm4 = 1 Then
                _DoorControlComPort = g_Com1Port
            ElseIf g_DoorLimitAccessToComm4 = 2 Then
                _DoorControlComPort = g_Com2Port
            ElseIf g_DoorLimitAccessToComm4 = 3 Then
                _DoorControlComPort = g_Com3Port
            ElseIf g_DoorLimitAccessToComm4 = 4 Then
                _DoorControlComPort = g_Com4Port
            End If
        End If

        If _DoorControlComPort <> String.Empty Then
            Return _DoorControlComPort = comPort

        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Opens the door for a rule through each configured channel. The Ethernet relay timer runs
    ''' when the rule's relay device value is above 0, and the webhook runs when the rule has a user
    ''' integration ID. Both can fire for one rule, and a rule outside A to D does nothing. No
    ''' access checks are made here.
    ''' </summary>
    Public Sub OpenDoor(ByVal rule As DoorAccessRule)
        If rule = DoorAccessRule.AccessRuleA Then
            If g_EthernetRelayDeviceSys > 0 Then
                EnableRelayControlTimerForAccessRule(rule)
            End If
            If Not String.IsNullOrWhiteSpace(g_UserIntegrationID) Then OpenDoorWithAPI(rule)

        ElseIf rule = DoorAccessRule.AccessRuleB Then
            If g_EthernetRelayDeviceSys2 > 0 Then
                EnableRelayControlTimerForAccessRule(rule)
            End If
            If Not String.IsNullOrWhiteSpace(g_UserIntegrationID2) Then OpenDoorWithAPI(rule)

        ElseIf rule = DoorAccessRule.AccessRuleC Then
            If g_EthernetRelayDeviceSys3 > 0 Then
                EnableRelayControlTimerForAccessRule(rule)
            End If
            If Not String.IsNullOrWhiteSpace(g_UserIntegrationID3) Then OpenDoorWithAPI(rule)

        ElseIf rule = DoorAccessRule.AccessRuleD Then
            If g_EthernetRelayDeviceSys4 > 0 Then
                EnableRelayControlTimerForAccessRule(rule)
            End If
            If Not String.IsNullOrWhiteSpace(g_UserIntegrationID4) Then OpenDoorWithAPI(rule)

        End If
    End Sub

    ''' <summary>
    ''' Sends a PUT to the door-control unlock webhook, taking integration ID, door and open time
    ''' from the rule's settings set. Rule A's values are the defaults, so any rule other than B, C
    ''' or D uses them. The request is started asynchronously and the method returns without waiting
    ''' for it.
    ''' </summary>
    Public Sub OpenDoorWithAPI(ByVal rule As DoorAccessRule)

        Dim _integrationID As String = g_UserIntegrationID
        Dim _userIntegrationDoor = g_UserIntegrationDoor
        Dim _doorOpenTimeAPI As UShort = g_DoorOpenTimeAPI

        If rule = DoorAccessRule.AccessRuleB Then
            _integrationID = g_UserIntegrationID2
            _userIntegrationDoor = g_UserIntegrationDoor2
            _doorOpenTimeAPI = g_DoorOpenTimeAPI2
        ElseIf rule = DoorAccessRule.AccessRuleC Then
            _integrationID = g_UserIntegrationID3
            _userIntegrationDoor = g_UserIntegrationDoor3
            _doorOpenTimeAPI = g_DoorOpenTimeAPI3
        ElseIf rule = DoorAccessRule.AccessRuleD Then
            _integrationID = g_UserIntegrationID4
            _userIntegrationDoor = g_UserIntegrationDoor4
            _doorOpenTimeAPI = g_DoorOpenTimeAPI4
        End If

        ' The URL is made by appending directly to g_strEIOBoardServer, so that value must end
        ' with a slash. With integration ID abc, door 2 and open time 5, the path ends in
        ' unlock-door/abc/2/5.
        Log.WriteLine("Sending to webhook/unlock-door")

        ' Call webhook
        Dim uri = $"{g_strEIOBoardServer}api/v1/webhooks/door-control/unlock-door/{_integrationID}/{_userIntegrationDoor}/{_doorOpenTimeAPI}"

        Dim result = ""
        Using client = New System.Net.WebClient
            Try
                client.Headers.Add("x-hook-secret", "YOUR_HOOK_SECRET")
                ' The PUT carries an empty body. Failures after the request starts surface only in
                ' the continuation, which logs faults and cancellations. The Catch below sees only
                ' exceptions thrown while starting the call.
                Dim task = client.UploadStringTaskAsync(uri, "PUT", "")
                task.ContinueWith(
                  Sub(t)
                      If t.IsFaulted Then
                          Log.WriteLine("Error calling webhook endpoint " & uri)
                          Log.WriteLine(t.Exception)
                      ElseIf t.IsCanceled Then
                          Log.WriteLine("Webhook call canceled " & uri)
                      End If
                  End Sub)
            Catch ex As Exception
                Log.WriteLine("Error calling webhook endpoint " & uri)
                Log.WriteLine("Result: " & result)
                Log.WriteLine(ex)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Limits Door Open access to only the Group and Status configuration.
    ''' </summary>
    ''' <returns></returns>
    Public Function LimitAccessToDoorControl(Optional ByVal andConditionals As Boolean = False, Optional ByVal showsMessageBox As Boolean = False) As Boolean
        ' Default states
        Dim _DefaultContinueSignin As Boolean = True
        ' The two defaults are the constants the result flag is combined with. And-ing with True
        ' or Or-ing with False leaves the flag unchanged, so those updates never flip the result
        ' on their own.
        Dim _DefaultAccessIsDenied As Boolean = False
        Dim _DoorLimitAccessToGroup As Integer
        Dim _DoorLimitAccessToStatus As Integer
        Dim _DoorControlAllowPreRegVisitors As Boolean
        Dim _DoorControlAfterGuestLogin As Boolean
        Dim _DoorControlAfterGuestLogout As Boolean

        ' Works in two modes. With andConditionals True, every enabled check must pass: a failure
        ' returns False at once, and the flag, which starts True, is returned at the end. With
        ' andConditionals False, the first passing check returns True at once, failures are only
        ' logged, and the flag stays False. A True result means access is allowed. An exception is
        ' logged and control falls out of the Try, returning the Boolean default False.
        Try
            'Filter matching configuration for Com Port.
            If (g_DoorControlSentByPortName = g_Com1Port) AndAlso (g_Com1Option <> COMM_OPTION_NONE) Then
                ' The settings set follows the first COM port whose name equals
                ' g_DoorControlSentByPortName and whose option is not COMM_OPTION_NONE. If none
                ' matches, the limits stay 0 and the flags False, so the group and status checks
                ' are skipped and visitor sign-in control reads as off.
                _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup
                _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus
                _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors
                _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin
                _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout
            ElseIf (g_DoorControlSentByPortName = g_Com2Port) AndAlso (g_Com2Option <> COMM_OPTION_NONE) Then
                _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup2
                _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus2
                _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors2
                _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin2
                _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout2
            ElseIf (g_DoorControlSentByPortName = g_Com3Port) AndAlso (g_Com3Option <> COMM_OPTION_NONE) Then
                _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup3
                _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus3
                _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors3
                _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin3
                _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout3
            ElseIf (g_DoorControlSentByPortName = g_Com4Port) AndAlso (g_Com4Option <> COMM_OPTION_NONE) Then
                _DoorLimitAccessToGroup = g_DoorLimitAccessToGroup4
                _DoorLimitAccessToStatus = g_DoorLimitAccessToStatus4
                _DoorControlAllowPreRegVisitors = g_DoorControlAllowPreRegVisitors4
                _DoorControlAfterGuestLogin = g_DoorControlAfterGuestLogin4
                _DoorControlAfterGuestLogout = g_DoorControlAfterGuestLogout4
            End If
            ' Reader debug mode forces message boxes on even when the caller passed False.
            showsMessageBox = If(showsMessageBox = True, True, g_blnReaderDebugMode)
            ' andConditionals = True Only evaluates to TRUE if all conditionals are TRUE
            ' andConditionals = False will set the access flag to TRUE if only ONE conditional is met.
            Dim _ContinueSignin As Boolean = Not andConditionals
            Dim _AccessIsDenied As Boolean = andConditionals

            ' Several failed checks can append to this one builder, so in the OR mode a final
            ' denial can report more than one error ID.
            Dim _sbErrorMessage As New System.Text.StringBuilder("Door Access Prevented." & vbCrLf & "Error ID: ", 255)

            'If DoorControl option is ON
            If g_DoorControl AndAlso (o.CurrentUser.ContactSys > 0) Then

                ' Pre-registration gate for visitors: the start must be no later than two hours
                ' from now and the end no earlier than two hours ago. At 10:00, that means a start
                ' at or before 12:00 and an end at or after 08:00. Unlike CanOpenDoor, an unset
                ' end date is not treated as open-ended here. Outside the window only the AND mode
                ' denies; the OR mode moves on.
                If o.CurrentUser.UserTypeSys <> 1 Then ' If visitor

                    'If Allow Pre-Registered Visitors Only is CHECKED
                    If _DoorControlAllowPreRegVisitors Then

                        'Check 1: PreReg flag is TRUE AND current time is within 2hrs of PreReg start time
                        'Check 2: PreReg flag is TRUE AND current time is within 2hrs of PreReg end time
                        'If TRUE then allow access, else if FALSE prevent access
                        If (o.CurrentUser.IsPreRegistration = True) AndAlso ((o.CurrentUser.PreRegistrationStartDate <= System.DateTime.Now.AddHours(2)) AndAlso (o.CurrentUser.PreRegistrationEndDate >= System.DateTime.Now.AddHours(-2))) Then

                            ' Inside the window the OR mode grants access immediately, while the
                            ' AND mode keeps its flag True and continues.
                            If _ContinueSignin = True Then
                                Return True
                            Else
                                If andConditionals = True Then _AccessIsDenied = True
                            End If

                        ElseIf andConditionals = True Then
                            _sbErrorMessage.Append("10005." & vbCrLf & "Access denied because visitor is not within the Preregistration window.")
                            If showsMessageBox = True Then AdvMessageBox.Show(vbNewLine & vbNewLine & "Door Access Denied. " & _sbErrorMessage.ToString())
                            Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & $" Preregistered Setting:'{_DoorControlAllowPreRegVisitors}'.")
                            Return False
                        End If
                    End If
                End If

                ' If visitor is logged in
                If (o.CurrentUser.UserTypeSys <> 1) Then
                    ' A visitor passes this step when visitors log in with user credentials or the
                    ' set allows control after guest login. In the OR mode that alone grants
                    ' access.
                    If g_GuestUseUserLogin = True OrElse _DoorControlAfterGuestLogin = True Then
                        If _ContinueSignin = True Then
                            Return True
                        Else
                            _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                        End If
                    Else
                        ' When Door Control is set to Limit Door Control after visitor sign-in and not configured to use visitor credentials.
                        If andConditionals = True Then Return False
                        ' Otherwise the AND mode denies without a message box. The OR mode only
                        ' logs and continues, since Or-ing with the False default leaves the flag
                        ' as it was.
                        If _ContinueSignin = True Then _AccessIsDenied = _AccessIsDenied Or _DefaultAccessIsDenied
                        Log.WriteLine($"[Door Open: Canceled] Door Control After Guest Login is set to {_DoorControlAfterGuestLogin}.")
                    End If
                End If

                'If Com Port Option is to limit COM port to Door Control
                If _DoorLimitAccessToStatus > 0 Then

                    'If Status matching is true
                    If o.CurrentUser.StatusSys > 0 Then

                        'Check if matching Com Port AND Status succeed.
                        If _DoorLimitAccessToStatus <> o.CurrentUser.StatusSys Then
                            ' Failed Check Status

                            _sbErrorMessage.Append("10001." & vbCrLf & "Access denied based on Status. ")
                            ' A differing status denies at once in the AND mode, with a message
                            ' box when enabled. The OR mode only records error ID 10001 and goes
                            ' on.
                            If andConditionals = True Then
                                If showsMessageBox = True Then AdvMessageBox.Show(vbNewLine & vbNewLine & "Door Access Denied. " & _sbErrorMessage.ToString())
                                Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & $" Access denied based on Status. Allowed StatusSys:'{_DoorLimitAccessToStatus}'.")
                                Return False
                            Else
                                If _ContinueSignin = True Then _AccessIsDenied = _AccessIsDenied Or _DefaultAccessIsDenied
                            End If
                        Else
                            ' Passed Check Status
                            If andConditionals = True Then
                                ' A matching status keeps the AND flag True; in the OR mode it
                                ' grants access at once.
                                _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                            Else
                                If _ContinueSignin = True Then Return True
                            End If
                        End If
                    Else
                        'Check if matching Com Port AND Status succeed.
                        If (0 = o.CurrentUser.StatusSys) AndAlso (g_GuestStatusOption = _DoorLimitAccessToStatus) Then
                            ' A user whose StatusSys is exactly 0 passes when the status given to
                            ' new visitors is the one required. A negative StatusSys always falls
                            ' to the denial branch.
                            If andConditionals = True Then
                                _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                            Else
                                If _ContinueSignin = True Then Return True
                            End If
                        Else
                            ' When Status is NULL and visitors cannot be assigned a status
                            _sbErrorMessage.Append("10002." & vbCrLf & "Access denied because the user's Status is not tied to any Status.")
                            ' This failure shows its message box before the mode is tested, so
                            ' unlike the other status and group failures it also appears in the OR
                            ' mode.
                            If showsMessageBox = True Then AdvMessageBox.Show(vbNewLine & vbNewLine & "Door Access Denied. " & _sbErrorMessage.ToString())
                            Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & $" Allowed StatusSys:'{_DoorLimitAccessToStatus}'." & $" The user's StatuSys is {o.CurrentUser.StatusSys} and new visitors are assigned {g_GuestStatusOption}.")
                            If andConditionals = True Then Return False Else If _ContinueSignin = True Then _AccessIsDenied = _AccessIsDenied Or _DefaultAccessIsDenied
                        End If

                    End If
                End If

                'If Com Port Option is to limit COM port to Door Control
                If _DoorLimitAccessToGroup > 0 Then

                    ' The group list is built as in CanOpenDoor, from GroupSysList or the first
                    ' ContactStatus row, with {"Empty"} meaning no data.
                    Dim _Groups = {"Empty"}
                    If (Not o.CurrentUser.GroupSysList Is Nothing) AndAlso (Not String.Equals(o.CurrentUser.GroupSysList, "")) Then
                        _Groups = o.CurrentUser.GroupSysList.Split("|"c, " "c)
                    ElseIf (Not o.CurrentUser.ContactStatus Is Nothing) AndAlso (Not o.CurrentUser.ContactStatus.Columns Is Nothing) AndAlso o.CurrentUser.ContactStatus.Columns.Contains("GroupSysList") Then
                        _Groups = Convert.ToString(o.CurrentUser.ContactStatus?.Rows(0)("GroupSysList")).Split("|"c, " "c)
                    End If

                    'Check if matching Com Port AND Group succeed.
                    If (Not _Groups(0).Equals("Empty")) Then

                        ' The required group ID must appear as text among the split entries. The
                        ' AND-mode log names only the first entry as the user's group.
                        If (Array.IndexOf(_Groups, _DoorLimitAccessToGroup.ToString)) < 0 Then
                            ' When Group between matching Com Port AND Status and reader do NOT match.
                            _sbErrorMessage.Append("10003." & vbCrLf & "Access denied because the user is not associated with the correct group.")
                            If andConditionals = True Then
                                If showsMessageBox = True Then AdvMessageBox.Show(vbNewLine & vbNewLine & "Door Access Denied. " & _sbErrorMessage.ToString())
                                Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & $" Allowed Group:'{_DoorLimitAccessToGroup}'." & $" Access denied because the user's Group is {_Groups(0)}.")
                                Return False
                            Else
                                If _ContinueSignin = True Then _AccessIsDenied = _AccessIsDenied Or _DefaultAccessIsDenied
                            End If
                        Else
                            ' When Group between matching Com Port AND Status and reader DOES match.
                            If andConditionals = True Then
                                _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                            Else
                                If _ContinueSignin = True Then Return True
                            End If
                        End If

                    ElseIf (o.CurrentUser.UserTypeSys <> 1) AndAlso g_GuestGroupOption = _DoorLimitAccessToGroup Then
                        ' With no group data, a visitor still passes when new visitors are given
                        ' the required group.
                        If andConditionals = True Then
                            _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                        Else
                            If _ContinueSignin = True Then Return True
                        End If
                    Else
                        ' When Group is NULL AND visitors cannot be assigned a group.
                        _sbErrorMessage.Append("10004. Access denied because the user's Group is not tied to any Group.")
                        If andConditionals = True Then
                            If showsMessageBox = True Then AdvMessageBox.Show(vbNewLine & vbNewLine & "Door Access Denied. " & _sbErrorMessage.ToString())
                            Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & $" Allowed Group:'{_DoorLimitAccessToGroup}'." & $" This user({o.CurrentUser.ContactSys}) or new visitors are denied access.")
                            Return False
                        Else
                            If _ContinueSignin = True Then _AccessIsDenied = _AccessIsDenied Or _DefaultAccessIsDenied
                        End If
                    End If
                Else
                    ' With no group limit this branch ends by granting access in the OR mode. So
                    ' in that mode, any run reaching this point returns True whatever the status
                    ' check found.
                    If _ContinueSignin = True Then
                        Return True
                    Else
                        _AccessIsDenied = _AccessIsDenied And _DefaultContinueSignin
                    End If
                End If

            Else 'IF NO CONTROL
                ' Door control switched off, or no contact loaded (ContactSys 0 or less), always
                ' denies, in either mode.
                _sbErrorMessage.Append("10000")
                Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString() & " Exited Limit Door Control without triggering conditionals. Access denied by default.")
                Return False
            End If

            ' In the AND mode the flag can only still be True here, so this message and log apply
            ' to the OR mode when no check granted access.
            If _AccessIsDenied = False Then
                If showsMessageBox Then AdvMessageBox.Show("Door Access Denied. " & _sbErrorMessage.ToString())
                Log.WriteLine("[Door Open: Canceled] " & _sbErrorMessage.ToString())
            End If

            Return _AccessIsDenied
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try

    End Function


    ''' <summary>
    ''' Starts whichever door-opening mechanism applies after a sign-in event. Each start goes
    ''' through lblErrorMessage.Invoke, so it runs on the form's UI thread. With Ethernet relay door
    ''' control enabled, one relay timer is chosen; otherwise every COM port set to PCPROX is
    ''' opened. The Finally clears g_DoorControlSentByPortName even after an exception, so the next
    ''' event does not reuse a stale port.
    ''' </summary>
    Public Sub CheckDoorControl()
        Log.WriteLine("BEGIN CheckDoorControl")

        Try
            ' If the door is controlled after the visitor signed in or out, enable the relay control timer
            If g_EthernetRelayDoorCtlEnabled = True Then
                ' With a sending port known, the first settings set (1 to 4) that enables control
                ' after guest login or logout chooses the relay timer. Only one timer starts even
                ' if several sets qualify.
                If String.IsNullOrEmpty(g_DoorControlSentByPortName) = False Then
                    If g_DoorControlAfterGuestLogin = True OrElse g_DoorControlAfterGuestLogout = True Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer))
                    ElseIf g_DoorControlAfterGuestLogin2 = True OrElse g_DoorControlAfterGuestLogout2 = True Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer2))
                    ElseIf g_DoorControlAfterGuestLogin3 = True OrElse g_DoorControlAfterGuestLogout3 = True Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer3))
                    ElseIf g_DoorControlAfterGuestLogin4 = True OrElse g_DoorControlAfterGuestLogout4 = True Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer4))
                    End If

                Else
                    ' Without a sending port name, a match on any of the four ports starts the
                    ' same first relay timer, EnableRelayControlTimer.
                    If (Not Com1 Is Nothing) AndAlso (g_DoorControlSentByPortName = Com1.PortName) AndAlso (g_Com1Option <> COMM_OPTION_NONE) Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer))
                    ElseIf (Not Com2 Is Nothing) AndAlso (g_DoorControlSentByPortName = Com2.PortName) AndAlso (g_Com2Option <> COMM_OPTION_NONE) Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer))
                    ElseIf (Not Com3 Is Nothing) AndAlso (g_DoorControlSentByPortName = Com3.PortName) AndAlso (g_Com3Option <> COMM_OPTION_NONE) Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer))
                    ElseIf (Not Com4 Is Nothing) AndAlso (g_DoorControlSentByPortName = Com4.PortName) AndAlso (g_Com4Option <> COMM_OPTION_NONE) Then
                        lblErrorMessage.Invoke(New myDelegate(AddressOf EnableRelayControlTimer))
                    End If
                End If
            Else
                ' These are separate Ifs, so every port whose option is PCPROX gets the open
                ' command and its own timer.
                If g_Com1Option = COMM_OPTION_PCPROX Then
                    lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom1))
                End If
                If g_Com2Option = COMM_OPTION_PCPROX Then
                    lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom2))
                End If
                If g_Com3Option = COMM_OPTION_PCPROX Then
                    lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom3))
                End If
                If g_Com4Option = COMM_OPTION_PCPROX Then
                    lblErrorMessage.Invoke(New myDelegate(AddressOf EnableDoorTimerCom4))
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        Finally
            g_DoorControlSentByPortName = String.Empty
        End Try
        Log.WriteLine("END CheckDoorControl")
    End Sub
#End Region

    ''' <summary>
    ''' Reuses one frmAssignID instance, creating it on first use, and loads the current user's ID
    ''' into it before IDChange runs. Clearing the text first makes the next assignment a change
    ''' even when the same ID is already shown.
    ''' </summary>
    Private Sub AssignID()
        Try
            If AssignIDForm Is Nothing Then
                AssignIDForm = New frmAssignID
            End If
            AssignIDForm.txtUserID.Text = ""
            AssignIDForm.txtUserID.Text = o.CurrentUser.UserID
            AssignIDForm.IDChange()
            AssignIDForm.Refresh()
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the open command to Com1, plus a second command when the open beep is enabled, then
    ''' starts tmrDoorTimerCom1 for the configured open time. g_SendingDoorControl is set before
    ''' each write. The setting is in seconds and the interval in milliseconds, so g_DoorOpenTime 5
    ''' gives 5000. A failed write is logged and the timer is left unstarted.
    ''' </summary>
    Public Sub EnableDoorTimerCom1()
        Try
            Log.WriteLine($"Open Door for {Com1.PortName}")
            g_SendingDoorControl = True
            Com1.Write("OA1")
            If g_DoorOpenBeep = True Then
                g_SendingDoorControl = True
                Com1.Write("OB1")
            End If
            tmrDoorTimerCom1.Interval = 1000 * g_DoorOpenTime
            tmrDoorTimerCom1.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the Com1 version, on Com2 and timed by g_DoorOpenTime2. The beep setting
    ''' g_DoorOpenBeep is shared by every port.
    ''' </summary>
    Public Sub EnableDoorTimerCom2()
        Try
            Log.WriteLine($"Open Door for {Com2.PortName}")
            g_SendingDoorControl = True
            Com2.Write("OA1")
            If g_DoorOpenBeep = True Then
                g_SendingDoorControl = True
                Com2.Write("OB1")
            End If
            tmrDoorTimerCom2.Interval = 1000 * g_DoorOpenTime2
            tmrDoorTimerCom2.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Com3 variant of the same sequence, timed by g_DoorOpenTime3; an exception from the port
    ''' write skips the timer start.
    ''' </summary>
    Public Sub EnableDoorTimerCom3()
        Try
            Log.WriteLine($"Open Door for {Com3.PortName}")
            g_SendingDoorControl = True
            Com3.Write("OA1")
            If g_DoorOpenBeep = True Then
                g_SendingDoorControl = True
                Com3.Write("OB1")
            End If
            tmrDoorTimerCom3.Interval = 1000 * g_DoorOpenTime3
            tmrDoorTimerCom3.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
