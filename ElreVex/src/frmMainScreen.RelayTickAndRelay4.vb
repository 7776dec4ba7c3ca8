' Opens and closes the door through relay 4. EnableRelayControlTimer4 looks up the relay device
' that matches the configured relay-4 IP, port and terminal, and waits until a user is logged in
' or a guest has signed in. It then sends "on" and allows four seconds for a reply. On success it
' sets g_SendingDoorControl and starts tmrRelayControlTimer, which fires after the door-open time.
' tmrRelayControlTimer_Tick sends "off" to the BDIOTDevice held in the timer's Tag and clears
' g_SendingDoorControl once the close succeeds.
Option Explicit On
Option Infer On

Imports System.Net
Imports System.Net.Sockets
Imports System.Collections.Concurrent
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Ipc

Imports System.Threading
Imports System.Timers
Imports CefSharp
Imports System.Text.RegularExpressions
Imports System.Net.Http
Imports DAEIOBoard.BasicData
Imports DAEIOBoard.TrayServiceReference
Imports Elogida = DAEIOBoard.BasicData.IOEVENTLOG
Imports oRespMsg = DAEIOBoard.BasicData.BIORESPMSG
Imports EioboardUtilities.EioboardAppUtilityService
Imports System.ServiceModel


Partial Public Class frmMainScreen
    Inherits frmBase
    Implements DAEIOBoard.TrayServiceReference.IEBServiceCallback
    Implements IHandleService



