Imports System.Runtime.InteropServices.APIs

Public Class AutoUpdater

  ''' <summary>
  ''' Minutes of user inactivity required before an update may start; the default of 180 matches the
  ''' 10,800,000 ms preset in _idleWaitMS.
  ''' </summary>
  Private _idleWaitPeriod As Integer = 180
  Public Property IdleWaitPeriod As Integer
    Get
      Return _idleWaitPeriod
    End Get
    Set
      ' Values below 5 are raised to 5, then converted to milliseconds so the elapsed handler can
      ' compare directly against the system idle time, e.g. 30 becomes 1,800,000.
      If Value < 5 Then Value = 5
      _idleWaitPeriod = Value
      _idleWaitMS = _idleWaitPeriod * 60000
    End Set
  End Property
  Private _idleWaitMS As Integer = 10800000
  Private _updateInProgress As Boolean
  Private _destinationPath As String
  ''' <summary>
  ''' Stored as "H:MM" text and parsed again by CheckTimeWindow on each tick.
  ''' </summary>
  Private _idleWindowStart As String = "1:00"
  Public Property IdleWindowStart As String
    Get
      Return _idleWindowStart
    End Get
    Set
      ' Input that is Nothing, lacks a colon, has more than two parts, or falls outside 0-23 hours
      ' and 0-59 minutes is silently ignored, keeping the previous value; "2:30" is accepted,
      ' "25:00" is not.
      If Value IsNot Nothing Then
        Dim split() As String
        If Value.Contains(":") Then
          split = Value.Split(":")
          Dim hour As Integer
          Dim minute As Integer
          If split.Length = 2 AndAlso
             Integer.TryParse(split(0), hour) AndAlso
             Integer.TryParse(split(1), minute) Then
            If hour >= 0 AndAlso hour <= 23 AndAlso minute >= 0 AndAlso minute <= 59 Then
              _idleWindowStart = Value
            End If
          End If
        End If
      End If
    End Set
  End Property
  Private _idleWindowEnd As String = "4:00"
  Public Property IdleWindowEnd As String
    Get
      Return _idleWindowEnd
    End Get
    Set
      ' Same validation as IdleWindowStart: rejected values leave the current end time unchanged.
      If Value IsNot Nothing Then
        Dim split() As String
        If Value.Contains(":") Then
          split = Value.Split(":")
          Dim hour As Integer
          Dim minute As Integer
          If split.Length = 2 AndAlso
             Integer.TryParse(split(0), hour) AndAlso
             Integer.TryParse(split(1), minute) Then
            If hour >= 0 AndAlso hour <= 23 AndAlso minute >= 0 AndAlso minute <= 59 Then
              _idleWindowEnd = Value
            End If
          End If
        End If
      End If
    End Set
  End Property
  Private idleTimer As System.Timers.Timer
  Public Sub New(ByVal idlePeriod As Integer)
    'Set minimum of 5 minutes
    Me.IdleWaitPeriod = idlePeriod

    'Set timer for checking for idle every 5 minutes
    idleTimer = New System.Timers.Timer(300001)
    ' AutoReset is off, so each tick fires once and the handler restarts the timer itself when it
    ' finishes.
    idleTimer.AutoReset = False
    AddHandler idleTimer.Elapsed, AddressOf idleTimer_Elapsed
  End Sub
  Public Sub StartTimer()
    idleTimer.Start()
  End Sub
  Public Sub StopTimer()
    idleTimer.Stop()
  End Sub
  Private Sub idleTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
    ' An update attempt proceeds only if there is no known connection problem, the clock is inside
    ' the window, idle time exceeds the threshold and no download or install is already under way.
    idleTimer.Stop()
    Try
      If Not g_ConnectionInteruption AndAlso CheckTimeWindow() AndAlso Win32.GetIdleTime() > _idleWaitMS AndAlso Not _updateInProgress Then
        Dim netcheck As Boolean = False
        If Not g_ConnectionInteruption Then
          Dim NetCheckResult As Object
          NetCheckResult = daBoard.CheckNetwork_Async(g_LoadAsyncTimeout)
          ' A Nothing result means the network check succeeded; any other object is the failure
          ' detail, which is logged below.
          netcheck = NetCheckResult Is Nothing
          If Not netcheck Then
            ' Marks the connection as interrupted and schedules the main screen's offline check,
            ' so later ticks skip the update path until that flag is cleared.
            MainScreenForm.tmrOfflineCacheCheck.Change(g_CheckConnectionInterval, -1L)
            g_ConnectionInteruption = True
            Log.WriteLine(String.Format("[{0}]Connection error: Failed NetCheck in AutoUpdateTimer", DateTime.Now.ToString()))
            Log.WriteLine(NetCheckResult)
          End If
        End If
        If netcheck Then
          Dim versionData As DataSet = daBoard.GetVersion(6)
          If versionData IsNot Nothing AndAlso versionData.Tables.Count > 0 AndAlso
           versionData.Tables(0).Rows.Count > 0 Then
            Dim currentVer As New HelperLibrary.PVersion(currVer.ToString(3))
            Dim databaseVersion As New HelperLibrary.PVersion(versionData.Tables(0).Rows(0)("VersionNumber").ToString)
            ' Installed versions with major number 0 never trigger an update.
            If currentVer < databaseVersion AndAlso currentVer.Major <> 0 Then
              Log.WriteLine("System is idle and an update is available.")
              Dim versionURL As String = CStr(versionData.Tables(0).Rows(0)("HttpURL"))
              Dim httpClient As New Net.WebClient
              AddHandler httpClient.DownloadFileCompleted, AddressOf httpClient_DownloadFileComplete
              Dim uri As New Uri(versionURL)
              Dim fileName As String = IO.Path.GetFileName(versionURL)
              _destinationPath = IO.Path.GetTempPath() & fileName
              ' Set before the download starts, so later ticks do not begin a second one while
              ' this is pending.
              _updateInProgress = True
              ' A stale file with the same name in the temp folder is removed before downloading.
              If IO.File.Exists(_destinationPath) Then
                Log.WriteLine($"Update file is already downloaded at {_destinationPath}. Deleting file")
                IO.File.Delete(_destinationPath)

              End If
              Log.WriteLine($"Beginning download of file {versionURL} to {_destinationPath}")
              httpClient.DownloadFileAsync(uri, _destinationPath)
            End If
          End If
        End If
      End If
    Catch ex As Exception
      Log.WriteLine(ex)
    End Try
    ' Runs after both success and caught exceptions, so checking continues on every path.
    idleTimer.Start()
  End Sub
  Private Function CheckTimeWindow() As Boolean
    ' Defaults to True, so an unparseable window string lets the idle check proceed rather than
    ' blocking it.
    Dim result As Boolean = True
    Try
      Dim now As Date = Date.Now
      Dim idleWindowStartSplit() As String = _idleWindowStart.Split(":")
      Dim idleWindowStartHour As Integer = Integer.Parse(idleWindowStartSplit(0))
      Dim idleWindowStartMinute As Integer = Integer.Parse(idleWindowStartSplit(1))
      Dim idleWindowStartTime As New Date(now.Year, now.Month, now.Day, idleWindowStartHour, idleWindowStartMinute, 0)

      Dim idleWindowEndSplit() As String = _idleWindowEnd.Split(":")
      Dim idleWindowEndHour As Integer = Integer.Parse(idleWindowEndSplit(0))
      Dim idleWindowEndMinute As Integer = Integer.Parse(idleWindowEndSplit(1))
      Dim idleWindowEndTime As New Date(now.Year, now.Month, now.Day, idleWindowEndHour, idleWindowEndMinute, 0)

      ' Both bounds are inclusive and dated today: with 1:00-4:00, a time of 2:15 passes, while
      ' 4:01 or 0:59 fails.
      If now < idleWindowStartTime OrElse now > idleWindowEndTime Then
        result = False
      End If
    Catch ex As Exception
      Log.WriteLine("IdleWaitWindow Not formatted properly.")
      Log.WriteLine(ex)
    End Try

    Return result
  End Function
  Private Sub httpClient_DownloadFileComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    If e.Error Is Nothing Then
      'Downloaded successfully
      Log.WriteLine("Download of update file complete. Running Installer now.")
      ' Runs the downloaded file with the arguments "/qn /quiet"; _updateInProgress stays True
      ' afterwards, so no further updates are attempted.
      APIsShell.ShellExecute(IntPtr.Zero, "open", _destinationPath, "/qn /quiet", "", 0)
    Else 'Error downloading the installer
      Log.WriteLine(e.Error)
      ' Cleared only on failure, which lets the next eligible tick retry the download.
      _updateInProgress = False
    End If
  End Sub

End Class
