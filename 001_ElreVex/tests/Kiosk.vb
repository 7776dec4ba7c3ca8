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

    Public Sub Fresh()
        Dim file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Configuration.ConfigurationManager.AppSettings("DAEIOBoard.DataFile"))
        If IO.File.Exists(file) Then IO.File.Delete(file)
        g_strEIOBoardServer = "http://127.0.0.1/"
        g_OrganizationSys = 1
        g_DeviceInfoSys = 0
        g_StartUpForm = "Main"
        g_ConnectionInteruption = False
        g_EnableOfflineCaching = False
        o.DataAccess.SetWebServiceURL()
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

    ''' <summary>Runs a form's background worker and waits (pumping messages) until its RunWorkerCompleted has run.</summary>
    Public Sub RunWorker(worker As BackgroundWorker, Optional timeoutMs As Integer = 20000)
        Dim done As Boolean = False
        Dim handler As RunWorkerCompletedEventHandler = Sub(s, e) done = True
        AddHandler worker.RunWorkerCompleted, handler
        Try
            worker.RunWorkerAsync()
            Dim sw = Stopwatch.StartNew()
            While Not done AndAlso sw.ElapsedMilliseconds < timeoutMs
                Application.DoEvents()
                Threading.Thread.Sleep(5)
            End While
        Finally
            RemoveHandler worker.RunWorkerCompleted, handler
        End Try
        Assert.True(done, "the worker did not complete")
    End Sub

End Module
