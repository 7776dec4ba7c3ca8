' Opens a door by switching on a networked relay, then arms tmrRelayControlTimer for the door's
' open time. Each method takes relay settings (IP address, port, terminal) from global
' configuration and finds the matching entry in Globals.RelayDevices. It calls
' NetworkComm.FireRelay with "on" and, on success, sets g_SendingDoorControl and enables the
' shared timer with an interval in milliseconds. The access-rule method chooses among four sets of
' settings; the other three each use one fixed set, first wait until a user or guest is signed in,
' and give the relay four seconds to answer. All of them are Async Sub, so failures go to message
' boxes and the log rather than back to the caller.
Imports System.ServiceModel
Imports System.Drawing.Imaging
Imports ElreVex.TempMonitorList
Imports System.Drawing.Printing
Imports System.Printing
Imports System.Security.Principal
Imports System.Threading
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports CefSharp
Imports CefSharp.WinForms
Imports DAEIOBoard.BasicData
Imports HelperLibrary
Imports System.Net
Imports Newtonsoft.Json
Imports RelayFormApp
Imports System.Data.OleDb
Imports DPFP
Imports DPFP.Capture
Imports System.ServiceModel.Security
Imports DAEIOBoard.Models
Imports DAEIOBoard.TrayServiceReference
Imports System.Management
Imports System.ServiceProcess
Imports System.Web.Services

Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback
    Implements IHandleService


    ''' <summary>
    ''' Switches on the relay that matches the relay settings of the given access rule and keeps the
    ''' door open for that rule's open time. Being Async Sub, callers cannot await it,
    ''' so every failure is reported and logged here.
    ''' </summary>
    Public Async Sub EnableRelayControlTimerForAccessRule(rule As DoorAccessRule)
        ' The open time is in seconds; it is multiplied by 1000 when it becomes the timer
        ' interval.
        Dim OpenTime As Integer
        OpenTime = g_DoorOpenTime
        Dim selectedDevice As BDIOTDevice
        Dim ipAddr As String = g_EthernetRelayIpAddr, portNumber As Integer = g_EthernetRelayPortNumber, endpoint As Integer = g_EthernetRelayEndpoint

        ' AccessRuleA and any rule not listed keep g_DoorOpenTime and the first relay settings;
        ' rules B, C and D each have their own open time and relay.
        If rule = DoorAccessRule.AccessRuleB Then
            OpenTime = g_DoorOpenTime2
            ipAddr = g_EthernetRelayIpAddr2 : portNumber = g_EthernetRelayPortNumber2 : endpoint = g_EthernetRelayEndpoint2
        ElseIf rule = DoorAccessRule.AccessRuleC Then
            OpenTime = g_DoorOpenTime3
            ipAddr = g_EthernetRelayIpAddr3 : portNumber = g_EthernetRelayPortNumber3 : endpoint = g_EthernetRelayEndpoint3
        ElseIf rule = DoorAccessRule.AccessRuleD Then
            OpenTime = g_DoorOpenTime4
            ipAddr = g_EthernetRelayIpAddr4 : portNumber = g_EthernetRelayPortNumber4 : endpoint = g_EthernetRelayEndpoint4
        End If
        ' Port is compared as text, so the numeric setting goes through CStr first. All three
        ' fields must match, and FirstOrDefault yields Nothing when none does, for example when
        ' rule C's relay is not in RelayDevices.
        selectedDevice = Globals.RelayDevices.Where(Function(d) d.IpAddress = ipAddr And
                                                 d.Port = CStr(portNumber) And
                                                 d.Terminal = endpoint).FirstOrDefault()

        Try
            ' A missing device is not fired; it is sent to the "not configured" handler by the
            ' throw below.
            If selectedDevice IsNot Nothing Then
                Log.WriteLine(String.Format("Opening Door with Relay at IP:  {0}:{1}#{2}", selectedDevice.IpAddress,
                                             selectedDevice.Port, selectedDevice.Terminal))
                ' The Await returns control to the caller until the relay answers, so the code
                ' after it may run later than the caller's next statement.
                Dim relay As RelayReturn = Await (New NetworkComm()).FireRelay("on", selectedDevice)

                ' Success needs both a clear Error flag and a response that is Nothing or lacks
                ' the text "failed". A reply of "relay failed" with Error False still takes the
                ' error branch. The Contains check is case-sensitive.
                If Not relay.Error AndAlso Not (relay.Resp IsNot Nothing AndAlso relay.Resp.Contains("failed")) Then
                    g_SendingDoorControl = True
                    ' With an open time of 5 the interval is 5000 ms. An open time of 0 gives an
                    ' interval of 0, which the Windows Forms timer rejects by throwing; the
                    ' general handler below catches that.
                    Me.tmrRelayControlTimer.Interval = 1000 * OpenTime
                    ' The fired device travels with the timer in its Tag, so the timer carries
                    ' both the delay and the relay it belongs to.
                    Me.tmrRelayControlTimer.Tag = selectedDevice
                    Me.tmrRelayControlTimer.Enabled = True
                Else
                    AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " &
                        relay.Resp, "Error Accessing the Facility. ", AdvMessageBoxIcon.Error)
                    Main.Log.WriteLine("[Error: Relay Device] Connecting to the Relay Device: " & relay.Resp)
                End If
            Else
                Throw New OperationCanceledException
            End If
        Catch ex As OperationCanceledException
            AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " &
                                            "The device is not configured. ", 1)
            ' The null-conditional access is needed here because this handler is also how a
            ' missing device is reported.
            Main.Log.WriteLine($"[Error: Relay Device] Thrown because one of the settings are null. IP:{selectedDevice?.IpAddress};" &
                              $"Port #:{selectedDevice?.Port}; Relay Endpoint/Terminal:{selectedDevice?.Terminal}.")
            AdvMessageBox.Show(ex.Message)
            '<7-1-2023>:Add to logs which Error is Thrown
            Main.Log.WriteLine(ex)

        Catch ex As Exception
            ' This handler is reached only after a device was found, because a missing device
            ' throws OperationCanceledException. That is why the log line below can read
            ' selectedDevice's members directly.
            AdvMessageBox.Show(ex.Message)
            ' The wrapped exception carries ex.InnerException, which may be Nothing, not ex
            ' itself; ex's own message is shown by the line above.
            AdvMessageBox.Show(New Exception("Visitors Or Contractors should contact someone inside the organization." &
                                            "Error Accessing the Facility.", ex.InnerException))
            Main.Log.WriteLine($"[Error: Relay Device] General Error Experienced. See Inner Exception. IP:{selectedDevice.IpAddress};" &
                              $"Port #:{selectedDevice.Port}; Relay Endpoint/Terminal:{selectedDevice.Terminal}.")
            '<7-1-2023>:Add to logs which Error is Thrown
            Main.Log.WriteLine(ex)


        End Try

    End Sub

    ''' <summary>
    ''' Fires the first relay using g_EthernetRelayIpAddr, g_EthernetRelayPortNumber and
    ''' g_EthernetRelayEndpoint, and keeps the door open for g_DoorOpenTime seconds.
    ''' </summary>
    Public Async Sub EnableRelayControlTimer()

        ' Declared As Object, so the member reads below are late-bound and resolved at run time.
        Dim selectedDevice As Object

        ' List.Find returns Nothing when no device matches all three settings.
        selectedDevice = Globals.RelayDevices.Find(Function(d) d.IpAddress = g_EthernetRelayIpAddr And
                                                d.Port = CStr(g_EthernetRelayPortNumber) And
                                                d.Terminal = g_EthernetRelayEndpoint)
        Try
            Dim relayControl As New RelayFormApp.NetworkComm()
            Dim relay As New RelayReturn
            Dim cts As New CancellationTokenSource()

            Dim token As CancellationToken = cts.Token

            ' Nothing has been awaited yet, so this loop runs on the caller's thread and holds it
            ' in 100 ms sleeps until someone is logged in or signed in as a guest.
            While Not Main.o.CurrentUser.LoggedIn AndAlso Not Main.o.CurrentUser.GuestSignedIn
                Thread.Sleep(100)
            End While

            ' When no device matched, selectedDevice is Nothing and this late-bound read throws.
            ' The general Exception handler catches that, not the "not configured" one.
            Log.WriteLine(String.Format("Opening Door with Relay at IP:  {0}:{1}#{2}", selectedDevice.IpAddress, selectedDevice.Port, selectedDevice.Terminal))
            ' Starts the four-second limit before FireRelay is called, so the limit covers the
            ' whole call.
            cts.CancelAfter(4000)
            Dim relayTask As System.Threading.Tasks.Task(Of RelayReturn) = relayControl.FireRelay("on", selectedDevice)
            ' The infinite delay completes only when the token is cancelled after 4000 ms. If it
            ' finishes first, the throw sends control to the OperationCanceledException handler.
            ' The relay task itself is not stopped; the method just stops waiting for it.
            If Await System.Threading.Tasks.Task.WhenAny(relayTask, System.Threading.Tasks.Task.Delay(Timeout.Infinite, token)) IsNot relayTask Then
                token.ThrowIfCancellationRequested()
            End If
            ' relayTask has already completed here, so this Await only unwraps its result or
            ' rethrows its exception.
            relay = Await relayTask

            ' Only the Error flag decides success here; the response text is not checked for
            ' "failed" as the access-rule method does.
            If Not relay.Error Then
                g_SendingDoorControl = True
                Me.tmrRelayControlTimer.Interval = 1000 * g_DoorOpenTime
                Me.tmrRelayControlTimer.Enabled = True
            Else
                AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & relay.Resp, "Error Accessing the Facility. ", AdvMessageBoxIcon.Error)
                Log.WriteLine("[Error: Relay Device] Connecting to the Relay Device: " & relay.Resp)

                ' Cancelling completes the pending delay task so that it does not stay waiting on
                ' the token.
                cts.Cancel()
            End If


            cts.Dispose()
        Catch ex As OperationCanceledException
            AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & "The device is not configured. ", 1)
            ' The global settings are logged instead of device members because selectedDevice may
            ' be Nothing on this path.
            Log.WriteLine($"[Error: Relay Device] Thrown because one of the settings are null. IP:{g_EthernetRelayIpAddr};" &
                          $"Port #:{g_EthernetRelayPortNumber}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint}.")
            AdvMessageBox.Show(ex.Message)
            Log.WriteLine(ex)

        Catch ex As Exception
            AdvMessageBox.Show(ex.Message)
            AdvMessageBox.Show(New Exception("Visitors Or Contractors should contact someone inside the organization." & "Error Accessing the Facility.", ex.InnerException))
            Log.WriteLine($"[Error: Relay Device] General Error Experienced. See Inner Exception. IP:{g_EthernetRelayIpAddr};" &
                          $"Port #:{g_EthernetRelayPortNumber}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint}.")
            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as EnableRelayControlTimer, but it fires the relay matching the second set of
    ''' Ethernet relay settings.
    ''' </summary>
    Public Async Sub EnableRelayControlTimer2()

        Dim selectedDevice As Object

        selectedDevice = Globals.RelayDevices.Find(Function(d) d.IpAddress = g_EthernetRelayIpAddr2 And
                                                d.Port = CStr(g_EthernetRelayPortNumber2) And
                                                d.Terminal = g_EthernetRelayEndpoint2)
        Try
            Dim relayControl As New RelayFormApp.NetworkComm()
            Dim relay As New RelayReturn
            Dim cts As New CancellationTokenSource()

            Dim token As CancellationToken = cts.Token

            While Not Main.o.CurrentUser.LoggedIn AndAlso Not Main.o.CurrentUser.GuestSignedIn
                Thread.Sleep(100)
            End While

            Log.WriteLine(String.Format("Opening Door with Relay at IP:  {0}:{1}#{2}", selectedDevice.IpAddress, selectedDevice.Port, selectedDevice.Terminal))
            cts.CancelAfter(4000) '@Cancel after 4 seconds
            Dim relayTask As System.Threading.Tasks.Task(Of RelayReturn) = relayControl.FireRelay("on", selectedDevice)
            If Await System.Threading.Tasks.Task.WhenAny(relayTask, System.Threading.Tasks.Task.Delay(Timeout.Infinite, token)) IsNot relayTask Then
                token.ThrowIfCancellationRequested()
            End If
            relay = Await relayTask

            If Not relay.Error Then
                g_SendingDoorControl = True
                ' The open time is still g_DoorOpenTime, not a time of its own for the second
                ' relay.
                Me.tmrRelayControlTimer.Interval = 1000 * g_DoorOpenTime
                Me.tmrRelayControlTimer.Enabled = True
            Else
                AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & relay.Resp, "Error Accessing the Facility. ", AdvMessageBoxIcon.Error)
                Log.WriteLine("[Error: Relay Device] Connecting to the Relay Device: " & relay.Resp)

                cts.Cancel()
            End If


            cts.Dispose()
        Catch ex As OperationCanceledException
            AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & "The device is not configured. ", 1)
            ' Logs the second relay's settings, since the device itself may be Nothing here.
            Log.WriteLine($"[Error: Relay Device] Thrown because one of the settings are null. IP:{g_EthernetRelayIpAddr2};" &
                          $"Port #:{g_EthernetRelayPortNumber2}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint2}.")
            AdvMessageBox.Show(ex.Message)
            Log.WriteLine(ex)

        Catch ex As Exception
            AdvMessageBox.Show(ex.Message)
            AdvMessageBox.Show(New Exception("Visitors Or Contractors should contact someone inside the organization." & "Error Accessing the Facility.", ex.InnerException))
            Log.WriteLine($"[Error: Relay Device] General Error Experienced. See Inner Exception. IP:{g_EthernetRelayIpAddr2};" &
                          $"Port #:{g_EthernetRelayPortNumber2}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint2}.")
            Log.WriteLine(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence as EnableRelayControlTimer, but it fires the relay matching the third set of
    ''' Ethernet relay settings.
    ''' </summary>
    Public Async Sub EnableRelayControlTimer3()

        Dim selectedDevice As Object

        selectedDevice = Globals.RelayDevices.Find(Function(d) d.IpAddress = g_EthernetRelayIpAddr3 And
                                                 d.Port = CStr(g_EthernetRelayPortNumber3) And
                                                 d.Terminal = g_EthernetRelayEndpoint3)


        Try
            Dim relayControl As New RelayFormApp.NetworkComm()
            Dim relay As New RelayReturn
            Dim cts As New CancellationTokenSource()

            Dim token As CancellationToken = cts.Token

            While Not Main.o.CurrentUser.LoggedIn AndAlso Not Main.o.CurrentUser.GuestSignedIn
                Thread.Sleep(100)
            End While

            Log.WriteLine(String.Format("Opening Door with Relay at IP:  {0}:{1}#{2}", selectedDevice.IpAddress, selectedDevice.Port, selectedDevice.Terminal))
            ' Cancellation after 4000 ms bounds only how long the method waits for FireRelay, not
            ' FireRelay itself.
            cts.CancelAfter(4000) '@Cancel after 4 seconds
            Dim relayTask As System.Threading.Tasks.Task(Of RelayReturn) = relayControl.FireRelay("on", selectedDevice)
            If Await System.Threading.Tasks.Task.WhenAny(relayTask, System.Threading.Tasks.Task.Delay(Timeout.Infinite, token)) IsNot relayTask Then
                token.ThrowIfCancellationRequested()
            End If
            relay = Await relayTask

            If Not relay.Error Then
                g_SendingDoorControl = True
                ' As in the second-relay method, the interval comes from g_DoorOpenTime rather
                ' than a third open time.
                Me.tmrRelayControlTimer.Interval = 1000 * g_DoorOpenTime
                Me.tmrRelayControlTimer.Enabled = True
            Else
                AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & relay.Resp, "Error Accessing the Facility. ", AdvMessageBoxIcon.Error)
                Log.WriteLine("[Error: Relay Device] Connecting to the Relay Device: " & relay.Resp)

                cts.Cancel()
            End If


            cts.Dispose()
        Catch ex As OperationCanceledException
            AdvMessageBox.Show("Visitors Or Contractors should contact someone inside the organization. " & "The device is not configured. ", 1)
            ' Logs the third relay's configured values because the looked-up device may be Nothing
            ' on this path.
            Log.WriteLine($"[Error: Relay Device] Thrown because one of the settings are null. IP:{g_EthernetRelayIpAddr3};" &
                          $"Port #:{g_EthernetRelayPortNumber3}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint3}.")
            AdvMessageBox.Show(ex.Message)
            Log.WriteLine(ex)

        Catch ex As Exception
            AdvMessageBox.Show(ex.Message)
            AdvMessageBox.Show(New Exception("Visitors Or Contractors should contact someone inside the organization." & "Error Accessing the Facility.", ex.InnerException))
            Log.WriteLine($"[Error: Relay Device] General Error Experienced. See Inner Exception. IP:{g_EthernetRelayIpAddr3};" &
                          $"Port #:{g_EthernetRelayPortNumber3}; Relay Endpoint/Terminal:{g_EthernetRelayEndpoint3}.")
            Log.WriteLine(ex)
        End Try

    End Sub

End Class
