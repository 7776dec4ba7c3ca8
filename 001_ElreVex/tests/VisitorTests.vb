Imports System.ComponentModel
Imports System.Windows.Forms
Imports ElreVex
Imports DAEIOBoard.BasicData

''' <summary>
''' The visitor side as the kiosk's screens join it, over a fresh store: one question profile (the active one)
''' with a free-form question, a visitor who signs in, answers it and signs out again.
''' </summary>
Public Module VisitorSide

    Private uiThread As Threading.Thread
    Private uiControl As Control

    ''' <summary>
    ''' Runs a test's steps on one thread of its own that keeps a message loop, as the kiosk's one UI thread does:
    ''' its forms, timers and workers' completions all live there (screens made on xunit's changing threads hang X11).
    ''' A step that does not end within a minute fails the test.
    ''' </summary>
    Public Sub OnUI(steps As Action)
        If uiThread Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            uiThread = New Threading.Thread(Sub()
                                                uiControl = New Control()
                                                uiControl.CreateControl()
                                                ready.Set()
                                                Application.Run()
                                            End Sub) With {.IsBackground = True}
            uiThread.SetApartmentState(Threading.ApartmentState.STA)
            uiThread.Start()
            ready.WaitOne()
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

    ''' <summary>Runs SQL on the store through the kiosk's own data access (test data only).</summary>
    Public Function Store(sql As String) As DataTable
        Dim ds As DataSet = o.DataAccess.LoadSQLFromWeb(sql)
        Assert.Null(o.DataAccess.exFromLoadSQL)
        Return If(ds.Tables.Count > 0, ds.Tables(0), Nothing)
    End Function

    ''' <summary>The kiosk's registry settings the tests change, with the values they had before (Nothing: none).</summary>
    Private ReadOnly savedSettings As New Dictionary(Of String, Object)

    ''' <summary>Saves a kiosk setting where the kiosk keeps it (its registry key), remembering the old value for RestoreSettings.</summary>
    Public Sub Setting(name As String, value As Object)
        If Not savedSettings.ContainsKey(name) Then savedSettings(name) = Microsoft.Win32.Registry.GetValue(EBRegistryKey, name, Nothing)
        SetRegistrySetting(name, value, EBRegistryKey)
    End Sub

    ''' <summary>Puts back the kiosk settings the tests changed.</summary>
    Public Sub RestoreSettings()
        Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Sytaria\EIOBoardKiosk", True)
            For Each kv In savedSettings
                If kv.Value Is Nothing Then key.DeleteValue(kv.Key, False) Else key.SetValue(kv.Key, kv.Value)
            Next
        End Using
        savedSettings.Clear()
    End Sub

    ''' <summary>
    ''' A fresh store and a kiosk installed against it (server and organisation in its settings), started as far as
    ''' its main screen's loads take it: registry settings, then the store's statuses (bwLoadEIOBoardDBSettings).
    ''' The store holds one question profile, the active one, with a free-form question.
    ''' </summary>
    Public Sub StartVisitorKiosk()
        Kiosk.Fresh()
        Store("INSERT INTO QuestionProfiles (QuestionProfileSys, OrganizationSys, ProfileName, DefaultProfile) VALUES (1, 1, 'Visitors', 1);" &
              "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys) VALUES (1, 1, 'Reason', 1);" &
              "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (1, 1, 1, 'Reason for your visit?', 1);")
        Setting("Server", "http://127.0.0.1/")
        Setting("OrganizationSys", 1)
        Setting("QuestionProfile", 1)
        Setting("StartUpForm", "Main")
        LoadEIOBoardSettings()
        If globalClass Is Nothing Then globalClass = New Globals
        If MainScreenForm Is Nothing OrElse MainScreenForm.IsDisposed Then MainScreenForm = New frmMainScreen
        RunWorker(Member(Of BackgroundWorker)(MainScreenForm, "bwLoadEIOBoardDBSettings"))
        g_BDGuestLoginQuestionsCache.Clear()
        o.CurrentUser = New User
    End Sub

    ''' <summary>The open form of a type, as the kiosk left it on screen.</summary>
    Public Function Showing(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Closes what the kiosk left open, so that one test leaves no screen to the next.</summary>
    Public Sub CloseScreens()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is frmMainScreen AndAlso Not TypeOf x Is frmMainBackground).ToList()
            Try
                f.Close()
            Catch
            End Try
        Next
        GuestConfirmationForm = Nothing
        GuestSignOutForm = Nothing
        o.CurrentUser = New User
        RestoreSettings()
    End Sub

    ''' <summary>
    ''' Signs a visitor in as the kiosk's screens do: the questions of the active profile load, Next opens the
    ''' free-form question, its Next keeps the answer and opens the confirmation, whose Confirm signs in.
    ''' </summary>
    Public Sub SignIn(guestName As String, answer As String)
        o.CurrentUser.GuestName = guestName
        o.CurrentUser.Guest = True
        o.LoadForm.LoadGuestLoginQuestions()
        o.LoadForm.GuestNextButton()
        Dim question = Showing(Of frmGuestQuestionFreeForm)()
        Assert.NotNull(question)
        Member(Of TextBox)(question, "txtAnswer").Text = answer
        CallPrivate(question, "cmdNext_Click", question, EventArgs.Empty)
        Assert.NotNull(GuestConfirmationForm)
        Confirm()
    End Sub

    ''' <summary>Presses Confirm on the confirmation screen once the kiosk is idle (its label worker done), as a visitor would.</summary>
    Public Sub Confirm()
        Idle()
        GuestConfirmationForm.cmdConfirm_Click(Nothing, EventArgs.Empty)
        Idle()
    End Sub

    ''' <summary>Lets the kiosk's message loop run until its label worker has finished and its delayed closes (CloseMyself) are done.</summary>
    Public Sub Idle()
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While (MainScreenForm.bwPrintLabel.IsBusy OrElse sw.ElapsedMilliseconds < 500) AndAlso sw.ElapsedMilliseconds < 10000
        Application.DoEvents()
    End Sub

    ''' <summary>Opens the sign-out screen as the visitor login's Sign Out button does and waits for its list (eb_GetGuestsSignedIn).</summary>
    Public Function SignOutScreen() As frmGuestSignOut
        o.LoadForm.GuestSignOut()
        Dim f = GuestSignOutForm
        Dim worker = Member(Of BackgroundWorker)(f, "bwLoadData")
        Dim sw = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While worker.IsBusy AndAlso sw.ElapsedMilliseconds < 10000
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>The names the sign-out screen lists, "First Last".</summary>
    Public Function Listed(f As frmGuestSignOut) As String()
        Return Member(Of ListView)(f, "lsvGuests").Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & " " & i.Text).ToArray()
    End Function

    ''' <summary>Who the sign-out screen lists as signed in.</summary>
    Public Function SignedInList() As String()
        Dim f = SignOutScreen()
        Dim names = Listed(f)
        f.Close()
        GuestSignOutForm = Nothing
        Return names
    End Function

    ''' <summary>
    ''' Closes any modal dialog (AdvMessageBox, MsgBox) the kiosk opens while it is in use, so that a test never hangs;
    ''' Dispose fails the test if one came up.
    ''' </summary>
    Public Class NoDialog
        Implements IDisposable
        Private ReadOnly timer As New Timer With {.Interval = 100}
        Private ReadOnly seen As New List(Of String)

        Public Sub New()
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           seen.Add(f.GetType().Name & ": " & String.Join(" | ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                           f.Close()
                                       Next
                                   End Sub
            timer.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
            Assert.Empty(seen)
        End Sub
    End Class

End Module

Public Class VisitorTests
    Implements IDisposable

    Public Sub New()
        OnUI(AddressOf StartVisitorKiosk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(AddressOf CloseScreens)
    End Sub

    <Fact>
    Public Sub SignInWithAnAnswerStoresItAndListsTheVisitor()
        OnUI(Sub()
                 Using New NoDialog
                     SignIn("Jane Visitor", "Board meeting")

                     Dim visit = Store("SELECT GuestLogSys FROM GuestLogs WHERE SignOutTime IS NULL").Rows.Cast(Of DataRow)().Single()
                     Dim answers = daBoard.GetQuestionAnswers(1, CStr(visit("GuestLogSys"))).Tables(0)
                     Assert.Equal("Board Meeting", answers.Rows.Cast(Of DataRow)().Single()("Answer"))
                     Assert.Equal({"Jane Visitor"}, SignedInList())
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub SignOutTakesTheVisitorOffTheSignedInList()
        OnUI(Sub()
                 Using New NoDialog
                     SignIn("Jane Visitor", "Delivery")

                     ' The sign-out screen lists who is in; the visitor picks her name, Next opens the confirmation.
                     Dim signOut = SignOutScreen()
                     Assert.Equal({"Jane Visitor"}, Listed(signOut))
                     Member(Of ListView)(signOut, "lsvGuests").Items(0).Selected = True
                     CallPrivate(signOut, "cmdNext_Click", signOut, EventArgs.Empty)
                     Assert.True(o.CurrentUser.GuestSignedIn)
                     Confirm()

                     Assert.Empty(SignedInList())
                     Assert.False(IsDBNull(Store("SELECT SignOutTime FROM GuestLogs").Rows(0)(0)))
                 End Using
             End Sub)
    End Sub

    ''' <summary>The sign-out screen with two visitors in: it must list both and stay responsive (its rows' colours are set while painting).</summary>
    <Fact>
    Public Sub SignOutScreenListsSeveralVisitors()
        OnUI(Sub()
                 Seed("INSERT INTO Users (UserSys, ContactSys, OrganizationSys, FirstName, LastName, UserTypeSys, Guest) VALUES (50, 50, 1, 'John', 'Caller', 2, 1);" &
                      "INSERT INTO GuestLogs (OrganizationSys, ContactSys, UserSys, UserTypeSys, SignInTime) VALUES (1, 50, 50, 2, @t)", "@t", Date.Now.AddHours(-1))
                 SignIn("Jane Visitor", "Delivery")
                 Dim started = Stopwatch.StartNew()
                 Assert.Equal({"John Caller", "Jane Visitor"}, SignedInList())
                 Assert.True(started.ElapsedMilliseconds < 10000, "the sign-out screen froze")
             End Sub)
    End Sub

End Class