#Region "First and Second"

    ''' <summary>
    ''' Listen to the etherent realy device and turn Off the door control (pin on) relay after specific time
    ''' </summary>
    Private Async Sub tmrRelayControlTimer_Tick(sender As Object, e As EventArgs) Handles tmrRelayControlTimer.Tick
        Try
            ' The tick acts only when door control and Ethernet relay door control are both on and
            ' the timer's Tag holds a BDIOTDevice. Otherwise the timer keeps ticking without doing
            ' anything.
            If g_DoorControl AndAlso g_EthernetRelayDoorCtlEnabled AndAlso
                tmrRelayControlTimer.Tag IsNot Nothing AndAlso TypeOf tmrRelayControlTimer.Tag Is BDIOTDevice Then

                'Fire command to IOT
                Dim relayNetwork As New RelayFormApp.NetworkComm
                Dim tokenSource = New CancellationTokenSource()
                Dim token = tokenSource.Token
                tokenSource.CancelAfter(2500)

                Dim device = CType(tmrRelayControlTimer.Tag, BDIOTDevice)
                ''make call, capture result
                Dim result = Await relayNetwork.FireRelay("off", device)
                ' Stopped only when the close succeeds, so a failed close is retried on the next
                ' tick.
                tmrRelayControlTimer.Enabled = result.Error
                'Start the door open ignore out of range
                tmrDoorControlIgnoreCommsOff.Enabled = True
                ' On success, the ignore-comms timer enabled just above is turned off again and
                ' the sending flag is cleared. On failure, both that timer and the relay timer
                ' stay enabled.
                If result.Error = False Then
                    Log.WriteLine(String.Format("Closing Door with Relay at IP:  {0}:{1}#{2}", device.IpAddress, device.Port, device.Terminal))

                    'Stop the door open ignore out of range
                    tmrDoorControlIgnoreCommsOff.Enabled = False
                    g_SendingDoorControl = False
                Else
                    Log.WriteLine("Error Closing Door Relay, result.Resp:")
                    Log.WriteLine(String.Format("IP: {0} Port: {1} Terminal: {2}", device.IpAddress, device.Port, device.Terminal))
                    Log.WriteLine(result.Resp)

                End If

            End If
        Catch ex As Exception
            ' If FireRelay or the Tag cast throws, the error is only logged. The timer's Enabled
            ' state is left as it was, so the close is tried again on the next tick.
            Log.WriteLine("[Error: Closing Relay Device] General Error Experienced. See Inner Exception.")

            Log.WriteLine(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Turn On the door control (pin on) for Relay4
    ''' * Start timer that then clears it.
    ''' </summary>
    Public Async Sub EnableRelayControlTimer4()
        'Maker udp call to open door

        Dim device = Globals.RelayDevices.Find(Function(x) x.IpAddress.Equals(g_EthernetRelayIpAddr4) And x.Port.Equals(CStr(g_EthernetRelayPortNumber4)) And x.Terminal.Equals(CStr(g_EthernetRelayEndpoint4)))

        ' device is Nothing when no configured relay matches all three values: IP, port as a
        ' string, and terminal. "And" evaluates all three. In that case the log line below throws
        ' a NullReferenceException, which the general handler catches.
        Dim relayNetwork As New RelayFormApp.NetworkComm
        Dim result As New RelayFormApp.RelayReturn
        Dim tokenSource = New CancellationTokenSource()
        Dim token = tokenSource.Token
        Try
            ' The wait runs synchronously in 100 ms steps on the calling thread, before the first
            ' Await. No relay command goes out until a user or a guest is signed in.
            While Not o.CurrentUser.LoggedIn AndAlso Not o.CurrentUser.GuestSignedIn
                'Pause the open door
                Thread.Sleep(100)
            End While

            Log.WriteLine(String.Format("Opening Door with Relay at IP:  {0}:{1}#{2}", device.IpAddress, device.Port, device.Terminal))

            ' From this point, a reply has 4000 ms to arrive.
            tokenSource.CancelAfter(4000)
            ''make call, capture result
            Dim relayTask = relayNetwork.FireRelay("on", device)
            ' The relay call races a delay that ends only when the token is cancelled. If the
            ' relay replies at 1.2 s, relayTask wins and is awaited below. If it is silent past 4
            ' s, the delay wins and ThrowIfCancellationRequested raises
            ' OperationCanceledException.
            If Await System.Threading.Tasks.Task.WhenAny(relayTask, System.Threading.Tasks.Task.Delay(Timeout.Infinite, token)) IsNot relayTask Then
                token.ThrowIfCancellationRequested()
            End If
            ' relayTask has already completed here, so awaiting it yields its result at once or
            ' rethrows its exception into the general handler.
            result = Await relayTask

            'Set door open status
            If result.Error = False Then
                g_SendingDoorControl = True
                ' Interval is in milliseconds, so g_DoorOpenTime is in seconds. For example, 5
                ' gives 5000 ms before the tick handler tries to close.
                tmrRelayControlTimer.Interval = 1000 * g_DoorOpenTime
                tmrRelayControlTimer.Enabled = True
            Else
                'Acknoledge error message
                Dim msg As String = "Visitors Or Contractors should contact someone inside the organization. "
                ' The relay's Resp text is appended to the visitor message and also logged.
                AdvMessageBox.Show((msg & result.Resp), "Error Accessing the Facility. ", HelperLibrary.AdvMessageBoxIcon.Error)
                Log.WriteLine("[Error: Relay Device] Connecting to the Relay Device: " & result.Resp)

                'Cancel Operation
                tokenSource.Cancel()
            End If
            ' Dispose is reached only when no exception was thrown.
            tokenSource.Dispose()

        Catch opCanEx As OperationCanceledException
            ' A timeout lands here. It shows the visitor message and then the exception's own
            ' message, and logs the configured relay-4 settings.
            Dim msg As String = "Visitors Or Contractors should contact someone inside the organization. "
            AdvMessageBox.Show((msg & "The device is not configured. "), 1)
            Log.WriteLine(String.Format("[Error: Relay Device] Thrown because one of the settings are null. IP:{0};", g_EthernetRelayIpAddr4) &
                          String.Format("Port #:{0}; Relay Endpoint/Terminal:{1}.", g_EthernetRelayPortNumber4, g_EthernetRelayEndpoint4))
            AdvMessageBox.Show(opCanEx.Message)
            Log.WriteLine(opCanEx)
        Catch ex As Exception
            ' Any other error is shown twice: first its raw message, then wrapped with the visitor
            ' text and the original inner exception.
            AdvMessageBox.Show(ex.Message)

            Dim msg As String = "Visitors Or Contractors should contact someone inside the organization."
            AdvMessageBox.Show(New Exception(msg & "Error Accessing the Facility.", ex.InnerException))

            Log.WriteLine(String.Format("[Error: Relay Device] General Error Experienced. See Inner Exception. IP:{0};", g_EthernetRelayIpAddr4) &
                          String.Format("Port #:{0}; Relay Endpoint/Terminal:{1}.", g_EthernetRelayPortNumber4, g_EthernetRelayEndpoint4))

            Log.WriteLine(ex)
        End Try
    End Sub


#End Region


End Class
