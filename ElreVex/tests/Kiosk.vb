Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ElreVex

' The tests share the program's Main module state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts the kiosk where its start leaves it once the activation check has passed (tests begin behind it):
''' the server address and organisation that LoadEIOBoardSettings reads from the registry, pointed at the
''' DAEIOBoard stand-in on this machine, over a fresh data file (appSetting DAEIOBoard.DataFile).
''' </summary>
Public Module Kiosk

    Public ReadOnly Property DataFile As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Configuration.ConfigurationManager.AppSettings("DAEIOBoard.DataFile"))
        End Get
    End Property

    Private WithEvents dialogGuard As Timer
    Public ReadOnly DialogsClosed As New List(Of String)

    Public Sub Fresh()
        ' A modal dialog would hang the run: one that shows anyway is closed and recorded (tests assert there is none).
        DialogsClosed.Clear()
        If dialogGuard Is Nothing Then dialogGuard = New Timer With {.Interval = 100, .Enabled = True}
        If Directory.Exists(DataFile) Then Directory.Delete(DataFile) ' left with the store away by a run that died within WithStoreDown
        File.Delete(DataFile & ".away")
        If File.Exists(DataFile) Then File.Delete(DataFile)
        daBoard.ClearCache(DAEIOBoard.DSName.All) ' the offline cache beside the kiosk
        g_strEIOBoardServer = "http://127.0.0.1/"
        g_OrganizationSys = 1
        g_DeviceInfoSys = 0
        g_StartUpForm = "Main"
        g_ConnectionInteruption = False
        g_EnableOfflineCaching = False
        g_DoorControl = False
        g_EthernetRelayDoorCtlEnabled = False
        g_EnableFingerPrint = False
        g_ScreenLockingEnabled = False
        g_Intranet = Nothing
        g_UserName = ""
        g_Password = ""
        o.DataAccess.SetWebServiceURL()
        If Not Log.IsLogToFileEnabled Then ' the kiosk's log, beside the test assembly
            Log.SetWorkingFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "elrevex-tests.log"), 10000000)
            Log.IsLogToFileEnabled = True
        End If
        daBoard.CheckNetwork_Async(g_LoadAsyncTimeout) ' makes the data file from the stand-in's schema
    End Sub

    Private Sub dialogGuard_Tick(sender As Object, e As EventArgs) Handles dialogGuard.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            DialogsClosed.Add(f.GetType().Name & ": " & String.Join(" | ", Texts(f)))
            f.Close()
        Next
    End Sub

    Private Function Texts(c As Control) As IEnumerable(Of String)
        Return {c.Text}.Concat(c.Controls.Cast(Of Control)().SelectMany(AddressOf Texts)).Where(Function(t) Not String.IsNullOrEmpty(t))
    End Function

    Private uiThread As Threading.Thread
    Private uiControl As Control
    Private ReadOnly uiLoop As New ApplicationContext()

    ''' <summary>
    ''' Runs a test's steps on one thread of its own that keeps a message loop, as the kiosk's one UI thread does: its
    ''' forms, timers and workers' completions all live there. A step that does not end within a minute fails the test.
    ''' </summary>
    Public Sub OnUIThread(steps As Action)
        If uiThread Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            uiThread = New Threading.Thread(Sub()
                                                uiControl = New Control()
                                                uiControl.CreateControl()
                                                ready.Set()
                                                Application.Run(uiLoop)
                                            End Sub) With {.IsBackground = True}
            uiThread.SetApartmentState(Threading.ApartmentState.STA)
            uiThread.Start()
            ready.WaitOne()
            ' The thread ends with the tests: Mono's AppDomain.Unload can wait for ever on a thread still in Application.Run.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                 uiControl.BeginInvoke(New MethodInvoker(AddressOf uiLoop.ExitThread))
                                                                 uiThread.Join(10000)
                                                             End Sub
        End If
        Dim failure As Exception = Nothing
        Dim result = uiControl.BeginInvoke(New MethodInvoker(Sub()
                                                                 Try
                                                                     steps()
                                                                 Catch ex As Exception
                                                                     failure = ex
                                                                 End Try
                                                             End Sub))
        Assert.True(result.AsyncWaitHandle.WaitOne(60000), "the kiosk did not finish within a minute")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Arranges rows in the server's store (what the server's own admin would enter): parameterised SQL on the data file.</summary>
    Public Sub Seed(sql As String, ParamArray nameValues() As Object)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataFile & ";Version=3;")
            cn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(sql, cn)
                For i = 0 To nameValues.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>The statements the server could not run (the stand-in keeps them in its Anomalies table), with the error.</summary>
    Public Function Anomalies() As String()
        Dim found As New List(Of String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataFile & ";Version=3;")
            cn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT ErrorMessage, SQLString FROM Anomalies", cn), r = cmd.ExecuteReader()
                While r.Read()
                    found.Add(r.GetString(0) & ": " & r.GetString(1))
                End While
            End Using
        End Using
        Return found.ToArray()
    End Function

    ''' <summary>An employee of organisation 1 (ContactSys = UserSys).</summary>
    Public Sub SeedEmployee(userSys As Integer, userID As String, first As String, last As String, Optional pin As String = Nothing)
        Seed("INSERT INTO Users (UserSys, ContactSys, OrganizationSys, UserID, UserPIN, FirstName, LastName) VALUES (@s, @s, 1, @id, @pin, @f, @l)",
             "@s", userSys, "@id", userID, "@pin", pin, "@f", first, "@l", last)
    End Sub

    ''' <summary>A TCP port on this machine that nothing listens on now.</summary>
    Public Function FreePort() As Integer
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Return port
    End Function

    ''' <summary>The kiosk's admin account (registry AdminUserName / AdminPassword, read by LoadEIOBoardSettings).</summary>
    Public Sub SeedAdmin()
        Seed("INSERT INTO Users (UserSys, ContactSys, OrganizationSys, UserName, Password) VALUES (900, 900, 1, @n, @p)", "@n", "kioskadmin", "@p", "secret")
        g_UserName = "kioskadmin"
        g_Password = "secret"
    End Sub

    ''' <summary>Reads a Friend member of the program (designer controls, workers) by name.</summary>
    Public Function Member(Of T)(target As Object, name As String) As T
        Const flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p = target.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(target), T)
        Return CType(target.GetType().GetField(name, flags).GetValue(target), T)
    End Function

    ''' <summary>Calls a Private method of the program by name.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Const flags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Return target.GetType().GetMethod(name, flags).Invoke(target, args)
    End Function

    ''' <summary>Pumps the kiosk's messages (its timers and awaited continuations) until the condition holds or the time is up.</summary>
    Public Function PumpUntil(condition As Func(Of Boolean), Optional timeoutMs As Integer = 10000) As Boolean
        Dim sw = Stopwatch.StartNew()
        While Not condition() AndAlso sw.ElapsedMilliseconds < timeoutMs
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return condition()
    End Function

    ''' <summary>Runs a form's background worker and waits (pumping messages) until its RunWorkerCompleted has run.</summary>
    Public Sub RunWorker(worker As BackgroundWorker, Optional timeoutMs As Integer = 20000)
        Dim done As Boolean = False
        Dim handler As RunWorkerCompletedEventHandler = Sub(s, e) done = True
        AddHandler worker.RunWorkerCompleted, handler
        Try
            worker.RunWorkerAsync()
            PumpUntil(Function() done, timeoutMs)
        Finally
            RemoveHandler worker.RunWorkerCompleted, handler
        End Try
        Assert.True(done, "the worker did not complete")
    End Sub

    ''' <summary>The kiosk's registry key as it is now, every value with its kind, for PutBackKioskKey.</summary>
    Public Function SaveKioskKey() As Dictionary(Of String, Tuple(Of Object, Microsoft.Win32.RegistryValueKind))
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Sytaria\EIOBoardKiosk")
            Return key.GetValueNames().ToDictionary(Function(n) n, Function(n) Tuple.Create(key.GetValue(n), key.GetValueKind(n)))
        End Using
    End Function

    ''' <summary>Puts the kiosk's registry key back as SaveKioskKey found it: values added since are deleted.</summary>
    Public Sub PutBackKioskKey(saved As Dictionary(Of String, Tuple(Of Object, Microsoft.Win32.RegistryValueKind)))
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Sytaria\EIOBoardKiosk")
            For Each name In key.GetValueNames().Except(saved.Keys)
                key.DeleteValue(name, False)
            Next
            For Each kv In saved
                key.SetValue(kv.Key, kv.Value.Item1, kv.Value.Item2)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Runs steps with the store down (its data file out of reach, a folder in its place), then puts the store back. A worker
    ''' of the kiosk that tries the store the moment the folder is gone makes an empty one there: the store replaces it.
    ''' </summary>
    Public Sub WithStoreDown(steps As Action)
        File.Move(DataFile, DataFile & ".away")
        Directory.CreateDirectory(DataFile)
        Try
            steps()
        Finally
            g_ConnectionInteruption = False
            Directory.Delete(DataFile)
            File.Open(DataFile, FileMode.OpenOrCreate).Dispose()
            File.Replace(DataFile & ".away", DataFile, Nothing)
        End Try
    End Sub

End Module
