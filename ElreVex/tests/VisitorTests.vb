Imports System.ComponentModel
Imports System.Windows.Forms
Imports ElreVex
Imports DAEIOBoard.BasicData

''' <summary>
''' The visitor side as the kiosk's screens join it, over a fresh store: one question profile (the active one)
''' with a free-form question, a visitor who signs in, answers it and signs out again.
''' </summary>
Public Module VisitorSide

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
    ''' A fresh store and a kiosk installed against it (server, organisation and admin account in its settings), started as far as
    ''' its main screen takes it: registry settings, then the store's statuses (bwLoadEIOBoardDBSettings).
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
        SeedAdmin()
        Setting("AdminUserName", g_UserName)
        Setting("AdminPassword", g_Password)
        If globalClass Is Nothing Then globalClass = New Globals
        ' Screens earlier tests left are not reused.
        MainBackgroundForm = Nothing
        EmployeeLoginForm = Nothing
        LoggedInForm = Nothing
        AdminForm = Nothing
        GuestLoginForm = Nothing
        StatusBoardForm = Nothing
        StatusDetailForm = Nothing
        ' The main screen of an earlier test is kept when it is this thread's and idle (its load done): never closed,
        ' since closing it ends the program.
        If MainScreenForm IsNot Nothing AndAlso (MainScreenForm.IsDisposed OrElse MainScreenForm.InvokeRequired OrElse
            Not PumpUntil(Function() Not Member(Of BackgroundWorker)(MainScreenForm, "bwLoadEIOBoardDBSettings").IsBusy, 2000)) Then MainScreenForm = Nothing
        If MainScreenForm Is Nothing Then
            ' As the start does: the main screen opens, reads the settings and loads the store's (bwLoadEIOBoardDBSettings).
            o.LoadForm.MainScreen()
            Dim dbSettings = Member(Of BackgroundWorker)(MainScreenForm, "bwLoadEIOBoardDBSettings")
            PumpUntil(Function() Not dbSettings.IsBusy AndAlso g_TemperatureSensorService IsNot Nothing)
            Application.DoEvents()
        Else
            LoadEIOBoardSettings()
            RunWorker(Member(Of BackgroundWorker)(MainScreenForm, "bwLoadEIOBoardDBSettings"))
        End If
        g_BDGuestLoginQuestionsCache.Clear()
        o.CurrentUser = New User
    End Sub

    ''' <summary>The open form of a type, as the kiosk left it on screen.</summary>
    Public Function Showing(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Closes what the kiosk left open, so that one test leaves no screen to the next.</summary>
    Public Sub CloseScreens()
        PumpUntil(Function() False, 500) ' what the last steps left pending (delayed closes, log-offs) runs first
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is frmMainScreen AndAlso Not TypeOf x Is frmMainBackground).ToList()
            Try
                f.Close()
            Catch
            End Try
        Next
        GuestConfirmationForm = Nothing
        GuestSignOutForm = Nothing
        LogOff(True)
        o.CurrentUser = New User
    End Sub

    ''' <summary>Ends a test: closes the screens on the UI thread (with the test's own clean-up first), then puts the settings back even if that fails.</summary>
    Public Sub EndVisitorKiosk(Optional cleanUp As Action = Nothing)
        Try
            OnUIThread(Sub()
                           If cleanUp IsNot Nothing Then cleanUp()
                           CloseScreens()
                       End Sub)
        Finally
            RestoreSettings()
        End Try
    End Sub

    ''' <summary>
    ''' Signs a visitor in as the kiosk's screens do: the questions of the active profile load, Next opens the
    ''' free-form question, its Next keeps the answer and opens the confirmation, whose Confirm signs in.
    ''' </summary>
    Public Sub SignIn(guestName As String, answer As String, Optional autoConfirm As Boolean = False)
        o.CurrentUser.GuestName = guestName
        o.CurrentUser.Guest = True
        o.LoadForm.LoadGuestLoginQuestions()
        o.LoadForm.GuestNextButton()
        Dim question = Showing(Of frmGuestQuestionFreeForm)()
        Assert.NotNull(question)
        Member(Of TextBox)(question, "txtAnswer").Text = answer
        CallPrivate(question, "cmdNext_Click", question, EventArgs.Empty)
        If autoConfirm Then
            Idle()
        Else
            Assert.NotNull(GuestConfirmationForm)
            Confirm()
        End If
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
        PumpUntil(Function() Not MainScreenForm.bwPrintLabel.IsBusy AndAlso sw.ElapsedMilliseconds >= 500)
    End Sub

    ''' <summary>Opens the sign-out screen as the visitor login's Sign Out button does and waits for its list (eb_GetGuestsSignedIn).</summary>
    Public Function SignOutScreen() As frmGuestSignOut
        o.LoadForm.GuestSignOut()
        Dim f = GuestSignOutForm
        Dim worker = Member(Of BackgroundWorker)(f, "bwLoadData")
        PumpUntil(Function() Not worker.IsBusy)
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
    ''' Fails the test if the kiosk showed a modal dialog (AdvMessageBox, MsgBox) since its start (Kiosk.Fresh); Kiosk's
    ''' guard closes any that shows, so none hangs the run. Expected: text of a dialog the path is known to show (a licence
    ''' check's refusal), not counted.
    ''' </summary>
    Public Sub NoDialogs(Optional expected As String = Nothing)
        PumpUntil(Function() False, 100) ' the guard's last round
        Assert.Empty(Kiosk.DialogsClosed.Where(Function(d) expected Is Nothing OrElse Not d.Contains(expected)))
    End Sub

End Module

Public Class VisitorTests
    Implements IDisposable

    Public Sub New()
        OnUIThread(AddressOf StartVisitorKiosk)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndVisitorKiosk()
    End Sub

    ''' <summary>
    ''' With the summary page on (GuestSummaryEnabled, a local page) Confirm opens it as a dialog and the visitor presses Finish:
    ''' she is logged off, the main screen comes back and no confirmation screen stays behind. The visit keeps her answer.
    ''' </summary>
    <Fact>
    Public Sub SignInWithAnAnswerStoresItAndListsTheVisitor()
        OnUIThread(Sub()
                       Dim page = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "summary.html")
                       IO.File.WriteAllText(page, "<html><body>Safety rules</body></html>")
                       Setting("GuestSummaryEnabled", True)
                       Setting("GuestSummaryPageLocation", page)
                       LoadEIOBoardSettings()
                       ' Kiosk's dialog guard pauses until the visitor, reading the summary, presses Finish.
                       Dim guard = CType(GetType(Kiosk).GetField("_dialogGuard", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)
                       Dim finished = False
                       Using visitor As New Timer With {.Interval = 50}
                           AddHandler visitor.Tick, Sub()
                                                        Dim summary = Showing(Of frmGuestSummary)()
                                                        If summary Is Nothing OrElse Not summary.Visible Then Exit Sub
                                                        visitor.Stop()
                                                        guard.Start()
                                                        finished = True
                                                        CallPrivate(summary, "cmdFinish_Click", summary, EventArgs.Empty)
                                                    End Sub
                           guard.Stop()
                           visitor.Start()
                           Try
                               SignIn("Jane Visitor", "Board meeting")
                           Finally
                               guard.Start()
                           End Try
                       End Using
                       Assert.True(finished, "the summary page was not shown")
                       Assert.True(PumpUntil(Function() Not Application.OpenForms.OfType(Of frmGuestConfirmation)().Any()), "the confirmation screen stayed open")
                       Assert.False(o.CurrentUser.LoggedIn)
                       Assert.Same(MainScreenForm, FPAuthenticationHandlers.ActiveForm)

                       Dim visit = Store("SELECT GuestLogSys FROM GuestLogs WHERE SignOutTime IS NULL").Rows.Cast(Of DataRow)().Single()
                       Dim answers = daBoard.GetQuestionAnswers(1, CStr(visit("GuestLogSys"))).Tables(0)
                       Assert.Equal("Board Meeting", answers.Rows.Cast(Of DataRow)().Single()("Answer"))
                       Assert.Equal({"Jane Visitor"}, SignedInList())
                       NoDialogs()
                   End Sub)
    End Sub

    <Fact>
    Public Sub SignOutTakesTheVisitorOffTheSignedInList()
        OnUIThread(Sub()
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
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>A question screen shows its question and its keyboard (the question's text alignment must be a valid one): a free-form
    ''' question's keyboard offers letters and the number row, so that "KA-123" can be typed.</summary>
    <Fact>
    Public Sub QuestionScreenShowsTheQuestionAndItsKeyboard()
        OnUIThread(Sub()
                       o.CurrentUser.GuestName = "Jane Visitor"
                       o.CurrentUser.Guest = True
                       o.LoadForm.LoadGuestLoginQuestions()
                       o.LoadForm.GuestNextButton()
                       Dim question = Showing(Of frmGuestQuestionFreeForm)()
                       Assert.Contains("Reason for your visit?", Member(Of Label)(question, "lblQuestionText").Text)
                       Assert.True(Member(Of Panel)(question, "panelKeyBoard").Visible)
                       Dim keys As New List(Of String)
                       Dim keyboard = Member(Of HelperLibrary.Keyboard.KeyboardControl)(question, "keyboardControl")
                       AddHandler keyboard.PaintKeyboardKey, Sub(s, e) keys.Add(e.KeyboardKey.Text)
                       keyboard.Refresh()
                       Assert.Subset(New HashSet(Of String)(keys), New HashSet(Of String)({"k", "a", "-", "1", "2", "3"}))
                   End Sub)
    End Sub

    ''' <summary>A name with an apostrophe goes into the kiosk's SQL text quoted and comes back whole.</summary>
    <Fact>
    Public Sub VisitorNameWithApostropheIsListedWhole()
        OnUIThread(Sub()
                       SignIn("Seán O'Brien", "Delivery")
                       Assert.Equal({"Seán O'Brien"}, SignedInList())
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>A patient kiosk: the name splits at its last space, the answers are kept on the patient (column values) and the patients' list shows her.</summary>
    <Fact>
    Public Sub PatientSignInSplitsTheNameAndKeepsTheAnswers()
        OnUIThread(Sub()
                       Setting("GuestUserTypeOption", CInt(UserTypes.Patient))
                       LoadEIOBoardSettings()
                       SignIn("Mary Ann Smith", "Checkup")

                       Dim patient = Store("SELECT FirstName, LastName, ContactSys FROM Users WHERE UserTypeSys = 3").Rows.Cast(Of DataRow)().Single()
                       Assert.Equal({"Mary Ann", "Smith"}, {CStr(patient("FirstName")), CStr(patient("LastName"))})
                       Assert.Equal("Checkup", Store("SELECT ColumnValue FROM CustomColumnValues WHERE CustomColumnSys = 1 AND ContactSys = " & CInt(patient("ContactSys"))).Rows(0)(0))
                       Assert.Equal({"Mary Ann Smith"}, SignedInList())
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>With no confirmation time (GuestConfirmTimeout 0) the kiosk confirms at once, then logs the visitor off and goes back to its start screen.</summary>
    <Fact>
    Public Sub AutoConfirmedVisitorIsLoggedOff()
        OnUIThread(Sub()
                       Setting("GuestConfirmTimeout", 0)
                       LoadEIOBoardSettings()
                       SignIn("Jane Visitor", "Delivery", autoConfirm:=True)

                       Assert.Equal({"Jane Visitor"}, SignedInList())
                       Assert.False(o.CurrentUser.LoggedIn)
                       Assert.Empty(Application.OpenForms.OfType(Of frmGuestQuestionFreeForm)().Where(Function(f) f.Visible))
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>The sign-out screen with two visitors in, one of them signed in twice: it must list both once, offer Next and stay responsive (its rows' colours are set while painting).</summary>
    <Fact>
    Public Sub SignOutScreenListsSeveralVisitors()
        OnUIThread(Sub()
                       Seed("INSERT INTO Users (UserSys, ContactSys, OrganizationSys, FirstName, LastName, UserTypeSys, Guest) VALUES (50, 50, 1, 'John', 'Caller', 2, 1);" &
                            "INSERT INTO GuestLogs (OrganizationSys, ContactSys, UserSys, UserTypeSys, SignInTime) VALUES (1, 50, 50, 2, @t), (1, 50, 50, 2, @t)", "@t", Date.Now.AddHours(-1))
                       SignIn("Jane Visitor", "Delivery")
                       ' A frozen screen would stay so until its own timeout: 5 s here.
                       Setting("GuestQuestionTimeout", 5)
                       LoadEIOBoardSettings()
                       Dim started = Stopwatch.StartNew()
                       Dim signOut = SignOutScreen()
                       Assert.True(started.ElapsedMilliseconds < 4000, "the sign-out screen froze")
                       Assert.Equal({"John Caller", "Jane Visitor"}, Listed(signOut))
                       Assert.True(Member(Of Button)(signOut, "cmdNext").Visible)
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>
    ''' A full question profile (name, here-to-see, company, badge number, location, an option list shown as buttons, a webcam
    ''' photo): a visitor who presses Sign In and types her name is asked each question (going Back once from the company), and the visit keeps the answers; a
    ''' second visitor's licence barcode puts his name in the name boxes.
    ''' </summary>
    <Fact>
    Public Sub VisitorsAreAskedTheWholeProfile()
        OnUIThread(Sub()
                       SeedFullProfile()
                       Store("INSERT INTO Accounts (AccountSys, OrganizationSys, AccountName) VALUES (1, 1, 'Acme');" &
                             "INSERT INTO ExtendedPropertyValues (QuestionSys, ExtendedPropertySys, Value) VALUES (3, 41, '1')") ' the here-to-see question's profile, set
                       VisitorScreen().cmdGuestSignIn.PerformClick()

                       Answer(Of frmGuestSignIn)(Sub(f)
                                                     Member(Of TextBox)(f, "txtFirstName").Text = "Jane"
                                                     Member(Of TextBox)(f, "txtLastName").Text = "Visitor"
                                                 End Sub)
                       Answer(Of frmGuestQuestionFreeForm)(Sub(f) Member(Of TextBox)(f, "txtAnswer").Text = "Meeting")
                       Answer(Of frmGuestToSee)(Sub(f)
                                                    Dim people = Member(Of ListView)(f, "lsvContacts").Items.Cast(Of ListViewItem)()
                                                    Assert.Superset(New HashSet(Of String)({"Host", "Other"}), New HashSet(Of String)(people.Select(Function(i) i.Text)))
                                                    Pick(people.First(Function(i) i.Text = "Host"))
                                                End Sub)
                       ' She finds her company in the list, goes Back (her host is still picked), then clears the list's choice (ctrl-click) and enters a new company instead.
                       Assert.True(PumpUntil(Function() Showing(Of frmGuestCompany)() IsNot Nothing))
                       Dim company = Showing(Of frmGuestCompany)()
                       Member(Of TextBox)(company, "txtCompanyName").Text = "Acme"
                       CallPrivate(company, "cmdSearch_Click", company, EventArgs.Empty)
                       Assert.Equal("Acme", Member(Of ListView)(company, "lsvCompany").SelectedItems(0).Text)
                       CallPrivate(company, "cmdBack_Click", company, EventArgs.Empty)
                       Idle()
                       Answer(Of frmGuestToSee)(Sub(f) Assert.Equal("Host", Member(Of ListView)(f, "lsvContacts").SelectedItems(0).Text))
                       Idle()
                       Answer(Of frmGuestCompany)(Sub(f)
                                                      Member(Of TextBox)(f, "txtCompanyName").Text = "Newco"
                                                      Member(Of ListView)(f, "lsvCompany").SelectedItems.Clear()
                                                  End Sub)
                       Answer(Of frmAssignID)(Sub(f) Member(Of TextBox)(f, "txtUserID").Text = "B42")
                       Answer(Of frmGuestQuestionLocationList)(Sub(f)
                                                                   Dim locations = Member(Of ListView)(f, "lstOptions")
                                                                   PumpUntil(Function() locations.Items.Count > 1)
                                                                   Pick(locations.Items.Cast(Of ListViewItem)().Last())
                                                               End Sub)
                       Answer(Of frmGuestQuestionOptionButton)(Sub(f) CallPrivate(f, "OptionButton_Click", Member(Of TableLayoutPanel)(f, "tableLayoutPanelOptionButtons").Controls(1), EventArgs.Empty))
                       Answer(Of frmGuestPictureWebcam)(Sub(f)
                                                            Assert.True(PumpUntil(Function() f.SourceImage IsNot Nothing), "no frame from the camera")
                                                            f.CapturePicture()
                                                        End Sub)
                       Confirm()

                       Dim visit = Store("SELECT g.ToSeeContactSys, g.LocationSys, u.CompanyName, u.UserID, (SELECT CustomColumnOptionSys FROM QuestionAnswers WHERE QuestionSys = 4) FROM GuestLogs g JOIN Users u ON u.ContactSys = g.ContactSys").Rows.Cast(Of DataRow)().Single()
                       Assert.Equal({"10", "1", "Newco", "B42", ""}, visit.ItemArray.Select(Function(v) v.ToString()))
                       Dim answers = Store("SELECT QuestionSys, Answer FROM QuestionAnswers WHERE Answer <> '' ORDER BY QuestionSys").Rows.Cast(Of DataRow)()
                       Assert.Equal({"1=Meeting", "3=Ann Host", "5=B42", "6=Main", "7=Lot A", "8=1"}, answers.Select(Function(r) r(0) & "=" & r(1)))

                       ' The second visitor's licence is read while the visitor screen is up.
                       VisitorScreen()
                       Dim licence As New Sytaria.IDCheck.SytariaIDParser()
                       licence.ParseData(Nothing, "@" & vbLf & ChrW(30) & vbCr & "ANSI 636014080102DL00410288ZC03290015DLDAQD1234562" & vbLf & "DCSDOE" & vbLf & "DACJOHN" & vbLf & "DBB07041985" & vbCr, Nothing)
                       InvokeIDCardParsed(licence)
                       Answer(Of frmGuestSignIn)(Sub(f) Assert.Equal({"JOHN", "DOE"}, {Member(Of TextBox)(f, "txtFirstName").Text, Member(Of TextBox)(f, "txtLastName").Text}))
                       Assert.NotNull(Showing(Of frmGuestQuestionFreeForm)())
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>A pre-registered visitor on the here-to-see list (contact list view) taps a contact, types a name and presses Search: the list is filtered.</summary>
    <Fact>
    Public Sub PreRegisteredVisitorSearchesTheHereToSeeList()
        OnUIThread(Sub()
                       SeedFullProfile()
                       Store("DELETE FROM Questions WHERE QuestionSys <> 3;" &
                             "INSERT INTO ExtendedPropertyValues (QuestionSys, ExtendedPropertySys, Value) VALUES (3, 41, '1')")
                       o.CurrentUser.GuestName = "Jane Visitor"
                       o.CurrentUser.Guest = True
                       o.CurrentUser.IsPreRegistration = True
                       o.LoadForm.LoadGuestLoginQuestions()
                       o.LoadForm.GuestNextButton()
                       Assert.True(PumpUntil(Function() Showing(Of frmGuestToSee)() IsNot Nothing))
                       Dim f = Showing(Of frmGuestToSee)()
                       Dim contacts = Member(Of ListView)(f, "lsvContacts")
                       Dim host = contacts.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Host")
                       Pick(host)
                       contacts.FocusedItem = host
                       Member(Of TextBox)(f, "txtSearch").Text = "Other"
                       CallPrivate(f, "btnSearch_Click", f, EventArgs.Empty)
                       Assert.Equal({"Other"}, contacts.Items.Cast(Of ListViewItem)().Where(Function(i) CInt(i.Tag) <> 0).Select(Function(i) i.Text))
                       NoDialogs()
                   End Sub)
    End Sub

    ''' <summary>An option shown as a button whose caption is too long for the button gets a taller button, so the whole caption shows.</summary>
    <Fact>
    Public Sub LongOptionCaptionGetsATallerButton()
        OnUIThread(Sub()
                       Dim caption = String.Join(" ", Enumerable.Repeat("Parking in the underground garage below the north building, level two, near the lifts", 3))
                       Store("DELETE FROM Questions;" &
                             "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, ShowOptionAsButton) VALUES (7, 1, 'Parking', 122, 0, 1);" &
                             "INSERT INTO CustomColumnOptions (CustomColumnOptionSys, CustomColumnSys, OrganizationSys, OptionName) VALUES (1, 7, 1, 'Lot A'), (2, 7, 1, '" & caption & "');" &
                             "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (7, 7, 1, 'Parking', 1);")
                       o.CurrentUser.GuestName = "Jane Visitor"
                       o.CurrentUser.Guest = True
                       o.LoadForm.LoadGuestLoginQuestions()
                       o.LoadForm.GuestNextButton()
                       Application.DoEvents()
                       Dim button = Member(Of TableLayoutPanel)(Showing(Of frmGuestQuestionOptionButton)(), "tableLayoutPanelOptionButtons").Controls.Cast(Of Control)().Single(Function(c) c.Text = caption)
                       Assert.InRange(TextRenderer.MeasureText(caption, button.Font, New Drawing.Size(button.Width, 0), TextFormatFlags.WordBreak).Height, 0, button.Height)
                   End Sub)
    End Sub

    ''' <summary>Once an invalid scan's message has had its ten seconds, the visitor screen asks for a scan again.</summary>
    <Fact>
    Public Sub VisitorScreenAsksForAScanAgainAfterAnInvalidScan()
        OnUIThread(Sub()
                       Dim screen = VisitorScreen()
                       screen.DisplayInvalidScanMessage()
                       For tick = 1 To 11
                           CallPrivate(screen, "tmrFormTimeout_Tick", screen, EventArgs.Empty)
                       Next
                       Assert.Equal(GlobalMessages.GetText(GlobalMessages.LabelMessages.ScanYourIDOrPressSignInToBegin), Member(Of Label)(screen, "lblScanYourIDOrPressSignInToBegin").Text)
                   End Sub)
    End Sub

    ''' <summary>
    ''' With the watch-list check on and no admin account in the kiosk's settings, a visitor on the watch list who gives her
    ''' date of birth is stopped (the cancel screen), not signed in.
    ''' </summary>
    <Fact>
    Public Sub WatchlistedVisitorIsStoppedWithoutAnAdminAccount()
        Dim port = FreePort()
        Using DAEIOBoard.WebEndpoints.Start($"http://127.0.0.1:{port}/")
            OnUIThread(Sub()
                           Store("INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, MappedColumnName) VALUES (2, 1, 'Birth date', 3, 8, 'DOB');" &
                                 "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES (2, 2, 1, 'Date of birth', 2);" &
                                 "INSERT INTO WatchlistRecords (FirstName, LastName, DOB, Category) VALUES ('Jane', 'Visitor', '1980-05-04', 'wanted')")
                           Setting("EnableThirdPartyWatchlistCheck", True)
                           Setting("AdminUserName", "")
                           Setting("AdminPassword", "")
                           LoadEIOBoardSettings()
                           g_adminUser = Nothing
                           g_strEIOBoardServer = $"http://127.0.0.1:{port}/"
                           o.CurrentUser.GuestName = "Jane Visitor"
                           o.CurrentUser.Guest = True
                           o.LoadForm.LoadGuestLoginQuestions()
                           o.LoadForm.GuestNextButton()
                           Answer(Of frmGuestQuestionDateTime)(Sub(f) Member(Of HelperLibrary.AdvDateTimePicker)(f, "dtpDateTime").Value = New Date(1980, 5, 4))
                           g_strEIOBoardServer = "http://127.0.0.1/"
                           Assert.True(PumpUntil(Function() Showing(Of frmGuestCancelSignIn)() IsNot Nothing, 3000), "the visitor was not stopped")
                           Assert.Null(Showing(Of frmGuestQuestionFreeForm)())
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' The store's profile gets the questions of a full visitor profile after its free-form one: name (LastName), here-to-see
    ''' (the organisation's default here-to-see profile, staff Ann Host and Bob Other), company, badge number (UserID), location,
    ''' an option list shown as buttons and a webcam photo (a plugged camera the kiosk's WebcamName setting names).
    ''' </summary>
    Private Sub SeedFullProfile()
        SeedEmployee(10, "E10", "Ann", "Host")
        SeedEmployee(11, "E11", "Bob", "Other")
        Store("INSERT INTO GuestHereToSeeProfiles (GuestHereToSeeProfileSys, OrganizationSys, ProfileName, DefaultProfile, FilterTypeOption, DisplayTypeOption) VALUES (1, 1, 'Staff', 1, 1, 1);" &
              "INSERT INTO CustomColumns (CustomColumnSys, OrganizationSys, ColumnName, SettingValueTypeSys, MappedColumn, ShowOptionAsButton) VALUES " &
              "(2, 1, 'Name', 1, 4, 0), (3, 1, 'Here to see', 1, 12, 0), (4, 1, 'Company', 1, 6, 0), (5, 1, 'Badge', 1, 20, 0), (6, 1, 'Location', 1, 18, 0), (7, 1, 'Parking', 122, 0, 1), (8, 1, 'Photo', 38, 0, 0);" &
              "INSERT INTO CustomColumnOptions (CustomColumnOptionSys, CustomColumnSys, OrganizationSys, OptionName) VALUES (1, 7, 1, 'Lot A'), (2, 7, 1, 'Lot B');" &
              "INSERT INTO Questions (QuestionSys, CustomColumnSys, QuestionProfileSys, QuestionText, DisplayOrder) VALUES " &
              "(2, 2, 1, 'Your name', 2), (3, 3, 1, 'Here to see', 3), (4, 4, 1, 'Company', 4), (5, 5, 1, 'Badge number', 5), (6, 6, 1, 'Location', 6), (7, 7, 1, 'Parking', 7), (8, 8, 1, 'Photo', 8);")
        Dim picture = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "camera.png")
        Using frame As New Drawing.Bitmap(64, 48)
            frame.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using
        AForge.Video.DirectShow.FilterInfoCollection.Plug("Test Camera", picture)
        Setting("WebcamName", "Test Camera")
        Setting("GuestHereToSeeProfileHasBeenConverted", True)
        LoadEIOBoardSettings()
    End Sub

    ''' <summary>The visitor screen, as the main screen's Guest Sign In Out button opens it.</summary>
    Private Function VisitorScreen() As frmGuestLogin
        CallPrivate(MainScreenForm, "cmdGuestSignInOut_Click", Nothing, EventArgs.Empty)
        Application.DoEvents()
        Return Showing(Of frmGuestLogin)()
    End Function

    ''' <summary>Picks a list's item as a click does: it alone is selected.</summary>
    Private Sub Pick(item As ListViewItem)
        item.ListView.SelectedItems.Clear()
        item.Selected = True
    End Sub

    ''' <summary>Waits for the question screen of a type, fills it in as the visitor would and presses its Next.</summary>
    Private Sub Answer(Of T As Form)(fill As Action(Of T))
        Assert.True(PumpUntil(Function() Showing(Of T)() IsNot Nothing), GetType(T).Name & " was not shown")
        Dim f = Showing(Of T)()
        fill(f)
        CallPrivate(f, "cmdNext_Click", f, EventArgs.Empty)
    End Sub

End Class
