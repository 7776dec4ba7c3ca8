' Caches the remoting IP address in a registry-backed module field, reads registry settings with a
' fallback default, and rebuilds the session log. The getter loads the address from the registry
' on first use and stores a loopback default when none is saved, while the setter writes only
' changed values.
Imports System.IO
Imports Microsoft.Win32
Imports System.Reflection
Partial Module Main

    Public Property RemotingIPAddress As String
        Get
            ' The registry is read only while the cache is still Nothing.
            If _remotingIPAddress Is Nothing Then _remotingIPAddress = GetRegistrySettingValue("RemotingIPAddress")
            If _remotingIPAddress Is Nothing Then
                _remotingIPAddress = "127.0.0.1"
                Registry.SetValue(EBRegistryKey, "RemotingIPAddress", _remotingIPAddress, RegistryValueKind.String)
            End If
            Return CStr(_remotingIPAddress)
        End Get
        Set(ByVal value As String)
            ' Comparing through the getter loads the cached or stored value first, so setting the
            ' same address causes no registry write.
            If RemotingIPAddress <> value Then
                _remotingIPAddress = value
                Registry.SetValue(EBRegistryKey, "RemotingIPAddress", value, RegistryValueKind.String)
            End If
        End Set
    End Property

    Public Sub InitLog()
        Try
            ' Any existing log is disposed before being replaced, so repeated calls don't leave
            ' old log objects open.
            If Log IsNot Nothing Then Log.Dispose()
            Log = New HelperLibrary.LogReport
            Dim logfolder As String = Path.Combine(Application.StartupPath, String.Format("{0}Session.log", Assembly.GetExecutingAssembly.GetName.Name))
            Try
                Log.SetWorkingFile(logfolder, 10 * 1024 * 1024)
            Catch ex As UnauthorizedAccessException
                ' An unwritable startup folder makes the log file go to the per-user application
                ' data folder instead.
                logfolder = Path.Combine(Application.UserAppDataPath, String.Format("{0}Session.log", Assembly.GetExecutingAssembly.GetName.Name))
                Log.SetWorkingFile(logfolder, 10 * 1024 * 1024)
            End Try
            Log.MaxCachedItems = 0
            Log.IsLogToFileEnabled = g_EnableLog
        Catch ex As Exception
            AdvMessageBox.Show(ex, "Error", HelperLibrary.AdvMessageBoxIcon.Error)
        End Try
    End Sub

    Public Function GetRegistrySettingValue(ByVal settingName As String, Optional ByVal defaultValue As Object = Nothing, Optional ByVal registryKey As String = "HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk") As Object
        ' A blank setting name or key path returns the default without touching the registry.
        If String.IsNullOrWhiteSpace(settingName) OrElse String.IsNullOrWhiteSpace(registryKey) Then Return defaultValue
        Dim value As Object = Microsoft.Win32.Registry.GetValue(registryKey, settingName, Nothing)
        ' A missing key or value makes Registry.GetValue return Nothing, which becomes the
        ' default.
        If value Is Nothing Then value = defaultValue
        Return value
    End Function

End Module
