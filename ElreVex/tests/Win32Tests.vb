Imports System.Reflection
Imports EioboardAppUtilityClientService
Imports ElreVex
Imports TemperatureServiceHost

''' <summary>
''' The jobs that go through Win32.vb's calls into user32.dll and kernel32.dll, which Mono answers from the stand-in
''' stubs/Win32 (the dllmap in ElreVex.exe.config): the kiosk's idle time, and a companion app that brings it forward
''' (BoardTests brings the HTML board forward).
''' </summary>
Public Class Win32Tests
    Implements IDisposable

    Public Sub New()
        OnUIThread(AddressOf StartVisitorKiosk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk()
    End Sub

    ''' <summary>The kiosk's idle wait is five minutes at least; the tests don't wait that long.</summary>
    Private Sub NoIdleWait(target As Object)
        target.GetType().GetField("_idleWaitMS", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, 0)
    End Sub

    ' A newer version in the Versions row, inside the idle window: the updater downloads the file that HttpURL names
    ' from the server's listener and runs it.
    <Fact>
    Public Sub IdleUpdaterDownloadsTheNewerVersionAndRunsIt()
        Dim port = FreePort()
        Dim setup = IO.Path.Combine(IO.Path.GetTempPath(), "ElreVexSetup.msi")
        Dim data As Byte() = {1, 2, 3}
        Using DAEIOBoard.WebEndpoints.Start($"http://127.0.0.1:{port}/")
            OnUIThread(Sub()
                           IO.File.Delete(setup)
                           Seed("INSERT INTO Files (OriginalFileName, FileData) VALUES ('ElreVexSetup.msi', @d);" &
                                "INSERT INTO Versions (ProductSys, VersionNumber, HttpURL) VALUES (6, '1.0.1', @u)", "@d", data, "@u", $"http://127.0.0.1:{port}/ElreVexSetup.msi")
                           Dim updater = MainScreenForm.IdleUpdater
                           updater.IdleWindowStart = "0:00"
                           updater.IdleWindowEnd = "23:59"
                           NoIdleWait(updater)
                           Log.MaxCachedItems = 100
                           CallPrivate(updater, "idleTimer_Elapsed", Nothing, Nothing)
                           updater.StopTimer()
                           Assert.True(PumpUntil(Function() Log.CachedItems.Any(Function(l) l.EndsWith("Running Installer now."))), "not handed to ShellExecute")
                           Log.MaxCachedItems = 0
                           Assert.Equal(data, IO.File.ReadAllBytes(setup))
                           IO.File.Delete(setup)
                       End Sub)
        End Using
    End Sub

    ' The face sync's minute, the kiosk idle and a face scanner connected: the tick (on the timer's thread) opens the sync,
    ' which asks the server for the biometrics and takes a user the server no longer keeps off the scanner.
    <Fact>
    Public Sub FaceSyncTickAsksTheServerAndSyncsTheScanner()
        OnUIThread(Sub()
                       Seed("INSERT INTO Biometrics (OrganizationSys, BiometricID, ContactSys, ContactName, CurrentValue) VALUES (1, '7', 10, 'Ann Employee', 0)")
                       Dim scanner As New TempSensorWebSocket(g_TemperatureServicePort) ' the face scanner's link, as the kiosk opens it
                       g_TempSensorWebSocket = scanner
                       scanner.ScannerConnected()
                       AddHandler scanner.TempLogMessage, Sub(s, e) If e.Message = "Sent: getuserlist" Then scanner.ReceiveUserList(New List(Of UserRecord) From {New UserRecord With {.enrollid = 7}})
                       NoIdleWait(MainScreenForm)
                       g_TimeForFaceSyncString = Date.Now.ToString("H:mm")
                       ' The tick's completions come back to this thread: it pumps, with Kiosk's dialog guard paused, since the sync's dialog closes itself.
                       Dim guard = CType(GetType(Kiosk).GetField("_dialogGuard", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Windows.Forms.Timer)
                       guard.Stop()
                       Dim tick = Task.Run(Sub() MainScreenForm.g_FaceSyncTimer_Elapsed(Nothing, Nothing))
                       Dim ended = PumpUntil(Function() tick.IsCompleted, 30000)
                       guard.Start()
                       g_TimeForFaceSyncString = ""
                       g_TempSensorWebSocket = Nothing
                       Assert.True(ended, "the face sync did not end")
                       Assert.Equal({"getuserlist", "deleteuser 7 13"}, scanner.SentCommands)
                   End Sub)
    End Sub

    ' No start form chosen and the employee login over the main screen: a companion app, from a thread of its own as from
    ' another process, asks the kiosk's host to activate "kiosk"; the kiosk's thread answers and the main screen comes forward.
    <Fact>
    Public Sub CompanionActivateAppBringsTheMainScreenForward()
        OnUIThread(Sub()
                       g_StartUpForm = ""
                       o.LoadForm.EmployeeLogin()
                       Dim companion As New AppUtilityServiceClientManager With {.HostName = "Kiosk"}
                       Dim activate = Task.Run(Sub() companion.AppUtilityServiceClient.ActivateApp("kiosk"))
                       Assert.True(PumpUntil(Function() activate.IsCompleted), "the kiosk did not answer the companion")
                       activate.Wait()
                       Assert.Same(MainScreenForm, FPAuthenticationHandlers.ActiveForm)
                   End Sub)
    End Sub

End Class
